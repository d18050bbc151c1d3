' Shared helpers that read and change the active BricsCAD drawing. They report whether model
' space, a paper layout or a layout viewport is current, and they list, rename and switch layouts,
' layers and open drawings. They also attach xdata, read 2D and 3D polyline vertices, move, rotate
' or reverse lightweight polylines, and build box corner points and segment stations. Most
' database methods lock the active document, run one transaction and commit it, and they call
' resetIgnoreSetting on a clsIgnoreObjectModify that was created at the start. Methods that take a
' handle string turn it into an ObjectId with getObjIDFromHandle first. Option Compare Text makes
' the plain string comparisons and Select Case tests here case-insensitive.
Option Compare Text
Option Explicit On
Imports Teigha.DatabaseServices

Partial Public Class clsACW
    ' kernel32 is not there under Mono; Environment.TickCount is the same count.
    Private Shared Function GetTickCount() As Integer
        ' Milliseconds since system start as a signed 32-bit value that wraps around, so it is
        ' only meaningful as the difference between two readings.
        Return Environment.TickCount
    End Function

    Private Declare Auto Function FindWindow Lib "user32.dll" Alias "FindWindow" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr

    Private Declare Auto Function SetForegroundWindow Lib "user32.dll" (
    ByVal hWnd As IntPtr) As Long
    ''' <summary>
    ''' Starts at zero, so the first nextID call returns 1; no code here resets it.
    ''' </summary>
    Private Shared anyOldCounter As Integer
    Public Shared modelLayerTransp As Dictionary(Of String, clsSaveTransparency)
    Public Shared haveToRedraw As Boolean
    'used by the grass function
    Public Shared Function IsInModel() As Boolean
        Try
            ' TileMode is true while the Model tab is current and false on any paper layout.
            Dim tileMode = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TileMode
            If tileMode Then Return True
            Return False
        Catch ex As System.Exception
            ' Any failure, such as having no active document, is reported as model space, and
            ' IsInLayout then reports not in a layout.
            Return True
        End Try
    End Function
    'This function expects the option chosen by the user and the text of what they have typed in
    'It returns the new scaling factor to use based on these two user inputs.
    'If scalefactor is returned as -1 then the value the user typed in could not be interpreted correctly.
    Public Shared Function readscaling(scaleOption As String, scaleVal As String) As Double
        Dim currentScale As Teigha.DatabaseServices.AnnotationScale
        ' The current annotation scale of the active drawing, read before the option is checked
        ' even when it is not needed.
        currentScale = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.Cannoscale

        Select Case scaleOption
            ' With Option Compare Text, "scdraw1" matches here too.
            Case "ScDraw1"
                ' The reciprocal of the annotation scale: a 1:100 scale has Scale 0.01, giving
                ' 100.
                Return 1 / currentScale.Scale
            Case "ScDrawUser3"
                If zdat.myDefaults.mUnits = "Imperial" Then
                    ' Imperial text is handed to workoutscale, so its parsing rules apply to that
                    ' branch.
                    Return workoutscale(scaleVal)
                Else
                    ' Val reads only the leading number, so "250" gives 0.25, "250mm" also gives
                    ' 0.25, and text with no leading digits gives 0.
                    Return Val(scaleVal) / 1000
                End If
            Case Else
                'fin
        End Select
    End Function

    Public Shared Function getlayoutnames() As List(Of String)
        Dim acDoc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Teigha.DatabaseServices.Database = acDoc.Database
        Dim layoutList As List(Of String)
        Dim layoutId As ObjectId
        Dim acLayDict As DBDictionary
        Dim acLay As Layout
        Dim entry As DBDictionaryEntry
        ' Created before any database access and reset once the transaction has finished, the same
        ' bracket used by most methods here.
        Dim Ignore As New clsIgnoreObjectModify


        ' A fresh list on each call; the caller owns it.
        layoutList = New List(Of String)

        ' Lock the new document
        Using acDoc.LockDocument()

            ' Start a transaction
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()

                ' Open the Layout dictionary
                acLayDict = acCurDb.LayoutDictionaryId.GetObject(OpenMode.ForRead)
                Dim thename As String
                ' Step through and list each named layout and Model
                For Each entry In acLayDict
                    ' Open the Layout object
                    acLay = entry.Value.GetObject(OpenMode.ForRead)
                    thename = acLay.LayoutName
                    ' The Model layout is left out, so the list holds only paper layouts in
                    ' dictionary order. Because the comparison ignores case, a layout named
                    ' "MODEL" would also be skipped.
                    If thename <> "Model" Then
                        layoutList.Add(thename)
                    End If

                Next

                ' Dispose the dictionary object
                acLayDict.Dispose()

                ' Commit the transaction
                acTrans.Commit()

            End Using

        End Using
        ' Runs only after both Using blocks have closed, so the reset comes after the commit.
        Ignore.resetIgnoreSetting()
        Return layoutList
    End Function

    Public Shared Sub renameLayout(oldname As String, newname As String)
        ' Names that differ only in case or surrounding spaces count as the same name, so
        ' RenameLayout is never asked to rename a layout to itself.
        If Trim(UCase(oldname)) = Trim(UCase(newname)) Then Exit Sub
        Dim acDoc As Bricscad.ApplicationServices.Document
        Dim myLock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim Ignore As New clsIgnoreObjectModify
        Try
            acDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            ' The layout rename changes the database, so the document must stay locked until the
            ' Finally block disposes the lock.
            myLock = acDoc.LockDocument

            ' Get the LayoutManager object
            Dim acLayoutMgr As Teigha.DatabaseServices.LayoutManager
            ' The layout manager of the current database, so the rename applies only to the active
            ' drawing.
            acLayoutMgr = Teigha.DatabaseServices.LayoutManager.Current

            ' Rename the layout
            acLayoutMgr.RenameLayout(oldname, newname)

            ' Dispose the LayoutManager object
            acLayoutMgr.Dispose()
        Finally
            ' The Finally block resets the setting and releases the lock whether or not the rename
            ' throws, and any exception still reaches the caller.
            Ignore.resetIgnoreSetting()
            myLock.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Fills three label fields from the viewport: a source type letter, a source ID and a viewport
    ''' layer number. Model space, an unknown destination and a missing viewport all give "M", "0"
    ''' and 0, and only a true viewport passes on its layer number.
    ''' </summary>
    Public Shared Sub addvpentries(vp As clsARDViewport, labelKey As clsDictionaryDraw)
        If vp Is Nothing Then 'Can happen with viewport clip attributes
            labelKey._plotSOurceType2.text = "M"
            labelKey._plotSOurceID3.text = "0"
            labelKey._VPLayerID22.text = 0
        Else
            'find the viewport destination:
            Select Case vp.destination
                Case drawLocation.modelSpace
                    labelKey._plotSOurceType2.text = "M"
                    labelKey._plotSOurceID3.text = "0"
                    labelKey._VPLayerID22.text = 0
                Case drawLocation.aviewPort
                    labelKey._plotSOurceType2.text = "V"
                    ' A viewport label keeps both the viewport's internal ID and its layer number.
                    labelKey._plotSOurceID3.text = vp.vpInternalID8
                    labelKey._VPLayerID22.text = vp.csdLayerNumber7
                Case drawLocation.layout
                    labelKey._plotSOurceType2.text = "L"
                    ' A layout source keeps the viewport ID, but its layer number is always 0.
                    labelKey._plotSOurceID3.text = vp.vpInternalID8
                    labelKey._VPLayerID22.text = 0
                Case Else
                    labelKey._plotSOurceType2.text = "M"
                    labelKey._plotSOurceID3.text = "0"
                    labelKey._VPLayerID22.text = 0
            End Select
        End If

    End Sub


    Public Shared Function IsInLayout() As Boolean
        ' The exact inverse of IsInModel, including its fallback of True when the check fails.
        Return Not (IsInModel)
    End Function

    Public Shared Function IsInLayoutPaper() As Boolean
        ' True only when a layout is current and the editor's active viewport is the layout's own
        ' paper-space viewport, not a floating viewport opened inside it.
        Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim db As Teigha.DatabaseServices.Database = doc.Database
        Dim ed As Bricscad.EditorInput.Editor = doc.Editor
        If db.TileMode Then 'in model space
            Return False
        Else
            ' A null paper-space viewport or a null current viewport is treated as not being on
            ' paper.
            If db.PaperSpaceVportId = Teigha.DatabaseServices.ObjectId.Null Then
                Return False
            ElseIf ed.CurrentViewportObjectId = Teigha.DatabaseServices.ObjectId.Null Then
                Return False
            ElseIf ed.CurrentViewportObjectId = db.PaperSpaceVportId Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Public Shared Function returnNetworkType(netType As pipesEnumNew) As String
        ' Maps each network type to its display title; any other value gets the generic "Selected
        ' Network Type".
        Select Case netType
            Case pipesEnumNew.waterSupply
                Return "Water Supply Network"
            Case pipesEnumNew.drainage
                Return "Drainage Network"
            Case pipesEnumNew.sewer
                Return "Sewer Network"
            Case pipesEnumNew.drainageHouse
                Return "Drainage House Connection"
            Case pipesEnumNew.sewerHouse
                Return "Sewer House Connection"
            Case Else
                Return "Selected Network Type"
        End Select

    End Function
    Public Shared Function IsInLayoutViewport() As Boolean
        ' True when a layout is current and IsInLayoutPaper is false. This covers work inside a
        ' floating viewport, and also the cases where either viewport ID is null.
        Return IsInLayout() AndAlso Not IsInLayoutPaper()
    End Function
    ''' <summary>
    ''' Checks whether the drawing is currently loaded.Expects the name of the drawing as parameter, string doesn't need to be complete name - enough to match a fraction of the name and return a positive response
    ''' </summary>
    ''' <param name="testName"></param>
    ''' <returns>True or False depending on whether the named drawing is currently loaded</returns>
    Public Shared Function drawingLoaded(testName As String) As Boolean
        ' Both sides are upper-cased, so the test ignores case; the first document whose name
        ' contains the text, anywhere in it, counts as loaded.
        testName = UCase(testName)
        Dim DWGS As Bricscad.ApplicationServices.DocumentCollection
        DWGS = Bricscad.ApplicationServices.Application.DocumentManager

        For Each DWG As Bricscad.ApplicationServices.Document In DWGS
            ' Any partial match succeeds, so "site" matches a drawing named "Site Plan".
            If InStr(UCase(DWG.Name), testName) > 0 Then
                Return True
            End If
        Next
        Return False
    End Function
    'This is returns the layout name dispayed by the layout tab
    Public Shared Function returnCurrentLayoutName() As String
        Dim laymgr As Teigha.DatabaseServices.LayoutManager = Teigha.DatabaseServices.LayoutManager.Current
        ' CurrentLayout is a name, and it reads "Model" while model space is current.
        Return laymgr.CurrentLayout
    End Function

    Public Shared Sub deletelayerName(layername As String)
        ' Works through the COM document object instead of a database transaction, and takes no
        ' document lock.
        Dim bDwg As BricscadApp.AcadDocument = acadDWG()
        Dim layerOBJ As BricscadDb.AcadLayer
        Dim Ignore As clsIgnoreObjectModify = New clsIgnoreObjectModify
        Dim Unlocked As Boolean = False
        'if its the active layer we are meant to be deleting then make layer 0 the active layer
        If Trim(UCase(layername)) = Trim(UCase(bDwg.ActiveLayer.Name)) Then
            'make layer 0 active layer
            layerOBJ = bDwg.Layers.Item("0")
            bDwg.ActiveLayer = layerOBJ
            Unlocked = True
        End If
        Try
            layerOBJ = bDwg.Layers.Item(layername)
            ' Delete throws if the layer cannot be removed, for instance when it is in use, and
            ' the exception is swallowed.
            layerOBJ.Delete()
        Catch ex As System.Exception
            ' The active layer is set again only if it was switched to 0 above.
            If Unlocked Then bDwg.ActiveLayer = layerOBJ
        End Try
        Ignore.resetIgnoreSetting()
    End Sub
    'This function was introduced to get round crashing referring to "unable to complete operation" when calling save to delete text as part or a viewport data
    'I noticed that sometimes after changing to another drawing that they day we go back to the drawing YOU CANNOT KNOW IF THIS DRAWING IS ACTIVE
    'this function WAITS until the correct drawing is active before completing and only waits for a certain period or number of times round main loop
    Public Shared Sub checkThatActiveSet(drawingname As String)
        ' Polls the active document's name until it contains drawingname, sleeping 32 ms between
        ' tries. DoEvents lets the UI process pending messages so the document switch can finish.
        ' After 1001 passes, roughly 32 seconds of sleep, the loop ends and the method returns
        ' with no sign of whether the match was found.
        Dim timer As Integer
        timer = GetTickCount()
        Dim AA As Integer
        Dim flag As Boolean
        drawingname = UCase(Trim(drawingname))
        flag = False
        While flag = False
            ' Matching is by substring on the upper-cased names, as in drawingLoaded.
            If InStr(UCase(Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Name), drawingname) > 0 Then
                flag = True
            Else
                Threading.Thread.Sleep(32)
                System.Windows.Forms.Application.DoEvents()
            End If
            AA = AA + 1
            ' The counter grows on every pass, matched or not, so a match on the first pass still
            ' leaves after one iteration.
            If AA > 1000 Then
                flag = True
            End If
        End While
        timer = GetTickCount - timer
    End Sub
    Public Shared Sub setActiveDrawing(currentDrawingName As String)
        ' Activates the first open document whose name contains the text, ignoring case; if none
        ' matches, the active document stays the same.
        currentDrawingName = UCase(currentDrawingName)
        Dim DWGS As Bricscad.ApplicationServices.DocumentCollection
        DWGS = Bricscad.ApplicationServices.Application.DocumentManager

        For Each DWG As Bricscad.ApplicationServices.Document In DWGS
            If InStr(UCase(DWG.Name), currentDrawingName) > 0 Then
                ' A caller that needs the switch to be complete can follow this with
                ' checkThatActiveSet on the same name.
                Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument = DWG
                Exit For
            End If
        Next
    End Sub
    Public Shared Sub forceDrawingSave()
        Dim bDwg As BricscadApp.AcadDocument = acadDWG()
        Dim Ignore As clsIgnoreObjectModify = New clsIgnoreObjectModify
        ' Saves through COM under the drawing's current name and format; exceptions are not
        ' caught, so the reset below is skipped when Save throws.
        bDwg.Save()
        Ignore.resetIgnoreSetting()
    End Sub
    Public Shared Function acadDWG() As BricscadApp.AcadDocument
        ' The COM document for the active drawing, used by the helpers that work through handles
        ' and COM objects.
        Dim mapp As BricscadApp.AcadApplication = Bricscad.ApplicationServices.Application.AcadApplication
        Return mapp.ActiveDocument
    End Function


    Public Shared Sub addXData(objectID As Teigha.DatabaseServices.ObjectId, xdatastring As String)
        ' Uses "_A_A" as the application name. Like any xdata application name, it must already be
        ' registered in the drawing, and this code does not register it.
        addXData(objectID, xdatastring, "_A_A")
    End Sub
    Public Shared Function importedAlignmentFileName(nametouse As String) As String
        Dim foldername As String
        ' The folder is the data folder passed through pbFixed, followed by the
        ' ImportedAlignmentData subfolder.
        foldername = pbFixed(zdat.filePaths.datafolder) &
            "ImportedAlignmentData\"

        Try
            ' CreateDirectory does nothing when the folder already exists, and other errors are
            ' ignored, so a path is returned even if the folder could not be made.
            My.Computer.FileSystem.CreateDirectory(foldername)
        Catch ex As Exception

        End Try
        ' For nametouse "Road1" the result ends in "ImportedAlignmentData\AL-Road1.xml"; the name
        ' is not checked for characters that are invalid in a path.
        Return foldername & "AL-" & nametouse & ".xml"
    End Function

    Public Shared Sub addXData(objectID As Teigha.DatabaseServices.ObjectId, xdatastring As String, appname As String)
        Dim db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Dim Ignore As clsIgnoreObjectModify = New clsIgnoreObjectModify
        Using lock As Bricscad.ApplicationServices.DocumentLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument
            Using trans As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
                Try
                    ' Opening the entity for write needs both the document lock and the
                    ' transaction above.
                    Dim entity As Teigha.DatabaseServices.Entity = trans.GetObject(objectID, Teigha.DatabaseServices.OpenMode.ForWrite)
                    ' The xdata holds one application name (code 1001) followed by one string
                    ' (code 1000). Errors are passed to the caller and nothing is committed.
                    entity.XData = New Teigha.DatabaseServices.ResultBuffer(
                        New Teigha.DatabaseServices.TypedValue(1001, appname),
                        New Teigha.DatabaseServices.TypedValue(1000, xdatastring))
                Catch ex As Exception
                    ' Resets here because the rethrow skips the reset after the Using blocks.
                    Ignore.resetIgnoreSetting()
                    Throw
                End Try
                trans.Commit()
            End Using
        End Using
        Ignore.resetIgnoreSetting()
    End Sub

    ''' <summary>
    ''' reads xyz coordinates of polyline and places them on a list
    ''' so only works for 3D polys, uses getcoords therefore cannot be used in model space when UCS is not in plan without problems
    ''' So can use with a dwg selected line or poly, but not for a model space selection
    ''' </summary>
    ''' <param name="entityIdHandle"></param>
    ''' <param name="the3dlist"></param>
    ''' <remarks></remarks>
    Public Shared Sub read3dpoly(entityIdHandle As String, ByRef the3dlist As cls3DCoordinateList0)
        Dim entityId As ObjectId
        ' The handle is converted to an ObjectId, and the result of that conversion is not checked
        ' before the ObjectId overload below is called.
        getObjIDFromHandle(entityIdHandle, entityId)
        read3dpoly(entityId, the3dlist)
    End Sub

    ''' <summary>
    ''' Reads a lightweight polyline's vertices through polyToCoords into a new list. If
    ''' polyToCoords returns false, the list is emptied. If the entity is not a lightweight
    ''' Polyline, the conversion throws before IPS is replaced and the error is swallowed, so the
    ''' caller's list stays as it was.
    ''' </summary>
    Public Shared Sub read2dpoly(entityId As ObjectId, ByRef IPS As List(Of clsPolyGeometryIP))
        Dim db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Dim p0 As clsXyzPoint
        Using lock As Bricscad.ApplicationServices.DocumentLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument
            Using trans As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
                Dim ent As Teigha.DatabaseServices.Entity
                ent = trans.GetObject(entityId, Teigha.DatabaseServices.OpenMode.ForRead)
                Try
                    Dim plyline As Teigha.DatabaseServices.Polyline = ent
                    IPS = New List(Of clsPolyGeometryIP)
                    ' The numeric and Boolean arguments are passed to polyToCoords unchanged;
                    ' their meaning belongs to that routine.
                    If polyToCoords(plyline, IPS, 0.999, False, False) Then
                        'OK
                    Else
                        IPS.Clear()
                    End If
                Catch ex As Exception

                End Try


                ' Committing a transaction that only read data leaves the drawing unchanged.
                trans.Commit()
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Replaces the3dlist at the start, so a failed read leaves it empty or partly filled, not with
    ''' the caller's old points. The entity must be a Polyline3d, or the cast throws and is
    ''' swallowed.
    ''' </summary>
    Public Shared Sub read3dpoly(entityId As ObjectId, ByRef the3dlist As cls3DCoordinateList0)
        Dim db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Dim p0 As clsXyzPoint
        the3dlist = New cls3DCoordinateList0
        Using lock As Bricscad.ApplicationServices.DocumentLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument
            Using trans As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
                Dim ent As Teigha.DatabaseServices.Entity
                ent = trans.GetObject(entityId, Teigha.DatabaseServices.OpenMode.ForRead)
                Try
                    Dim plyline As Teigha.DatabaseServices.Polyline3d = ent
                    Dim plyline2 As BricscadDb.Acad3DPolyline = plyline.AcadObject
                    ' The COM Coordinates property is a flat array of x, y and z values, one
                    ' triple per vertex.
                    Dim coords As Object = plyline2.Coordinates
                    ' The vertex count is the array length divided by three: 4 vertices give an
                    ' upper bound of 11, so (11 + 1) / 3 = 4.
                    Dim UR As Integer = (UBound(coords) + 1) / 3
                    Dim X1 As Integer
                    For AA = 1 To UR
                        ' Offset of the triple for vertex AA: vertex 2 starts at index 3.
                        X1 = (AA - 1) * 3
                        p0 = New clsXyzPoint
                        the3dlist.coords.Add(p0)
                        p0.x = coords(X1)
                        p0.y = coords(X1 + 1)
                        p0.z = coords(X1 + 2)
                    Next

                    ' For a closed polyline, the first vertex is added again at the end, so a
                    ' closed triangle yields four points and the list ends where it starts.
                    If plyline2.Closed Then
                        X1 = 0
                        p0 = New clsXyzPoint
                        the3dlist.coords.Add(p0)
                        p0.x = coords(X1)
                        p0.y = coords(X1 + 1)
                        p0.z = coords(X1 + 2)
                    End If
                Catch ex As Exception

                End Try


                trans.Commit()
            End Using
        End Using
    End Sub
    'given a total length and increment (will probably be less than deflection distance maybe equal, this function returns
    'the number of equal length increments, PLUS the stub end and ALWAYS returns an answer
    'in the above case will return as many segments as needed with the end segment being the increment distance along + a stub length at the end
    Public Shared Sub makeSegments(theLength As Double, theIncrement As Double, theList As List(Of Double))
        theList.Add(0.0)
        Dim AA As Double
        Dim flag As Boolean
        AA = 0
        flag = False
        While flag = False
            AA += theIncrement
            ' A station equal to the length is not added here; the final step adds it or snaps to
            ' it.
            If AA < theLength Then
                theList.Add(AA)
            Else
                Dim BB As Integer
                BB = theList.Count - 1
                ' If the last station lies within 0.01 of the end, it is moved onto the end to
                ' avoid a tiny stub. For length 9.005 and increment 3, this gives 0, 3, 6, 9.005.
                If Math.Abs(theList(BB) - theLength) < 0.01 Then
                    theList(BB) = theLength
                Else
                    ' Otherwise the end is added as a stub. For length 10 and increment 3, this
                    ' gives 0, 3, 6, 9, 10.
                    theList.Add(theLength)
                End If
                Exit While
            End If
        End While
    End Sub
    Public Shared Sub drawBox(paperCache As clsMyObjectCollection, boxpts As List(Of clsXYPoint), pipeLayer As String)
        Dim lineTag As clsLineTag = New clsLineTag
        ' Draws a line between each pair of consecutive points. The five points from calculateBox
        ' give the four sides of a closed rectangle, and fewer than two points draw nothing.
        For AA = 0 To boxpts.Count - 2
            drawLinePaper(paperCache, boxpts(AA).x, boxpts(AA).y, boxpts(AA + 1).x, boxpts(AA + 1).y, 0, pipeLayer, lineTag)
        Next
    End Sub
    Public Shared Sub drawLinesToEndBoxes(paperCache As clsMyObjectCollection, boxStart As List(Of clsXYPoint), boxEnd As List(Of clsXYPoint), pipeLayer As String)
        Dim lineTag As clsLineTag = New clsLineTag
        ' Joins each start-box corner to the end-box corner at the same index, so boxEnd must hold
        ' at least as many points as boxStart.
        For AA = 0 To boxStart.Count - 1
            drawLinePaper(paperCache, boxStart(AA).x, boxStart(AA).y, boxEnd(AA).x, boxEnd(AA).y, 0, pipeLayer, lineTag)
        Next


    End Sub
    ''' <summary>
    ''' Appends five corners to boxpts, going counterclockwise from bottom-left, and the last
    ''' repeats the first. For a centre of (10,20), half-width 2 and half-height 1, this gives
    ''' (8,19), (12,19), (12,21), (8,21), (8,19).
    ''' </summary>
    Public Shared Sub calculateBox(pc() As Double, hHeight As Double, hWidth As Double, pipeLayer As String, ByRef boxpts As List(Of clsXYPoint))
        Dim x11, y11, x22, y22 As Double
        Dim lineTag As clsLineTag = New clsLineTag
        ' pc must hold at least an x and a y; index 0 is the centre x and index 1 the centre y.
        x11 = pc(0) - hWidth
        y11 = pc(1) - hHeight
        Dim POINTBB As clsXYPoint
        POINTBB = New clsXYPoint
        POINTBB.x = x11
        POINTBB.y = y11
        boxpts.Add(POINTBB)
        x22 = x11 + 2 * hWidth
        y22 = y11
        POINTBB = New clsXYPoint
        POINTBB.x = x22
        POINTBB.y = y22
        boxpts.Add(POINTBB)
        x11 = x22
        y11 = y22
        y22 = y22 + hHeight * 2
        POINTBB = New clsXYPoint
        POINTBB.x = x22
        POINTBB.y = y22
        boxpts.Add(POINTBB)
        x11 = x22
        y11 = y22
        x22 = x11 - 2 * hWidth
        POINTBB = New clsXYPoint
        POINTBB.x = x22
        POINTBB.y = y22
        boxpts.Add(POINTBB)
        x11 = x22
        y11 = y22
        ' Going back down by the full height makes the fifth point equal the first, which closes
        ' the outline.
        y11 = y11 - hHeight * 2
        POINTBB = New clsXYPoint
        POINTBB.x = x11
        POINTBB.y = y11
        boxpts.Add(POINTBB)

    End Sub


    ''' <summary>
    ''' returns a line from AutoCAD by object ID
    ''' </summary>
    ''' <param name="objID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function returnLine(objID As Teigha.DatabaseServices.ObjectId) As clsAutocadLine
        Dim db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Dim ignore As clsIgnoreObjectModify = New clsIgnoreObjectModify
        Dim myLine As clsAutocadLine
        ' Reads without a document lock, unlike the methods that write.
        Using trans As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction
            ' The object must be a Line; any other type fails the cast and the exception goes to
            ' the caller.
            Dim Line As Teigha.DatabaseServices.Line = trans.GetObject(objID, Teigha.DatabaseServices.OpenMode.ForRead)

            myLine = New clsAutocadLine
            ' Only X and Y are copied, so the Z values of the endpoints are lost.
            myLine.x1 = Line.StartPoint.X
            myLine.y1 = Line.StartPoint.Y
            myLine.x2 = Line.EndPoint.X
            myLine.y2 = Line.EndPoint.Y
            trans.Commit()
        End Using
        ignore.resetIgnoreSetting()
        Return myLine
    End Function

    Public Shared Function nextID() As Integer
        ' Each call returns the next integer, and the sequence is shared by every caller in the
        ' process.
        anyOldCounter += 1
        Return anyOldCounter
    End Function

    Public Shared Function returnLWPoly(polyhandle As String, ByRef poly As BricscadDb.AcadLWPolyline) As Boolean
        Dim bDwg As BricscadApp.AcadDocument = acadDWG()
        Try
            ' HandleToObject throws for an unknown handle, and assigning a non-LWPolyline to poly
            ' throws as well; both cases return False with poly set to Nothing.
            poly = bDwg.HandleToObject(polyhandle)
        Catch ex As Exception
            poly = Nothing
            Return False
        End Try
        Return True
    End Function
    Public Shared Sub translatePoly(polyhandle As String, p1 As Teigha.Geometry.Point3d, p2 As Teigha.Geometry.Point3d)
        Dim entityId As ObjectId
        ' Does nothing when the handle does not resolve to an ObjectId.
        If getObjIDFromHandle(polyhandle, entityId) = False Then
            Exit Sub
        End If
        Dim Poly As Teigha.DatabaseServices.Polyline
        Dim poly2 As BricscadDb.AcadLWPolyline
        Dim ErrorMsg As String = ""
        Dim acDoc As Bricscad.ApplicationServices.Document
        Dim myLock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim bt As Teigha.DatabaseServices.Table
        Dim Ignore As clsIgnoreObjectModify = New clsIgnoreObjectModify

        Try
            acDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            myLock = acDoc.LockDocument
            Try
                acDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                Using trans As Teigha.DatabaseServices.Transaction = acDoc.TransactionManager.StartTransaction()
                    Poly = trans.GetObject(entityId, Teigha.DatabaseServices.OpenMode.ForWrite)
                    ' The displacement is p2 minus p1: from (0,0,0) to (5,2,0) moves the polyline
                    ' by 5 in X and 2 in Y.
                    Dim vector As Teigha.Geometry.Vector3d = p1.GetVectorTo(p2)
                    ' Errors here, including an entity that is not a lightweight Polyline, are
                    ' swallowed by the inner Catch, and the transaction is then disposed without a
                    ' commit.
                    Poly.TransformBy(Teigha.Geometry.Matrix3d.Displacement(vector))
                    trans.Commit()
                End Using
            Catch ex As System.Exception
            End Try
        Catch ex As System.Exception
        Finally
            ' The lock is released in Finally, whether the transform succeeded or not.
            myLock.Dispose()
        End Try
        Ignore.resetIgnoreSetting()

    End Sub
    Public Shared Sub rotatePoly(polyhandle As String, angle As Double, x As Double, y As Double)
        Dim entityId As ObjectId
        If getObjIDFromHandle(polyhandle, entityId) = False Then
            Exit Sub
        End If
        Dim Poly As Teigha.DatabaseServices.Polyline
        Dim poly2 As BricscadDb.AcadLWPolyline
        Dim ErrorMsg As String = ""
        Dim acDoc As Bricscad.ApplicationServices.Document
        Dim myLock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim bt As Teigha.DatabaseServices.Table
        Dim Ignore As clsIgnoreObjectModify = New clsIgnoreObjectModify
        Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim db As Teigha.DatabaseServices.Database = doc.Database
        Dim ed As Bricscad.EditorInput.Editor = doc.Editor
        Dim uq = ed.CurrentUserCoordinateSystem
        ' The axes of the current UCS; only its Z axis is used, as the rotation axis.
        Dim wcs = uq.CoordinateSystem3d

        Try
            acDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            myLock = acDoc.LockDocument
            Try
                acDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                Using trans As Teigha.DatabaseServices.Transaction = acDoc.TransactionManager.StartTransaction()
                    Poly = trans.GetObject(entityId, Teigha.DatabaseServices.OpenMode.ForWrite)
                    ' The angle is in radians, counterclockwise about the UCS Z axis when seen
                    ' from its positive end, and the centre is (x, y, 0) in world coordinates.
                    Poly.TransformBy(Teigha.Geometry.Matrix3d.Rotation(angle, wcs.Zaxis, New Teigha.Geometry.Point3d(x, y, 0)))
                    trans.Commit()
                End Using
            Catch ex As System.Exception
            End Try
        Catch ex As System.Exception
        Finally
            myLock.Dispose()
        End Try
        Ignore.resetIgnoreSetting()
    End Sub

    ''' <summary>
    ''' Reverses the direction of a lightweight polyline found by handle; all errors are swallowed
    ''' and nothing is reported.
    ''' </summary>
    Public Shared Sub reverseLWPOLY(polyhandle As String)
        Dim entityId As ObjectId
        If getObjIDFromHandle(polyhandle, entityId) = False Then
            Exit Sub
        End If
        Dim Poly As Teigha.DatabaseServices.Polyline
        Dim poly2 As BricscadDb.AcadLWPolyline
        Dim ErrorMsg As String = ""
        Dim acDoc As Bricscad.ApplicationServices.Document
        Dim myLock As Bricscad.ApplicationServices.DocumentLock = Nothing
        Dim bt As Teigha.DatabaseServices.Table
        Dim Ignore As clsIgnoreObjectModify = New clsIgnoreObjectModify
        Try
            acDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            myLock = acDoc.LockDocument
            Try
                acDoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                Using trans As Teigha.DatabaseServices.Transaction = acDoc.TransactionManager.StartTransaction()
                    Poly = trans.GetObject(entityId, Teigha.DatabaseServices.OpenMode.ForWrite)
                    ' For a closed polyline whose last vertex is more than 0.001 from the first, a
                    ' copy of the first vertex is added at the end. After reversal, the vertex
                    ' list then still begins at the original start point, not at the old last
                    ' vertex.
                    If Poly.Closed = True Then
                        Dim p1 As New Teigha.Geometry.Point2d
                        Dim p2 As New Teigha.Geometry.Point2d
                        p1 = Poly.GetPoint2dAt(0)
                        p2 = Poly.GetPoint2dAt(Poly.NumberOfVertices - 1)
                        Dim distance As Double = myUtility.distance(p1.X, p1.Y, p2.X, p2.Y)
                        If distance > 0.001 Then
                            Poly.AddVertexAt(Poly.NumberOfVertices, p1, 0, 0, 0)
                        End If
                    End If

                    ' Reverses the order of the vertices and carries their bulges along with them.
                    Poly.ReverseCurve()

                    trans.Commit()
                End Using
            Catch ex As System.Exception
            End Try
        Catch ex As System.Exception
        Finally
            myLock.Dispose()
        End Try
        Ignore.resetIgnoreSetting()

    End Sub

    Public Shared Function polylineLength(polyID As String) As Double
        Dim bDwg As BricscadApp.AcadDocument = acadDWG()
        Try
            ' Returns 0 when the handle is unknown or does not belong to a lightweight polyline. A
            ' real zero-length polyline also returns 0, so callers cannot tell these cases apart.
            Dim lwplin2 As BricscadDb.AcadLWPolyline = bDwg.HandleToObject(polyID)
            Return lwplin2.Length
        Catch ex As Exception
            Return 0
        End Try

    End Function


End Class
