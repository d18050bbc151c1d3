' Keeps the drawing's list of object-plan items and routes edit, grip, delete and redraw requests
' to the item whose number matches a value read from a clsDictionaryDraw. Items get sequential
' numbers from planItemCounter when added, and makestring writes that counter out behind the fid
' tag. clsARDDictionary stores single text values as xrecords under an ARDDictionary entry in the
' active drawing's named objects dictionary, creating that entry when it is absent.
' clsARDTableStyle2 loads table styles from ardtablestyles.txt in the common folder, or builds a
' Standard style when the file is absent. Option Compare Text makes the string comparisons here
' case-insensitive, including the Select Case mappings and the style name lookup.
Option Compare Text

Imports System.Text
Imports RoadsDrainsCommunicator
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices

Public Class clsObjectPlanHolder
    ''' <summary>
    ''' Items are looked up by objectPlanItemID through findBucket and are kept in insertion order,
    ''' so when numbers repeat the earliest item wins.
    ''' </summary>
    Public objectPlanList As New List(Of ITreeViewData)

    ''' <summary>
    ''' Last number handed out by nextNumber; nothing here lowers it, so removing an item does not
    ''' free its number for reuse.
    ''' </summary>
    Public planItemCounter As Integer
    Public currDWG As clsALLData

    ''' <summary>
    ''' Asks every item for its deleted-label record against the given viewports, tags each non-null
    ''' result with objPoints1 and collects them; an empty list means no item reported one.
    ''' filldictDelete runs once before the loop, ahead of every returnDeleted call.
    ''' </summary>
    Public Function findDeletes(vp As List(Of clsARDViewport)) As List(Of clsLabelUndelete)
        Dim output As New List(Of clsLabelUndelete)
        zdat.labelsdelete.filldictDelete()
        Dim l As clsLabelUndelete
        For Each det1 As ITreeViewData In objectPlanList
            l = det1.returnDeleted(vp)
            If l IsNot Nothing Then
                l.groupType = objectPlanLabels.objPoints1
                output.Add(l)
            End If

        Next
        Return output


    End Function

    ''' <summary>
    ''' Acts only when the label is ID-17, compared case-insensitively under Option Compare Text.
    ''' Returns True only when the bucket exists and the sub-item number is at least 1; e.g.
    ''' sub-item text "0" or non-numeric text gives Val 0, so nothing is deleted and False is
    ''' returned.
    ''' </summary>
    Public Function deleteOneItem(data As clsDictionaryDraw) As Boolean
        If data.labelID1 = "ID-" & 17 Then
            ' Val reads the leading number of the text and gives 0 when there is none; numbers
            ' assigned by addItem start at 1, so 0 matches none of those.
            Dim itemID As Integer = Val(data._ObjectPlanListID8.text)
            Dim bucket As ITreeViewData = findBucket(itemID)
            Dim itemID2 As Integer = Val(data._randomLabelItemNumber21.text)
            If itemID2 >= 1 AndAlso bucket IsNot Nothing Then
                bucket.deleteOneItemByNumber(itemID2)
                Return True
            End If
        End If
        Return False
    End Function


    ''' <summary>
    ''' Falls back to a scale of 1 when no bucket matches, so the result can be used as a multiplier
    ''' without a null check; findscale is passed Nothing and its result is used directly.
    ''' </summary>
    Public Function bucketscale(data As clsDictionaryDraw) As Double

        Dim itemID As Integer = Val(data._ObjectPlanListID8.text)
        Dim bucket As ITreeViewData = findBucket(itemID)
        If bucket Is Nothing Then
            Return 1
        End If
        Return bucket.findscale(Nothing).returnScale()


    End Function
    ''' <summary>
    ''' Forwards the grip edit at (x, y) with all arguments unchanged; when no bucket matches, the
    ''' edit is silently ignored.
    ''' </summary>
    Public Sub gripEditEntry(x As Double, y As Double, data As clsDictionaryDraw,
        myobj As List(Of clsMyObjectCollection), thecache As clsAutocadEntities,
        vp As clsARDViewport, entity As clsAutocadEntityReturn)
        Dim itemID As Integer = Val(data._ObjectPlanListID8.text)
        Dim bucket As ITreeViewData = findBucket(itemID)
        If bucket IsNot Nothing Then
            bucket.gripEdit(x, y, data, myobj, thecache, vp, entity)
        End If

    End Sub
    ''' <summary>
    ''' Adds exactly one line, built by appendItem from fid followed by planItemCounter; the items
    ''' themselves are not written here.
    ''' </summary>
    Public Sub makestring(output As List(Of String))
        Dim wtr As New StringBuilder
        appendItem(wtr, fid)
        appendItem(wtr, planItemCounter)
        output.Add(wtr.ToString)

    End Sub

    ''' <summary>
    ''' Fixed tag that makestring writes first on this record's line.
    ''' </summary>
    Function fid() As Integer
        Return 3062
    End Function

    ''' <summary>
    ''' Opens the edit form for the selected bucket and, only when the form reports success, reads
    ''' it back and calls writeCommon on the current drawing. The drawing, the filled GUID alignment
    ''' dictionary and the bucket are all set before showFormSET. A missing bucket shows an error,
    ''' while an FID the factory does not handle returns Nothing and exits with no message.
    ''' </summary>
    Public Sub editSelectedItem(data As clsDictionaryDraw)
        Dim itemID As Integer = Val(data._ObjectPlanListID8.text)
        Dim bucket As ITreeViewData = findBucket(itemID)

        If bucket Is Nothing Then
            okMessage(GETTEXT(-9999, "Error. Unable to find selected entry.  The drawing may be out of date"))
            Exit Sub
        End If

        Dim data1 As IFormDataEntry = Nothing
        data1 = objectPlanClassFactoryFORM(bucket.FID)
        If data1 Is Nothing Then
            Exit Sub
        End If

        Dim thecache As clsALLData = returnCurrentDrawing()
        data1.currentDWGSET = thecache
        thecache.fillGUIDAlignmentDICT()
        data1.setObjPlan = bucket
        data1.showFormSET()
        ' A cancelled form leaves the bucket untouched and nothing is written.
        If data1.formResult() = False Then Exit Sub
        data1.readFromForm()
        thecache.writeCommon("")
    End Sub
    ''' <summary>
    ''' Erases the item's drawn entities before removing it from the list, passing a fresh
    ''' collection whose flags are all False and whose references are Nothing.
    ''' </summary>
    Public Sub deleteNodeItem(item As ITreeViewData)
        Dim data1 As New clsObjectPlanDataCollection
        item.deleteDrawEntities(data1)
        objectPlanList.Remove(item)
    End Sub
    ''' <summary>
    ''' Assigns a new number only when the current one reads below 1 through Val, so items that
    ''' arrive numbered keep their number; e.g. with the counter at 4, an item with id "" becomes 5,
    ''' while an item with id "9" stays 9 and the counter stays 4.
    ''' </summary>
    Public Sub addItem(item As ITreeViewData)
        objectPlanList.Add(item)
        If Val(item.objectPlanItemID) < 1 Then
            item.objectPlanItemID = nextNumber()
        End If
    End Sub
    ''' <summary>
    ''' Pre-increments, so the first number from a zero counter is 1.
    ''' </summary>
    Public Function nextNumber() As Integer
        planItemCounter += 1
        Return planItemCounter
    End Function

    ''' <summary>
    ''' Draws every item with one shared default collection, then reports how many were drawn in a
    ''' message box.
    ''' </summary>
    Public Sub redrawEverything()
        Dim cnt As Integer = 0
        Dim data1 As New clsObjectPlanDataCollection
        For Each bucket As ITreeViewData In objectPlanList
            bucket.draw(data1)
            cnt += 1
        Next

        MsgBox("Redraw everything (every item displayed on the form)    Items selected " & cnt)


    End Sub

    ''' <summary>
    ''' Draws only the items whose FID equals the given type; the message box appears even when none
    ''' match and reports zero.
    ''' </summary>
    Public Sub redrawCurrentType(item As DataID)
        Dim cnt As Integer = 0
        Dim data1 As New clsObjectPlanDataCollection
        For Each bucket As ITreeViewData In objectPlanList
            If bucket.FID = item Then
                bucket.draw(data1)
                cnt += 1
            End If
        Next
        MsgBox("Redraw the type selected for the HEADING node " & item & "  Items selected " & cnt)
    End Sub
    ''' <summary>
    ''' Draws the given item directly, without checking that it belongs to objectPlanList.
    ''' </summary>
    Public Sub redrawSingleItem(item As ITreeViewData)
        Dim data1 As New clsObjectPlanDataCollection
        item.draw(data1)
        MsgBox("Redraw the current item  " & item.FID & "  " & item.objectPlanItemID)
    End Sub
    ''' <summary>
    ''' Linear scan returning the first matching item, or Nothing; every caller in this class checks
    ''' for Nothing before use.
    ''' </summary>
    Public Function findBucket(bucketNumber As Integer) As ITreeViewData
        For Each bucket As ITreeViewData In objectPlanList
            If bucket.objectPlanItemID = bucketNumber Then Return bucket
        Next
        Return Nothing
    End Function

End Class
''' <summary>
''' Options handed to each item's draw and deleteDrawEntities; every instance created in this file
''' keeps its defaults, so all flags are False and references are Nothing.
''' </summary>
Public Class clsObjectPlanDataCollection
    Public updateFromForm As Boolean
    Public singleItemDraw As Boolean
    Public singleDataItem As IFlexWriter

    Public drawToModelSpace As Boolean

    Public viewportList As clsARDViewport

End Class
''' <summary>
''' returnName returns the correct name from these variables
''' recordType indicates the type of record - road / grading / linking object etc
''' </summary>
''' <remarks></remarks>
Public Class clsRoadAlignLookup
    Public alignGUID As String
    Public roadGUID As String
    Public gradingGUID As String
    Public roadName As String
    Public alignmentName As String
    Public gradingName As String
    Public recordType As String

    ''' <summary>
    ''' Returns the first of alignmentName and roadName that is not a GUID, otherwise gradingName
    ''' without checking it; e.g. a GUID alignment name with road name "Road 1" gives "Road 1".
    ''' </summary>
    Public Function returnName() As String
        If isGUID(alignmentName) = False Then Return alignmentName
        If isGUID(roadName) = False Then Return roadName
        Return gradingName


    End Function
