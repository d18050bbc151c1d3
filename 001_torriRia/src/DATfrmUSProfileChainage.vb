' Holds the settings of a stations (chainage) band drawn under a road profile and draws that
' band's frame lines, heading and one label per chainage. Each setting is a clsDataStorage item in
' formVar. makestring joins the items into one record and breakstring restores them by position,
' so the order of the Add calls in New is the record layout. Before drawing, setUpClone must bind
' the parent plot context and copy geometry and settings from the data-entry object.
' drawTheDataNow then emits frame lines, heading and labels, all placed at insertPoint.y plus
' RowPositionBottom/RowPositionTop. Option Compare Text makes every string = and <> test here
' case-insensitive.
Option Compare Text

Public Class DATfrmUSProfileChainage
    Implements IMultiPlotting

    ''' <summary>
    ''' Ordered store of all persisted settings: index i here is field i of the saved record, and
    ''' compare pairs items of two instances by the same index.
    ''' </summary>
    Public formVar As New List(Of clsDataStorage)
    Public GUID, dataType, dwgID As clsDataStorage
    Public dateTime As clsDataStorage
    Public cboChainageList As clsDataStorage
    Public chkActive As clsDataStorage
    Public cboDecimals As clsDataStorage
    Public cboLabelStyle As clsDataStorage
    Public cboTextLayer As clsDataStorage
    Public cboTextStyle As clsDataStorage
    Public txtdBandHeight As clsDataStorage
    Public txtdHeight As clsDataStorage
    Public cboHorizontalJustification As clsDataStorage
    Public txtDHeadingWidth As clsDataStorage
    Public txtsHeading2 As clsDataStorage
    Public txtsHeading1 As clsDataStorage
    Public cboLabelStyleHeading As clsDataStorage
    Public cboTextLayerHeading As clsDataStorage
    Public cboTextStyleHeading As clsDataStorage
    Public txtDHeadingHeight As clsDataStorage
    Public txtDGap As clsDataStorage
    Public chkLineControl As clsDataStorage

    Public chkheadbottom As clsDataStorage
    Public chkBandBottom As clsDataStorage
    Public chkBandRight As clsDataStorage
    Public chkheadleft As clsDataStorage
    Public chkBandLeft As clsDataStorage
    Public chkBandTop As clsDataStorage
    Public chkheadright As clsDataStorage
    Public chkheadtop As clsDataStorage
    ''' <summary>
    ''' Backing fields for firstPlotted and lastPlotted; firstPlotted decides in drawLines whether
    ''' the band's bottom line is drawn.
    ''' </summary>
    Public dfirstPlotted As Boolean
    Public dLastPlotted As Boolean
    ''' <summary>
    ''' _bandHt caches the band height chosen by the bandHeight setter; _topYValue is overwritten on
    ''' every read of RowPositionTop.
    ''' </summary>
    Private _bandHt As Double
    Private _bottomYValue As Double
    Private _topYValue As Double
    Public parent As clsObjPlotItems1
    ''' <summary>
    ''' Exposes the integer from fid() as text through the interface.
    ''' </summary>
    Private ReadOnly Property imultiPlotting_FID As String Implements IMultiPlotting.FID
        Get
            Return fid()
        End Get
    End Property
    ''' <summary>
    ''' dateTime is constructed in New but not added to formVar, so this value does not travel
    ''' through makestring or breakstring.
    ''' </summary>
    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return dateTime.text
        End Get
        Set(ByVal value As String)
            dateTime.text = value
        End Set
    End Property
    ''' <summary>
    ''' The getter ignores any stored top and always returns bottom plus band height, so a value
    ''' assigned through the setter is lost on the next read. Example: bottom 30, active band of
    ''' height 12 gives 42; an inactive band gives 30.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            _topYValue = RowPositionBottom + bandHeight
            Return _topYValue
        End Get
        Set(value As Double)
            _topYValue = value
        End Set
    End Property
    ''' <summary>
    ''' Vertical offset of the band's lower edge from insertPoint.y; drawing code adds it to that y.
    ''' </summary>
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return _bottomYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property
    ''' <summary>
    ''' Reads the band item number from dwgID's text through myUVal; the setter stores the integer
    ''' back as text.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return myUVal(dwgID.text)
        End Get
        Set(ByVal value As Integer)
            dwgID.text = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns 0 whenever chkActive is not "1" and also resets the cache, so
    ''' re-activating needs a new assignment. Setter: a non-zero txtdBandHeight wins, zero means
    ''' take the passed default. Example: passed 15 with txtdBandHeight 0 gives 15; txtdBandHeight
    ''' 10 gives 10; inactive gives 0.
    ''' </summary>
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            If chkActive.text <> "1" Then _bandHt = 0
            Return _bandHt
        End Get

        Set(value As Double)
            If chkActive.text <> "1" Then
                _bandHt = 0
            Else
                If txtdBandHeight.Value = 0 Then
                    _bandHt = value
                Else
                    _bandHt = txtdBandHeight.Value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Object this copy was cloned from in setUpClone; drawTheDataNow tests its chkActive, not this
    ''' instance's.
    ''' </summary>
    Public dataEntryObject As DATfrmUSProfileChainage

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue

        Get
            Dim aval As Double

        End Get
        Set(value As Double)

        End Set
    End Property

    ''' <summary>
    ''' True only when the band is switched on ("1"); any other text, including blank, means not
    ''' plotted.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands

        Get
            If chkActive.text = "1" Then
                Return True
            Else
                Return False
            End If
        End Get

    End Property

    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return dfirstPlotted
        End Get
        Set(value As Boolean)
            dfirstPlotted = value
        End Set
    End Property

    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return dLastPlotted
        End Get
        Set(value As Boolean)
            dLastPlotted = value
        End Set
    End Property

    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get

        End Get
        Set(value As Double)

        End Set
    End Property

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get

        End Get
        Set(value As String)

        End Set
    End Property

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get

        End Get
        Set(value As Integer)

        End Set
    End Property

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' Points of the plotted vertical-curve profile between the start and end chainage, filled by
    ''' setUpClone; it stays Nothing when no such profile exists.
    ''' </summary>
    Public plotList As List(Of clsXYPoint)

    ''' <summary>
    ''' Filled by createPlotLists; chlist is an empty list rather than Nothing when the chainage
    ''' list cannot be found.
    ''' </summary>
    Public chainagelist As clsChainageKeyList1
    Public chlist As List(Of clsCHMSection2)

    ''' <summary>
    ''' Builds every storage item and fixes the record layout: TYPE first, GUID second, then dwgID
    ''' and the form controls in Add order. Inserting or reordering an Add shifts every later field
    ''' of already saved records.
    ''' </summary>
    Public Sub New()
        'load variables into list
        'setup default data in class

        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        ' The first record field always carries this class's id from fid().
        dataType.text = fid()
        formVar.Add(dataType)

        GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        formVar.Add(GUID)
        ' dateTime and dwgID use the parameterless constructor; only dwgID becomes a record field.
        dateTime = New clsDataStorage
        dwgID = New clsDataStorage
        formVar.Add(dwgID)
        cboChainageList = New clsDataStorage("cboChainageList", "", controltype.combo, comboSpecial.chainageList11)
        formVar.Add(cboChainageList)
        chkActive = New clsDataStorage("chkActive", "", controltype.check)
        formVar.Add(chkActive)
        cboDecimals = New clsDataStorage("cboDecimals", "", controltype.combo, comboSpecial.cbodecimals15)
        formVar.Add(cboDecimals)
        cboLabelStyle = New clsDataStorage("cboLabelStyle", "", controltype.combo, comboSpecial.labelstyleChainage14)
        formVar.Add(cboLabelStyle)
        cboTextLayer = New clsDataStorage("cboTextLayer", "", controltype.combo, comboSpecial.layers3)
        formVar.Add(cboTextLayer)
        cboTextStyle = New clsDataStorage("cboTextStyle", "", controltype.combo, comboSpecial.textStyle4)
        formVar.Add(cboTextStyle)
        txtdBandHeight = New clsDataStorage("txtdBandHeight", "", controltype.textbox)
        formVar.Add(txtdBandHeight)
        txtdHeight = New clsDataStorage("txtdHeight", "", controltype.textbox)
        formVar.Add(txtdHeight)
        cboHorizontalJustification = New clsDataStorage("cboHorizontalJustification", "", controltype.combo, comboSpecial.horizontalJust16)
        formVar.Add(cboHorizontalJustification)
        txtDHeadingWidth = New clsDataStorage("txtDHeadingWidth", "", controltype.textbox)
        formVar.Add(txtDHeadingWidth)
        txtsHeading2 = New clsDataStorage("txtsHeading2", "", controltype.textbox)
        formVar.Add(txtsHeading2)
        txtsHeading1 = New clsDataStorage("txtsHeading1", "", controltype.textbox)
        formVar.Add(txtsHeading1)
        cboLabelStyleHeading = New clsDataStorage("cboLabelStyleHeading", "", controltype.combo, comboSpecial.labelStyleHeadings27)
        formVar.Add(cboLabelStyleHeading)
        cboTextLayerHeading = New clsDataStorage("cboTextLayerHeading", "", controltype.combo, comboSpecial.layers3)
        formVar.Add(cboTextLayerHeading)
        cboTextStyleHeading = New clsDataStorage("cboTextStyleHeading", "", controltype.combo, comboSpecial.textStyle4)
        formVar.Add(cboTextStyleHeading)
        txtDHeadingHeight = New clsDataStorage("txtDHeadingHeight", "", controltype.textbox)
        formVar.Add(txtDHeadingHeight)
        txtDGap = New clsDataStorage("txtDGap", "", controltype.textbox)
        formVar.Add(txtDGap)
        chkLineControl = New clsDataStorage("chkLineControl", "", controltype.check)
        formVar.Add(chkLineControl)

        chkheadbottom = New clsDataStorage("chkheadbottom", "", controltype.check)
        formVar.Add(chkheadbottom)
        chkBandBottom = New clsDataStorage("chkBandBottom", "", controltype.check)
        formVar.Add(chkBandBottom)
        chkBandRight = New clsDataStorage("chkBandRight", "", controltype.check)
        formVar.Add(chkBandRight)
        chkheadleft = New clsDataStorage("chkheadleft", "", controltype.check)
        formVar.Add(chkheadleft)
        chkBandLeft = New clsDataStorage("chkBandLeft", "", controltype.check)
        formVar.Add(chkBandLeft)
        chkBandTop = New clsDataStorage("chkBandTop", "", controltype.check)
        formVar.Add(chkBandTop)
        chkheadright = New clsDataStorage("chkheadright", "", controltype.check)
        formVar.Add(chkheadright)
        chkheadtop = New clsDataStorage("chkheadtop", "", controltype.check)
        formVar.Add(chkheadtop)

        ' Defaults for a new band: active, with all eight heading and band frame lines on.
        ' breakstring overwrites them with any saved values.
        chkheadbottom.text = "1"
        chkheadleft.text = "1"
        chkheadright.text = "1"
        chkheadtop.text = "1"
        chkBandBottom.text = "1"
        chkBandTop.text = "1"
        chkBandLeft.text = "1"
        chkBandRight.text = "1"
        chkActive.text = "1"

    End Sub

    Public Function makestring() As String
        'join all items into a string to save in the database

        If Trim(GUID.text) = "" Then GUID.text = System.Guid.NewGuid.ToString()
        Dim avar As New System.Text.StringBuilder
        ' Every formVar item is appended in list order, which is the order breakstring reads back.
        For Each item As clsDataStorage In formVar
            appendItem(avar, item.text)
        Next
        Return avar.ToString
    End Function
    Public Sub breakstring(data As String)
        'set up variables from a database record
        Dim aVar() As String = Split(data, "|")
        breakstring(aVar)
    End Sub
    ''' <summary>
    ''' Positional load: field i goes to formVar(i). Extra fields are ignored, and a short record
    ''' leaves the remaining items at their current values. Example: a five-field record sets TYPE,
    ''' GUID, dwgID, cboChainageList and chkActive, and every later item keeps its default.
    ''' </summary>
    Public Sub breakstring(aVar() As String)
        'set up variables from a database record
        For i = 0 To formVar.Count - 1
            If i > UBound(aVar) Then Exit For
            formVar.Item(i).text = aVar(i)
            ' computeValue runs after each text assignment, so numeric reads such as
            ' txtdBandHeight.Value reflect the loaded text.
            formVar.Item(i).computeValue()
        Next
    End Sub
    ''' <summary>
    ''' Walks both formVar lists by index, so both instances must share the layout built in New.
    ''' Values are trimmed and compared case-insensitively. Example: chkActive "1" against "0" adds
    ''' one clsDataChecker with controlName "chkActive", current "1" and last "0". A differing GUID
    ''' also counts as a change.
    ''' </summary>
    Public Sub compare(lastClass As DATfrmUSProfileChainage, changeList As List(Of clsDataChecker), drawingName As String, roadname As String)
        'compare the values of two data structures and update the changeList with an object that contains the difference between the two values

        Dim achange As clsDataChecker
        For i = 0 To formVar.Count - 1
            If Trim(formVar.Item(i).text) <> Trim(lastClass.formVar.Item(i).text) Then
                achange = New clsDataChecker
                achange.controlName = formVar.Item(i).controlName
                achange.currentValue = formVar.Item(i).text
                achange.lastValue = lastClass.formVar.Item(i).text
                achange.roadName = roadname
                achange.drawingName = drawingName
                achange.combo = formVar.Item(i).combo

                changeList.Add(achange)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Constant class id, used as the TYPE field, the FID property and the classID of every drawing
    ''' dictionary.
    ''' </summary>
    Public Function fid() As Integer
        Return 3025
    End Function
    Private Sub imultiPlotting_breakString(param As String) Implements IMultiPlotting.breakString
        breakstring(param)
    End Sub
    Private Function imultiPlotting_makeString() As String Implements IMultiPlotting.makeString
        Return makestring()
    End Function
    ''' <summary>
    ''' Display line for the band: the text GETTEXT returns for "Stations Band", two spaces, then
    ''' the selected chainage list name.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString

        Dim x As String
        x = GETTEXT(-9999, "Stations Band")
        x = x & "  " & Me.cboChainageList.text

        Return x

    End Function
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        '  November 20, 2016 - function no longer used - fixed band heights now enabled


    End Sub
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

    End Sub
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub
    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub
    ''' <summary>
    ''' Returns at once when the source entry is inactive. It relies on setUpClone having set
    ''' dataEntryObject and parent. The frame collection is added first, then the heading, then the
    ''' chainage labels. Position comes from parent.locals3.insertPoint; drivewayID, xoffset,
    ''' yoffset, drawtitleblock and cornerAdjustments are not read here.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        'plot the actual data in the band, do any precomputing/caching here
        If Me.dataEntryObject.chkActive.text <> "1" Then Exit Sub

        Dim anObject As New clsMyObjectCollection
        anObject.updatePolyLines = True
        anObject.updateText = True
        anObject.updateLines = True
        drawLines(anObject)
        plotting.Add(anObject)
        drawHeading(plotting)

        drawBandText(plotting)

    End Sub
    Public Sub drawBandText(plotting As List(Of clsMyObjectCollection))

        ' Nothing is drawn when the chosen label style or chainage list cannot be found.
        Dim plotStyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboLabelStyle.text)
        If plotStyle Is Nothing Then Exit Sub


        Dim alist As clsChainageKeyList1 = drawingData.surfaceData.returnchainagelist(parent.globals2.roadName, cboChainageList.text)
        If alist Is Nothing Then Exit Sub
        'if there are items plot them if they have a chainage in the section

        Dim Xcentre As Double
        Dim yval, x, y, z, k As Double
        Dim item As RoadsDrainsCommunicator.clsPlotSettings99
        ' One settings object is shared by all labels in the loop.
        item = New RoadsDrainsCommunicator.clsPlotSettings99

        Dim clist As List(Of Double) = alist.returnChainages


        Dim Xinsert As Double = parent.locals3.insertPoint.x
        Dim Ytop As Double = parent.locals3.insertPoint.y
        ' Key of the existing-ground profile for this road, used to look up an existing level at
        ' each chainage.
        Dim adec As New clsProfileKeySurface(parent.globals2.roadName, parent.globals2.existingSurfaceName)
        Dim exiprofile As clsProfile = drawingData.surfaceData.returnProfile(adec)
        Dim alevel As Double
        For Each chaini In clist
            ' Only chainages inside the plotted start and end chainage, within 0.001, get a label.
            If inBetweenWithTolerance(chaini, parent.locals3.startchainage, parent.locals3.endChainage, 0.001) = True Then
                ' Horizontal label position: insertion x plus the chainage scaled from the data's
                ' minimum x at the plot's horizontal scale.
                Xcentre = Xinsert + plotmm(chaini, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
                ' A chainage the alignment cannot locate is skipped instead of stopping the whole
                ' band.
                Try
                    myalign.pointLocation(parent.globals2.alignmentNo, chaini, 0, x, y, z)
                Catch ex As Exception
                    Continue For
                End Try
                ' k receives the design level at this chainage from the vertical curve and is
                ' passed on as the label's level. The z from pointLocation is not used for it.
                parent.globals2.vc.getLevel(chaini, k)

                ' Labels are anchored at the band's lower edge.
                yval = Ytop + Me.RowPositionBottom

                'get data from exist
                If exiprofile Is Nothing Then
                    ' -1.0E+30 is the marker passed as plLevelExist3 when no existing level
                    ' applies.
                    alevel = -1.0E+30
                Else
                    ' Points are requested from chaini to chaini + 1, and only the first point
                    ' counts, and only if it lies within 0.001 of chaini. Example: for chainage
                    ' 120.0, a first point at 120.4 gives no existing level.
                    Dim relevantProfilePositions As List(Of clsXYPoint) = exiprofile.returnProfileOverRange(chaini, chaini + 1)
                    If relevantProfilePositions.Count > 0 Then
                        'must check that you are actually over the point, rather than less than the next point
                        If Math.Abs(relevantProfilePositions.Item(0).x - chaini) < 0.001 Then
                            alevel = relevantProfilePositions.Item(0).y
                        Else
                            alevel = -1.0E+30
                        End If
                    Else
                        alevel = -1.0E+30
                    End If
                End If
                ' The offset is 0, so every label refers to the centreline position.
                fillchainage(plotStyle, chaini, x, y, k, 0, alevel)
                ' A fresh list per chainage collects this label's output before it is appended to
                ' the caller's list.
                Dim drawList As New List(Of clsMyObjectCollection)
                ' Tags the label with its chainage and label style, besides the road, profile,
                ' band and class ids.
                Dim adic As clsDictionaryDraw = Me.adddictionary(DictionaryDraw.roadProfile4, objectELement.profileChainageLabels4, chaini, plotStyle)
                ' The slope line runs from the band bottom to the band top at the label's x. It is
                ' cleared right after addLabel so it does not carry over to the next chainage or
                ' another user of the shared style.
                plotStyle.setSlopeLine(Xcentre, yval, Xcentre, Ytop + Me.RowPositionTop)
                plotStyle.addLabel(drawList, Xcentre, yval, 0, 1, adic, parent.globals2.mycurrentCache, item)
                plotStyle.clearSlopeLine()
                plotting.AddRange(drawList)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Resets the style's plot variables, then sets the named values the label template can use:
    ''' chainage, code "CL", design level, existing level, offset and real-world x/y. setRoadValues
    ''' runs only after all of them are set.
    ''' </summary>
    Public Sub fillchainage(ByVal plotstyle As clsPlotDrawAllItems, chainage As Double, x As Double, y As Double, z As Double, offset As Double, zexist As Double)


        With plotstyle

            ' assign real-world coordinates to plot variables for use in drawing labels

            .clearData()

            .addToPlotVarDouble("plChainage1", chainage)
            .addToPlotVarString("plCode6", "CL")
            .addToPlotVarDouble("plLevel3", z)
            .addToPlotVarDouble("plLevelExist3", zexist)
            .addToPlotVarDouble("plOffset2", offset)
            .addToPlotVarDouble("plX4", x)
            .addToPlotVarDouble("plY5", y)
            .addToPlotVarString("plBlank", "")

            .setRoadValues()

        End With

    End Sub
    ''' <summary>
    ''' Builds the heading box to the left of the insertion point, from x minus the heading width to
    ''' x minus the gap. Example: insert x 100, width 40, gap 5 gives a box from 60 to 95.
    ''' Vertically it spans the band's bottom to top rows.
    ''' </summary>
    Public Sub drawHeading(plotting As List(Of clsMyObjectCollection))

        'draw the label heading
        Dim data As New clsMyObjectCollection
        Dim aheading As New clsPlottingDrawHeading
        Dim stationStart As Double
        Dim ystartStart As Double
        stationStart = parent.locals3.insertPoint.x
        ystartStart = parent.locals3.insertPoint.y
        Dim alayer As String = parent.globals2.profileSettings.cboPlotLineLayerDefault.text
        With aheading
            .parent = parent
            .xleft = stationStart - Me.txtDHeadingWidth.Value
            .xright = stationStart - Me.txtDGap.Value
            .yleft = ystartStart + RowPositionBottom
            .yright = ystartStart + RowPositionTop
            .addheadingtext(Me.txtsHeading1.text, Me.txtsHeading2.text)
            .headingGap = Me.txtDGap.Value
            .headingwidth = Me.txtDHeadingWidth.Value
            ' A blank heading layer or text style falls back to the profile-wide setting.
            .headingTextLayer = useDefaultIfBlank(Me.cboTextLayerHeading.text, parent.globals2.profileSettings.cboHeadingLayer.text)
            .headingStyle = useDefaultIfBlank(Me.cboTextStyleHeading.text, parent.globals2.profileSettings.cboHeadingTextStyle.text)
            .headingsHeight = Me.txtDHeadingHeight.Value
            ' A heading height below 0.001, including blank, uses the profile default instead.
            If .headingsHeight < 0.001 Then .headingsHeight = parent.globals2.profileSettings.txtdHeadingHeight.Value
            .justification = cboHorizontalJustification.text
            .alignment = ""
            .surface = ""
            .savedProfile = ""
            .chainageList = cboChainageList.text
            .labelStyle = cboLabelStyle.text
            ' The line-control flag and the eight frame flags are handed over as their raw
            ' "1"/other text.
            .chkLineControl = Me.chkLineControl.text
            .bandLineHeadBottom = Me.chkheadbottom.text
            .bandLineHeadTop = Me.chkheadtop.text
            .bandLineHeadLeft = Me.chkheadleft.text
            .bandLineHeadRight = Me.chkheadright.text
            .bandLineBottom = Me.chkBandBottom.text
            .bandLineTop = Me.chkBandTop.text
            .bandLineLeft = Me.chkBandLeft.text
            .bandLineRight = Me.chkBandRight.text

            ' The caller's plotting list is handed over as scaledPlot.
            .scaledPlot = plotting
            .vanillaDict = Me.adddictionary(DictionaryDraw.roadProfile4, objectELement.profileChainageLabelsVanilla42)

        End With
        ' Draws the heading outline on the profile's default plot-line layer before the heading
        ' text is added.
        aheading.drawHeading(alayer)

        Dim dict1 As clsDictionaryDraw
        dict1 = Nothing
        ' The heading text gets a drawing dictionary only when a heading label style is chosen;
        ' otherwise Nothing is passed.
        If Trim(Me.cboLabelStyleHeading.text) <> "" Then
            dict1 = Me.adddictionary(DictionaryDraw.roadProfile4, objectELement.profileChainageLabelsHeading41)
        End If

        aheading.addHeadingsAsText(Me.cboLabelStyleHeading.text, dict1)

    End Sub
    ''' <summary>
    ''' Adds the band frame as separate two-point polylines on the basic linework layer. All four
    ''' sides start enabled, and the frame check boxes are only consulted when chkLineControl is
    ''' "1". Example: insert y 200, bottom 30, top 42 put the bottom and top lines at y 230 and 242.
    ''' </summary>
    Public Sub drawLines(drawData As clsMyObjectCollection)

        drawData.updatePolyLines = True

        Dim xStart As Double
        Dim xEnd As Double
        Dim yStart As Double
        Dim yEnd As Double
        Dim pline As clsAutocadPolyLine

        Dim stationStart As Double
        Dim stationEnd As Double
        Dim ytop As Double
        Dim ybottom As Double
        Dim bottomline As Boolean
        Dim leftLine As Boolean
        Dim rightline As Boolean
        Dim topline As Boolean

        stationStart = parent.locals3.insertPoint.x
        ytop = parent.locals3.insertPoint.y

        ' Both ends are measured from the data's minimum x at the horizontal scale, then shifted
        ' by the insertion x when each point is added.
        xStart = plotmm(parent.locals3.startchainage, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
        xEnd = plotmm(parent.locals3.endChainage, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
        yStart = Me.RowPositionBottom + ytop
        yEnd = Me.RowPositionTop + ytop
        bottomline = True
        leftLine = True
        rightline = True
        topline = True

        If chkLineControl.text = "1" Then
            If chkBandBottom.text <> "1" Then bottomline = False
            If chkBandTop.text <> "1" Then topline = False
            If chkBandLeft.text <> "1" Then leftLine = False
            If chkBandRight.text <> "1" Then rightline = False
        End If

        ' The bottom line is drawn only for the band marked firstPlotted, and only if it is
        ' enabled.
        If firstPlotted = True Then
            If bottomline = True Then
                pline = New clsAutocadPolyLine
                pline.addNextPoint(stationStart + xStart, yStart)
                pline.addNextPoint(stationStart + xEnd, yStart)
                pline.polyLineLayer = parent.globals2.profileSettings.cboBasicLineWorkLayer.text
                drawData.polylines.Add(pline)
            End If
        End If
        If topline = True Then
            pline = New clsAutocadPolyLine
            pline.addNextPoint(stationStart + xStart, yEnd)
            pline.addNextPoint(stationStart + xEnd, yEnd)
            pline.polyLineLayer = parent.globals2.profileSettings.cboBasicLineWorkLayer.text
            drawData.polylines.Add(pline)
        End If
        If leftLine = True Then
            pline = New clsAutocadPolyLine
            pline.addNextPoint(stationStart + xStart, yStart)
            pline.addNextPoint(stationStart + xStart, yEnd)
            pline.polyLineLayer = parent.globals2.profileSettings.cboBasicLineWorkLayer.text
            drawData.polylines.Add(pline)
        End If
        If rightline = True Then
            pline = New clsAutocadPolyLine
            pline.addNextPoint(stationStart + xEnd, yStart)
            pline.addNextPoint(stationStart + xEnd, yEnd)
            pline.polyLineLayer = parent.globals2.profileSettings.cboBasicLineWorkLayer.text
            drawData.polylines.Add(pline)
        End If
        ' One dictionary tags the whole frame collection as band linework for this road, profile
        ' and band.
        drawData.dictionaryData = adddictionary(DictionaryDraw.roadProfile4, objectELement.profileBandLine99)
    End Sub
    ''' <summary>
    ''' Builds the dictionary that tags a drawn element with road, profile, band item and class ids.
    ''' It reads parent, so setUpClone must have run first.
    ''' </summary>
    Public Function adddictionary(atype As DictionaryDraw, element As objectELement) As clsDictionaryDraw
        Dim dict As New clsDictionaryDraw(atype)

        dict._drawingElement9.text = element
        dict._RoadID7.text = parent.locals3.roadDictID
        dict._profileID6.text = parent.locals3.profileNumber
        dict._bandItem10.text = drawingID
        dict._classID11.text = fid()

        Return dict
    End Function
    ''' <summary>
    ''' Same tags as the plain overload, plus the chainage as formatted text and the internal id of
    ''' the label style used.
    ''' </summary>
    Public Function adddictionary(atype As DictionaryDraw, element As objectELement, chainage As Double, plotStyle As clsPlotDrawAllItems) As clsDictionaryDraw
        Dim dict As New clsDictionaryDraw(atype)
        dict._drawingElement9.text = element
        dict._RoadID7.text = parent.locals3.roadDictID
        dict._profileID6.text = parent.locals3.profileNumber
        dict._bandItem10.text = drawingID
        dict._classID11.text = fid()
        Dim cha As String = Trim(myutilities.fPbFormat(chainage, 12, 3))
        dict._Chainage15.setTextAndCompute(cha)
        dict.labelStyleID12 = plotStyle.internalID

        Return dict
    End Function

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function
    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function
    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function
    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function
    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

    End Sub
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

    End Sub
    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub
    Public Function computeVCGradeAndLengPositions(lastDistanceFromDatum As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

    End Function
    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function

    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

    End Sub
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub



    Public Function imultiFunction3() As Integer Implements IMultiPlotting.imultiFunction3

    End Function

    Public Function imultiFunction4() As Integer Implements IMultiPlotting.imultiFunction4

    End Function

    Public Function imultiFunction5() As Integer Implements IMultiPlotting.imultiFunction5

    End Function

    Public Function imultiFunction6() As Integer Implements IMultiPlotting.imultiFunction6

    End Function

    Public Function imultiFunction7() As Integer Implements IMultiPlotting.imultiFunction7

    End Function

    Public Function imultiFunction8() As Integer Implements IMultiPlotting.imultiFunction8

    End Function

    Public Function imultiFunction9() As Integer Implements IMultiPlotting.imultiFunction9

    End Function

    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function

    Public Function imultiFunction11() As Integer Implements IMultiPlotting.imultiFunction11

    End Function

    Public Function imultiFunction12() As Integer Implements IMultiPlotting.imultiFunction12

    End Function

    Public Function imultiFunction13() As Integer Implements IMultiPlotting.imultiFunction13

    End Function

    Public Function imultiFunction14() As Integer Implements IMultiPlotting.imultiFunction14

    End Function

    Public Function imultiFunction15() As Integer Implements IMultiPlotting.imultiFunction15

    End Function

    Public Function imultiFunction16() As Integer Implements IMultiPlotting.imultiFunction16

    End Function

    Public Function imultiFunction17() As Integer Implements IMultiPlotting.imultiFunction17

    End Function

    Public Function imultiFunction18() As Integer Implements IMultiPlotting.imultiFunction18

    End Function

    Public Function imultiFunction19() As Integer Implements IMultiPlotting.imultiFunction19


    End Function

    ''' <summary>
    ''' The check box text is converted to Integer on return, so "1" gives 1.
    ''' </summary>
    Public Function isActive() As Integer Implements IMultiPlotting.isActive

        Return chkActive.text

    End Function
    ''' <summary>
    ''' Binds the plot context, loads the plotted vertical-curve profile points over the plotted
    ''' range, and copies geometry and then every setting from the source entry.
    ''' </summary>
    Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parentEntry As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
        parent = parentEntry
        Dim roadname As String
        Dim startChainage As Double
        Dim endChainage As Double
        roadname = parentEntry.globals2.roadName
        startChainage = parentEntry.locals3.startchainage
        endChainage = parentEntry.locals3.endChainage

        Dim adec As New clsProfileKeyPlottedVC(parent.globals2.roadName)
        Dim aprofile As clsProfile = drawingData.surfaceData.returnProfile(adec)
        If Not aprofile Is Nothing Then
            plotList = aprofile.returnProfileOverRange(startChainage, endChainage)
        End If

        ' bandHeight is assigned before breakstring, so the setter sees this instance's own
        ' chkActive and txtdBandHeight as they stand then. After the copy, the getter still
        ' returns 0 if the copied chkActive is not "1".
        bandHeight = dataEntryObjectPassedIn.bandHeight
        RowPositionBottom = dataEntryObjectPassedIn.RowPositionBottom
        ' The assigned top is not kept: RowPositionTop recomputes from the copied bottom and the
        ' band height.
        RowPositionTop = dataEntryObjectPassedIn.RowPositionTop
        firstPlotted = dataEntryObjectPassedIn.firstPlotted
        lastPlotted = dataEntryObjectPassedIn.lastPlotted

        ' A makeString/breakstring round trip copies all formVar items, including GUID and TYPE,
        ' from the source.
        breakstring(dataEntryObjectPassedIn.makeString)

        dataEntryObject = dataEntryObjectPassedIn

    End Sub
    ''' <summary>
    ''' A blank chainage list selection falls back to the global chainage list. A list that cannot
    ''' be found yields an empty chlist, so callers can still loop over it.
    ''' </summary>
    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

        If Trim(cboChainageList.text) = "" Then
            chainagelist = drawingData.surfaceData.returnchainagelist(globals.roadName, globals.cboChainageList)
        Else
            chainagelist = drawingData.surfaceData.returnchainagelist(globals.roadName, Me.cboChainageList.text)
        End If
        If chainagelist Is Nothing Then
            chlist = New List(Of clsCHMSection2)
        Else
            chlist = chainagelist.returnChainages(True)
        End If

    End Sub
    ''' <summary>
    ''' A blank selection is reported as "Standard", matching the global fallback used in
    ''' createPlotLists.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

        If Trim(cboChainageList.text) = "" Then
            Return "Standard"
        Else
            Return cboChainageList.text
        End If

    End Function

End Class
