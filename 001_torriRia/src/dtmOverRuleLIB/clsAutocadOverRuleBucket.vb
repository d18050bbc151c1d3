' Mirrors the override entities already in the active drawing and routes new ones to per-key
' tables of drawn entities. scanDrawing registers the xdata application name, then walks model or
' paper space, chosen by plotToPaper. It parses each tagged multiline's xdata string by its
' four-character prefix and files the entity under the parsed object key in a
' clsAutocadARDApplication. addEntities writes points through the table for a given key, creating
' the table when needed. Scanning first therefore lets existing entities be moved rather than
' duplicated. The remaining methods list or drop tables by exact key or by key prefix.
Option Compare Text

Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports System.Runtime.InteropServices
Imports Teigha.Runtime


Namespace dtmOverRuleLIB
Public Class clsAutocadOverRuleBucket
  Private appNames() As String
  ''' <summary>
  ''' Maps an object key, taken from parsed xdata or passed to addEntities, to the table of entities
  ''' drawn for it.
  ''' </summary>
  Private myBucket As Dictionary(Of String, clsAutocadARDApplication)
  Public plotToPaper As Boolean
  Public newDrawingName As String
  Public use2ndBlockID As Boolean

  Public Sub scanDrawing()
    ' Without an open drawing there is nothing to scan, and the bucket stays unchanged.
    If Application.DocumentManager.MdiActiveDocument Is Nothing Then Exit Sub
    Dim db As Database
    db = Application.DocumentManager.MdiActiveDocument.Database
    ' Registers DictName before reading, so later xdata written under that name has a RegAppTable
    ' record.
    addAppName()
    Dim doc As Document
    Dim objCount As Integer
    Dim fixedStates As New Dictionary(Of String, clsCHangedLayerSTate)
    ' fixedStates is filled here and passed to lockedStatusRestore at the end of the method, after
    ' the document lock is released.
    clsACW.fixLayerStates(fixedStates)
    Dim acDoc As Document
    Dim docLock As DocumentLock = Nothing
    Try
      acDoc = Application.DocumentManager.MdiActiveDocument
      ' The document stays locked for the whole scan; the Finally releases the lock.
      docLock = acDoc.LockDocument()

      Try
        doc = Application.DocumentManager.MdiActiveDocument

        Using tr As Transaction = db.TransactionManager.StartTransaction()
          Dim bt As BlockTable
          bt = tr.GetObject(doc.Database.BlockTableId, OpenMode.ForRead)

          Dim btr As BlockTableRecord
          If plotToPaper Then
            ' addEntities uses the same flag, so scanning and writing work on the same space.
            btr = tr.GetObject(bt(BlockTableRecord.PaperSpace), OpenMode.ForRead)
          Else
            btr = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead)
          End If
          objCount = 0
          For Each objId As ObjectId In btr
            Dim newDbObject As Entity = tr.GetObject(objId, OpenMode.ForRead)
            ' Only multilines are examined here, although clsAutocadARDApplication.add also
            ' accepts block references.
            If UCase(newDbObject.GetType.Name) = "MLINE" Then
              Dim resBuf As ResultBuffer = newDbObject.XData
              ' Entities without xdata are skipped.
              If resBuf Is Nothing Then Continue For
              Dim xType As Integer
              For Each tv As TypedValue In resBuf
                xType = tv.TypeCode
                ' A 1001 entry names the owning application; when it is not DictName, the rest of
                ' this entity's xdata is ignored.
                If xType = 1001 Then
                  If tv.Value.ToString <> DTMOverruleBag.DictName Then
                    Exit For
                  End If
                ElseIf xType = 1000 Then
                  'pull out the string 
                  Dim s As String = tv.Value.ToString
                  Dim appName As String = "nuffin"
                  Dim myXData As ORIOverRuleXData = Nothing
                  Dim acadApp As clsAutocadARDApplication
                  ' The first four characters choose the parser: e.g. a string starting "R001"
                  ' goes to clsOverRulesRoads, and the triangle and contour prefixes both go to
                  ' clsOverRulesDTM. Any other prefix stops processing this entity's xdata. The
                  ' parser's objectKey becomes the bucket key.
                  Select Case Mid(s, 1, 4)
                    Case garsaTor.triangleDisplayOR
                      Dim thisXdata As New clsOverRulesDTM
                      thisXdata.breakString(s)
                      appName = thisXdata.objectKey
                      myXData = thisXdata
                    Case garsaTor.contourDisplayOR
                      Dim thisXdata As New clsOverRulesDTM
                      thisXdata.breakString(s)
                      appName = thisXdata.objectKey
                      myXData = thisXdata
                    Case "R001"
                      Dim thisXdata As New clsOverRulesRoads
                      thisXdata.breakString(s)
                      appName = thisXdata.objectKey
                      myXData = thisXdata
                    Case garsaTor.roadLinesOR
                      Dim thisXdata As New clsOverRulesDrawStrings
                      thisXdata.breakString(s)
                      appName = thisXdata.objectKey
                      myXData = thisXdata
                    Case garsaTor.roadModelOR
                      Dim thisXdata As New clsOverRulesRoadModel
                      thisXdata.breakString(s)
                      appName = thisXdata.objectKey
                      myXData = thisXdata
                    Case Else
                      Exit For
                  End Select
                  myXData.print()
                  ' Entities with the same object key share one table, created when the key is
                  ' first seen.
                  If myBucket.ContainsKey(appName) Then
                    acadApp = myBucket(appName)
                  Else
                    acadApp = New clsAutocadARDApplication
                    myBucket.Add(appName, acadApp)
                  End If
                  ' Inside the table a repeated bucketKey replaces the earlier entity.
                  acadApp.add(newDbObject, myXData)
                End If
              Next tv
            End If
          Next objId
          tr.Commit()
        End Using
      Catch ex As System.Exception
        ' A failure during the scan is shown in a message box; tables already filed stay in
        ' myBucket.
        MsgBox(ex.ToString)
      End Try
    Finally
      docLock.Dispose()
    End Try
    clsACW.lockedStatusRestore(fixedStates)
  End Sub
  Public Sub New()
    ReDim appNames(1)
    appNames(1) = (DTMOverruleBag.DictName)
    myBucket = New Dictionary(Of String, clsAutocadARDApplication)
  End Sub
  ''' <summary>
  ''' Appends each key whose first Len(partialKey) characters equal partialKey, ignoring case under
  ''' Option Compare Text: "ab" matches "ABC1" but not "xab". An empty partialKey matches every key,
  ''' and keyList is not cleared first.
  ''' </summary>
  Public Sub returnKeyList(ByVal partialKey As String, ByVal keyList As List(Of String))
    Dim ll As Integer = Len(partialKey)
    For Each kvp As KeyValuePair(Of String, clsAutocadARDApplication) In myBucket
      If Mid(kvp.Key, 1, ll) = partialKey Then
        keyList.Add(kvp.Key)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Keys are gathered first and removed afterwards, because a Dictionary cannot be changed while
  ''' it is being enumerated.
  ''' </summary>
  Public Sub deletePartialKey(ByVal partialKey As String)
    Dim ll As Integer = Len(partialKey)
    Dim keyList As New List(Of String)
    For Each kvp As KeyValuePair(Of String, clsAutocadARDApplication) In myBucket
      If Mid(kvp.Key, 1, ll) = partialKey Then
        keyList.Add(kvp.Key)
      End If
    Next
    For Each key As String In keyList
      myBucket.Remove(key)
    Next
  End Sub
  ''' <summary>
  ''' A missing key is ignored.
  ''' </summary>
  Public Sub deleteKey(ByVal ptXDataKey As String)
    If myBucket.ContainsKey(ptXDataKey) Then
      myBucket.Remove(ptXDataKey)
    End If
  End Sub

  Public Sub addEntities(ByVal xDataKey As String, _
                        ByVal highlight As Boolean, _
                        ByVal lineweight As Teigha.DatabaseServices.LineWeight, _
                        ByVal newObjects As clsMyOverRuleObjectCollection, _
                        ByRef pointReused As Boolean)
    ' Item throws for an unknown key, which then gets a new, empty table, so every point for it is
    ' drawn as a new entity.
    Dim ac As clsAutocadARDApplication
    Try
      ac = myBucket.Item(xDataKey)
    Catch ex As System.Exception
      ac = New clsAutocadARDApplication
      myBucket.Add(xDataKey, ac)
    End Try
    Dim doc As Document
    Dim objCount As Integer
    Dim acDoc As Document
    Dim docLock As DocumentLock = Nothing
    ' Recomputed on every call: True only when newDrawingName has non-blank text, and then passed
    ' down through addPoints.
    use2ndBlockID = False
    Dim ign As New clsIgnoreObjectModify
    Try
      If Trim(newDrawingName) <> "" Then
        use2ndBlockID = True
      End If
      acDoc = Application.DocumentManager.MdiActiveDocument
      docLock = acDoc.LockDocument()
      Try
        doc = acDoc
        Using tr As Transaction = doc.TransactionManager.StartTransaction()
          'mark warning it makes no sense to be writing tlines to Model...
          Dim bt As BlockTable
          bt = tr.GetObject(doc.Database.BlockTableId, OpenMode.ForWrite)
          Dim btr As BlockTableRecord
          If plotToPaper Then
            btr = tr.GetObject(bt(BlockTableRecord.PaperSpace), OpenMode.ForWrite)
          Else
            btr = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
          End If
          'write the list of TLines generated to the database...
          ac.addPoints(xDataKey, newObjects.points, tr, btr, highlight, lineweight, pointReused, use2ndBlockID)
          ' Without Commit, disposing the transaction would discard the moved or new entities.
          ' pointReused, passed by reference to addPoints above, already reports whether any
          ' entity was moved.
          tr.Commit()
        End Using
      Catch ex As System.Exception
        ' A failure inside the transaction leaves it uncommitted, so none of this call's drawing
        ' changes are kept.
        debugPrintException(ex)
      End Try
    Catch ex As System.Exception
    Finally
      ' The lock is released only if it was obtained.
      If docLock IsNot Nothing Then docLock.Dispose()
    End Try
    ign.resetIgnoreSetting()
    clsACW.SetUpdateFlag()
  End Sub

  ''' <summary>
  ''' Adds a RegAppTable record for DictName when none exists; scanDrawing calls this before
  ''' reading.
  ''' </summary>
  Private Sub addAppName()
    Dim acDoc As Document
    Dim docLock As DocumentLock = Nothing
    acDoc = Application.DocumentManager.MdiActiveDocument
    ' With no open drawing there is nothing to register.
    If acDoc Is Nothing Then Exit Sub
    Try
      docLock = acDoc.LockDocument()
      Dim db As Database
      db = Application.DocumentManager.MdiActiveDocument.Database

      Dim doc As Document
      doc = Application.DocumentManager.MdiActiveDocument
      Try
        Using tr As Transaction = db.TransactionManager.StartTransaction()
          Dim rat As RegAppTable
          rat = tr.GetObject(db.RegAppTableId, OpenMode.ForWrite)
          ' Checked first, so repeated calls add no duplicate record.
          If Not rat.Has(DTMOverruleBag.DictName) Then
            Dim newRegAppTableRec As New RegAppTableRecord()
            newRegAppTableRec.Name = DTMOverruleBag.DictName
            rat.Add(newRegAppTableRec)
            tr.AddNewlyCreatedDBObject(newRegAppTableRec, True)
          End If
          tr.Commit()
        End Using
      Catch ex As System.Exception
        debugPrintException(ex)
      End Try
    Catch ex As System.Exception
      debugPrintException(ex)
    Finally
      docLock.Dispose()
    End Try
  End Sub
End Class
End Namespace