End Class

Public Class clsAlteredData
    Public pointNo As Integer
    Public newX As Double
    Public newY As Double

End Class
Public Class clsAnnotateLeader
    Public addLeader As Boolean = False

    Public startPt As Point2d
    Public midPt As Point2d
    Public endPt As Point2d

    Public lineLayer As String
    Public arrowName As String
    Public arrowAngle As Double
    Public arrowLayer As String

    ''' <summary>
    ''' Adds two segments on lineLayer, start to mid and mid to end, then an arrow block at endPt on
    ''' arrowLayer with unit scale and arrowAngle; nothing is added unless addLeader is True.
    ''' </summary>
    Public Sub drawLeader(container As clsMyObjectCollection)
        If addLeader = False Then Exit Sub
        Dim l As New clsAutocadLine
        With l
            .x1 = startPt.X
            .y1 = startPt.Y
            .x2 = midPt.X
            .y2 = midPt.Y
            .lineLayer = lineLayer
        End With
        container.lines.Add(l)
        l = New clsAutocadLine
        With l
            .x1 = midPt.X
            .y1 = midPt.Y
            .x2 = endPt.X
            .y2 = endPt.Y
            .lineLayer = lineLayer
        End With
        container.lines.Add(l)

        Dim b As New clsAutocadBlock
        With b
            .x = endPt.X
            .y = endPt.Y
            .blockLayer = arrowLayer
            .name = arrowName
            .xScale = 1
            .yScale = 1
            .zScale = 1
            .angle = arrowAngle
        End With
        container.blocks.Add(b)
    End Sub
