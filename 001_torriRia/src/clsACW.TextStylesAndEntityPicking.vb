' Mixes drawing-database work with form helpers for a BricsCAD add-in. Layer cloning, text-style
' lookup and MText creation each lock the active document, run inside a transaction, and are
' bracketed by a clsIgnoreObjectModify instance whose resetIgnoreSetting is called at the end. The
' symbol and paper-line routines never touch the database: they queue clsAutocadBlock and
' clsAutocadLine records on a clsMyObjectCollection cache, and do nothing while zdat.claytonsPlot
' is set. Text-style names feed zdat.textStyleID (keyed in upper case) and combo boxes. The
' picking routines prompt the user until a suitable entity is chosen or the prompt yields nothing.
' Option Compare Text makes every = and <> string comparison in this file case-insensitive.
Option Compare Text

Imports System.IO
Imports Teigha.Geometry
Imports Bricscad.EditorInput
Imports SelectionFilter = Teigha.DatabaseServices.SelectionFilter
Imports Teigha.DatabaseServices
Imports rendaRo.modStandardRoutines


Partial Public Class clsACW

    ''' <summary>
    ''' For each old/new pair, makes sure both layers exist and then copies the old layer's display
    ''' and plot settings onto the new one. All pairs share one transaction, so nothing is kept
    ''' unless the whole loop completes and Commit runs.
    ''' </summary>
    Public Shared Sub cloneLayer(oldnames As List(Of clsMatchedStrings))
        Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database

        Dim ig As New clsIgnoreObjectModify
        Dim nid As ObjectId

        Dim lay As LayerTableRecord
        Dim np As LayerTableRecord
        Dim lm1 As LayoutManager = LayoutManager.Current

        Dim vp As Viewport
        Dim va As clsARDViewport

        Using acLckDoc As Bricscad.ApplicationServices.DocumentLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument()

            Using acTrans As Transaction = db.TransactionManager.StartTransaction()
                Dim acLyrTbl As LayerTable
                ' The table is opened for write because either name of a pair may have to be added
                ' as a new record.
                acLyrTbl = acTrans.GetObject(db.LayerTableId, OpenMode.ForWrite, False)

                For Each kv As clsMatchedStrings In oldnames
                    ' If the source layer is missing, it is created here with default settings.
                    ' The copy below then gives the target those defaults instead of failing.
                    If acLyrTbl.Has(kv.oldName) Then
                        lay = acTrans.GetObject(acLyrTbl(kv.oldName), OpenMode.ForWrite, False)
                    Else
                        lay = New LayerTableRecord
                        lay.Name = kv.oldName
                        acLyrTbl.Add(lay)
                        acTrans.AddNewlyCreatedDBObject(lay, True)
                    End If

                    If acLyrTbl.Has(kv.newName) Then
                        np = acTrans.GetObject(acLyrTbl(kv.newName), OpenMode.ForWrite, False)
                    Else
                        np = New LayerTableRecord
                        np.Name = kv.newName
                        acLyrTbl.Add(np)
                        acTrans.AddNewlyCreatedDBObject(np, True)
                    End If

                    ' The copy is one-way, from old to new. Frozen and locked state are not among
                    ' the copied properties, so a reused target layer keeps its own values for
                    ' them.
                    np.Annotative = lay.Annotative
                    np.Color = lay.Color
                    np.IsOff = lay.IsOff
                    np.IsPlottable = lay.IsPlottable
                    np.LinetypeObjectId = lay.LinetypeObjectId
                    np.LineWeight = lay.LineWeight
                    np.MaterialId = lay.MaterialId
                    np.Transparency = lay.Transparency
                    ' Each plot-style assignment sits in its own swallowed Try. A rejection of one
                    ' therefore neither skips the other nor ends the loop.
                    Try
                        np.PlotStyleName = lay.PlotStyleName
                    Catch ex As Exception

                    End Try
                    Try
                        np.PlotStyleNameId = lay.PlotStyleNameId
                    Catch ex As Exception

                    End Try
                Next


                acTrans.Commit()
            End Using

        End Using
        ' Restores the ignore setting only after the lock and transaction have been released.
        ig.resetIgnoreSetting()


    End Sub

    ''' <summary>
    ''' Queues a block insertion on the paper cache instead of inserting it now. Setting updateBlock
    ''' marks the cache as holding new blocks.
    ''' </summary>
    Public Shared Sub vdInsertSymbol(paperCache As clsMyObjectCollection, Symbol As String, x1 As Double, y1 As Double, xScale As Double,
                                 yScale As Double, layName As String, rotation As Double, titleblock As Boolean)
        If zdat.claytonsPlot Then Exit Sub

        Dim a As New clsAutocadBlock
        With a
            .x = x1
            .y = y1
            .name = Symbol
            ' Scales are stored as reciprocals: an xScale of 2 becomes 0.5, and 0.25 becomes 4.
            ' Because this is Double division, an xScale of 0 gives Infinity rather than an
            ' exception.
            .xScale = 1 / xScale
            .yScale = 1 / yScale
            .blockLayer = layName
            .angle = rotation
            ' The titleblock flag becomes checkForAttributes on the queued block.
            .checkForAttributes = titleblock
        End With
        paperCache.blocks.Add(a)
        paperCache.updateBlock = True

    End Sub


    ''' <summary>
    ''' Same queueing as the overload above, but without a rotation. The block's angle keeps
    ''' whatever default clsAutocadBlock gives it.
    ''' </summary>
    Public Shared Sub vdInsertSymbol(paperCache As clsMyObjectCollection, Symbol As String, x1 As Double, y1 As Double, xScale As Double,
                                 yScale As Double, layName As String, titleblock As Boolean)
        If zdat.claytonsPlot Then Exit Sub

        Dim a As New clsAutocadBlock
        Dim accharacter As String
        With a
            .x = x1
            .y = y1
            .name = Symbol
            .xScale = 1 / xScale
            .yScale = 1 / yScale
            .blockLayer = layName
            .checkForAttributes = titleblock
        End With
        paperCache.blocks.Add(a)
        paperCache.updateBlock = True

        Dim bref As BricscadDb.AcadBlockReference
        Dim doc As BricscadApp.AcadDocument

        Dim insPoint() As Double

    End Sub


    ''' <summary>
    ''' Queues a line on the paper cache's lines list. The queued record carries only the two
    ''' endpoints and the layer name, so colour and lineTag do not reach it. Unlike vdInsertSymbol,
    ''' no update flag is set here.
    ''' </summary>
    Public Shared Sub drawLinePaper(paperCache As clsMyObjectCollection, x1 As Double, y1 As Double, x2 As Double, y2 As Double,
                               colour As Integer, lineLayer As String, lineTag As clsLineTag)

        If zdat.claytonsPlot Then Exit Sub
        Dim a As New clsAutocadLine

        If Math.Abs(y1) > 1000 Or Math.Abs(y2) > 1000 Then
        End If

        Dim msid As ObjectId

        With a
            .x1 = x1
            .y1 = y1
            .x2 = x2
            .y2 = y2
            .lineLayer = lineLayer
        End With
        paperCache.lines.Add(a)

    End Sub

    ''' <summary>
    ''' Checks if the named text style exists in doc
    ''' If it does, asigns textStyleID to it, and sets found=true
    ''' if not, found remains false
    ''' </summary>
    ''' <param name="name">name of text style from description file</param>
    ''' <param name="textStyleID">object style ID</param>
    ''' <param name="found">true if text style found in doc.</param>
    Public Shared Sub testStyleID(ByVal name As String, ByRef textStyleID As ObjectId, ByRef found As Boolean)
        ' Scans the style table linearly, comparing names case-insensitively. textStyleID is
        ' written only on a match, so on a miss the caller's value is left as it was.
        Dim ig As New clsIgnoreObjectModify
        ' found is cleared before the Try, so any exception below leaves it False and the caller
        ' treats the style as absent.
        found = False
        Dim doc As Bricscad.ApplicationServices.Document
        Dim db As Database
        Dim acLyrTbl As Bricscad.ApplicationServices.Document
        Dim doclock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Try
            acLyrTbl = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            doclock = acLyrTbl.LockDocument()

            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            db = doc.Database

            Dim acCurDb As Bricscad.ApplicationServices.Document
            acCurDb = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction

                ' Open the Text style table
                Dim acTxtStylTbl As TextStyleTable = acTrans.GetObject(db.TextStyleTableId,
                                                                   OpenMode.ForRead)
                ' Check each text style in the drawing database 
                For Each acObjId As ObjectId In acTxtStylTbl
                    Dim acTxtStylTblRec As TextStyleTableRecord
                    acTxtStylTblRec = acTrans.GetObject(acObjId, OpenMode.ForRead)

                    ' Stops at the first match, so only one ID is ever returned even if two names
                    ' differ only in case.
                    If (UCase(name) = UCase(acTxtStylTblRec.Name)) Then
                        textStyleID = acTxtStylTblRec.ObjectId
                        found = True
                        Exit For
                    End If
                Next

                ' Commit the transaction
                acTrans.Commit()
            End Using

        Catch ex As Exception

            debugPrintException(ex)

        Finally
            doclock.Dispose()
        End Try
        ig.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Creates zdat.textStyleID
    ''' </summary>
    Public Shared Sub createTextStyleID()
        ' Rebuilds zdat.textStyleID from scratch on every call. Each non-blank style is stored
        ' under its upper-cased name. If two names map to the same key, the first one in table
        ' order wins.
        Dim ig As New clsIgnoreObjectModify

        Dim doc As Bricscad.ApplicationServices.Document
        Dim db As Database
        Dim found As Boolean = False
        ' The dictionary is replaced before the Try. If the table read fails partway, callers see
        ' whatever entries were added before the exception.
        zdat.textStyleID = New Dictionary(Of String, clsTextStyleStuff)

        Dim k3 As String
        Dim acLyrTbl As Bricscad.ApplicationServices.Document
        Dim doclock As Bricscad.ApplicationServices.DocumentLock = Nothing

        Try
            acLyrTbl = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            doclock = acLyrTbl.LockDocument()


            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            db = doc.Database


            Using acTrans As Transaction = doc.TransactionManager.StartTransaction()

                ' Open the Text style table
                Dim acTxtStylTbl As TextStyleTable = acTrans.GetObject(db.TextStyleTableId,
                                                                   OpenMode.ForRead)
                ' Check each text style in the drawing database 
                For Each acObjId As ObjectId In acTxtStylTbl
                    Dim acTxtStylTblRec As TextStyleTableRecord
                    acTxtStylTblRec = acTrans.GetObject(acObjId, OpenMode.ForRead)

                    If Trim(acTxtStylTblRec.Name) <> "" Then

                        k3 = UCase(acTxtStylTblRec.Name)
                        If Not zdat.textStyleID.ContainsKey(k3) Then
                            Dim a As New clsTextStyleStuff
                            a.ObjectId = acTxtStylTblRec.ObjectId
                            a.xscale = acTxtStylTblRec.XScale
                            a.obliqueAngle = acTxtStylTblRec.ObliquingAngle
                            ' An x-scale at or below 0.01 is treated as 1. For example, 0.005
                            ' becomes 1, while 0.8 is kept.
                            If a.xscale <= 0.01 Then a.xscale = 1
                            zdat.textStyleID.Add(k3, a)
                        End If

                        ' The first non-blank style in table order is also stored under the fixed
                        ' key "__ARDTEXTDEF" as a default entry. If every name is blank, no
                        ' default entry is created.
                        If found = False Then
                            found = True
                            k3 = "__ARDTEXTDEF"
                            If Not zdat.textStyleID.ContainsKey(k3) Then
                                Dim a As New clsTextStyleStuff
                                a.ObjectId = acTxtStylTblRec.ObjectId
                                a.xscale = acTxtStylTblRec.XScale
                                a.obliqueAngle = acTxtStylTblRec.ObliquingAngle
                                If a.xscale <= 0.01 Then a.xscale = 1
                                zdat.textStyleID.Add(k3, a)
                            End If

                        End If
                    End If
                Next

                ' Commit the transaction
                acTrans.Commit()
            End Using

        Catch ex As Exception

            debugPrintException(ex)

        Finally
            doclock.Dispose()
        End Try

        ig.resetIgnoreSetting()
    End Sub

    ''' <summary>
    ''' Replaces the combo's items with the strings in the list, in list order.
    ''' </summary>
    Public Shared Sub fillcomboFromTextList(textList As List(Of String), cbo As ComboBox)
        cbo.Items.Clear()
        cbo.Items.AddRange(textList.ToArray())

    End Sub

    Public Shared Sub fillcomboFromTextList(textList As List(Of String), cbo As DataGridViewComboBoxColumn)
        cbo.Items.Clear()
        cbo.Items.AddRange(textList.ToArray())

    End Sub

    ''' <summary>
    ''' Offers the fixed choices "0" to "3" as strings. Callers read the selection back as text, not
    ''' as numbers.
    ''' </summary>
    Public Shared Sub fillcomboWithDecimals(cbo As DataGridViewComboBoxColumn)
        Dim textList = New List(Of String)
        textList.Add("0")
        textList.Add("1")
        textList.Add("2")
        textList.Add("3")

        cbo.Items.Clear()
        cbo.Items.AddRange(textList.ToArray())

    End Sub

    ''' <summary>
    ''' Builds the list from the current drawing's text styles each time, so the choices follow the
    ''' active document at the moment of the call.
    ''' </summary>
    Public Shared Sub fillcomboWithTextStyles(cbo As DataGridViewComboBoxColumn)
        Dim textList As New List(Of String)
        createTextStyleList(textList)
        cbo.Items.Clear()
        cbo.Items.AddRange(textList.ToArray())
    End Sub

    Public Shared Sub fillcomboWithTextStyles(cbo As ComboBox)
        Dim textList As List(Of String)
        ' textList starts as Nothing here. This works because createTextStyleList takes it ByRef
        ' and always assigns a new list first.
        createTextStyleList(textList)
        cbo.Items.Clear()
        cbo.Items.AddRange(textList.ToArray())
    End Sub


    ''' <summary>
    ''' Returns the names of all non-blank text styles in table order, with their original case. The
    ''' ByRef list is always replaced, so the caller's old list is never appended to.
    ''' </summary>
    Public Shared Sub createTextStyleList(ByRef textList As List(Of String))

        Dim ig As New clsIgnoreObjectModify

        Dim doc As Bricscad.ApplicationServices.Document
        Dim db As Database
        Dim found As Boolean = False
        Dim acLyrTbl As Bricscad.ApplicationServices.Document
        Dim doclock As Bricscad.ApplicationServices.DocumentLock = Nothing
        ' The new list is assigned before the Try. On any failure the caller gets an empty or
        ' partial list, never Nothing.
        textList = New List(Of String)

        Try
            acLyrTbl = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            doclock = acLyrTbl.LockDocument()

            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            db = doc.Database


            ' The transaction is only read from and is not committed. Disposing it aborts without
            ' losing anything.
            Using acTrans As Transaction = doc.TransactionManager.StartTransaction()

                ' Open the Text style table
                Dim acTxtStylTbl As TextStyleTable = acTrans.GetObject(db.TextStyleTableId,
                                                                   OpenMode.ForRead)
                ' Check each text style in the drawing database 
                For Each acObjId As ObjectId In acTxtStylTbl
                    Dim acTxtStylTblRec As TextStyleTableRecord
                    acTxtStylTblRec = acTrans.GetObject(acObjId, OpenMode.ForRead)

                    If Trim(acTxtStylTblRec.Name) <> "" Then
                        textList.Add(acTxtStylTblRec.Name)
                    End If
                Next

            End Using

        Catch ex As Exception

            debugPrintException(ex)

        Finally
            doclock.Dispose()
        End Try

        ig.resetIgnoreSetting()

    End Sub

    ''' <summary>
    ''' Creates an MText entity in model space at (x1, y1, 0), with its height taken from size and
    ''' its rotation in radians.
    ''' </summary>
    Public Shared Sub drawMText(x1 As Double, y1 As Double, text As String, font As String, size As Double, rotation As Double,
                                useBack As Boolean, attachPt As AttachmentPoint)
        If zdat.claytonsPlot Then Exit Sub

        Dim ig As New clsIgnoreObjectModify
        Dim doc As Bricscad.ApplicationServices.Document
        Dim msid As ObjectId
        Dim found As Boolean
        Dim acLyrTbl As Bricscad.ApplicationServices.Document
        Dim doclock As Bricscad.ApplicationServices.DocumentLock = Nothing

        Try
            acLyrTbl = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            doclock = acLyrTbl.LockDocument()
            doc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

            Using acTrans As Transaction = doc.TransactionManager.StartTransaction
                Dim acChar As Char
                acChar = ChrW(92)
                Dim semicolon As Integer = 59
                Dim backslash As Integer = 92
                Try
                    Dim ms As New Point3d(x1, y1, 0)
                    '' Create a multiline text object
                    Dim acMText As New MText()


                    ' testStyleID locks the document and opens its own transaction while this one
                    ' is active. The style is applied only when the name is found; otherwise the
                    ' MText keeps its default style.
                    testStyleID(font, msid, found)
                    If found Then acMText.TextStyleId = msid

                    ' The background fill uses a scale factor of 1.01, so the mask extends just
                    ' past the text.
                    If useBack Then
                        acMText.BackgroundFill = True
                        acMText.BackgroundScaleFactor = 1.01

                    End If

                    acMText.Location = ms

                    acMText.Attachment = attachPt
                    acMText.TextHeight = size
                    acMText.Rotation = rotation

                    text = text
                    ' The text is passed to SetContentsRtf, so it is taken as RTF content rather
                    ' than as plain or MText-formatted text.
                    acMText.SetContentsRtf(text)

                    '' Add the new object to the block table record and the transaction
                    Dim acBlkTbl As BlockTable
                    acBlkTbl = acTrans.GetObject(doc.Database.BlockTableId,
                                                     OpenMode.ForRead)

                    ' Open the Block table record Model space for write
                    Dim acBlkTblRec As BlockTableRecord
                    acBlkTblRec = acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace),
                                                        OpenMode.ForWrite)

                    ' AppendEntity and AddNewlyCreatedDBObject must both happen before Commit for
                    ' the entity to be kept. If anything fails before Commit, the entity is
                    ' discarded when the Using block ends.
                    msid = acBlkTblRec.AppendEntity(acMText)

                    acTrans.AddNewlyCreatedDBObject(acMText, True)
                    acTrans.Commit()

                Catch ex As Exception

                    ' Entity-level failures are shown to the user here. Failures in locking or in
                    ' starting the transaction go to debugPrintException instead.
                    MsgBox("AutoCAD Exception (drawMText): " + ex.Message, vbExclamation Or vbOKOnly)

                End Try
            End Using

        Catch ex As Exception

            debugPrintException(ex)

        Finally
            doclock.Dispose()
        End Try

        ig.resetIgnoreSetting()
    End Sub


    ''' <summary>
    ''' Writes a newline and "Command:" to the command line, so after a routine finishes the command
    ''' line looks like a fresh prompt.
    ''' </summary>
    Public Shared Sub clearCommand()
        Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim ed As Bricscad.EditorInput.Editor = doc.Editor
        ed.WriteMessage(vbLf & "Command:")

    End Sub
    ''' <summary>
    ''' Asks for a single entity and returns its layer name. Cancel, Error and any other status
    ''' leave the result as "".
    ''' </summary>
    Public Shared Function getEntityLayer(prompt As String) As String

        Dim PSOptions As New PromptSelectionOptions
        '' Get the current document and database, and start a transaction
        Dim acDoc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = acDoc.Database

        '' Request for objects to be selected in the drawing area
        Dim acEd As Bricscad.EditorInput.Editor = acDoc.Editor
        PSOptions.SingleOnly = True
        acEd.WriteMessage(vbLf)
        Dim acSSPrompt As PromptEntityResult = acEd.GetEntity(prompt)

        getEntityLayer = ""
        Select Case acSSPrompt.Status

            Case PromptStatus.OK
                Dim acTransMgr As TransactionManager = acDoc.TransactionManager
                Dim acTrans As Transaction = acTransMgr.StartTransaction()
                ' ObjectId.GetObject relies on the transaction started just above being the top
                ' transaction.
                Dim en As Entity = acSSPrompt.ObjectId.GetObject(OpenMode.ForRead)
                getEntityLayer = en.Layer()
                acTransMgr.Dispose()
                acTrans.Dispose()
            Case PromptStatus.Cancel
                getEntityLayer = ""
            Case PromptStatus.Error
                getEntityLayer = ""
        End Select
    End Function

    ''' <summary>
    ''' Like the overload above, but only lines, arcs and lightweight polylines can be picked. The
    ''' True passed to AddAllowedClass requires an exact class match, so 2D and 3D polylines are
    ''' rejected.
    ''' </summary>
    Public Shared Function getEntityLayer(prompt As String, ByRef handle As String, ByRef pickedPoint As Point3d) As String

        Dim PSOptions As New PromptSelectionOptions
        '' Get the current document and database, and start a transaction
        Dim acDoc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = acDoc.Database

        '' Request for objects to be selected in the drawing area
        Dim acEd As Bricscad.EditorInput.Editor = acDoc.Editor
        PSOptions.SingleOnly = True
        acEd.WriteMessage(vbLf)

        Dim acTransMgr As TransactionManager
        Dim acTrans As Transaction
        Dim ent As Entity
        Dim pne As New PromptEntityOptions(prompt)

        pne.SetRejectMessage("Please select a line/poly/arc")
        pne.AddAllowedClass(GetType(Line), True)
        pne.AddAllowedClass(GetType(Arc), True)
        pne.AddAllowedClass(GetType(Polyline), True)
        Dim acSSPrompt As PromptEntityResult = acEd.GetEntity(pne)

        getEntityLayer = ""
        ' pickedPoint is written whatever the status, while handle changes only on OK. Callers
        ' should check the returned layer before trusting either value.
        pickedPoint = acSSPrompt.PickedPoint
        Select Case acSSPrompt.Status

            Case PromptStatus.OK
                acTransMgr = acDoc.TransactionManager
                acTrans = acTransMgr.StartTransaction()
                ent = acSSPrompt.ObjectId.GetObject(OpenMode.ForRead)
                getEntityLayer = ent.Layer()
                Dim obj As BricscadDb.AcadObject = ent.AcadObject()
                ' The handle comes from the entity's COM object as a string.
                handle = obj.Handle
                acTransMgr.Dispose()
                acTrans.Dispose()
            Case PromptStatus.Cancel
                getEntityLayer = ""
            Case PromptStatus.Error
                getEntityLayer = ""
        End Select
    End Function


    ''' <summary>
    ''' Uses the default error text returned by gettext for the given key.
    ''' </summary>
    Public Shared Function getPickFirstPolyline(prompt As String) As BricscadDb.AcadLWPolyline

        Dim errormessage As String = gettext(-9999, "Error. Object selected must be a polyline")
        Return getPickFirstPolyline(prompt, errormessage)

    End Function

    ''' <summary>
    ''' First looks for a polyline in the pickfirst selection. Only if there is none does it prompt
    ''' repeatedly until a polyline is chosen, a circle is converted, or the prompt returns nothing,
    ''' in which case the result is Nothing.
    ''' </summary>
    Public Shared Function getPickFirstPolyline(prompt As String, errormessage As String) As BricscadDb.AcadLWPolyline

        Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Dim ed As Bricscad.EditorInput.Editor = doc.Editor

        Dim res As PromptSelectionResult = ed.SelectImplied()
        Dim selRes As Bricscad.EditorInput.SelectionSet

        Using trx As Transaction = doc.TransactionManager.StartTransaction()
            getPickFirstPolyline = Nothing
            Try
                If Not IsNothing(res.Value) Then
                    ' An object is selected before the command is invoked
                    selRes = res.Value
                    Dim ids = New ObjectIdCollection(selRes.GetObjectIds())
                    Dim obj As Teigha.DatabaseServices.ObjectId
                    Dim ent As Teigha.DatabaseServices.Entity
                    For Each obj In ids
                        ent = obj.GetObject(OpenMode.ForRead)
                        ' Matches on the .NET type name, so only the lightweight Polyline class
                        ' qualifies. Polyline2d and Polyline3d have different type names and are
                        ' skipped. Any exception here is swallowed and the method falls through to
                        ' prompting.
                        If UCase(ent.GetType().Name) = "POLYLINE" Then
                            getPickFirstPolyline = ent.AcadObject
                            Exit For
                        End If

                    Next
                End If
            Catch ex As Exception

            End Try
        End Using
        Dim x2 As BricscadDb.AcadObject

        ' An exception from getEntity is treated the same as an empty pick, which ends the loop
        ' with no result.
        While getPickFirstPolyline Is Nothing
            Try
                x2 = getEntity(prompt)
            Catch ex As Exception
                x2 = Nothing
            End Try

            If x2 Is Nothing Then
                Exit While
            ElseIf x2.ObjectName = "ACDBCIRCLE" Then
                ' Choosing Yes replaces the circle with a polyline of the same centre, radius and
                ' layer, then deletes the circle. Choosing No returns to the prompt without
                ' showing the error message.
                Dim res1 As MsgBoxResult = MsgBox("Selected item is a circle. Convert to a polyline?", vbYesNo, "Civil Site Design")
                If res1 = vbYes Then
                    Dim acCir As BricscadDb.AcadCircle = CType(x2, BricscadDb.AcadCircle)
                    Dim centre As Double() = acCir.Center
                    Dim newPolyline As BricscadDb.AcadLWPolyline = makePolyFromCircle(centre, acCir.Radius, acCir.Layer)
                    x2.Delete()
                    getPickFirstPolyline = newPolyline
                    Exit While
                Else
                    Continue While
                End If

            ElseIf x2.ObjectName = "ACDBPOLYLINE" Then
                getPickFirstPolyline = x2
                Exit While
            End If

            ' Any other object type shows the error and prompts again. A blank caller message is
            ' replaced by the default text.
            If Trim(errormessage) = "" Then errormessage = gettext(-9999, "Error. Object selected must be a polyline")
            MsgBox(errormessage, vbOKOnly, "Civil Site Design")

        End While


    End Function

    ''' <summary>
    ''' Prompts until a line is picked and returns its start and end X and Y; the Z values are
    ''' dropped. objectID is set only when a line is picked. An empty or failed pick returns
    ''' Nothing.
    ''' </summary>
    Public Shared Function getALine(prompt As String, ByRef objectID As Teigha.DatabaseServices.ObjectId) As clsAutocadLine

        Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Dim ed As Bricscad.EditorInput.Editor = doc.Editor

        Dim res As PromptSelectionResult
        Dim selRes As Bricscad.EditorInput.SelectionSet
        Dim objectIdcol As ObjectIdCollection

        Dim objectId1 As Teigha.DatabaseServices.ObjectId

        Dim ent As Teigha.DatabaseServices.Entity

        While getALine Is Nothing
            Dim x2 As BricscadDb.AcadObject
            Try
                x2 = getEntity(prompt)
            Catch ex As Exception
                x2 = Nothing
            End Try

            If x2 Is Nothing Then
                Exit While
            ElseIf UCase(x2.ObjectName) = "ACDBLINE" Then

                Dim newLine As New clsAutocadLine
                Dim xx As BricscadDb.AcadLine = CType(x2, BricscadDb.AcadLine)
                ' The database ObjectId is built from the COM object's ObjectID value, so the
                ' caller can reopen the same line through the managed API.
                objectID = New ObjectId(x2.ObjectID)
                Dim points As Double() = xx.StartPoint
                newLine.x1 = points(0)
                newLine.y1 = points(1)
                points = xx.EndPoint
                newLine.x2 = points(0)
                newLine.y2 = points(1)
                getALine = newLine
                Exit While
            ElseIf x2.ObjectName = "ACDBLINE" Then
                Exit While
            End If
            ' This fixed message is shown for any picked object that is not a line, and then the
            ' prompt repeats.
            MsgBox("Error. Object selected must be a line", vbOKOnly, "Civil Site Design")

        End While
        Return getALine
    End Function

    ''' <summary>
    ''' Reads the layer's true colour through the COM document. The ByRef outputs come in the order
    ''' red, blue, green, not RGB order.
    ''' </summary>
    Public Shared Function layerColours(layername As String, ByRef red As Integer, ByRef blue As Integer, ByRef green As Integer) As Boolean
        Dim doc = acadDWG()

        Try
            ' An unknown layer name throws here. The function then returns False and the colour
            ' arguments keep their previous values.
            Dim lay = doc.Layers.Item(layername)
            red = lay.TrueColor.Red
            blue = lay.TrueColor.Blue
            green = lay.TrueColor.Green
            layerColours = True
        Catch ex As Exception
            layerColours = False
        End Try
    End Function


End Class
