' Helpers for the active BricsCAD drawing. They read XData into string arrays, measure text, list,
' check and create layouts, erase or collect entities by an XData key, fill a table-style combo
' box, and bring windows to the front. getXData puts the first typed value at index 1, so the key
' text sits at index 2, and the routines that erase or collect entities read that slot. Most
' drawing routines lock the active document, do their work inside one transaction, and wrap it
' between creating a clsIgnoreObjectModify and calling its resetIgnoreSetting. Option Compare Text
' makes plain = comparisons between strings in this file ignore case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports torriRia.modStartup
Imports torriRia.clsSTopography
Imports BricscadApp
Imports Bricscad
Imports BricscadDb
Imports BricscadGe
Imports Teigha
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.ApplicationServices
Imports Teigha.GraphicsInterface
Imports Bricscad.Runtime
Imports Bricscad.EditorInput
Imports Bricscad.ApplicationServices
Imports Bricscad.Windows
Imports System.Collections.Generic
Imports System.Text
Imports torriRia.clsDRAINAGENT
Imports torriRia.modPublics
Imports System.Math
Imports torriRia.clsCoor
Imports torriRia.clsCOORS
Imports Teigha.Colors
Imports System.Drawing
Imports Bricscad.Colors
Imports torriRia.modStandardRoutines
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports GeometryGym.Ifc
Imports BricscadGi