End Class


Public Class clsARDDictionary
    ''' <summary>
    ''' Reads the value stored under the DataLocation key through returnData.
    ''' </summary>
    Public Function returnDataLocation() As String
        Dim output As String
        Try
            output = returnData("DataLocation")
        Catch ex As Exception
        End Try
        Return output
    End Function

    ''' <summary>
    ''' Writes under the same DataLocation key that returnDataLocation reads.
    ''' </summary>
    Public Sub saveDataLocation(ByRef Location As String)
        addData("DataLocation", Location)
    End Sub

    '**********************************************************************************************
    'Purpose:   Add a new xrecord to the ARDDictionary
    '
    'Inputs:    key - the search key for the xrecord
    '           data - the data to be stored in the xrecord
    '
    'Outputs:   N/A
    '**********************************************************************************************
    Public Sub addData(key As String, data As String)

        Dim DocLock As DocumentLock = Nothing

        ' With no active document nothing is written and no error is raised.
        Dim AcDoc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        If AcDoc Is Nothing Then Exit Sub

        Try
            ' The document stays locked for the whole transaction, and the lock is released in
            ' Finally.
            DocLock = AcDoc.LockDocument
            Dim Db As Database = HostApplicationServices.WorkingDatabase

            Using Trans As Transaction = AcDoc.TransactionManager.StartTransaction

                Dim NameObjDict As DBDictionary = Trans.GetObject(AcDoc.Database.NamedObjectsDictionaryId, OpenMode.ForWrite, False)
                Dim ARDDict As DBDictionary

                ' GetAt throws when the key is absent, so the Catch path creates ARDDictionary and
                ' registers it; this is why the named objects dictionary is opened for write.
                Try
                    ARDDict = Trans.GetObject(NameObjDict.GetAt("ARDDictionary"), OpenMode.ForRead)
                Catch
                    ARDDict = New DBDictionary
                    NameObjDict.SetAt("ARDDictionary", ARDDict)
                    Trans.AddNewlyCreatedDBObject(ARDDict, True)
                End Try

                Dim myXrecord As Xrecord
                Try
                    ' An existing key has its data replaced by one text value; a missing key makes
                    ' GetAt throw, and a new xrecord is built instead.
                    myXrecord = Trans.GetObject(ARDDict.GetAt(key), OpenMode.ForWrite)
                    myXrecord.Data = New ResultBuffer(New TypedValue(DxfCode.Text, data))
                Catch
                    myXrecord = New Xrecord
                    myXrecord.Data = New ResultBuffer(New TypedValue(DxfCode.Text, data))

                    ' ARDDict may have been opened for read by the lookup, so it is upgraded
                    ' before the new key is added.
                    ARDDict.UpgradeOpen()
                    ARDDict.SetAt(key, myXrecord)
                    Trans.AddNewlyCreatedDBObject(myXrecord, True)
                End Try
                ' An exception before Commit leaves the transaction uncommitted, so disposing it
                ' discards the changes and the empty Catch hides the error.
                Trans.Commit()
            End Using

        Catch ex As Exception

        Finally
            DocLock.Dispose()
        End Try
    End Sub

    '**********************************************************************************************
    'Purpose:   Delete an xrecord
    '
    'Inputs:    key - the search key used to find the xrecord to be deleted
    '**********************************************************************************************
    Public Function deleteData(key As String) As Boolean
        Dim projDoc As Bricscad.ApplicationServices.Document
        Dim myDocLock As DocumentLock = Nothing

        projDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        ' With no active document the function returns its default, False.
        If projDoc Is Nothing Then Exit Function

        Try
            myDocLock = projDoc.LockDocument
            Dim db As Database = HostApplicationServices.WorkingDatabase

            Using t As Transaction = db.TransactionManager.StartTransaction
                Dim nod As DBDictionary = t.GetObject(db.NamedObjectsDictionaryId, OpenMode.ForWrite, False)
                Dim xDict As DBDictionary
                Try
                    ' As in addData, a missing ARDDictionary is created and committed here, so a
                    ' delete on a drawing without one still leaves an empty dictionary behind.
                    xDict = t.GetObject(nod.GetAt("ARDDictionary"), OpenMode.ForRead)
                Catch
                    xDict = New DBDictionary
                    nod.SetAt("ARDDictionary", xDict)
                    t.AddNewlyCreatedDBObject(xDict, True)
                End Try
                Try
                    ' A missing key throws inside this Try and the result stays False; True is
                    ' returned only when the key existed and its xrecord was removed from the
                    ' dictionary.
                    Dim xRec As Xrecord = t.GetObject(xDict.GetAt(key), OpenMode.ForWrite)
                    xDict.UpgradeOpen()
                    xDict.Remove(xRec.ObjectId)
                    deleteData = True
                Catch

                End Try
                t.Commit()
            End Using
        Catch ex As Exception
            debugPrintException(ex)
            deleteData = False
        Finally
            myDocLock.Dispose()
        End Try
    End Function

    '**********************************************************************************************
    'Purpose:   get the data from the xrecord
    '
    'Inputs:    key - the search key used to get the data
    '
    'Outputs:   The contents of the requred xrecord
    '**********************************************************************************************
    Public Function returnData(key As String) As String
        Dim ouput As String = ""

        Dim r As ResultBuffer
        Dim projDoc As Document
        Dim myDocLock As DocumentLock = Nothing

        Try
            projDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Catch ex As Exception
            Return ""
        End Try
        ' Returns an empty string when there is no active document or reading it throws.
        If projDoc Is Nothing Then Return ""

        Try
            myDocLock = projDoc.LockDocument
            Dim db As Database = HostApplicationServices.WorkingDatabase

            Using t As Transaction = projDoc.TransactionManager.StartTransaction
                Dim nod As DBDictionary = t.GetObject(projDoc.Database.NamedObjectsDictionaryId, OpenMode.ForWrite, False)
                Dim xDict As DBDictionary
                Try
                    ' Even a read creates ARDDictionary when it is absent, because the Catch adds
                    ' it and the transaction is then committed.
                    xDict = t.GetObject(nod.GetAt("ARDDictionary"), OpenMode.ForRead)
                Catch
                    xDict = New DBDictionary
                    nod.SetAt("ARDDictionary", xDict)
                    t.AddNewlyCreatedDBObject(xDict, True)
                End Try
                Try
                    Dim xRec As Xrecord = t.GetObject(xDict.GetAt(key), OpenMode.ForRead)
                    r = xRec.Data
                    If r Is Nothing Then
                        ouput = ""
                    Else
                        ' Only the first typed value is returned, converted to text; an empty
                        ' buffer or a missing key gives an empty string.
                        For Each itm As TypedValue In r
                            ouput = itm.Value.ToString
                            Exit For
                        Next
                    End If
                Catch
                    ouput = ""
                End Try
                t.Commit()
            End Using
        Catch ex As Exception
        Finally
            myDocLock.Dispose()
        End Try
        Return ouput
    End Function

