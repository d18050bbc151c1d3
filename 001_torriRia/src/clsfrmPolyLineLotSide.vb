' Runs a modal dialog for choosing how the front, back, swale and building points of one lot side
' get their values. In point-edit mode only a single point is edited. The method combo picks a
' data type. showframe then lazily builds that type's handler and template form, caches it in
' formData and moves its controls into frameMethod. Each point keeps its relations in
' previousRelations, so switching methods and back restores earlier values. readForm and writeform
' move values between the controls and the current point's relation, and drawHighLightLine and
' drawingUpdate recompute the lot and redraw it while the dialog is open.
Option Compare Text
Imports Bricscad.EditorInput
Imports System.Windows.Forms
Public Class clsfrmPolyLineLotSide
    ''' <summary>
    ''' Which point is being edited. fillcombos uses it to leave out methods that would make a point
    ''' depend on itself.
    ''' </summary>
    Private Enum location
        front1 = 1
        back2 = 2
        building3 = 3
        swale4 = 4
        anypoint5 = 5
    End Enum

    ''' <summary>
    ''' The values are the keys of the method combo items, written with CStr, and are compared with
    ''' Relation.fid. showframe maps each one to a formData slot from 1 to 12.
    ''' </summary>
    Private Enum possibleDataTypes
        Elevation1 = 3105
        roadCode2 = 3107
        RoadOffsets3 = 3106
        surface4 = 3108
        surfacexy5 = 3109
        fromFront6 = 3110
        fromBack7 = 3111
        nothing8 = 3115
        plate9 = 3112
        frontANDback10 = 3114
        roadChainageAndCode11 = 3116
        roadChainageAndOffset12 = 3117
    End Enum
    Private form As frmPolyLineLotSide
    Private frames As List(Of GroupBox)
    Private currentlocation As location
    Private lastframe As GroupBox = Nothing
    Public frontPoint As clsPolylineLotsPoint0
    Public buildPoint As clsPolylineLotsPoint0
    Public backPoint As clsPolylineLotsPoint0
    Public swalePoint As clsPolylineLotsPoint0
    Public currentpoint As clsPolylineLotsPoint0
    ''' <summary>
    ''' Rebuilt at the end of each showframe so that it also holds the sub-form controls just moved
    ''' into frameMethod. readForm and writeform look controls up here.
    ''' </summary>
    Public controldict As Dictionary(Of String, Windows.Forms.Control)
    Private combodict As clsComboDict
    Private currentdrawing As clsALLData
    ''' <summary>
    ''' Set while the method combo is changed from code, so changeFrame ignores that change.
    ''' </summary>
    Private ignoreEvents As Boolean
    Private currentEntryType As possibleDataTypes
    Public currentItemLot As clsPolylineLotsOnePoly1
    Public polylots As clsPolylineLotsCollection2
    ''' <summary>
    ''' When True, only currentpoint is edited, the side frame is hidden, and generalEditSetting is
    ''' passed to setupNewLocation as the location.
    ''' </summary>
    Public generalEdit As Boolean
    Public generalEditSetting As Integer
    ''' <summary>
    ''' The handler last shown by showframe. While it is Nothing, setupNewLocation skips its extra
    ''' read of the form.
    ''' </summary>
    Private formclass As IFormControls = Nothing
    ''' <summary>
    ''' Handler cache indexed by showframe's placeholder. showform re-dimensions it, so every dialog
    ''' starts with an empty cache.
    ''' </summary>
    Private formData() As IFormControls
    Private selectcomboMethod As clsComboOptions
    ''' <summary>
    ''' Controls moved in from template forms, and those template forms, kept here so showform can
    ''' dispose them after the dialog closes.
    ''' </summary>
    Private methodControls As New List(Of Control)
    ''' <summary>
    ''' The order here matters. The points are linked and relations registered before any method is
    ''' shown, and controldict and the combos exist before setupNewLocation reads and writes the
    ''' form. Handlers are attached only after the first setup.
    ''' </summary>
    Public Sub showform()
        'display as a modal dialog
        If Not swalePoint Is Nothing Then
            ' Swale and building points hold references to the front and back points, because
            ' computeSwaleBuildXY places them relative to those two.
            If Not frontPoint Is Nothing Then
                swalePoint.frontPoint = frontPoint
            End If
            If Not backPoint Is Nothing Then
                swalePoint.backPoint = backPoint
            End If
        End If
        If Not buildPoint Is Nothing Then
            If Not frontPoint Is Nothing Then
                buildPoint.frontPoint = frontPoint
            End If
            If Not backPoint Is Nothing Then
                buildPoint.backPoint = backPoint
            End If
        End If
        ' Slots 1 to 12 are used by showframe, so index 20 leaves spare room.
        ReDim formData(20)
        ' Records each point's existing relation in its previousRelations, so that
        ' createnewrelation reuses it instead of creating a fresh one.
        setInitialStoredRelation(frontPoint)
        setInitialStoredRelation(backPoint)
        setInitialStoredRelation(buildPoint)
        setInitialStoredRelation(swalePoint)
        setInitialStoredRelation(currentpoint)
        currentdrawing = returnCurrentDrawing()
        form = New frmPolyLineLotSide
        If generalEdit Then

            form.frameSideData.Visible = False
            form.lblEditType.Text = "Point Edit"
            form.lblEditType.Visible = True
            ' The zoom frame moves up into the space left by the hidden side frame.
            form.frameZoomStuff.Top = form.frameSideData.Top
            form.cboLineType.Visible = False
        End If
        ' The auto-zoom and window-size settings come from polylots here and are saved back in
        ' closing.
        SetCheckBox01(polylots.chkAutoZoomSide, form.chkAutoZoom)
        form.txtDWindowSize.Text = Trim(myutilities.fPbFormat(polylots.zoomWindowSide, 10, 3))

        ' Fills controldict from the main form only. Method controls are added later by showframe.
        getcontrollist(controldict, form)
        form.Width = 997
        form.Height = 647
        fillsurfaceAndRoadscombos()
        Dim layerlist As List(Of String)
        getLayerList(layerlist)
        form.cboLineType.DataSource = layerlist
        form.cboLineType.Text = polylots.highLightLineLayer
        If generalEdit Then
            ' generalEditSetting is an Integer and is converted to the location enum here.
            setupNewLocation(generalEditSetting, currentpoint, False)
        Else
            setupNewLocation(location.front1, frontPoint, False)
        End If
        writeform()

        addhandlers()
        drawHighLightLine(False)
        ' Blocks until the dialog closes. The handlers attached above do all the editing
        ' meanwhile.
        Bricscad.ApplicationServices.Application.ShowModalDialog(form)
        ' With remove True, nothing is added to the collection before it is sent to the cache
        ' under the same tag.
        drawHighLightLine(True)
        form.Dispose()
        ' Disposes the moved method controls and their template forms collected by addToGroupbox,
        ' because closing the main dialog is not relied on to do it.
        For Each c As Control In methodControls
            c.Dispose()
        Next
        methodControls.Clear()
    End Sub
    ''' <summary>
    ''' Outside point-edit mode it writes the ignore flags and distances into all four points, so
    ''' all four must exist. The current relation's values are read through the generic helper,
    ''' using the control names the relation returns.
    ''' </summary>
    Public Sub readForm()
        If generalEdit = False Then
            frontPoint.chkIgnoreElevation = readCheckBox01(form.chkIgnoreFront)
            backPoint.chkIgnoreElevation = readCheckBox01(form.chkIgnoreBack)
            swalePoint.chkIgnoreElevation = readCheckBox01(form.chkIgnoreSwale)
            buildPoint.chkIgnoreElevation = readCheckBox01(form.chkIgnoreBuild)

            swalePoint.distanceFrom = myUVal(form.txtdisttoswale.Text)
            buildPoint.distanceFrom = myUVal(form.txtdisttobuild.Text)
            polylots.highLightLineLayer = form.cboLineType.Text
        End If
        ' A point with no relation has only the side values above to read.
        If currentpoint.Relation Is Nothing Then Exit Sub

        genericreadfromformDICT(currentpoint.Relation.returnFormControls, controldict, combodict)
    End Sub
    ''' <summary>
    ''' The mirror of readForm: it pushes point and relation values into the controls. Distances are
    ''' trimmed because the formatter pads them to a fixed width.
    ''' </summary>
    Public Sub writeform()
        If generalEdit = False Then
            SetCheckBox01(frontPoint.chkIgnoreElevation, form.chkIgnoreFront)
            SetCheckBox01(backPoint.chkIgnoreElevation, form.chkIgnoreBack)
            SetCheckBox01(swalePoint.chkIgnoreElevation, form.chkIgnoreSwale)
            SetCheckBox01(buildPoint.chkIgnoreElevation, form.chkIgnoreBuild)

            form.txtdisttoswale.Text = Trim(myutilities.fPbFormat(swalePoint.distanceFrom, 10, 4))
            form.txtdisttobuild.Text = Trim(myutilities.fPbFormat(buildPoint.distanceFrom, 10, 4))
        End If
        If currentpoint.Relation Is Nothing Then Exit Sub
        genericWriteToformDICT(currentpoint.Relation.returnFormControls, controldict, combodict)

    End Sub

    ''' <summary>
    ''' Builds a temporary highlight in one collection: a wide line from front to back, a two-armed
    ''' mark at its midpoint, and each point's line to its calculated point. The collection is then
    ''' cached under the XLOTEDIT tag, and the form is read and the lot recomputed through
    ''' drawingUpdate.
    ''' </summary>
    Public Sub drawHighLightLine(remove As Boolean)
        Const conpolyroutinename = "drawHighLightLine"
        Dim hlpoly, polyc As clsAutocadPolyLine
        Dim mycollection As New clsMyObjectCollection
        mycollection.updatePolyLines = True
        mycollection.updateLines = True
        ' Arm length of the midpoint mark, taken from the defaults.
        Dim calclineerror As Double = zdat.myDefaults.defaultDub(1.5, 5)
        If remove = False Then
            If Not frontPoint Is Nothing And Not backPoint Is Nothing Then
                polyc = New clsAutocadPolyLine
                polyc.width = 0.5
                polyc.polyLineLayer = form.cboLineType.Text
                polyc.addNextPoint(frontPoint.x, frontPoint.y)
                polyc.addNextPoint(backPoint.x, backPoint.y)

                mycollection.polylines.Add(polyc)
                Dim midx As Double
                Dim midy As Double
                ' Midpoint of the side. For example, front (0,0) and back (10,20) give (5,10).
                midx = (frontPoint.x + backPoint.x) * 0.5
                midy = (frontPoint.y + backPoint.y) * 0.5
                Dim bearing As Double
                bearing = myutilities.calcbearing(frontPoint.x, frontPoint.y, backPoint.x, backPoint.y)
                Dim errx, erry As Double
                ' Each arm starts at the midpoint, with the bearing turned by the same angle one
                ' way and then the other. Both use the negated length, so the two arms mirror each
                ' other about the side line.
                myutilities.sPBBandD(midx, midy, bearing + 0.7853981633974475, -calclineerror, errx, erry)

                polyc = New clsAutocadPolyLine
                polyc.polyLineLayer = form.cboLineType.Text
                polyc.addNextPoint(midx, midy)
                polyc.addNextPoint(errx, erry)
                mycollection.polylines.Add(polyc)
                myutilities.sPBBandD(midx, midy, bearing - 0.7853981633974475, -calclineerror, errx, erry)

                polyc = New clsAutocadPolyLine
                polyc.polyLineLayer = form.cboLineType.Text
                polyc.addNextPoint(midx, midy)
                polyc.addNextPoint(errx, erry)
                mycollection.polylines.Add(polyc)
            End If

            If Not frontPoint Is Nothing Then
                frontPoint.drawToOtherCaclPt(mycollection.lines)
            End If
            If Not backPoint Is Nothing Then
                backPoint.drawToOtherCaclPt(mycollection.lines)
            End If
            If Not swalePoint Is Nothing Then
                swalePoint.drawToOtherCaclPt(mycollection.lines)
            End If
            If Not buildPoint Is Nothing Then
                buildPoint.drawToOtherCaclPt(mycollection.lines)
            End If
            'hilight line at the current point along the line
            currentpoint.drawToOtherCaclPt(mycollection.lines)

        End If

        '' add a tag and poss number!
        zdat.myCache.addEntities("XLOTEDIT", False, Teigha.DatabaseServices.LineWeight.LineWeight000, mycollection)
        'and update the screen
        Dim results As clsAutocadEntities
        results = zdat.dictionaryData.returnENtities("_MODEL_", "", False)
        ' Passing True makes drawingUpdate read the form first, so the drawn lot reflects any
        ' edits still in the controls.
        drawingUpdate(True)
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
    End Sub
    ''' <summary>
    ''' Recomputes the swale and building positions from the distance text boxes. It then marks the
    ''' lot as not computed, so computePoints recalculates rather than reusing results, and draws
    ''' the lot into the model entities.
    ''' </summary>
    Public Sub drawingUpdate(readfirst As Boolean)
        If readfirst Then
            readForm()
        End If

        computeSwale()
        computeBuilding()
        Dim resultEnts As clsAutocadEntities
        resultEnts = zdat.dictionaryData.returnENtities("_MODEL_", "", False)
        ' With no lot chosen (the defaults grid's edit) there is nothing to draw.
        If currentItemLot Is Nothing Then Exit Sub
        currentItemLot.setParent()
        currentItemLot.setNotComputed()
        currentItemLot.computePoints()
        currentItemLot.draw(resultEnts)


        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
    End Sub
    ''' <summary>
    ''' Copies the option lists stored under keys "2" and "8" from the current drawing into a local
    ''' dictionary. The generic read and write helpers use them to fill and read combos.
    ''' </summary>
    Public Sub fillsurfaceAndRoadscombos()
        combodict = New clsComboDict
        Dim co As clsComboOptions
        co = currentdrawing.comboDict.combos(CStr(2))
        combodict.combos.Add(CStr(2), co)
        co = currentdrawing.comboDict.combos(CStr(8))
        combodict.combos.Add(CStr(8), co)
    End Sub
    ''' <summary>
    ''' CheckedChanged fires on both the option button being unchecked and the one being checked.
    ''' Each handler tests Checked, so only the newly chosen location runs.
    ''' </summary>
    Public Sub addhandlers()
        AddHandler form.optFront.CheckedChanged, AddressOf setUpFront
        AddHandler form.optBack.CheckedChanged, AddressOf setUpBack
        AddHandler form.optSwale.CheckedChanged, AddressOf setUpSwale
        AddHandler form.optBuild.CheckedChanged, AddressOf setupbuilding
        AddHandler form.cboMethod.SelectionChangeCommitted, AddressOf changeFrame
        AddHandler form.FormClosing, AddressOf closing
        AddHandler form.cmdPickBuild.Click, AddressOf buildPick
        AddHandler form.cmdPickSwale.Click, AddressOf swalePick
        AddHandler form.cmdZoomPan.Click, AddressOf zoompan
        AddHandler form.cmdZoomPt.Click, AddressOf zoompoint
        AddHandler form.cboLineType.SelectionChangeCommitted, AddressOf changeLineType
    End Sub
    ''' <summary>
    ''' readForm stores the chosen layer in polylots before the highlight is redrawn on it.
    ''' </summary>
    Public Sub changeLineType()
        readForm()
        If generalEdit = False Then
            drawHighLightLine(False)
        End If
    End Sub
    ''' <summary>
    ''' Hands control to the drawing so the user can zoom and pan with the wheel. The returned point
    ''' is not used, and the exception raised when the prompt ends is swallowed.
    ''' </summary>
    Public Sub zoompan()
        'adjust zoom scale by mousewheel
        'declare
        Dim acdoceditor As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        Dim ed = acdoceditor
        Using ed.StartUserInteraction(CType(clsACW.interactForm(form), System.Windows.Forms.Control))
            Dim pt1 As Teigha.Geometry.Point3d
            Try
                getMess1 = GETTEXT(3655, "Use wheel zoom/pan.  Press ESC to finish")
                pt1 = clsACW.GetPoint(getMess1)
            Catch questionable As Exception
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' The sideText match is case-insensitive. Swale and building positions depend on the typed
    ''' distances, so they are recomputed before zooming to the current point.
    ''' </summary>
    Public Sub zoomWhenPicked()
        If form.chkAutoZoom.Checked Then
            If InStr(currentpoint.sideText, "Swale", CompareMethod.Text) > 0 Then
                computeSwale()
            ElseIf InStr(currentpoint.sideText, "Building", CompareMethod.Text) > 0 Then
                computeBuilding()
            End If
            zoompoint()
        End If
    End Sub
    ''' <summary>
    ''' The distance is taken from the text box rather than the point, so text edited but not yet
    ''' read still affects the position.
    ''' </summary>
    Public Sub computeBuilding()
        If Not buildPoint Is Nothing Then
            Dim dist As Double
            dist = myUVal(form.txtdisttobuild.Text)
            buildPoint.distanceFrom = dist

            buildPoint.computeSwaleBuildXY()
        End If


    End Sub
    ''' <summary>
    ''' Same as computeBuilding, but for the swale point and its own distance box.
    ''' </summary>
    Public Sub computeSwale()
        If Not swalePoint Is Nothing Then
            Dim dist As Double
            dist = myUVal(form.txtdisttoswale.Text)
            swalePoint.distanceFrom = dist

            swalePoint.computeSwaleBuildXY()
        End If

    End Sub
    Public Sub zoompoint()
        Dim limits As clsMaxMinXY
        ' Nothing means the current point has no position yet, so the view stays as it is.
        limits = zoomExt()
        If limits Is Nothing Then Exit Sub
        With limits
            clsACW.zoomWindow(.xMin, .yMin, .xMax, .yMax)

        End With
    End Sub
    Public Function zoomExt() As clsMaxMinXY
        ' A point at exactly (0,0) is treated as not yet computed.
        If currentpoint.x = 0 And currentpoint.y = 0 Then Return Nothing

        Dim maxmin As New clsMaxMinXY
        maxmin.checkPt(currentpoint.x, currentpoint.y)
        Dim offset As Double = myUVal(form.txtDWindowSize.Text)
        ' The typed size is stored even when it is too small to use, but the zoom below falls back
        ' to the default in that case.
        polylots.zoomWindowSide = offset
        ' Empty, zero or unparseable text gives a value below 0.001, so the default window size is
        ' used instead.
        If offset < 0.001 Then
            offset = zdat.myDefaults.defaultDub(20, 50)
        End If

        maxmin.applyOffset(offset)
        Return maxmin
    End Function
    ''' <summary>
    ''' Measures the picked point along the side from back to front, so the swale distance is
    ''' measured from the back. buildPick measures from the front. Any failure, including a
    ''' cancelled pick, leaves the text box unchanged.
    ''' </summary>
    Public Sub swalePick()

        Dim pt As Teigha.Geometry.Point3d
        Dim getmess As String
        getmess = GETTEXT(-9999, "Select swale point on boundary")
        Try


            Dim ed As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
            Using ed.StartUserInteraction(CType(clsACW.interactForm(form), System.Windows.Forms.Control))
                pt = clsACW.GetPoint(getmess)
            End Using
            Dim dist As Double = 0
            Dim boundDist As Double
            Dim boundXY As Double

            ' Only boundDist is used. It becomes the swale distance shown in the text box.
            qDistAlong(backPoint.x, backPoint.y, frontPoint.x, frontPoint.y, pt.X, pt.Y, dist, boundDist, boundXY)
            form.txtdisttoswale.Text = Trim(myutilities.fPbFormat(boundDist, 12, 4))
            computeSwale()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Like swalePick, but it measures from front to back and fills the building distance.
    ''' </summary>
    Public Sub buildPick()

        Dim pt As Teigha.Geometry.Point3d
        Dim getmess As String
        getmess = GETTEXT(-9999, "Select building point on boundary")
        Try

            Dim ed As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
            Using ed.StartUserInteraction(CType(clsACW.interactForm(form), System.Windows.Forms.Control))
                pt = clsACW.GetPoint(getmess)
            End Using
            Dim dist As Double = 0
            Dim boundDist As Double
            Dim boundXY As Double

            qDistAlong(frontPoint.x, frontPoint.y, backPoint.x, backPoint.y, pt.X, pt.Y, dist, boundDist, boundXY)
            form.txtdisttobuild.Text = Trim(myutilities.fPbFormat(boundDist, 12, 4))
            computeBuilding()
        Catch ex As Exception

        End Try
    End Sub
    Public Sub pickPlate()

    End Sub
    ''' <summary>
    ''' readForm has already run here, so drawingUpdate is called without reading again before the
    ''' zoom settings are saved.
    ''' </summary>
    Public Sub closing()
        readForm()
        drawingUpdate(False)
        polylots.chkAutoZoomSide = readCheckBox01(form.chkAutoZoom)
        polylots.zoomWindowSide = myUVal(form.txtDWindowSize.Text)
    End Sub
    ''' <summary>
    ''' Reading first stores the values in the controls into the old relation before the method
    ''' changes. showframe then rebuilds controldict, so writeform can reach the new relation's
    ''' controls.
    ''' </summary>
    Public Sub changeFrame()
        If ignoreEvents Then Exit Sub
        readForm()
        ' The selected item's key is the enum value as text. An empty or non-numeric key gives 0,
        ' which falls back to the blank method.
        currentEntryType = CType(Val(selectcomboMethod.readText(form.cboMethod)), possibleDataTypes)
        If currentEntryType = 0 Then
            currentEntryType = possibleDataTypes.nothing8
        End If
        showframe()
        createnewrelation(currentEntryType)
        writeform()
    End Sub
    ''' <summary>
    ''' Each case follows the same steps. It creates the handler and its template form on first use
    ''' and gives the handler that form's controls, then sets it up, makes it formclass and moves
    ''' its controls into frameMethod. A type with no case leaves frameMethod and formclass
    ''' unchanged.
    ''' </summary>
    Public Sub showframe()
        Dim placeholder As Integer = 0
        Select Case currentEntryType
            Case possibleDataTypes.Elevation1
                placeholder = 1
                If formData(placeholder) Is Nothing Then
                    formData(placeholder) = New clsfrmpolylotSpecLevel
                    Dim frm As New fmrPolyLotByElevation
                    ' This local controldict hides the field and holds only the template form's
                    ' controls.
                    Dim controldict As Dictionary(Of String, Control)
                    getcontrollist(controldict, frm)
                    With CType(formData(placeholder), clsfrmpolylotSpecLevel)
                        .controldict = controldict
                        .form = frm
                    End With
                End If
                With CType(formData(placeholder), clsfrmpolylotSpecLevel)
                    .setUpForm()
                    formclass = formData(placeholder)
                    addToGroupbox(.controldict)

                End With
            Case possibleDataTypes.roadCode2
                placeholder = 2
                If formData(placeholder) Is Nothing Then
                    formData(placeholder) = New clsfrmpolylotRoadCode
                    Dim frm As New frmPolyLotRoadCode
                    Dim controldict As Dictionary(Of String, Control)
                    getcontrollist(controldict, frm)
                    With CType(formData(placeholder), clsfrmpolylotRoadCode)
                        .controldict = controldict
                        .form = frm
                    End With
                End If
                With CType(formData(placeholder), clsfrmpolylotRoadCode)
                    formclass = formData(placeholder)
                    .setUpForm()
                    addToGroupbox(.controldict)

                End With
            Case possibleDataTypes.RoadOffsets3
                placeholder = 3
                If formData(placeholder) Is Nothing Then
                    formData(placeholder) = New clsfrmpolylotRoadOffset
                    Dim frm As New frmPolyLotRoadOffset
                    Dim controldict As Dictionary(Of String, Control)
                    getcontrollist(controldict, frm)
                    With CType(formData(placeholder), clsfrmpolylotRoadOffset)
                        .controldict = controldict
                        .form = frm
                    End With
                End If
                With CType(formData(placeholder), clsfrmpolylotRoadOffset)
                    formclass = formData(placeholder)
                    .setUpForm()
                    addToGroupbox(.controldict)

                End With
            Case possibleDataTypes.surface4
                placeholder = 4
                If formData(placeholder) Is Nothing Then
                    formData(placeholder) = New clsfrmpolylotSurface
                    Dim frm As New frmPolyLotFromSurface
                    Dim controldict As Dictionary(Of String, Control)
                    getcontrollist(controldict, frm)
                    With CType(formData(placeholder), clsfrmpolylotSurface)
                        .controldict = controldict
                        .form = frm
                    End With
                End If
                With CType(formData(placeholder), clsfrmpolylotSurface)
                    formclass = formData(placeholder)

                    .setUpForm()
                    addToGroupbox(.controldict)

                End With
            Case possibleDataTypes.surfacexy5
                placeholder = 5
                If formData(placeholder) Is Nothing Then
                    formData(placeholder) = New clsfrmpolylotSurfacexy
                    Dim frm As New frmPolyLotSurfaceXY
                    Dim controldict As Dictionary(Of String, Control)
                    getcontrollist(controldict, frm)
                    With CType(formData(placeholder), clsfrmpolylotSurfacexy)
                        .controldict = controldict
                        .form = frm
                    End With
                End If
                With CType(formData(placeholder), clsfrmpolylotSurfacexy)
                    formclass = formData(placeholder)
                    .setUpForm()
                    addToGroupbox(.controldict)

                End With
            Case possibleDataTypes.fromFront6
                placeholder = 6
                If formData(placeholder) Is Nothing Then
                    formData(placeholder) = New clsfrmpolylotFromFront
                    Dim frm As New frmPolyLotFromFront
                    Dim controldict As Dictionary(Of String, Control)
                    getcontrollist(controldict, frm)
                    With CType(formData(placeholder), clsfrmpolylotFromFront)
                        .controldict = controldict
                        .form = frm
                    End With
                End If
                With CType(formData(placeholder), clsfrmpolylotFromFront)
                    formclass = formData(placeholder)
                    .setUpForm()
                    addToGroupbox(.controldict)

                End With
            Case possibleDataTypes.fromBack7
                placeholder = 7
                If formData(placeholder) Is Nothing Then
                    formData(placeholder) = New clsfrmpolylotFromBack
                    Dim frm As New frmPolyLotFromBack
                    Dim controldict As Dictionary(Of String, Control)
                    getcontrollist(controldict, frm)
                    With CType(formData(placeholder), clsfrmpolylotFromBack)
                        .controldict = controldict
                        .form = frm
                    End With
                End If
                With CType(formData(placeholder), clsfrmpolylotFromBack)
                    formclass = formData(placeholder)
                    .setUpForm()
                    addToGroupbox(.controldict)

                End With
            Case possibleDataTypes.nothing8
                placeholder = 8
                If formData(placeholder) Is Nothing Then
                    formData(placeholder) = New clsfrmpolylotBlank
                    Dim frm As New frmpolylotBlank
                    Dim controldict As Dictionary(Of String, Control)
                    getcontrollist(controldict, frm)
                    With CType(formData(placeholder), clsfrmpolylotBlank)
                        .controldict = controldict
                        .form = frm
                    End With
                End If
                With CType(formData(placeholder), clsfrmpolylotBlank)
                    formclass = formData(placeholder)
                    .setUpForm()
                    addToGroupbox(.controldict)

                End With
            Case possibleDataTypes.plate9
                placeholder = 9
                If formData(placeholder) Is Nothing Then
                    formData(placeholder) = New clsfrmPolyLotFromPlate
                    Dim frm As New frmPolyLotFromPlate
                    Dim controldict As Dictionary(Of String, Control)
                    getcontrollist(controldict, frm)
                    With CType(formData(placeholder), clsfrmPolyLotFromPlate)
                        .controldict = controldict
                        .form = frm
                    End With
                End If
                With CType(formData(placeholder), clsfrmPolyLotFromPlate)
                    formclass = formData(placeholder)
                    .setUpForm()
                    addToGroupbox(.controldict)

                End With
            Case possibleDataTypes.frontANDback10
                placeholder = 10
                If formData(placeholder) Is Nothing Then
                    formData(placeholder) = New clsfrmPolyLotFrontAndBack
                    Dim frm As New frmPolyLotFrontBack
                    Dim controldict As Dictionary(Of String, Control)
                    getcontrollist(controldict, frm)
                    With CType(formData(placeholder), clsfrmPolyLotFrontAndBack)
                        .controldict = controldict
                        .form = frm
                    End With
                End If
                With CType(formData(placeholder), clsfrmPolyLotFrontAndBack)
                    formclass = formData(placeholder)
                    .setUpForm()
                    addToGroupbox(.controldict)

                End With
            Case possibleDataTypes.roadChainageAndCode11
                placeholder = 11
                If formData(placeholder) Is Nothing Then
                    formData(placeholder) = New clsfrmPolyLotRoadChainAndCode
                    Dim frm As New frmPolyLotRoadChainAndCode
                    Dim controldict As Dictionary(Of String, Control)
                    getcontrollist(controldict, frm)
                    With CType(formData(placeholder), clsfrmPolyLotRoadChainAndCode)
                        .controldict = controldict
                        .form = frm
                    End With
                End If
                With CType(formData(placeholder), clsfrmPolyLotRoadChainAndCode)
                    formclass = formData(placeholder)
                    .setUpForm()
                    addToGroupbox(.controldict)

                End With
            Case possibleDataTypes.roadChainageAndOffset12
                placeholder = 12
                If formData(placeholder) Is Nothing Then
                    formData(placeholder) = New clsfmrPolyLotRoadChainAndOffset
                    Dim frm As New fmrPolyLotRoadChainAndOffset
                    Dim controldict As Dictionary(Of String, Control)
                    getcontrollist(controldict, frm)
                    With CType(formData(placeholder), clsfmrPolyLotRoadChainAndOffset)
                        .controldict = controldict
                        .form = frm
                    End With
                End If
                With CType(formData(placeholder), clsfmrPolyLotRoadChainAndOffset)

                    formclass = formData(placeholder)
                    .setUpForm()
                    addToGroupbox(.controldict)

                End With

        End Select
        ' Rebuilt after the move so it includes the method controls now hosted by the main form.
        ' readForm and writeform depend on this.
        controldict = New Dictionary(Of String, Control)
        getcontrollist(controldict, form)

    End Sub
    ''' <summary>
    ''' Clears frameMethod and puts back the main form's method label and combo. It then moves the
    ''' handler's controls in, recreating each GroupBox as a new box with the same position, size,
    ''' text and name. A control can have only one parent, so adding it here removes it from its
    ''' template form.
    ''' </summary>
    Public Sub addToGroupbox(controlList As Dictionary(Of String, Control))


        form.frameMethod.Controls.Clear()
        Try
            form.frameMethod.Controls.Add(controldict("LABEL22"))
            form.frameMethod.Controls.Add(controldict("CBOMETHOD"))
        Catch ex As Exception
            Debug.Print("error")
        End Try
        If controlList Is Nothing Then Exit Sub
        For Each c As Control In controlList.Values
            ' Each control and its owning form is recorded once, for disposal when the dialog
            ' closes.
            If Not methodControls.Contains(c) Then methodControls.Add(c)
            If Not c.FindForm() Is Nothing AndAlso Not methodControls.Contains(c.FindForm()) Then methodControls.Add(c.FindForm())
        Next
        Dim container As GroupBox = Nothing

        Dim containerdict As New Dictionary(Of String, GroupBox)
        For Each kvp In controlList
            ' Controls without a name are skipped.
            If Trim(kvp.Value.Name) = "" Then
                Continue For
            End If
            Try
                If TypeOf kvp.Value.Parent Is GroupBox Then
                    ' The box copy is found by the parent's name. This assumes the GroupBox comes
                    ' before its children in the dictionary; otherwise the lookup throws and that
                    ' child is skipped. On a later display the children still sit in the older
                    ' copy of the same name, so the lookup finds the new copy.
                    container = containerdict(kvp.Value.Parent.Name)
                    container.Controls.Add(kvp.Value)
                ElseIf TypeOf kvp.Value Is GroupBox Then
                    'need to add a copy of the groupbox
                    container = New GroupBox
                    container.Top = kvp.Value.Top
                    container.Left = kvp.Value.Left

                    container.Text = kvp.Value.Text

                    container.Width = kvp.Value.Width
                    container.Height = kvp.Value.Height
                    container.Name = kvp.Value.Name
                    form.frameMethod.Controls.Add(container)
                    containerdict.Add(kvp.Value.Name, container)

                Else
                    form.frameMethod.Controls.Add(kvp.Value)
                End If

            Catch ex As Exception
                Debug.Print("error")
            End Try
        Next

    End Sub
    ''' <summary>
    ''' Reuses the point's earlier relation of the same type, so returning to a method restores its
    ''' values. Otherwise the factory creates one and stores it under that type.
    ''' </summary>
    Private Sub createnewrelation(dataType As possibleDataTypes)
        If currentpoint.previousRelations.ContainsKey(dataType) Then

            currentpoint.Relation = currentpoint.previousRelations(dataType)


        Else
            currentpoint.Relation = polylotClassFactory(dataType)
            currentpoint.previousRelations.Add(dataType, currentpoint.Relation)
        End If

    End Sub

    ''' <summary>
    ''' Registers the point's current relation under its fid, the same numbering as
    ''' possibleDataTypes. An fid that is already present is left as it is.
    ''' </summary>
    Public Sub setInitialStoredRelation(pointLoc As clsPolylineLotsPoint0)
        If Not pointLoc Is Nothing Then

            If Not pointLoc.Relation Is Nothing Then
                If Not pointLoc.previousRelations.ContainsKey(pointLoc.Relation.fid) Then
                    pointLoc.previousRelations.Add(pointLoc.Relation.fid, pointLoc.Relation)

                End If

            End If
        End If
    End Sub
    Public Sub setUpFront()
        If form.optFront.Checked Then
            setupNewLocation(location.front1, frontPoint, True)
        End If
    End Sub
    Private Sub setCOmboTextFromPoint(point As clsPolylineLotsPoint0)
        currentEntryType = setCurrentType(point)
        changeCombo(currentEntryType)
    End Sub
    Private Sub changeCombo(thetype As possibleDataTypes)
        ' The guard makes changeFrame ignore this change, so it does not read the form or swap the
        ' relation.
        ignoreEvents = True
        selectcomboMethod.writeText(form.cboMethod, CStr(thetype))
        ignoreEvents = False
    End Sub
    ''' <summary>
    ''' A point with no relation maps to the blank method. Otherwise its fid is used directly as the
    ''' enum value.
    ''' </summary>
    Private Function setCurrentType(point As clsPolylineLotsPoint0) As possibleDataTypes

        If point.Relation Is Nothing Then
            Return possibleDataTypes.nothing8
        End If
        Return CType(point.Relation.fid, possibleDataTypes)

    End Function
    ''' <summary>
    ''' The form is read while currentpoint still refers to the old point, so its values are saved
    ''' to that point. Only then is the method list rebuilt for the new location, the point
    ''' switched, the combo set from its relation, and the frame shown and written. The final update
    ''' passes False because the form has just been written.
    ''' </summary>
    Private Sub setupNewLocation(spot As location, newpoint As clsPolylineLotsPoint0, readfirst As Boolean)
        If readfirst Then
            readForm()
        End If
        If Not formclass Is Nothing Then
            readForm()

        End If
        currentlocation = spot
        fillcombos(currentlocation)
        currentpoint = newpoint
        setCOmboTextFromPoint(currentpoint)
        showframe()
        writeform()
        zoomWhenPicked()
        drawingUpdate(False)

    End Sub
    Public Sub setupbuilding()
        If form.optBuild.Checked Then
            setupNewLocation(location.building3, buildPoint, True)
        End If
    End Sub
    Public Sub setUpBack()
        If form.optBack.Checked Then
            setupNewLocation(location.back2, backPoint, True)
        End If
    End Sub
    Public Sub setUpSwale()
        If form.optSwale.Checked Then
            setupNewLocation(location.swale4, swalePoint, True)
        End If
    End Sub
    ''' <summary>
    ''' Front is offered only away from the front, Back only away from the back, and "From front and
    ''' back" only for swale and building. For example, the front point gets six methods, the swale
    ''' point gets eight and anypoint5 gets seven.
    ''' </summary>
    Private Sub fillcombos(position As location)
        selectcomboMethod = New clsComboOptions
        selectcomboMethod.addTRX2(CStr(possibleDataTypes.Elevation1), "Elevation")
        selectcomboMethod.addTRX2(CStr(possibleDataTypes.roadCode2), "Road Code")
        selectcomboMethod.addTRX2(CStr(possibleDataTypes.RoadOffsets3), "Road Offsets")
        selectcomboMethod.addTRX2(CStr(possibleDataTypes.surface4), "Surface")
        selectcomboMethod.addTRX2(CStr(possibleDataTypes.surfacexy5), "Surface at XY")
        If position <> location.front1 Then

            selectcomboMethod.addTRX2(CStr(possibleDataTypes.fromFront6), "Front")
        End If
        If position <> location.back2 Then
            selectcomboMethod.addTRX2(CStr(possibleDataTypes.fromBack7), "Back")
        End If
        If position = location.swale4 Or position = location.building3 Then
            selectcomboMethod.addTRX2(CStr(possibleDataTypes.frontANDback10), "From front and back")
        End If

        ' The combo keeps the enum values as keys, which changeFrame and changeCombo use.
        selectcomboMethod.fillcombo(form.cboMethod, True)
    End Sub
End Class