Partial Public Class clsACW

    ''' <summary>
    ''' Copies each typed value of the buffer, as text, into the array starting at index 1, and
    ''' leaves index 0 empty. For example, a buffer with two values gives a three-slot array whose
    ''' slots 1 and 2 hold them. Callers test UBound &gt;= 2 before reading the second value.
    ''' </summary>
    Public Shared Sub getXData(ByVal resbuf As ResultBuffer, ByRef myxdata() As String)
        ' ** Return an array of strings from an XDATA resultbuffer
        'Obviously we are storing string values and we are not talking about point values (DXF = 1010) here
        If resbuf Is Nothing Then
            ' With no buffer, the array has one empty slot, so UBound is 0 and callers' index-2
            ' checks fail without an exception.
            ReDim myxdata(0)
            Return
        End If

        Dim rb As TypedValue
        Dim objEnumerator As System.Collections.IEnumerator = resbuf.GetEnumerator()
        Dim count As Integer = 0

        ' Starts from a fresh one-slot array, so values from an earlier call never survive when
        ' the same array variable is reused.
        ReDim myxdata(0)
        While objEnumerator.MoveNext()
            rb = CType(objEnumerator.Current, TypedValue)
            count += 1
            ' Grows the array by one slot for each value, so the last index always equals the
            ' number of values read.
            ReDim Preserve myxdata(count)
            myxdata(count) = rb.Value.ToString()
        End While
    End Sub


    ''' <summary>
    ''' Measures text by building a temporary DBText at the origin and reading its bounds; the
    ''' entity is never added to the database and is disposed by the Using block.
    ''' </summary>
    Public Overloads Shared Sub textSize(ByVal text As String, ByVal textStyle As String, ByVal specifiedTextHeight As Double, ByRef textWidth As Double, ByRef textHeight As Double)
        ' ** Just return the height & width of a particular length of text  [no rotation values]
        If Trim(text) = "" Then text = "A"

        ' A zero or tiny height would give degenerate bounds, so for example 0 becomes 0.001.
        If specifiedTextHeight < 0.0001 Then specifiedTextHeight = 0.001

        Using acText As New DBText()
            acText.TextString = text
            acText.Height = specifiedTextHeight
            ' Style keys are looked up in upper case, so zdat.textStyleID must be keyed by
            ' upper-case style names for a match.
            If zdat.textStyleID.ContainsKey(UCase(textStyle)) Then
                acText.TextStyleId = zdat.textStyleID(UCase(textStyle)).ObjectId
                acText.WidthFactor = zdat.textStyleID(UCase(textStyle)).xscale
                acText.Oblique = zdat.textStyleID(UCase(textStyle)).obliqueAngle
            Else
                ' Unknown styles fall back to the "__ARDTEXTDEF" entry, which must exist in
                ' zdat.textStyleID; the oblique angle stays at its default in this branch.
                acText.TextStyleId = zdat.textStyleID("__ARDTEXTDEF").ObjectId
                acText.WidthFactor = zdat.textStyleID("__ARDTEXTDEF").xscale
            End If
            ' Left and baseline alignment at the origin make the bounds' maximum corner equal to
            ' the width and the height above the baseline.
            acText.HorizontalMode = TextHorizontalMode.TextLeft ' acAlignmentLeft
            acText.VerticalMode = TextVerticalMode.TextBase
            acText.Position = New Point3d(0, 0, 0)
            Dim ext As Extents3d = acText.Bounds
            ' Only MaxPoint is read, so any part of the glyphs below the baseline is not counted
            ' in the returned height.
            textHeight = ext.MaxPoint.Y
            textWidth = ext.MaxPoint.X
        End Using
    End Sub

    ''' <summary>
    ''' Suspends the modeless form, asks for a point so the user can wheel-zoom and pan the drawing,
    ''' and gives control back when the request ends.
    ''' </summary>
    Public Shared Sub zoomPanOnForm(ByVal form As System.Windows.Forms.Form)
        'zooms and pans in AutoCAD whilst modeless form is being used
        Dim ed As Bricscad.EditorInput.Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor

        ' The object returned by StartUserInteraction is disposed by the Using block, which ends
        ' the interaction and restores the form.
        Using ed.StartUserInteraction(interactForm(form))
            ' Cancelling with ESC may surface as an exception; it is swallowed so the form always
            ' gets control back.
            Try
                getMess1 = gettext(3655, "Use wheel zoom/pan.  Press ESC to finish")
                GetPoint(getMess1)
            Catch ex As System.Exception
            End Try
        End Using

    End Sub


    ''' <summary>
    ''' Reads the table styles through the COM document's "acad_tablestyle" dictionary rather than
    ''' through a transaction.
    ''' </summary>
    Public Shared Sub fillComboTableStyleNames(ByVal cboTableStyle As System.Windows.Forms.ComboBox)
        ' ** Fills a combo box with a list of all table style names
        Dim bdoc As BricscadApp.AcadDocument = acadDWG()
        Dim ts As BricscadDb.AcadDictionary = bdoc.Dictionaries.Item("acad_tablestyle")

        ' Clearing first means repeated calls replace the list instead of appending duplicate
        ' names.
        cboTableStyle.Items.Clear()
        For Each ts1 As BricscadDb.AcadTableStyle In ts
            cboTableStyle.Items.Add(ts1.Name)
        Next

    End Sub

    ''' <summary>
    ''' Brings the CAD main window to the foreground through the Win32 SetForegroundWindow call.
    ''' </summary>
    Public Shared Sub ontop()
        SetForegroundWindow(Bricscad.ApplicationServices.Application.MainWindow.Handle)
    End Sub

    ''' <summary>
    ''' Returns False when no matching Notepad window exists, and True otherwise, even if the window
    ''' could not be focused.
    ''' </summary>
    Public Shared Function notepadontop()
        ' ** Try to find any notepad open with "-Vol.txt" in the name
        Dim w As IntPtr = New IntPtr(0)
        ' Only processes named "notepad" are searched; the first one whose title contains the
        ' marker wins.
        Dim allProcessArray() As Process = Process.GetProcessesByName("notepad")
        Dim bb As Boolean = False
        Dim ss As String
        For Each f As Process In allProcessArray
            ss = f.MainWindowTitle
            ' InStr with CompareMethod.Text ignores case, so "-VOL.TXT" in a title also matches.
            If InStr(ss, "-Vol.txt", CompareMethod.Text) > 0 Then
                w = f.MainWindowHandle
                bb = True
                Exit For
            End If
        Next
        If Not bb Then Return False
        ' A process without a main window handle counts as found but is not brought forward.
        If w.Equals(IntPtr.Zero) Then
        Else
            SetForegroundWindow(w)
        End If
        ' Pumps pending messages so the focus change is processed before returning.
        System.Windows.Forms.Application.DoEvents()
        Return True
    End Function

    ' This is to avoid a problem with modeless forms when using zoom/pan during userinteraction
    Public Shared Function interactForm(ByVal form As System.Windows.Forms.Form) As System.Windows.Forms.Form
        Return form
    End Function

    ''' <summary>
    ''' Appends to the caller's list, without clearing it, the COM wrapper of each lightweight
    ''' polyline in model space whose layer is in layerList.
    ''' </summary>
    Public Shared Sub findPolyLines(ByVal layerList As List(Of String), ByVal polys As List(Of BricscadDb.AcadLWPolyline))

        ' ** Find all polylines  (could be more general)  that have the layerName - adds them to the list
        ' ** Could be speeded up using selectonscreen    + use of a filter?
        Dim db As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        ' Created before the scan; resetIgnoreSetting is called on both the error path and the
        ' normal path.
        Dim ab As clsIgnoreObjectModify = New clsIgnoreObjectModify

        Try
            Dim doc As Bricscad.ApplicationServices.Document
            Dim trans As Transaction
            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            Dim acBlkTbl As BlockTable
            Dim acBlkTblRec As BlockTableRecord
            trans = db.TransactionManager.StartTransaction
            Using trans
                acBlkTbl = CType(trans.GetObject(doc.Database.BlockTableId, OpenMode.ForRead), BlockTable)
                acBlkTblRec = CType(trans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
                Dim cnt As Integer = 0
                For Each objid As ObjectId In acBlkTblRec
                    Try
                        Dim ent As Entity = CType(trans.GetObject(objid,
                                         OpenMode.ForRead), Entity)
                        cnt += 1
                        ' The layer name is upper-cased and List.Contains compares exactly, so
                        ' layerList must hold upper-case names.
                        If layerList.Contains(UCase(ent.Layer)) Then
                            ' The exact type name "Polyline" matches lightweight polylines only;
                            ' 2D and 3D polylines have other type names and are skipped.
                            If ent.GetType().Name = "Polyline" Then polys.Add(CType(ent.AcadObject, BricscadDb.AcadLWPolyline))
                        End If
                    Catch
                    End Try
                Next
                ' Nothing is modified, so the commit only ends the read transaction; entities that
                ' fail to open are skipped by the empty Catch.
                trans.Commit()  ' commit
            End Using           ' commit
        Catch e As System.Exception
            ab.resetIgnoreSetting()
            debugPrintException(e)
        End Try
        ab.resetIgnoreSetting()

    End Sub

    ''' <summary>
    ''' Creates a paper-space layout with the given name unless a layout of that name already
    ''' exists, in which case it does nothing.
    ''' </summary>
    Public Shared Sub createNetLayout(ByVal newLayoutName As String)

        Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Dim acTransMgr As Teigha.DatabaseServices.TransactionManager
        Dim trans As Transaction
        Dim newLayout As Boolean = True
        Dim aDoc As Bricscad.ApplicationServices.Document
        Dim lock As Bricscad.ApplicationServices.DocumentLock
        Dim a As clsIgnoreObjectModify
        ' Invalid characters are stripped before use, and an informational entry is added to the
        ' global error list saying so.
        If invalidCharacterInLabelName(newLayoutName) Then
            Dim s As String = "Invalid characters removed in Layout name"
            s &= " " & newLayoutName
            Dim e As New clsErrorReport(s, errorlevel.isinformation)
            addglobalerror(e)
            newLayoutName = removeInvalidCharFUN(newLayoutName)
        End If

        lock = Nothing
        a = New clsIgnoreObjectModify

        Try
            aDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            lock = aDoc.LockDocument
            'check whether layout exists already
            Using ln1 As Transaction = db.TransactionManager.StartTransaction
                ' Under Option Compare Text the key comparison below ignores case, so "Sheet1"
                ' counts as existing when "SHEET1" is present.
                Dim lays As DBDictionary = ln1.GetObject(db.LayoutDictionaryId, OpenMode.ForRead)
                Dim entry As DBDictionaryEntry
                For Each objectWithNameValuePairs As DBDictionaryEntry In lays
                    entry = objectWithNameValuePairs
                    Dim this As String = entry.Key
                    If this = newLayoutName Then
                        newLayout = False
                        Exit For
                    End If
                Next
                ln1.Commit()
                lays.Dispose()
            End Using
            ' Creation runs in a separate transaction from the document's manager, after the
            ' read-only check has finished.
            If newLayout Then
                ' Create the new layout
                acTransMgr = doc.TransactionManager
                trans = acTransMgr.StartTransaction
                Dim createdLayout As Teigha.DatabaseServices.Layout
                Dim lm As Teigha.DatabaseServices.LayoutManager = Teigha.DatabaseServices.LayoutManager.Current
                ' LayoutManager.Current creates the layout and returns its id; the object is
                ' opened only so it can be disposed after the commit.
                createdLayout = lm.CreateLayout(newLayoutName).GetObject(OpenMode.ForRead)
                ' Commit the transaction
                trans.Commit()
                createdLayout.Dispose()
                lm.Dispose()
                trans.Dispose()
                acTransMgr.Dispose()
            End If
        Finally
            ' The document lock is released even if creation throws; the clsIgnoreObjectModify
            ' reset below runs only on success.
            lock.Dispose()
        End Try
        a.resetIgnoreSetting()
    End Sub


    ''' <summary>
    ''' Returns True when a layout key matches the name exactly; the match ignores case because of
    ''' Option Compare Text.
    ''' </summary>
    Public Overloads Shared Function layoutexists(ByVal newLayoutName As String) As Boolean
        'function to test if a Layout name already exists
        Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Dim acTransMgr As Teigha.DatabaseServices.TransactionManager
        Dim trans As Transaction
        Dim newLayout As Boolean = True
        Dim exists As Boolean = False

        Dim aDoc As Bricscad.ApplicationServices.Document
        Dim lock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim a As clsIgnoreObjectModify = New clsIgnoreObjectModify
        Try
            aDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            lock = aDoc.LockDocument
            Using ln1 As Transaction = db.TransactionManager.StartTransaction
                Dim lays As DBDictionary = ln1.GetObject(db.LayoutDictionaryId, OpenMode.ForRead)
                Dim entry As DBDictionaryEntry
                For Each objectWithNameValuePairs As DBDictionaryEntry In lays
                    entry = objectWithNameValuePairs
                    Dim this As String = entry.Key
                    If this = newLayoutName Then
                        newLayout = False
                        exists = True
                        Exit For
                    End If
                Next
                ln1.Commit()
                lays.Dispose()
            End Using   'End using block dictionary
        Finally
            a.resetIgnoreSetting()
            lock.Dispose()
        End Try
        a.resetIgnoreSetting()

        Return exists
    End Function

    ''' <summary>
    ''' Returns the upper-cased names of all layouts in dictionary order, leaving out the
    ''' model-space layout named "MODEL".
    ''' </summary>
    Public Shared Function layoutList() As List(Of String)
        'function to return the names of all layouts except MODEL
        Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Dim acTransMgr As Teigha.DatabaseServices.TransactionManager
        Dim trans As Transaction
        Dim newLayout As Boolean = True
        Dim exists As Boolean = False

        Dim aDoc As Bricscad.ApplicationServices.Document
        Dim lock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim a As clsIgnoreObjectModify = New clsIgnoreObjectModify
        Dim lList As New List(Of String)
        Try
            aDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            lock = aDoc.LockDocument
            Using ln1 As Transaction = db.TransactionManager.StartTransaction
                Dim lays As DBDictionary = ln1.GetObject(db.LayoutDictionaryId, OpenMode.ForRead)
                Dim entry As DBDictionaryEntry
                For Each objectWithNameValuePairs As DBDictionaryEntry In lays
                    entry = objectWithNameValuePairs
                    ' Upper-casing first lets the "MODEL" test catch any spelling of that name.
                    Dim this As String = UCase(entry.Key)
                    If this <> "MODEL" Then
                        lList.Add(this)
                    End If
                Next
                ln1.Commit()
                lays.Dispose()
            End Using   'End using block dictionary
        Finally
            a.resetIgnoreSetting()
            lock.Dispose()
        End Try
        a.resetIgnoreSetting()

        Return lList
    End Function


    ''' <summary>
    ''' Tests whether any layout name starts with the given text; the text is trimmed and
    ''' upper-cased first.
    ''' </summary>
    Public Overloads Shared Function layoutexists(ByVal newLayoutName As String, ByVal asSubstring As Boolean) As Boolean
        'function to test if a Layout name already exists
        Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Dim acTransMgr As Teigha.DatabaseServices.TransactionManager
        Dim trans As Transaction
        Dim newLayout As Boolean = True
        Dim exists As Boolean = False

        Dim aDoc As Bricscad.ApplicationServices.Document
        Dim lock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim a As clsIgnoreObjectModify = New clsIgnoreObjectModify

        newLayoutName = Trim(UCase(newLayoutName))
        Dim tlen As Integer = newLayoutName.Length

        Try
            aDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            lock = aDoc.LockDocument
            Using ln1 As Transaction = db.TransactionManager.StartTransaction
                Dim lays As DBDictionary = ln1.GetObject(db.LayoutDictionaryId, OpenMode.ForRead)
                Dim entry As DBDictionaryEntry
                For Each objectWithNameValuePairs As DBDictionaryEntry In lays
                    entry = objectWithNameValuePairs
                    Dim this As String = UCase(entry.Key)
                    ' Mid takes the first tlen characters of the key, so for example "SEC" matches
                    ' "SECTION A"; keys shorter than the text return whole and fail.
                    Dim this1 As String = Mid(this, 1, tlen)
                    ' An empty search text gives tlen 0 and an empty prefix, so it matches the
                    ' first layout found.
                    If this1 = newLayoutName Then
                        newLayout = False
                        exists = True
                        Exit For
                    End If
                Next
                ln1.Commit()
                lays.Dispose()
            End Using   'End using block dictionary
        Finally
            a.resetIgnoreSetting()
            lock.Dispose()
        End Try
        a.resetIgnoreSetting()

        Return exists
    End Function

    ''' <summary>
    ''' Erases every entity in the named layout's block except viewports; an unknown name or a
    ''' failure to open it is caught, and the commit then changes nothing.
    ''' </summary>
    Public Shared Sub deleteEntitiesFromLayout(ByVal layOutName As String)
        'deletes all entities with particular layout in modelspace
        Dim a As clsIgnoreObjectModify = New clsIgnoreObjectModify
        Dim db As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Using Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument
            Using trans As Transaction = db.TransactionManager.StartTransaction
                Dim lm As Teigha.DatabaseServices.LayoutManager = Teigha.DatabaseServices.LayoutManager.Current
                Try
                    ' The layout block is found through the layout record's BlockTableRecordId,
                    ' not through the block table.
                    Dim layout As Teigha.DatabaseServices.Layout = trans.GetObject(lm.GetLayoutId(layOutName), OpenMode.ForRead)
                    Dim btr As BlockTableRecord = trans.GetObject(layout.BlockTableRecordId, OpenMode.ForRead)
                    For Each objid As ObjectId In btr
                        Try
                            Dim ent As Entity = trans.GetObject(objid, OpenMode.ForWrite)
                            ' Viewports are kept so the layout still displays after it is cleared.
                            If ent.GetType().Name = "Viewport" Then
                            Else
                                ent.Erase()
                            End If
                        Catch ex As System.Exception
                            Dim k As Integer = 5
                        End Try
                    Next
                Catch e As System.Exception
                End Try
                ' Entities that fail to open or erase are skipped, and the erases already made are
                ' still committed.
                trans.Commit()
            End Using
        End Using
        a.resetIgnoreSetting()
    End Sub

    ''' <summary>
    ''' Each matched text, polyline or block reference adds two entries: a geometry record, then its
    ''' XData key string. Other entity types whose key matches are ignored.
    ''' </summary>
    Public Shared Function returnEntitiesFromLayout(ByVal layOutName As String, ByVal checklist As List(Of String)) As List(Of String)
        'returns entities with xdata string relating to the entity name such as  Eng-line, Eng-text, Eng-levelcontour etc
        'List of strings is used not to store the entities themselves but strings that represent texts, Polylines and block references
        'The string begins with "T", "P" or "B" and is followed by a "|"  then more fields each separated with a "|"
        Dim ll As List(Of String) = New List(Of String)
        Dim s As String
        Dim value As Long
        Dim db As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Dim lock As Bricscad.ApplicationServices.DocumentLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument
        Dim objid As ObjectId
        Using lock
            Using trans As Transaction = db.TransactionManager.StartTransaction
                Dim lm As Teigha.DatabaseServices.LayoutManager = Teigha.DatabaseServices.LayoutManager.Current
                Try
                    Dim layout As Teigha.DatabaseServices.Layout = trans.GetObject(lm.GetLayoutId(layOutName), OpenMode.ForRead)
                    Dim btr As BlockTableRecord = trans.GetObject(layout.BlockTableRecordId, OpenMode.ForRead)
                    For Each objid In btr
                        Try
                            Dim ent As Entity = trans.GetObject(objid, OpenMode.ForRead)
                            Dim ss As String()
                            ' Reads XData by object id through another overload and keeps the
                            ' value at index 2, the same slot the other routines test.
                            getXData(objid, ss, value, fixforlong)
                            If UBound(ss) >= 2 Then
                                s = ss(2)
                            Else
                                s = ""
                            End If
                            If Trim(s) <> "" Then
                                Dim flag As Boolean = False
                                For Each s1 As String In checklist
                                    ' The entity is kept if any checklist entry occurs in the key,
                                    ' ignoring case; the first hit is enough.
                                    If InStr(s, s1, CompareMethod.Text) > 0 Then
                                        flag = True
                                        Exit For
                                    End If
                                Next
                                If flag Then
                                    If TypeOf ent Is DBText Then
                                        Dim acText As DBText = ent
                                        ' Text record: "T|x | y | rotation", with spaces around
                                        ' the later separators, so a reader must trim fields. The
                                        ' rotation is in radians, and numbers use the current
                                        ' culture's formatting.
                                        ll.Add("T|" & acText.Position.X & " | " & acText.Position.Y & " | " & acText.Rotation)
                                        ll.Add(s)
                                    ElseIf TypeOf ent Is Polyline Then
                                        Dim pline As Polyline = ent
                                        Dim ss2 As New StringBuilder
                                        ss2.Append("P|")
                                        ' Polyline record lists the 2D vertices as x|y pairs with
                                        ' a trailing separator; vertices (0,0) and (5,2) give
                                        ' "P|0|0|5|2|". Bulges and elevation are not recorded.
                                        For j As Integer = 0 To pline.NumberOfVertices - 1
                                            Dim mid As Point2d = pline.GetPoint2dAt(j)
                                            ss2.Append(mid.X)
                                            ss2.Append("|")
                                            ss2.Append(mid.Y)
                                            ss2.Append("|")
                                        Next
                                        ' The key string is added right after its geometry record,
                                        ' so the list always alternates record, key.
                                        ll.Add(ss2.ToString)
                                        ll.Add(s)
                                    ElseIf TypeOf ent Is BlockReference Then
                                        Dim bref As BlockReference = ent
                                        ll.Add("B|" & bref.Position.X & " | " & bref.Position.Y & " | " & bref.Rotation)
                                        ll.Add(s)
                                    End If
                                End If
                            End If
                        Catch ex As System.Exception
                            Dim k As Integer = 5
                        End Try
                    Next
                Catch e As System.Exception
                End Try
                trans.Commit()  ' commit
            End Using           ' commit
        End Using
        Return ll
    End Function


    ''' <summary>
    ''' Erases model-space entities whose XData value at index 2 contains the given key, ignoring
    ''' case, and keeps viewports.
    ''' </summary>
    Public Shared Sub deleteEntitiesFromModelSpace(ByVal xdatakey As String)
        'Deletes entities from MODELSPACE that have a key already on the ModelSpace entities
        ' The ResultBuffer has several "values"  for  real date and text types
        ' In this current version, each entity is expected to have only one KEY  and then that key or keys are stored to the ResultBuffer

        Dim a As clsIgnoreObjectModify = New clsIgnoreObjectModify
        Dim lock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Try
            Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            lock = doc.LockDocument
            Dim db As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            Try

                Dim d As Bricscad.ApplicationServices.Document
                Dim trans As Transaction
                d = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                Dim acBlkTbl As BlockTable
                Dim acBlkTblRec As BlockTableRecord
                Dim ss As String()
                trans = db.TransactionManager.StartTransaction()
                Using trans
                    acBlkTbl = CType(trans.GetObject(d.Database.BlockTableId, OpenMode.ForRead), BlockTable)
                    ' Model space is opened for write because entities are erased while it is
                    ' being enumerated.
                    acBlkTblRec = CType(trans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                    For Each objid As ObjectId In acBlkTblRec
                        Try
                            Dim ent As Entity = CType(trans.GetObject(objid, OpenMode.ForWrite), Entity)
                            ' getXData rebuilds ss on each call, so a value from the previous
                            ' entity never carries over.
                            getXData(ent.XData, ss)
                            If UBound(ss) >= 2 Then
                                ' An empty key counts as found in any non-empty value, so it would
                                ' select every entity that has at least two XData values.
                                If InStr(ss(2), xdatakey, CompareMethod.Text) > 0 Then
                                    If ent.GetType().Name = "Viewport" Then
                                    Else
                                        ent.Erase()
                                    End If
                                End If
                            End If
                        Catch
                        End Try
                    Next
                    ' Entities that fail to open or erase are skipped by the empty Catch, and the
                    ' erases already made are committed.
                    trans.Commit()  ' commit
                End Using           ' commit
            Catch e As System.Exception
                debugPrintException(e)
            End Try
        Catch e As System.Exception
            debugPrintException(e)
        Finally
            lock.Dispose()
        End Try
        ' Reset runs after the lock is released and only when no exception escapes the outer
        ' block.
        a.resetIgnoreSetting()
    End Sub


End Class