End Class
Public Class clsARDObjectTypes
    ''' <summary>
    ''' Fills the combo with a blank entry and four types, and alignmentName is not used; Busbay and
    ''' the linking, annotation and grading types are mapped below but not offered here.
    ''' </summary>
    Public Shared Sub fillCombo(cbo As ComboBox, alignmentName As String)
        cbo.Items.Clear()
        cbo.Items.Add(" ")
        cbo.Items.Add("Road")
        cbo.Items.Add("Kerb Return")
        cbo.Items.Add("Cul-de-sac")
        cbo.Items.Add("Knuckle")

    End Sub
    ''' <summary>
    ''' Maps a type name to its code, ignoring case under Option Compare Text; any unknown name
    ''' gives a single space, the same as the blank entry.
    ''' </summary>
    Public Shared Function return2LetterCode(objectType As String) As String
        Select Case objectType
            Case " " : Return " "
            Case "Road" : Return "R-"
            Case "Kerb Return" : Return "K-"
            Case "Cul-de-sac" : Return "CDS-"
            Case "Knuckle" : Return "N-"
            Case "Busbay" : Return "B-"
            Case "Linking Object" : Return "L-"
            Case "Annotation Object" : Return "A-"
            Case "Grading Object" : Return "G-"
            Case Else : Return " "
        End Select
    End Function
    ''' <summary>
    ''' Inverse of return2LetterCode; e.g. "cds-" is upper-cased to "CDS-" and returns Cul-de-sac,
    ''' while unknown codes give a single space.
    ''' </summary>
    Public Shared Function returnFullObjectType(twoLetterCode As String) As String
        Select Case UCase(twoLetterCode)
            Case " " : Return " "
            Case "R-" : Return "Road"
            Case "K-" : Return "Kerb Return"
            Case "CDS-" : Return "Cul-de-sac"
            Case "N-" : Return "Knuckle"
            Case "B-" : Return "Busbay"
            Case "L-" : Return "Linking Object"
            Case "A-" : Return "Annotation Object"
            Case "G-" : Return "Grading Object"
            Case Else : Return " "
        End Select
    End Function
