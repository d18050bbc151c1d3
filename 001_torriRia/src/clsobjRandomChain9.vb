' Defines a plot band, plot type 9, that keeps a list of layout points (chainage, elevation, three
' texts and a style) and draws a label for each point whose chainage lies within the parent plot's
' chainage range. Its state moves through one string, and makeString and breakString are inverses:
' the plot type ID, then the form values, then the point list after a "\G#@" marker. setUpClone
' must run before any drawing, because parent and dataEntryObject are only assigned there and
' drawLabels reads the points from dataEntryObject rather than from its own list.
' computePlottedDataZeroLocation separately converts plotList into millimetre positions, and
' returnMaxMinVals reports that list's extent. With Option Compare Text, every = string comparison
' in this file ignores case.
Option Compare Text
Public Class clsobjRandomChain9
    Implements IMultiPlotting
    Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property
    Property bottomYValue As Double
        Get
            Return _bottomYValue
        End Get
        Set(ByVal value As Double)
            _bottomYValue = value
        End Set
    End Property

    ''' <summary>
    ''' Derived rather than stored, so it follows any change to either part: with bottomYValue 40
    ''' and bandHeight 12 it returns 52.
    ''' </summary>
    Public ReadOnly Property topYValue As Double
        Get
            Return bottomYValue + bandHeight
        End Get
    End Property

    Public ReadOnly Property noband As Boolean
        Get
            Return _noBand
        End Get
    End Property
    Private _bandHeight As Double
    Private _bottomYValue As Double
    Private _noBand As Boolean
    ''' <summary>
    ''' Holds "1" when the band is switched off; isActive turns that into 0 or 1.
    ''' </summary>
    Public chkInActive As clsDataStorage
    ''' <summary>
    ''' Stores the band's drawing ID as text; drawingID converts it to and from an integer.
    ''' </summary>
    Public bandID As clsDataStorage
    ''' <summary>
    ''' The order here fixes the field order on the wire: index 0 is bandID and index 1 is
    ''' chkInActive. makeString writes them in this order and breakString assigns by index, so
    ''' reordering the Add calls in New breaks strings that have already been saved.
    ''' </summary>
    Public formvar As List(Of clsDataStorage)
    Public savedString As String
    Private _PlotTypeID As Integer
    ''' <summary>
    ''' Supplies the insert point, scales, datum, chainage range and cache used for positioning and
    ''' keys; it stays Nothing until setUpClone.
    ''' </summary>
    Public parent As clsObjPlotItems1
    ''' <summary>
    ''' Points in data units (x as chainage, y as level), read by computePlottedDataZeroLocation and
    ''' returnMaxMinVals.
    ''' </summary>
    Public plotList As List(Of clsXYPoint)
    ''' <summary>
    ''' Output of computePlottedDataZeroLocation; it is rebuilt from plotList on each call.
    ''' </summary>
    Public actualPlottedData As List(Of sectionTYPEQZ)
    Public chainagelist As clsChainageKeyList1
    Public chlist As List(Of clsCHMSection2)
    ''' <summary>
    ''' The object whose pointlist drawLabels iterates, which lets a plotting copy draw the entry
    ''' object's live points.
    ''' </summary>
    Public dataEntryObject As clsobjRandomChain9
    ''' <summary>
    ''' The band's own points, filled by breakString and serialised by makeString.
    ''' </summary>
    Public pointlist As clsLayoutPoints1

    ''' <summary>
    ''' Does a linear scan and returns the index of the first point with a matching ID, or -1 when
    ''' none matches or the list is empty.
    ''' </summary>
    Public Function findentry(id As Integer) As Integer
        Dim i As Integer
        For i = 0 To pointlist.Pdata.Count - 1
            If pointlist.Pdata(i).ID = id Then Return i
        Next i
        findentry = -1
    End Function
    ''' <summary>
    ''' Builds the two form fields and empty lists; parent and dataEntryObject are left unset for
    ''' setUpClone.
    ''' </summary>
    Public Sub New(bandsetting As Boolean, setID As Integer)
        ' When bandsetting is True the band takes no vertical space, so its height is forced to 0.
        _noBand = bandsetting
        If noband = True Then
            _bandHeight = 0
        End If
        _PlotTypeID = 9

        plotList = New List(Of clsXYPoint)
        actualPlottedData = New List(Of sectionTYPEQZ)

        ' A check-box field whose text is the band's on/off flag in the serialised form.
        chkInActive = New clsDataStorage("chkInActive", "", modEnums.controltype.check)
        bandID = New clsDataStorage("", "", modEnums.controltype.nonformItem)
        formvar = New List(Of clsDataStorage)
        formvar.Add(bandID)
        formvar.Add(chkInActive)
        pointlist = New clsLayoutPoints1


    End Sub


    ''' <summary>
    ''' Converts each plotList point to plot millimetres without adding the insert point, unlike
    ''' drawLabels. x is measured from the data's minimum chainage with no base offset, and y from
    ''' the datum elevation above the top band offset, both at the global scales.
    ''' </summary>
    Public Sub computePlottedDataZeroLocation()
        actualPlottedData.Clear()

        Dim xx As Double
        Dim yy As Double
        Dim sect As sectionTYPEQZ

        For Each chPlot As clsXYPoint In plotList
            xx = plotmm(chPlot.x, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
            yy = plotmm(chPlot.y, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)

            sect = New sectionTYPEQZ
            sectCheck(163) = 1
            With sect
                .xQZ = xx
                .yQZ = yy
                ' The raw chainage and level are kept next to the scaled position, so later code
                ' can use either.
                .offsetQZ = chPlot.x
                .levelQZ = chPlot.y
            End With
            actualPlottedData.Add(sect)
        Next
        Return

    End Sub
    ''' <summary>
    ''' Builds the dictionary key that tags a drawn object with its road, profile, this band's
    ''' drawingID and class FID ("9"); CInt stores the element enum's numeric value.
    ''' </summary>
    Public Function adddictionary(atype As DictionaryDraw, element As objectELement) As clsDictionaryDraw
        Dim dict As New clsDictionaryDraw(atype)
        dict._drawingElement9.text = CInt(element)
        dict._RoadID7.text = parent.locals3.roadDictID
        dict._profileID6.text = parent.locals3.profileNumber
        dict._bandItem10.text = Me.drawingID

        dict._classID11.text = FID
        Return dict

    End Function
    ''' <summary>
    ''' This overload also records the point's ID, so each label can be traced back to its layout
    ''' point.
    ''' </summary>
    Public Function adddictionary(atype As DictionaryDraw, element As objectELement, ID As Integer, plotstyle As clsPlotDrawAllItems) As clsDictionaryDraw
        Dim dict As New clsDictionaryDraw(atype)

        dict._planObjectType4.text = ID
        dict._drawingElement9.text = CInt(element)
        dict._RoadID7.text = parent.locals3.roadDictID
        dict._profileID6.text = parent.locals3.profileNumber
        dict._bandItem10.text = Me.drawingID

        dict._classID11.text = FID
        ' A Nothing style leaves labelStyleID12 at its default instead of throwing.
        If plotstyle IsNot Nothing Then
            dict.labelStyleID12 = plotstyle.internalID
        End If
        ' Debug.Print writes the key only in debug builds.
        Debug.Print(dict.makeKey)
        Return dict

    End Function

    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList


    End Function

    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function

    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim temp As String()
        Dim values As String()
        Dim i As Integer
        ' Split here follows Option Compare Text, so the marker is matched without regard to case.
        temp = Split(param, "\G#@")
        values = Split(temp(0), "|")
        For i = 0 To UBound(values)
            ' A blank or all-space value is skipped, so that field keeps its current text rather
            ' than being cleared.
            If Trim(values(i)) = "" Then
            Else
                ' Values past the number of form fields are ignored instead of indexing out of
                ' range.
                If i < formvar.Count Then
                    formvar(i).setTextAndCompute(values(i), 0)
                End If
            End If
        Next
        ' When there is no "\G#@" part, temp(1) throws and the exception is caught here, leaving
        ' pointlist as it was; any exception from pointlist.breakString is swallowed the same way.
        Try

            pointlist.breakString(temp(1))

        Catch ex As Exception

        End Try

    End Sub

    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

    End Sub

    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

    End Sub

    Public Function computeVCGradeAndLengPositions(lastDistanceFromDatum As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

    End Function

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum

    ''' <summary>
    ''' An integer view of bandID's text; Val gives 0 for empty or non-numeric text and reads only
    ''' the leading number, so "12a" gives 12.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return Val(bandID.text)
        End Get
        Set(ByVal value As Integer)
            bandID.text = value
        End Set
    End Property

    ''' <summary>
    ''' Only labels are drawn; the driveway ID and the offsets are not used, and positions come from
    ''' parent's insert point instead.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        drawLabels(plotting)

    End Sub
    ''' <summary>
    ''' Adds one label per in-range point of dataEntryObject to plotting, so dataEntryObject and
    ''' parent must both be set first.
    ''' </summary>
    Public Sub drawLabels(plotting As List(Of clsMyObjectCollection))
        Dim plotstyle As clsPlotDrawAllItems
        Dim temporarycache As List(Of clsMyObjectCollection)

        Dim variables As New RoadsDrainsCommunicator.clsPlotSettings99
        Dim xx As Double
        Dim yy As Double
        Dim us As Double
        Dim uaa As Double
        Dim uab As Double
        Dim uac As Double
        Dim baseX As Double

        ' The insert point is added to the plotmm results, which places labels in drawing
        ' coordinates rather than relative to the band.
        baseX = parent.locals3.insertPoint.x
        Dim BaseYAsGiven As Double = parent.locals3.insertPoint.y


        For Each anitem As clsLayoutPoints0 In dataEntryObject.pointlist.Pdata
            ' Points outside the start and end chainages, with a 0.001 tolerance, produce no
            ' label.
            If inBetweenWithTolerance(anitem.chainage, parent.locals3.startchainage, parent.locals3.endChainage, 0.001) = True Then

                ' A style is looked up by the point's style value, and the same style object may
                ' be reused across points.
                plotstyle = zdat.localPlotItems.getstyle(anitem.style)

                xx = baseX + plotmm(anitem.chainage, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
                yy = BaseYAsGiven + plotmm(anitem.elevation, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
                ' Must run before addLabel, because it loads this point's values into the style
                ' that addLabel reads.
                fillchainage(plotstyle, anitem)
                ' A fresh cache per point means only what this label produced is appended to
                ' plotting.
                temporarycache = New List(Of clsMyObjectCollection)
                Dim dict As New clsDictionaryDraw(DictionaryDraw.roadProfile4)
                dict = adddictionary(DictionaryDraw.roadProfile4, objectELement.profileChainageRandomPoints9, anitem.ID, plotstyle)


                ' The label is placed at (xx, yy), built from the style's loaded values, and
                ' tagged with the key from adddictionary.
                plotstyle.addLabel(temporarycache, xx, yy, 0, 1, dict, parent.globals2.mycurrentCache, variables)
                If temporarycache.Count > 0 Then
                    plotting.AddRange(temporarycache)

                End If
            End If


        Next
    End Sub
    ''' <summary>
    ''' Does the same as one pass of drawLabels for a single given point, with the same range test,
    ''' so a point out of range adds nothing.
    ''' </summary>
    Public Sub drawLabel(plotting As List(Of clsMyObjectCollection), anitem As clsLayoutPoints0)
        Dim plotstyle As clsPlotDrawAllItems
        Dim temporarycache As List(Of clsMyObjectCollection)

        Dim variables As New RoadsDrainsCommunicator.clsPlotSettings99
        Dim xx As Double
        Dim yy As Double
        Dim us As Double
        Dim uaa As Double
        Dim uab As Double
        Dim uac As Double
        Dim baseX As Double

        baseX = parent.locals3.insertPoint.x
        Dim BaseYAsGiven As Double = parent.locals3.insertPoint.y


        If inBetweenWithTolerance(anitem.chainage, parent.locals3.startchainage, parent.locals3.endChainage, 0.001) = True Then

            plotstyle = zdat.localPlotItems.getstyle(anitem.style)

            xx = baseX + plotmm(anitem.chainage, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
            yy = BaseYAsGiven + plotmm(anitem.elevation, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
            fillchainage(plotstyle, anitem)
            temporarycache = New List(Of clsMyObjectCollection)

            Dim dict As New clsDictionaryDraw(DictionaryDraw.roadProfile4)
            dict = adddictionary(DictionaryDraw.roadProfile4, objectELement.profileChainageRandomPoints9, anitem.ID, plotstyle)

            plotstyle.addLabel(temporarycache, xx, yy, 0, 1, dict, parent.globals2.mycurrentCache, variables)
            If temporarycache.Count > 0 Then
                plotting.AddRange(temporarycache)

            End If
        End If

    End Sub
    ''' <summary>
    ''' Loads a point's chainage, elevation and three texts into the style's plot variables under
    ''' the names playChn1 to playText5, then calls setRoadValues on the style.
    ''' </summary>
    Public Sub fillchainage(plotstyle As clsPlotDrawAllItems, data As clsLayoutPoints0)
        With plotstyle
            ' Clearing first stops values left by a previously labelled point from leaking into
            ' this one.
            .clearData()
            .addToPlotVarDouble("playChn1", data.chainage)
            .addToPlotVarDouble("playElev2", data.elevation)
            .addToPlotVarString("playText3", data.text1)
            .addToPlotVarString("playText4", data.text2)
            .addToPlotVarString("playText5", data.text3)
            .setRoadValues()

        End With

    End Sub

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
    ''' <summary>
    ''' Returns the plot type ID set in New (9) as a string; it is the leading token of makeString
    ''' and the class ID in dictionary keys.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return _PlotTypeID
        End Get
    End Property
    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS


    End Sub


    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue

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
    ''' Returns 0 when the in-active check box holds "1", and 1 for any other text, including an
    ''' empty one.
    ''' </summary>
    Public Function isActive() As Integer Implements IMultiPlotting.isActive
        If chkInActive.text = "1" Then
            Return 0
        Else
            Return 1
        End If
    End Function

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

    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    ''' <summary>
    ''' Returns the result of GETTEXT called with -9999 and "Random Chainages".
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim result As String
        result = GETTEXT(-9999, "Random Chainages")

        Return result

    End Function

    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim temp As System.Text.StringBuilder
        temp = New System.Text.StringBuilder
        temp.Append(FID)
        temp.Append("/*\")

        ' The order of formvar here must match the index order breakString uses.
        For Each dataitem As clsDataStorage In formvar
            appendItem(temp, dataitem.text)

        Next
        temp.Append("\G#@")
        temp.Append(pointlist.makestring)


        Return temp.ToString

    End Function

    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub

    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get

        End Get
    End Property
    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function

    ''' <summary>
    ''' Only widens the bounds passed in, so the caller must seed them. With minx at 100 and a point
    ''' at x 80, minx becomes 80. An empty plotList leaves all four values unchanged.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        For Each plpoint As clsXYPoint In Me.plotList
            minx = Math.Min(minx, plpoint.x)
            miny = Math.Min(miny, plpoint.y)
            maxx = Math.Max(maxx, plpoint.x)
            maxy = Math.Max(maxy, plpoint.y)

        Next

    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function
    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    ''' <summary>
    ''' Reads and writes the same value as bottomYValue.
    ''' </summary>
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomYValue
        End Get
        Set(ByVal value As Double)
            _bottomYValue = value
        End Set
    End Property

    ''' <summary>
    ''' Reports the derived top, bottomYValue plus bandHeight.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topYValue
        End Get
        Set(ByVal value As Double)

        End Set
    End Property

    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub

    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

    End Sub

    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub


    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    ''' <summary>
    ''' Copies band height, bottom position and parent, then rebuilds the form fields and points by
    ''' passing the source's makeString output through breakString. The source is assigned to a
    ''' field of this class's type, so a different IMultiPlotting implementation would fail the
    ''' implicit conversion.
    ''' </summary>
    Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parentEntry As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
        bandHeight = dataEntryObjectPassedIn.bandHeight
        Me.bottomYValue = dataEntryObjectPassedIn.RowPositionBottom
        parent = parentEntry
        Me.dataEntryObject = dataEntryObjectPassedIn
        Dim temp As String()
        temp = Split(dataEntryObjectPassedIn.makeString, "/*\")
        Me.breakString(temp(1))
    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class
