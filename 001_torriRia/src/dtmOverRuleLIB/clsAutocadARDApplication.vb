' Tracks, for each bucket key, the drawing entity that stands for one override point, so a redraw
' can move an existing entity instead of adding another. add fills the map from block references
' and multilines found while scanning a drawing. addPoints runs inside a transaction and block
' table record already opened for write by its caller. For each point it either reopens the mapped
' multiline and moves it, or builds a new one through createMLine and records it. A later entry
' with the same key replaces the earlier one, so the map holds at most one entity per key.
Option Compare Text

Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports System.Runtime.InteropServices
Imports Teigha.Runtime

Namespace dtmOverRuleLIB
Public Class clsAutocadARDApplication
  ''' <summary>
  ''' Keyed by ORIOverRuleXData.bucketKey; each value keeps the ObjectId so the entity can be
  ''' reopened in a later transaction.
  ''' </summary>
  Private pointDictionary As Dictionary(Of String, clsARDOverRuleEntities)
  Const reuseEntity As Integer = 0
  Const createNewEntity As Integer = 1
  Public Sub add(ByVal ent As Teigha.DatabaseServices.Entity, _
                 ByVal xData As ORIOverRuleXData)
    ' Only block references and multilines are recorded; entities of any other type are ignored.
    Select Case UCase(ent.GetType.Name)
      Case "BLOCKREFERENCE"
        Dim newItem As New clsARDOverRuleEntities
        newItem.myObjId = ent.ObjectId
        newItem.xData = xData
        Dim s As String = xData.bucketKey
        ' Remove-then-Add makes a second entity with the same key replace the first instead of
        ' throwing on a duplicate key.
        If pointDictionary.ContainsKey(s) Then
          pointDictionary.Remove(s)
        End If
        pointDictionary.Add(s, newItem)
      Case "MLINE"
        Dim newItem As New clsARDOverRuleEntities
        newItem.myObjId = ent.ObjectId
        newItem.xData = xData
        Dim s As String = xData.bucketKey
        If pointDictionary.ContainsKey(s) Then
          pointDictionary.Remove(s)
        End If
        pointDictionary.Add(s, newItem)
    End Select
  End Sub
  Public Sub New()
    pointDictionary = New Dictionary(Of String, clsARDOverRuleEntities)
  End Sub

  Public Sub addPoints(ByVal xDataKey As String, _
                      ByVal pointList As List(Of clsAutocadDbPoint), _
                      ByVal trans As Transaction, _
                      ByVal btr As BlockTableRecord, _
                      ByVal highlight As Boolean, _
                      ByVal lineweight As Teigha.DatabaseServices.LineWeight, _
                      ByRef pointReused As Boolean, _
                      ByVal use2ndid As Boolean)
    ' Reset first, so the flag ends True only if at least one point in this call reused an
    ' existing entity.
    pointReused = False
    Dim s As String
    For Each newPoint As clsAutocadDbPoint In pointList
      s = newPoint.interfaceObject.bucketKey
      If pointDictionary.ContainsKey(s) Then
        ' the entity currently exists reuse it
        Try
          ' Reopening throws if the stored id no longer opens as a multiline, for example when the
          ' key was recorded for a block reference; the Catch then draws a fresh multiline and
          ' replaces the map entry.
          Dim ml As Mline
          Dim myItem As clsARDOverRuleEntities
          myItem = pointDictionary(s)
          ml = trans.GetObject(myItem.myObjId, OpenMode.ForWrite)
          ' The scale and the two vertex moves reproduce the geometry createMLine builds: vertex 0
          ' at the point and vertex 1 0.0001 to its east, e.g. x1 = 10, y1 = 5 gives (10, 5, 0)
          ' and (10.0001, 5, 0).
          ml.Scale = 0.0001
          ml.MoveVertexAt(0, New Point3d(newPoint.x1, newPoint.y1, 0.0))
          ml.MoveVertexAt(1, New Point3d(newPoint.x1 + 0.0001, newPoint.y1, 0.0))
          ml.Layer = newPoint.pointLayer
          ml.Visible = True
          pointReused = True
        Catch ex As System.Exception
          Dim newItem As New clsARDOverRuleEntities
          Dim id As ObjectId = _
            createMLine(newPoint.interfaceObject.makeString, _
                        newPoint, trans, btr, highlight, lineweight, use2ndid)
          newItem.myObjId = id
          newItem.xData = newPoint.interfaceObject
          ' Swaps in the new ObjectId under the same key.
          pointDictionary.Remove(s)
          pointDictionary.Add(s, newItem)
        End Try
      Else
        ' the entity does not currently exist: add it. 
        Dim newItem As New clsARDOverRuleEntities
        Dim id As ObjectId = _
          createMLine(newPoint.interfaceObject.makeString, _
                      newPoint, trans, btr, highlight, lineweight, use2ndid)
        newItem.myObjId = id
        newItem.xData = newPoint.interfaceObject
        pointDictionary.Add(s, newItem)
      End If
    Next
  End Sub
  ''' <summary>
  ''' Builds a two-vertex multiline 0.0001 units long with scale 0.0001, in the active document's
  ''' current multiline style. It appends the multiline to btr, tags it with xDataKey and registers
  ''' it with the transaction, then returns its ObjectId. xDataKey is only the text written into
  ''' xdata; it is not used as a lookup key.
  ''' </summary>
  Private Function createMLine(ByVal xDataKey As String, _
                              ByVal newPoint As clsAutocadDbPoint, _
                              ByVal trans As Transaction, _
                              ByVal btr As BlockTableRecord, _
                              ByVal highlight As Boolean, _
                              ByVal lineweight As Teigha.DatabaseServices.LineWeight, _
                              ByVal use2ndID As Boolean) As ObjectId
    Dim ml As New Mline
    ml.Scale = 0.0001
    Dim db As Database
    db = Application.DocumentManager.MdiActiveDocument.Database
    ml.Style = db.CmlstyleID
    ml.Normal = Vector3d.ZAxis
    ml.Justification = Teigha.DatabaseServices.MlineJustification.Top
    ml.AppendSegment(New Point3d(newPoint.x1, newPoint.y1, 0.0))
    ml.AppendSegment(New Point3d(newPoint.x1 + 0.0001, newPoint.y1, 0.0))
    ml.Visible = True
    Dim objId As ObjectId = btr.AppendEntity(ml)
    Try
      ' A layer name that cannot be used throws here. The fallback strips invalid characters,
      ' creates that layer and retries once, and it writes the cleaned name back into newPoint. If
      ' the retry fails too, the exception passes to the caller.
      ml.Layer = newPoint.pointLayer
    Catch ex As System.Exception
      ' the layer is not correct: reject all the unusual characters
      newPoint.pointLayer = removeInvalidCharFUN(newPoint.pointLayer)
      clsACW.addLayer(newPoint.pointLayer)
      ml.Layer = newPoint.pointLayer
    End Try

    ' Group code 1001 names the registered application and 1000 holds the key string; scanDrawing
    ' reads these same codes back. The application name needs a RegAppTable record for the xdata
    ' to be stored.
    ml.XData = New ResultBuffer( _
                                  New TypedValue(1001, DTMOverruleBag.DictName), _
                                  New TypedValue(1000, xDataKey))
    ' Ties the new entity to the transaction, so it is kept on commit and discarded otherwise.
    trans.AddNewlyCreatedDBObject(ml, True)
    Return objId
  End Function
End Class
End Namespace
