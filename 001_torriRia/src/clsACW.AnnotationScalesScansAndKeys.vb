' Helpers for the active drawing: finding or creating annotation scales and paper-space viewports,
' scanning model space for lines, polylines, arcs and single-line text, building fixed-width sort
' keys, moving string lists in and out of grid columns, and picking polylines, colours and the
' implied selection. Several routines bracket their drawing work with a new clsIgnoreObjectModify
' and a later resetIgnoreSetting call. The two scans hold a document lock and a transaction
' between fixLayerStates and lockedStatusRestore, and both calls share one dictionary of changed
' layer states. Label set-out runs in steps: LabelPlotsSetUp gathers the previous entities, the
' caller fills the plotting list, and LabelPlotsFinalise deletes the leftovers and draws the new
' set.
Option Compare Text
Imports System.Collections.Generic
Imports System.Text
Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.Geometry
Imports System.IO
Imports System.Math
Imports utilities.polygonClipping
Imports utilities.polygonClipping.clsPolygonCS
Imports vb = Microsoft.VisualBasic
Imports Teigha.Colors
Imports System.Text.RegularExpressions

Partial Public Class clsACW

    ''' <summary>
    ''' Finds the viewport whose handle equals vportlocation.viewPortHandle6 on the layout whose
    ''' name matches LayoutName10, ignoring case and surrounding spaces, and returns Nothing when no
    ''' layout or viewport matches. The viewport is opened for write, so the caller's transaction
    ''' must stay open while it is used.
    ''' </summary>
    Public Shared Function getviewport(vportlocation As clsARDViewport, acTrans As Transaction) As Viewport
        Dim doc As Document = Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Dim acDoc As Document = Application.DocumentManager.MdiActiveDocument
        Dim igm As New clsIgnoreObjectModify
        Dim oids As ObjectIdCollection
        Dim lm As LayoutManager = LayoutManager.Current
        Dim oid As ObjectId
        Dim found As Boolean

        Dim dbDic As DBDictionary = db.LayoutDictionaryId.GetObject(OpenMode.ForRead)
        For Each item As DBDictionaryEntry In dbDic
            Dim lay As Layout = item.Value.GetObject(OpenMode.ForRead)
            Dim thislayer As String = lay.LayoutName

            found = False
            If Trim(UCase(thislayer)) = Trim(UCase(vportlocation.LayoutName10)) Then found = True

            If found Then
                oid = lay.BlockTableRecordId
                oids = getViewports(db, oid, acTrans)
                ' Counting starts at 1, so the first id returned by getViewports is never
                ' compared.
                For i = 1 To oids.Count - 1
                    Dim vport As Viewport = oids.Item(i).GetObject(OpenMode.ForWrite)
                    If vport.Handle.Value = vportlocation.viewPortHandle6 Then
                        Return vport
                    End If
                Next
            End If
        Next

        igm.resetIgnoreSetting()
        Return Nothing
    End Function
    ''' <summary>
    ''' Applies an annotation scale named "CSD 1:" plus the rounded scale to the viewport. It reuses
    ''' an existing scale of that name or adds one with 1 paper unit to scale drawing units. The
    ''' scale goes onto the viewport rather than back to the caller; every path leaves the function
    ''' value at Nothing.
    ''' </summary>
    Public Shared Function getAnnoCSD(ByVal scale As Double, viewport As Viewport) As AnnotationScale
        If Application.DocumentManager.MdiActiveDocument Is Nothing Then Return Nothing
        Dim igm As New clsIgnoreObjectModify
        Dim doc As Document = Application.DocumentManager.MdiActiveDocument
        Dim db As Database = Application.DocumentManager.MdiActiveDocument.Database

        Dim context As ObjectContextManager = db.ObjectContextManager
        If context Is Nothing Then
            igm.resetIgnoreSetting()
            Return Nothing
        End If
        Dim occ As ObjectContextCollection = context.GetContextCollection("ACDB_ANNOTATIONSCALES")
        If occ Is Nothing Then
            igm.resetIgnoreSetting()
            Return Nothing
        End If
        Dim csd As AnnotationScale
        ' Format with only # placeholders rounds to a whole number, e.g. scale 250 gives "CSD
        ' 1:250" and 500.4 gives "CSD 1:500".
        Dim newName As String = "CSD 1:" & Trim(Format(scale, "##########"))
        Dim osc As ObjectContext
        osc = returnAnnoScale(newName)
        If Not osc Is Nothing Then
            viewport.AnnotationScale = osc
            igm.resetIgnoreSetting()
            Exit Function
        End If

        ' A failure to add the context is ignored; the second lookup below decides whether a
        ' usable scale now exists.
        Try

            csd = New AnnotationScale()
            csd.Name = newName
            csd.PaperUnits = 1
            csd.DrawingUnits = scale
            occ.AddContext(csd)
        Catch ex As Exception
        End Try
        ' Looks the name up again instead of using csd, so the viewport gets the context object as
        ' held by the collection.
        osc = returnAnnoScale(newName)
        If Not osc Is Nothing Then
            viewport.AnnotationScale = osc
            igm.resetIgnoreSetting()
            Exit Function
        End If

        igm.resetIgnoreSetting()
        Return Nothing
    End Function
    ''' <summary>
    ''' Does a trimmed, case-insensitive search of the drawing's annotation scale collection and
    ''' returns the first match. It returns Nothing when there is no active document, context
    ''' manager, collection or match.
    ''' </summary>
    Public Shared Function returnAnnoScale(ByVal name As String) As ObjectContext
        name = Trim(UCase(name))

        If Application.DocumentManager.MdiActiveDocument Is Nothing Then Return Nothing
        Dim db As Database = Application.DocumentManager.MdiActiveDocument.Database
        Dim acDoc As Document = Application.DocumentManager.MdiActiveDocument
        Dim context As ObjectContextManager = db.ObjectContextManager
        If context Is Nothing Then
            Return Nothing
        End If
        Dim occ As ObjectContextCollection = context.GetContextCollection("ACDB_ANNOTATIONSCALES")
        If occ Is Nothing Then
            Return Nothing
        End If

        For Each item As ObjectContext In occ
            If Trim(UCase(item.Name)) = name Then
                Return item
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a paper-space viewport through the COM interface. It is centred at the stored paper
    ''' centre shifted by xtrans and ytrans, sized in drawing units and given the stored twist, and
    ''' then the model view inside it is centred and scaled.
    ''' </summary>
    Public Shared Sub createViewportCOM(vportlocation As clsARDViewport, xtrans As Double, ytrans As Double, xdatastring As String)
        Dim igm As New clsIgnoreObjectModify

        Dim acadDoc As BricscadApp.AcadDocument = acadDWG()
        acadDoc.ActiveSpace = BricscadDb.AcActiveSpace.acPaperSpace
        Dim vp As BricscadDb.AcadPViewport

        With vportlocation
            Dim ptMin(2) As Double
            Dim data(1) As Object
            Dim index(1) As Short
            ptMin(0) = .cenxOnPaper + xtrans
            ptMin(1) = .cenyOnPaper + ytrans
            ptMin(2) = 0

            vp = acadDoc.PaperSpace.AddPViewport(ptMin, .WidthDrawingUnits, .HeightDrawingUnits)

            ' Extended data must start with the group code 1001 application name before the 1000
            ' string value, so the two entries stay in this order.
            index(0) = 1001
            data(0) = "_A_A"
            index(1) = 1000
            data(1) = xdatastring
            vp.SetXData(index, data)

            vp.TwistAngle = .TwistAngle
            vp.Display(True)
            ' Zoom calls act on the active model-space viewport, so model space is entered in this
            ' viewport before zooming and left again at the end; an error while making it active
            ' is ignored.
            acadDoc.MSpace = True
            Try
                acadDoc.ActivePViewport = vp
            Catch ex As Exception
            End Try

            Dim acadApp As BricscadApp.AcadApplication = CType(Bricscad.ApplicationServices.Application.AcadApplication, BricscadApp.AcadApplication)
            acadApp.ZoomCenter({.drawingXModelMiddle, .drawingYModelMiddle, 0}, 1)
            ' The zoom factor is relative to paper space; when zdat.myU.Text returns "M" it is
            ' multiplied by 1000, e.g. scaleP 0.002 gives 2.
            If zdat.myU.Text("M", "I") = "M" Then
                acadApp.ZoomScaled(.scaleP * 1000, BricscadDb.AcZoomScaleType.acZoomScaledRelativePSpace)
            Else
                acadApp.ZoomScaled(.scaleP, BricscadDb.AcZoomScaleType.acZoomScaledRelativePSpace)
            End If

            acadDoc.MSpace = False
        End With
        igm.resetIgnoreSetting()

    End Sub

    ''' <summary>
    ''' For each layer in layerVar, collects the ids of model-space lines, polylines and arcs on
    ''' that layer into netobjectIDLayer of every vary object listed for it. Layer names are trimmed
    ''' and upper-cased before lookup, and Option Compare Text does not reach Dictionary lookups.
    ''' Unless layerVar has its own comparer, its keys must be stored in that form.
    ''' </summary>
    Public Shared Sub scanDrawing(ByVal layerVar As Dictionary(Of String, clsLayerRoadEntityVary1))
        If Application.DocumentManager.MdiActiveDocument Is Nothing Then Exit Sub
        Dim db As Database = Application.DocumentManager.MdiActiveDocument.Database
        Dim acDoc As Document
        Dim entityCount As Integer

        Dim changedLayerState As New Dictionary(Of String, clsCHangedLayerSTate)
        ' fixLayerStates fills changedLayerState and lockedStatusRestore takes the same dictionary
        ' after the lock is released; the restore sits outside the Try, so it runs even when the
        ' scan throws.
        fixLayerStates(changedLayerState)

        Using acLckDocCur As DocumentLock = Application.DocumentManager.MdiActiveDocument.LockDocument()
            Try
                ' Start a transaction
                acDoc = Application.DocumentManager.MdiActiveDocument
                Using acTrans As Transaction = db.TransactionManager.StartTransaction()
                    ' Open the Block table for read
                    Dim acBlkTbl As BlockTable
                    acBlkTbl = acTrans.GetObject(acDoc.Database.BlockTableId,
                                                 OpenMode.ForRead)
                    Dim acBlkTblRec As BlockTableRecord
                    acBlkTblRec = acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace),
                                                    OpenMode.ForRead)
                    entityCount = 0
                    ' Loop through the entire model space
                    For Each acObjId As ObjectId In acBlkTblRec
                        ' Open the entity
                        Dim obtype As Entity = acTrans.GetObject(acObjId, OpenMode.ForRead)
                        Dim layer As String = Trim(UCase(obtype.Layer))

                        If layerVar.ContainsKey(layer) Then
                            Dim typename As String = obtype.GetType.Name

                            ' With Option Compare Text these match the .NET class names Line,
                            ' Polyline and Arc; other curve classes such as Polyline2d have
                            ' different names and are passed over.
                            If typename = "LINE" OrElse typename = "POLYLINE" OrElse typename = "ARC" Then
                                Dim layerStuff As clsLayerRoadEntityVary1 = layerVar.Item(layer)
                                ' The same id goes to each vary object, so one entity can appear
                                ' in several lists.
                                For Each vary As clsLayerRoadEntityVary0 In layerStuff.varyObjects
                                    vary.varyRowObject.netobjectIDLayer.Add(acObjId)
                                Next
                            Else
                            End If
                        End If
                    Next acObjId
                    ' Nothing is modified; committing simply ends the read-only transaction
                    ' normally.
                    acTrans.Commit()
                End Using
            Catch ex As Exception
                debugPrintException(ex)
            End Try
        End Using

        lockedStatusRestore(changedLayerState)
    End Sub

    ''' <summary>
    ''' Appends to output one line for each single-line text in model space: the handle string, two
    ''' spaces, then the text. A blank filter takes every text; otherwise only texts containing
    ''' filter are kept, ignoring case, e.g. filter "ch" keeps "CH 120.000".
    ''' </summary>
    Public Shared Sub scanDrawingText(ByVal filter As String, ByVal output As List(Of String))
        If Application.DocumentManager.MdiActiveDocument Is Nothing Then Exit Sub
        Dim db As Database = Application.DocumentManager.MdiActiveDocument.Database
        Dim acDoc As Document
        Dim entityCount As Integer

        Dim changedLayerState As New Dictionary(Of String, clsCHangedLayerSTate)
        fixLayerStates(changedLayerState)

        Using acLckDocCur As DocumentLock = Application.DocumentManager.MdiActiveDocument.LockDocument()
            Try
                ' Start a transaction
                acDoc = Application.DocumentManager.MdiActiveDocument
                Using acTrans As Transaction = db.TransactionManager.StartTransaction()
                    ' Open the Block table for read
                    Dim acBlkTbl As BlockTable
                    acBlkTbl = acTrans.GetObject(acDoc.Database.BlockTableId,
                                                 OpenMode.ForRead)
                    Dim acBlkTblRec As BlockTableRecord
                    acBlkTblRec = acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace),
                                                    OpenMode.ForRead)
                    entityCount = 0
                    ' Loop through the entire model space
                    For Each acObjId As ObjectId In acBlkTblRec
                        ' Open the entity
                        Dim obtype As Entity = acTrans.GetObject(acObjId, OpenMode.ForRead)


                        Dim typename As String = obtype.GetType.Name

                        ' This matches the DBText class name only because comparison ignores case;
                        ' multiline text has another class and is not listed.
                        If typename = "DBTEXT" Then
                            Dim txt As DBText = obtype
                            If (Trim(filter) = "") Then
                                output.Add(obtype.Handle.ToString & "  " & txt.TextString)
                            ElseIf InStr(txt.TextString, filter, CompareMethod.Text) > 0 Then
                                Dim handle As Long = obtype.Handle.Value
                                output.Add(obtype.Handle.ToString & "  " & txt.TextString)
                            End If

                        Else

                        End If


                    Next acObjId
                    acTrans.Commit()
                End Using
            Catch ex As Exception
                debugPrintException(ex)
            End Try
        End Using

        lockedStatusRestore(changedLayerState)
    End Sub
    ''' <summary>
    ''' Returns the group names kept as files in the road's folder under the data folder. The folder
    ''' is created first, so a new road yields an empty list; errors while creating it are ignored.
    ''' </summary>
    Public Shared Function listOfGroupsForARoad(ByVal roadname As String) As List(Of String)
        Dim dir As String = pbFixed(zdat.filePaths.datafolder) & "Roads\" & roadname & "\"
        Try
            My.Computer.FileSystem.CreateDirectory(dir)
        Catch ex As Exception
        End Try

        Dim groups As List(Of String) = loadDirectory(dir & "*.StatGroupRoad")

        For i = 0 To groups.Count - 1
            ' Removes the extension in any letter case, e.g. "Kerb.StatGroupRoad" becomes "Kerb".
            groups(i) = Replace(groups(i), ".StatGroupRoad", "", , -1, CompareMethod.Text)
        Next


        Return groups
    End Function

    ''' <summary>
    ''' Issues the next number from a counter kept in the labelling folder. The first line is read
    ''' with Val, incremented and written back. With no file the first call returns 1, and a file
    ''' holding 7 returns and stores 8.
    ''' </summary>
    Public Shared Function plottingGroupNumber() As Integer
        Dim thisFile As String = pbFixed(zdat.filePaths.baseFolder) & "Labelling\" & "GroupNo.Group"
        If PBFileExists(thisFile) Then
            Dim group() As String = File.ReadAllLines(pbFixed(zdat.filePaths.baseFolder) & "Labelling\" & "GroupNo.Group")
            plottingGroupNumber = Val(group(0))
        Else
            plottingGroupNumber = 0
        End If
        plottingGroupNumber += 1
        File.WriteAllText(pbFixed(zdat.filePaths.baseFolder) & "Labelling\" & "GroupNo.Group", plottingGroupNumber)
    End Function

    ''' <summary>
    ''' Prepares a labelling run: plotting starts empty and previousEntities receives the cached
    ''' entries that matchKeyListAlignAnnotate finds for partialKey. The caller then fills plotting
    ''' and passes both to LabelPlotsFinalise.
    ''' </summary>
    Public Shared Sub LabelPlotsSetUp(ByVal partialKey As String, ByRef plotting As List(Of clsMyObjectCollection),
                                      localcache As clsAutocadEntities,
                                      ByRef previousEntities As Dictionary(Of String, clsAutocadARDApplication))

        plotting = New List(Of clsMyObjectCollection)
        previousEntities = New Dictionary(Of String, clsAutocadARDApplication)
        ' Replaces the dictionary created just above with the one returned by the cache.
        previousEntities = localcache.matchKeyListAlignAnnotate(partialKey)
    End Sub

    ''' <summary>
    ''' Keeps previously drawn entries whose key reappears in plotting and deletes the rest from the
    ''' cache. It then draws the new set-out objects and refreshes the drawing.
    ''' </summary>
    Public Shared Sub LabelPlotsFinalise(ByVal plotting As List(Of clsMyObjectCollection),
                                      ByVal previousEntities As Dictionary(Of String, clsAutocadARDApplication),
                                      localcache As clsAutocadEntities)

        If previousEntities.Count > 0 Then
            For Each item As clsMyObjectCollection In plotting
                ' The key is the part of setOutXData before the first "\G#@" marker; e.g.
                ' "A12\G#@rest" gives "A12", so a previous entry under "A12" survives the
                ' deletion.
                Dim sp() As String = Split(item.setOutXData, "\G#@")
                If previousEntities.ContainsKey(sp(0)) Then
                    previousEntities.Remove(sp(0))

                End If

            Next
        End If
        localcache.deleteKey(previousEntities)
        localcache.drawSetOutObjects(plotting)
        SetUpdateFlag()
        updateDrawing()
    End Sub

    ''' <summary>
    ''' Loads a DWG file into a new side database without opening it in the editor, and returns
    ''' Nothing when the file does not exist. The caller owns the returned database and must dispose
    ''' it.
    ''' </summary>
    Function readDWG(ByVal filename As String) As Teigha.DatabaseServices.Database
        If Not PBFileExists(filename) Then Return Nothing
        readDWG = New Teigha.DatabaseServices.Database
        ' The file is opened for read and write without sharing, with code-page conversion allowed
        ' and an empty password.
        readDWG.ReadDwgFile(filename, Teigha.DatabaseServices.FileOpenMode.OpenForReadAndWriteNoShare, True, "")
    End Function

    Public Sub addsymboltodatabase(db As Database, symbol As String)
        Using trans As Transaction = db.TransactionManager.StartTransaction()
            If containsSymbol(db, trans) Then
                trans.Commit()
                Exit Sub
            Else
            End If
        End Using

    End Sub
    Public Function containsSymbol(db As Database, trans As Transaction) As Boolean
    End Function


    ''' <summary>
    ''' Offsets the chainage by 1000 and pads it to nine integer digits and four decimals, so keys
    ''' sort as text in numeric order; e.g. ch 25.5 gives "000001025.5000".
    ''' </summary>
    Public Shared Function makeKey(ch As Double) As String
        Return Format(1000 + ch, "000000000.0000")
    End Function
    ''' <summary>
    ''' Rounds each value to three decimals and joins the two with a hyphen. Str always uses a
    ''' period and puts a leading space before non-negative numbers, hence the Trim. For x 12.34567
    ''' and y -5.2 the result is "12.346--5.2".
    ''' </summary>
    Public Shared Function makeCoordString(x As Double, y As Double) As String
        Dim tx As Double = Round(x, 3)
        Dim ty As Double = Round(y, 3)
        Return Trim(Str(tx)) & "-" & Trim(Str(ty))
    End Function
    Public Shared Function makeProfileKey(actualchainage As Double) As String
        ' The offset keeps any chainage above -10,000,000 positive before formatting.
        Dim newch As Double = actualchainage + 10000000.0#
        Dim key As String = myUtility.fPbFormat(newch, 12, 3)
        Return key
    End Function

    ''' <summary>
    ''' Skips blank or whitespace-only items and hands the rest to appendItem in list order.
    ''' </summary>
    Public Shared Function makeStringfromList(alist As List(Of String)) As String
        Dim result As New StringBuilder
        For Each item As String In alist
            If Trim(item) <> "" Then appendItem(result, item)
        Next
        Return result.ToString
    End Function

    ''' <summary>
    ''' Splits on "|" and drops blank parts while keeping the others untrimmed, e.g. "a||b |" gives
    ''' "a" and "b ".
    ''' </summary>
    Public Shared Function breakStringFromList(data As String) As List(Of String)
        Dim result() As String = Split(data, "|")
        Dim res As New List(Of String)
        For Each item As String In result
            If Trim(item) <> "" Then res.Add(item)
        Next
        Return res
    End Function
    ''' <summary>
    ''' Reads the first column and skips empty cells. Trim turns a Nothing cell into an empty
    ''' string, so a new-row placeholder is skipped as well. When translate is given, each value
    ''' passes through translate.readText.
    ''' </summary>
    Public Shared Function readColumn(flex As System.Windows.Forms.DataGridView, translate As clsComboOptions) As List(Of String)
        Dim res As New List(Of String)
        If translate Is Nothing Then
            For row = 0 To flex.Rows.Count - 1
                If Trim(flex.Rows(row).Cells(0).Value) <> "" Then res.Add(flex.Rows(row).Cells(0).Value)

            Next
        Else
            For row = 0 To flex.Rows.Count - 1
                If Trim(flex.Rows(row).Cells(0).Value) <> "" Then
                    res.Add(translate.readText(flex.Rows(row).Cells(0).Value))
                End If

            Next

        End If

        Return res

    End Function

    ''' <summary>
    ''' Clears the grid and writes the non-blank items into the first column from row 0. The row
    ''' counter advances only for kept items, so blanks leave no gaps, and addrowtoflexIfNeeded
    ''' supplies rows as needed. When translate is given, each item is written through
    ''' translatedText.
    ''' </summary>
    Public Shared Sub writeToColumn(flex As System.Windows.Forms.DataGridView, data As List(Of String), translate As clsComboOptions)
        clearFlex(flex, False)
        If Not translate Is Nothing Then
            Dim row As Integer = -1
            For Each item In data
                If Trim(item) <> "" Then
                    row += 1
                    addrowtoflexIfNeeded(row, flex)
                    flex.Rows(row).Cells(0).Value = translate.translatedText(item)
                End If
            Next
        Else
            Dim row As Integer = -1
            For Each item In data
                If Trim(item) <> "" Then
                    row += 1
                    addrowtoflexIfNeeded(row, flex)
                    flex.Rows(row).Cells(0).Value = item
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Asks the user to pick a polyline and returns its id, its handle and the third field read by
    ''' getXData. The result is True only when the entity carries extended data. Any exception, such
    ''' as one from a cancelled pick, is swallowed and leaves the result False.
    ''' </summary>
    Public Shared Function getpolyandxdata(ByVal prompt As String, ByRef objectID As ObjectId, ByRef xdata As String, ByRef handle As Long) As Boolean
        Dim igm As New clsIgnoreObjectModify
        Dim acCurDb As Database = HostApplicationServices.WorkingDatabase
        Dim trans As Transaction = acCurDb.TransactionManager.StartTransaction()
        Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor
        getpolyandxdata = False

        Try
            Dim peo As New PromptEntityOptions(prompt)
            peo.SetRejectMessage("Please pick a polyline")
            ' True limits the pick to the Polyline class exactly, not to classes derived from it.
            peo.AddAllowedClass(GetType(Polyline), True)
            Dim per As PromptEntityResult = ed.GetEntity(peo)
            Dim acObjId As ObjectId = per.ObjectId
            objectID = acObjId
            handle = objectID.Handle.Value
            Dim acEnt As Entity = trans.GetObject(acObjId, OpenMode.ForWrite)
            Dim xdataRES As ResultBuffer = acEnt.XData
            If xdataRES Is Nothing Then
                xdata = ""
            Else
                Dim kk() As String
                Dim tyd As Long

                getXData(objectID, kk, tyd, fixforlong)
                ' A field list shorter than three entries yields an empty string, while the result
                ' still reports True.
                If UBound(kk) >= 2 Then
                    xdata = kk(2)
                Else
                    xdata = ""
                End If
                getpolyandxdata = True
            End If
            trans.Commit()
        Catch ex As Exception
        Finally
            ' Disposing in Finally ends the transaction on every path; if Commit was not reached,
            ' its changes are rolled back.
            trans.Dispose()
        End Try
        igm.resetIgnoreSetting()
    End Function

    ''' <summary>
    ''' Shows the colour dialog and returns True with the chosen red, green and blue when a true
    ''' colour or an index colour is picked. ByLayer, ByBlock and cancel all return False, and the
    ''' first two show a message first.
    ''' </summary>
    Public Shared Function pickColour(ByRef red As Integer, ByRef green As Integer, ByRef blue As Integer) As Boolean
        Dim colourDi As New Bricscad.Windows.ColorDialog()

        pickColour = False

        If colourDi.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If colourDi.Color.IsByAci Then
                Dim colour As Integer = colourDi.Color.ColorIndex

                Dim color_index As Byte = Convert.ToByte(colour)
                ' The low byte goes to r, the next byte to g and the bits from 16 upward to b. A
                ' negative b means the top bit was set, and that case is turned into white (255,
                ' 255, 255).
                Dim color_intval As Integer = EntityColor.LookUpRgb(color_index)
                Dim r As Long = color_intval And &HFF&
                Dim g As Long = (color_intval And &HFF00&) >> 8
                Dim b As Long = color_intval >> 16
                If b < 0 Then
                    b = 255
                    r = 255
                    g = 255
                End If
                Dim br As Integer = Convert.ToInt32(b)
                Dim gg As Integer = Convert.ToInt32(g)
                Dim rr As Integer = Convert.ToInt32(r)
                ' The channels are written crossed: red receives b and blue receives r.
                red = br
                blue = rr
                green = gg

                pickColour = True
            ElseIf colourDi.Color.IsByLayer Then
                Dim mstring As String = gettext(7435, "Please select a colour. You selected byLayer")
                MsgBox(mstring, , "Civil Site Design")
            ElseIf colourDi.Color.IsByBlock Then
                Dim mstring As String = gettext(7436, "Please select a colour. You selected byBlock")
                MsgBox(mstring, , "Civil Site Design")
            Else ' by RGB
                red = colourDi.Color.Red
                blue = colourDi.Color.Blue
                green = colourDi.Color.Green
                pickColour = True
            End If

        Else

        End If

    End Function


    ''' <summary>
    ''' Resolves the handle string to an id and selects that object; if the handle cannot be
    ''' resolved, the implied selection is left unchanged.
    ''' </summary>
    Public Shared Sub createImplied(ByVal objectHandle As String)
        Dim objId As ObjectId
        If getObjIDFromHandle(objectHandle, objId) Then createImplied(objId)
    End Sub

    ''' <summary>
    ''' Replaces the implied selection with just this object, clearing any earlier selection first.
    ''' </summary>
    Public Shared Sub createImplied(ByVal objID As ObjectId)
        Dim ed As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor

        clearImplied()
        Dim ids(0) As ObjectId
        ids(0) = objID
        ed.SetImpliedSelection(ids)

    End Sub


    Public Shared Sub clearImplied()
        Dim ed As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        Dim res As PromptSelectionResult = ed.SelectImplied

        If res.Status = PromptStatus.OK Then
            ' Dim ids(-1) creates a zero-length array, so setting it empties the selection;
            ' nothing is done when no implied selection exists.
            Dim ids(-1) As ObjectId
            ed.SetImpliedSelection(ids)

        End If
    End Sub


End Class