End Class

Public Class clsARDTableStyle0
    Public textstyle As String
    Public rowheight As Double
    Public textheight As Double

    ''' <summary>
    ''' Splits a comma line, skips field 0, and reads fields 1 to 3 as text style, row height and
    ''' text height; e.g. "x,Arial,5,3.5" gives Arial, 5 and 3.5. On Error Resume Next lets a short
    ''' line leave the missing fields at their current values, which for a new object are Nothing
    ''' and 0.
    ''' </summary>
    Public Sub breakstring(Data As String)
        Dim l() As String
        l = Split(Data, ",")
        On Error Resume Next
        textstyle = l(1)
        rowheight = Val(l(2))
        textheight = Val(l(3))
    End Sub
End Class

''' <summary>
''' A named style whose rows hold per-row text settings; readtables leaves every style with at least
''' four rows.
''' </summary>
Public Class clsARDTableStyle1
    Public stylename As String
    Public rows As New List(Of clsARDTableStyle0)

End Class
Public Class clsARDTableStyle2
    Public tablestyles As New List(Of clsARDTableStyle1)


    ''' <summary>
    ''' Loading runs in the constructor, so each new instance reads the file again.
    ''' </summary>
    Public Sub New()
        readtables()

    End Sub
    Public Sub readtables()
        Dim FileName As String
        ' commonFolder is joined directly to the file name, so it must already end with a path
        ' separator.
        FileName = zdat.filePaths.commonFolder & "ardtablestyles.txt"

        Dim l1 As clsARDTableStyle1
        Dim l0 As clsARDTableStyle0
        Dim datafile() As String
        ' Without the file, one Standard style is built with four Arial rows: row heights 8, 5, 5
        ' and 4 with text heights 6, 3.5, 3.5 and 2.5.
        If PBFileExists(FileName) = False Then

            l1 = New clsARDTableStyle1
            l1.stylename = "Standard"
            l0 = New clsARDTableStyle0
            l0.textstyle = "Arial"
            l0.rowheight = 8
            l0.textheight = 6
            l1.rows.Add(l0)
            l0 = New clsARDTableStyle0
            l0.textstyle = "Arial"
            l0.rowheight = 5
            l0.textheight = 3.5
            l1.rows.Add(l0)
            l0 = New clsARDTableStyle0
            l0.textstyle = "Arial"
            l0.rowheight = 5
            l0.textheight = 3.5
            l1.rows.Add(l0)
            l0 = New clsARDTableStyle0
            l0.textstyle = "Arial"
            l0.rowheight = 4
            l0.textheight = 2.5
            l1.rows.Add(l0)

            tablestyles.Add(l1)

        Else
            datafile = IO.File.ReadAllLines(FileName)
            For Each Data As String In datafile
                ' A line starting with # opens a new style named by the rest of the line; every
                ' other line becomes a row of the latest style, and rows that come before the
                ' first # line are dropped.
                If Mid(Data, 1, 1) = "#" Then
                    l1 = New clsARDTableStyle1
                    l1.stylename = Mid(Data, 2)
                    tablestyles.Add(l1)
                Else
                    l0 = New clsARDTableStyle0
                    l0.breakstring(Data)
                    If l1 IsNot Nothing Then l1.rows.Add(l0)
                End If
            Next
            For Each t As clsARDTableStyle1 In tablestyles
                ' A style with fewer than four rows gets four default rows appended rather than
                ' being topped up to four; e.g. a style with two rows ends up with six.
                If t.rows.Count < 4 Then
                    For i As Integer = 1 To 4
                        l0 = New clsARDTableStyle0
                        l0.textstyle = "Arial"
                        l0.rowheight = 4
                        l0.textheight = 2.5
                        t.rows.Add(l0)
                    Next

                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Lists style names in load order, so the first combo entry is the style that returnStyle
    ''' falls back to.
    ''' </summary>
    Public Sub fillcombo(cbo As ComboBox)
        cbo.Items.Clear()
        For Each t1 As clsARDTableStyle1 In tablestyles
            cbo.Items.Add(t1.stylename)
        Next

    End Sub
    ''' <summary>
    ''' Matches names case-insensitively under Option Compare Text and falls back to the first style
    ''' for an unknown name; that fallback needs at least one style, which the missing-file path
    ''' always supplies.
    ''' </summary>
    Public Function returnStyle(name As String) As clsARDTableStyle1
        For Each t1 As clsARDTableStyle1 In tablestyles
            If t1.stylename = name Then
                Return t1
            End If
        Next
        Return tablestyles(0)

    End Function

End Class
