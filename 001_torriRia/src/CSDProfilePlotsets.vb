Option Compare Text
Imports System.Text
Imports System.Math
Imports TD
Imports Teigha.DatabaseServices
'*********************************************************************************************************************************
Public Class clsRoadPoint
    Public x As Double
    Public y As Double
    Public level As Double
    Public pegged As New clsProfChainages
    Public shift As clsProfChainages = Nothing
    Public arc As clsProfCentre = Nothing


End Class
Public Class clsProfChainages
    Public chainage As Double '(for example points on the ground) correspond to the rp chainages
    Public offset As Double
    Public noPoint As Boolean    'true if this chainage is not related to a defined point - typically where we are  introducing a notional  profile centre chainage
End Class
Public Class clsProfCentre
    Public radius As Double
    Public x As Double
    Public y As Double
End Class
Public Class clsDrawLineSegment
    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double
    Public layer As String
    Public Sub New()

    End Sub
    Public Sub New(ByVal ax1 As Double, ByVal ay1 As Double, ByVal ax2 As Double, ByVal ay2 As Double)
        x1 = ax1
        y1 = ay1
        x2 = ax2
        y2 = ay2
    End Sub
    Public Sub New(ByVal oldseg As clsDrawLineSegment)
        With oldseg
            x1 = .x1
            y1 = .y1
            x2 = .x2
            y2 = .y2
        End With
        ' The copy is normalised so x1 <= x2. The y values are swapped together so each end keeps
        ' its own y. The layer is not copied.
        If x1 > x2 Then
            swapOBJ(x1, x2)
            swapOBJ(y1, y2)
        End If
    End Sub
    Public Function lineLength() As Double
        Return myutilities.distance(x1, y1, x2, y2)
    End Function
    Public Sub plot(ByVal output As List(Of String))
        Dim sb As New StringBuilder
        ' Segments of 0.0001 or shorter, such as the sides of a zero-height frame, are not output.
        If (lineLength() > 0.0001) Then
            output.Add(drawline(x1, y1, x2, y2, layer))
        End If
    End Sub
    Public Function drawline(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal layer As String) As String
        Return ("")
    End Function
End Class
Public Class clsRoadLineSegment
    'describes a line segment in the plan  Chunk length x offset 
    'ingroundRange is the chainage range of the ground data in the profile

    Public p1 As clsRoadPoint  'in world x y
    Public p2 As clsRoadPoint  'in world x y
    Public direction As Integer
    Public visible As Boolean                'false means do not plot - to be plotted on on cutfill 
    Public drawLine As clsDrawLineSegment
    'ingroundRange adjusts p1 and p2

    Public Sub fixX1(ByVal newChainage As Double)
        ' This trims the start to a chainage inside the segment, interpolating level, x and y
        ' between the ends.
        Dim temp As Double
        If Not inRange(newChainage) Then
            'error
            Exit Sub
        End If

        temp = p2.pegged.chainage - p1.pegged.chainage
        ' Only segments with p1 below p2 in chainage are changed. Reversed or zero-length segments
        ' stay as they are.
        If temp <= 0 Then
            Exit Sub
        End If
        temp = myutility.RoadPtsInterpolate(p1.pegged.chainage, p1.level, p2.pegged.chainage, p2.level, newChainage)
        p1.level = temp
        temp = myutility.RoadPtsInterpolate(p1.pegged.chainage, p1.x, p2.pegged.chainage, p2.x, newChainage)
        p1.x = temp
        temp = myutility.RoadPtsInterpolate(p1.pegged.chainage, p1.y, p2.pegged.chainage, p2.y, newChainage)
        p1.y = temp
        ' The chainage is written last because every interpolation above needs the old end
        ' chainage. Writing it first would interpolate against the new end.
        p1.pegged.chainage = newChainage

    End Sub

    ''' <summary>
    ''' This trims the end to a chainage inside the segment, under the same rules as fixX1.
    ''' </summary>
    Public Sub fixX2(ByVal newChainage As Double)
        Dim temp As Double

        If Not inRange(newChainage) Then
            'error
            Exit Sub
        End If

        temp = p2.pegged.chainage - p1.pegged.chainage
        If temp <= 0 Then
            Exit Sub
        End If
        temp = myutility.RoadPtsInterpolate(p1.pegged.chainage, p1.level, p2.pegged.chainage, p2.level, newChainage)
        p2.level = temp
        temp = myutility.RoadPtsInterpolate(p1.pegged.chainage, p1.x, p2.pegged.chainage, p2.x, newChainage)
        p2.x = temp
        temp = myutility.RoadPtsInterpolate(p1.pegged.chainage, p1.y, p2.pegged.chainage, p2.y, newChainage)
        p2.y = temp
        ' The chainage is written last because the interpolations above need the old end
        ' chainages.
        p2.pegged.chainage = newChainage

    End Sub
    ''' <summary>
    ''' This assumes p1 is at the lower chainage. Ranges that only touch an end still count as
    ''' overlapping.
    ''' </summary>
    Public Function overLaps(ByVal startCh As Double, ByVal endCh As Double) As Boolean
        If endCh < p1.pegged.chainage Then
            Return False
        End If
        If startCh > p2.pegged.chainage Then
            Return False
        End If
        Return True
    End Function
    Public Function makeString() As String
        Dim s As Double
        Dim sb As New StringBuilder
        sb.Append("P1  " & myUtility.fPbFormat(p1.pegged.chainage, 12, 3) & "  " & myUtility.fPbFormat(p1.level, 12, 3))
        ' The length is the plan distance in x and y, not the chainage difference. A zero-length
        ' segment logs P1 only.
        s = lineLength()
        If s <= 0.0001 Then
            Return (sb.ToString)
        End If
        sb.Append("  P2  ")
        sb.Append(myUtility.fPbFormat(p2.pegged.chainage, 12, 3) & "  " & myUtility.fPbFormat(p2.level, 12, 3) & _
         "  Length " & myUtility.fPbFormat(s, 12, 3))
        Return (sb.ToString)
    End Function
    Public Function lineLength() As Double
        Return myutility.distance(p1.x, p1.y, p2.x, p2.y)
    End Function
    Public Sub New(ByVal tp1 As clsRoadPoint, ByVal tp2 As clsRoadPoint, ByVal visibleflag As Integer)
        ' New points are made so that trimming with fixX1 or fixX2 never alters the caller's
        ' points. Shift, arc and noPoint are not copied.
        p1 = New clsRoadPoint
        p2 = New clsRoadPoint
        p1.x = tp1.x
        p1.y = tp1.y
        p1.level = tp1.level
        p1.pegged.chainage = tp1.pegged.chainage
        p1.pegged.offset = tp1.pegged.offset

        p2.x = tp2.x
        p2.y = tp2.y
        p2.level = tp2.level
        p2.pegged.chainage = tp2.pegged.chainage
        p2.pegged.offset = tp2.pegged.offset
        visible = (visibleflag <> 0)

        ' Equal chainages give direction 1, so fixX1 and fixX2 act only on segments with direction
        ' -1.
        If p1.pegged.chainage >= p2.pegged.chainage Then
            direction = 1
        Else
            direction = -1
        End If
    End Sub
    Public Sub New()
        p1 = New clsRoadPoint
        p2 = New clsRoadPoint

    End Sub
    Public Sub New(ByVal oldSegment As clsRoadLineSegment)
        ' The Boolean converts to the Integer flag, where True is -1, so any nonzero value keeps
        ' the segment visible.
        Me.New(oldSegment.p1, oldSegment.p2, oldSegment.visible)
    End Sub
    Public Function inRange(ByVal chainage As Double) As Boolean
        If myutilities.inBetweenWithTolerance(chainage, p1.pegged.chainage, p2.pegged.chainage, 0.0001) Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
' *************************************************************************************************************************************
Public Class clsBandPlotHolder
    Public localV As clsLocalData
    Public GlobalV As clsGlobalData
    Public lineDataONERange As clsCSDPlotLine  'series of connnected lines
    Public label As String
    Public dataLookUpKey As String
    Public bottomLine As Double 'plot coords
    Public topLine As Double 'plot coords
    Public scaledPlot As clsScaledPlotLines

End Class
Public Class clsPlotBand0
    Implements IPlotBand

    Public localV As clsLocalData
    Public GlobalV As clsGlobalData

    Public lineDataONERange As New clsCSDPlotLine(4)  '' series of connnected lines
    Public scaledPlot As clsScaledPlotLines
    Public actualPlotClass As IPlotBandLocation
    Public label As String
    Public dataLookUpKey As String
    Private _bandHeight As Double    '' called by profile settings setBandHeight only
    Public bottomLine As Double 'plot coords
    Private _topLine As Double 'plot coords

    Public Sub logEachProfile(ByVal output As List(Of String))
        output.Add("")
        output.Add(bandOutput())
        localV.makestring(output)
        lineDataONERange.logEachProfile(output)

    End Sub

    Public Function bandOutput() As String
        Dim s As New StringBuilder
        s.Append("Band Bottom ")
        s.Append(myutilities.fPbFormat(bottomLine, 10, 3))
        s.Append(" Band Top ")
        s.Append(myutilities.fPbFormat(TopLine, 10, 3))
        s.Append(" Band Width ")
        s.Append(myutilities.fPbFormat(BandHeight, 10, 3))
        Return s.ToString

    End Function
    Public Sub plotProfileStep20(ByVal output As List(Of String), ByVal BandCounter As Integer)

        If BandIsPlotted Then
            drawbandLinesProfileStep18()  'outputs the band lines and grids 
        End If
        If lineIsPlotted Then
            lineDataONERange.plot(output)
        End If
        If GlobalV.profileScales.chkDebug.text = "1" Then
            'turn  this on to allow  dubug grid 

            If BandCounter = 0 Then
                addDebugGrid()
            End If
        End If
        scaledPlot.plotLines(output)

    End Sub
    ''' <summary>
    ''' The level grid runs upward from the datum, so its first line is at the lowest data value.
    ''' </summary>
    Public Sub addDebugGrid()
        Dim yValue As Double
        Dim seg As clsDrawLineSegment
        Dim t As clsAutocadText
        Dim gridSpacing As Double
        gridSpacing = GlobalV.profileScales.txtdDebugSpacing.Value
        ' Spacings under 0.001 are replaced by 1, which keeps the loop stepping upward.
        If (gridSpacing < 0.001) Then
            gridSpacing = 1
        End If
        ' The loop stops after the first level above the data maximum, so the grid covers the
        ' whole range. Example: datum 95.2, spacing 1 and maximum 98.7 give the levels 95.2, 96.2,
        ' 97.2, 98.2 and 99.2. The limit of 10000 caps the line count.
        For loopCounter = 0 To 10000
            yValue = localV.datumYValue + loopCounter * gridSpacing
            seg = New clsDrawLineSegment
            seg.y1 = localV.yCorner + plotmm(yValue, localV.bandPositions(0).topOfBands, localV.datumYValue, GlobalV.yscale)

            seg.x1 = localV.xCorner + plotmm(localV.startChainage, 0, localV.startChainage, GlobalV.xscale)
            t = New clsAutocadText
            scaledPlot.text.Add(t)
            With t
                .x = seg.x1
                .y = seg.y1
                .textAngle = 0
                .textLayer = "Green"
                .text = Format(yValue, "####.000")
                .horizontalMode = TextHorizontalMode.TextLeft
                .verticalMode = TextVerticalMode.TextBase
                .textSize = 1.5
                .textStyle = "Standard"
            End With
            ' Every level gets a label, but a line is left out where it falls within 0.0001 mm of
            ' a band edge, so it does not overdraw the band frame. Band positions are relative to
            ' the corner, hence the subtraction.
            If Not localV.isBandVal(seg.y1 - localV.yCorner) Then
                seg.layer = "Grey"

                seg.x2 = localV.xCorner + plotmm(localV.endChainage, 0, localV.startChainage, GlobalV.xscale)
                seg.y2 = localV.yCorner + plotmm(yValue, localV.bandPositions(0).topOfBands, localV.datumYValue, GlobalV.yscale)
                scaledPlot.scaledLineSegs.Add(seg)
            End If
            If yValue > localV.maximumWorldDataValueY Then
                Exit For
            End If
        Next


    End Sub
    Public Sub scaleLineSegmentsProfileStep17()
        'the scale gives plot coords
        Dim seg As clsDrawLineSegment
        ' A new scaledPlot is made on each call, so frames, grid lines and text from an earlier
        ' pass are discarded. The extra capacity of 300 leaves room beyond the ground segments.
        scaledPlot = New clsScaledPlotLines
        scaledPlot.scaledLineSegs.Capacity = lineDataONERange.lineSegs.Count + 300
        For Each seg1 As clsRoadLineSegment In lineDataONERange.lineSegs
            If seg1.visible Then
                seg = New clsDrawLineSegment
                ' Each scaled segment is linked back to its road segment. Hidden segments get
                ' Nothing, so an earlier link does not survive.
                seg1.drawLine = seg
                seg.x1 = localV.xCorner + plotmm(seg1.p1.pegged.chainage, 0, localV.startChainage, GlobalV.xscale)
                seg.x2 = localV.xCorner + plotmm(seg1.p2.pegged.chainage, 0, localV.startChainage, GlobalV.xscale)
                ' The y values use the top of the bottom group as plotmm's second argument, the
                ' same as the debug grid and totalplotheight, so the ground line and grid match.
                seg.y1 = localV.yCorner + plotmm(seg1.p1.level, localV.bandPositions(0).topOfBands, localV.datumYValue, GlobalV.yscale)
                seg.y2 = localV.yCorner + plotmm(seg1.p2.level, localV.bandPositions(0).topOfBands, localV.datumYValue, GlobalV.yscale)
                seg.layer = "Yellow"
            Else
                seg1.drawLine = Nothing
            End If
        Next
    End Sub
    Public Sub drawbandLinesProfileStep18()
        'draws  the layer lines and the spacing lines and the digging levels
        'around  the band... Sets band lines to plot coords

        Dim bandSeg As clsDrawLineSegment
        Dim bandColour As String = ""
        Dim bottom As clsDrawLineSegment
        Dim top As clsDrawLineSegment
        Dim leftSide As clsDrawLineSegment
        Dim rightSide As clsDrawLineSegment

        Dim drawBandSpec As Boolean
        Dim bandSpec As clsPlottingDrawHeading

        Dim bandLine As clsBandPlotHolder
        If Not BandIsPlotted Then
            Exit Sub
        End If

        Dim b As String

        b = bandLocation()
        ' Only "T", "M" and "B" get a colour. Any other location leaves the layer empty.
        Select Case b
            Case "T"
                bandColour = "Green"
            Case "M"
                bandColour = "Red"
            Case "B"
                bandColour = "Cyan"
        End Select

        bandLine = New clsBandPlotHolder
        bandLine.bottomLine = bottomLine
        bandLine.topLine = TopLine

        bandLine.localV = localV
        bandLine.GlobalV = GlobalV
        bandLine.lineDataONERange = lineDataONERange
        bandLine.label = label
        bandLine.dataLookUpKey = dataLookUpKey
        bandLine.scaledPlot = scaledPlot

        drawBandSpec = True
        bandSpec = actualPlotClass.returnBandSpec()
        If Not bandSpec Is Nothing Then
            With bandSpec
                .localV = localV
                .globalV = GlobalV
                .yleft = bottomLine + localV.yCorner
                .yright = TopLine + localV.yCorner
                .xleft += localV.xCorner
                .xright += localV.xCorner
                MsgBox("Fix this up drawbandLinesProfileStep18")
                .addHeadingsAsText("", Nothing)
                ' When the spec has line control, each side is added only if its own flag is "1".
                ' Otherwise all four sides are drawn below.
                If .chkLineControl = "1" Then

                    drawBandSpec = False

                    bottom = New clsDrawLineSegment
                    bottom.layer = bandColour
                    bottom.x1 = localV.xCorner + plotmm(localV.startChainage, 0, localV.startChainage, GlobalV.xscale)
                    bottom.x2 = localV.xCorner + plotmm(localV.endChainage, 0, localV.startChainage, GlobalV.xscale)
                    '20/2/98
                    bottom.y1 = localV.yCorner + bottomLine
                    bottom.y2 = localV.yCorner + bottomLine
                    If .bandLineBottom = "1" Then
                        scaledPlot.scaledLineSegs.Add(bottom)
                    End If
                    top = New clsDrawLineSegment
                    If .bandLineTop = "1" Then
                        ' Adding the segment before its coordinates are set still works, because
                        ' the list holds the object, not a copy.
                        scaledPlot.scaledLineSegs.Add(top)
                    End If
                    top.layer = bandColour
                    top.x1 = localV.xCorner + plotmm(localV.startChainage, 0, localV.startChainage, GlobalV.xscale)
                    top.x2 = localV.xCorner + plotmm(localV.endChainage, 0, localV.startChainage, GlobalV.xscale)
                    '20/2/98
                    top.y1 = localV.yCorner + TopLine
                    top.y2 = localV.yCorner + TopLine
                    leftSide = New clsDrawLineSegment(bottom.x1, bottom.y1, top.x1, top.y1)
                    leftSide.layer = bandColour
                    If .bandLineLeft = "1" Then
                        scaledPlot.scaledLineSegs.Add(leftSide)
                    End If
                    rightSide = New clsDrawLineSegment(bottom.x2, bottom.y2, top.x2, top.y2)
                    rightSide.layer = bandColour
                    If .bandLineRight = "1" Then
                        scaledPlot.scaledLineSegs.Add(rightSide)
                    End If
                Else
                    drawBandSpec = True
                End If
            End With
        End If
        If drawBandSpec Then
            bottom = New clsDrawLineSegment
            bottom.layer = bandColour
            bottom.x1 = localV.xCorner + plotmm(localV.startChainage, 0, localV.startChainage, GlobalV.xscale)
            bottom.x2 = localV.xCorner + plotmm(localV.endChainage, 0, localV.startChainage, GlobalV.xscale)
            '20/2/98
            bottom.y1 = localV.yCorner + bottomLine
            bottom.y2 = localV.yCorner + bottomLine
            scaledPlot.scaledLineSegs.Add(bottom)

            top = New clsDrawLineSegment
            scaledPlot.scaledLineSegs.Add(top)
            top.layer = bandColour
            top.x1 = localV.xCorner + plotmm(localV.startChainage, 0, localV.startChainage, GlobalV.xscale)
            top.x2 = localV.xCorner + plotmm(localV.endChainage, 0, localV.startChainage, GlobalV.xscale)
            '20/2/98
            top.y1 = localV.yCorner + TopLine
            top.y2 = localV.yCorner + TopLine
            bandSeg = New clsDrawLineSegment(bottom.x1, bottom.y1, top.x1, top.y1)
            bandSeg.layer = bandColour
            scaledPlot.scaledLineSegs.Add(bandSeg)
            bandSeg = New clsDrawLineSegment(bottom.x2, bottom.y2, top.x2, top.y2)
            bandSeg.layer = bandColour
            scaledPlot.scaledLineSegs.Add(bandSeg)
        End If
    End Sub
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Both this and drawBand dereference actualPlotClass, so a band without one throws.
    ''' </summary>
    Public Function drawlines() As Boolean Implements IPlotBand.drawlines
        If actualPlotClass.plotLines Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function drawBand() As Boolean Implements IPlotBand.drawBand
        If actualPlotClass.plotBand Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function bandLocation() As String Implements IPlotBand.bandLocation
        Dim Band As IPlotBandLocation
        Band = actualPlotClass
        Return Band.bandLocation
    End Function
    '***************************************************************************************************
    '*                                                                                                 *
    '*                    PlotBand   The band record                                                   *
    '*                       THIS CLASS FEEDS THE SCALED PLOT DRAWING                                  * 
    '*      This is a horizontal area which determines     how the DATA RANGE                          *
    '*      maps onto the PHYSICAL RANGE (if mapped at all).                                           *
    '*      For the top band  the bottomLine is given as a plot distance (mm) in the                   *
    '*       long section starting with the datum YvALUE.  Line thus starts at                         *
    '*      Datum YValue and goes up a number of plot (mm)                                             *
    '*      All the other bands have bottoms and tops  - these are usualy related  to                  *
    '*       band above giving stacking                                                                *
    '*      A band has its own set of connected arbitrary length poly-lines with their nodes         *
    '*      measured as cords along and up                                                             *
    '*   The unit holds the band location                                                              *
    '*                                                                                                 * 
    ' ***************************************************************************************************
    Public Property BandHeight() As Double   'plot mm
        Get
            Return (_bandHeight)

        End Get

        Set(ByVal Value As Double)
            If BandIsPlotted Then
                    _bandHeight = Value
            Else
                'ignore the user - band contains no plot data
                _bandHeight = 0
            End If
        End Set

    End Property
    ''' <summary>
    ''' TopLine is derived, so moving bottomLine (as adjustTopBands does) also moves the top.
    ''' </summary>
    Public ReadOnly Property TopLine() As Double
        Get
            Return (bottomLine + _bandHeight)

        End Get

    End Property
    Public ReadOnly Property BandIsPlotted() As Boolean    'band has data = this Ro Property
        Get
            Return (drawBand())
        End Get
    End Property
    Public ReadOnly Property lineIsPlotted() As Boolean    'band has data = this Ro Property
        Get
            Return (drawlines())
        End Get
    End Property

End Class
Public Class bandRange
    Public bottomOfBands As Double
    Public topOfBands As Double

End Class
Public Class clsAllCSDPlotBandOneRange
    Public bands As List(Of clsPlotBand0)
    Public globals As clsGlobalData
    Public localv As clsLocalData
    Public Sub New()
        bands = New List(Of clsPlotBand0)
    End Sub
    Public Function hasDataToPlot() As Boolean
        For Each band As clsPlotBand0 In bands
            ' Hidden segments count here, so this can be true when nothing visible would be drawn.
            If band.lineDataONERange.lineSegs.Count > 0 Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Sub logEachProfile(ByVal output As List(Of String))
        localv.makestring(output)
        Dim count As Integer

        count = 0
        For Each band As clsPlotBand0 In bands
            count = count + 1
            ' Band numbers in the log start at 1.
            output.Add("Band " & count)
            band.logEachProfile(output)
        Next
    End Sub
    ''' <summary>
    ''' Every band is scaled before any is displayed, because scaling creates the scaledPlot that
    ''' displaying and the band frames use.
    ''' </summary>
    Public Sub plotProfileStep15(ByVal output As List(Of String))
        scaleLineSegmentsProfileStep16()
        displayProfileStep19(output)
    End Sub

    Public Sub displayProfileStep19(ByVal output As List(Of String))
        ' The count starts at -1 so the first band receives 0, which is the index that triggers
        ' the debug grid.
        Dim count As Integer = -1
        For Each band As clsPlotBand0 In bands
            count += 1
            band.plotProfileStep20(output, count)
        Next
    End Sub

    Public Sub scaleLineSegmentsProfileStep16()
        For Each band As clsPlotBand0 In bands
            band.scaleLineSegmentsProfileStep17()
        Next
    End Sub
    Public Function totalplotheight() As Double

        Dim heightOfAboveDatum As Double, aboveDatum As Double, belowZero As Double
        totalplotheight = localv.bandPositions(0).topOfBands
        ' **************************
        ' *  This is about spacing and adjusting the top band location if spaced
        ' ****************************

        belowZero = plotmm(localv.datumYValue, localv.bandPositions(0).topOfBands, localv.datumYValue, globals.yscale)
        aboveDatum = plotmm(localv.maximumWorldDataValueY, localv.bandPositions(0).topOfBands, localv.datumYValue, globals.yscale)
        ' below datum  normaly negative 

        heightOfAboveDatum = localv.bandPositions(2).topOfBands - localv.bandPositions(2).bottomOfBands
        ' add in top band if one exists
        '  
        ' now check if top band is being ADJUSTED to make space for ground 
        ' level - we assumme the spacings below the band level have been done
        ' This must be done before all the levels is done

        If heightOfAboveDatum < 0.001 Then
            'assumming that aboveZero is inside top band somewhere below top
            ' then all is ok.
            totalplotheight = totalplotheight + aboveDatum - belowZero 'plus BELOW
        Else

            ' When the top group has height, the total adds the data span, the clearance and the
            ' top group's height, and then the top group and every "T" band are moved up by the
            ' difference. The shift leaves that group's height unchanged, so a second call finds a
            ' difference of zero and moves nothing.
            totalplotheight = totalplotheight + aboveDatum - belowZero + _
           globals.yClearanceToTopBand + heightOfAboveDatum
            ' move the top of the top band up by yToVlearance
            ' adjust all the others in plots
            Dim difference As Double
            difference = totalplotheight - localv.bandPositions(2).topOfBands
            localv.bandPositions(2).topOfBands += difference
            localv.bandPositions(2).bottomOfBands += difference
            Me.adjustTopBands(difference)

        End If


    End Function
    ''' <summary>
    ''' Only "T" bands move, matching the shift applied to bandPositions(2) in totalplotheight.
    ''' </summary>
    Public Sub adjustTopBands(ByVal value As Double)
        Dim i As Integer
        For i = 0 To bands.Count - 1

            If bands(i).bandLocation = "T" Then
                bands(i).bottomLine += value
            End If

        Next


    End Sub
    ''' <summary>
    ''' Each band sits on the TopLine of the one before it. A band that is not plotted gets zero
    ''' height from the BandHeight setter, so it takes no space. Example: with a 20 mm default and
    ''' the second band not plotted, the bands span 0..20, 20..20 and 20..40.
    ''' </summary>
    Public Sub computeBandLocationsProfileStep7()
        Dim i As Integer

        If bands.Count > 0 Then

            bands(0).bottomLine = 0
            bands(0).BandHeight = globals.defaultBandHeight
            For i = 1 To bands.Count - 1


                bands(i).bottomLine = bands(i - 1).TopLine
                bands(i).BandHeight = globals.defaultBandHeight
            Next
        End If
        ' The group positions read TopLine, so they must be computed after the stacking loop
        ' above.
        computeTopMidBotBandYLocations()

    End Sub


    ''' <summary>
    ''' Each group's top is the highest TopLine among its bands. A missing mid or top group takes
    ''' the top of the group below, giving zero height, so bottom &lt;= mid &lt;= top holds.
    ''' Example: with 20 mm bands located B, B, M, T in that order, the groups are 0..40, 40..60 and
    ''' 60..80.
    ''' </summary>
    Public Sub computeTopMidBotBandYLocations()
        ' This routine adjusts the top mid and bottom location in mm from 
        ' the location 0 plot transform (centre flr) to the top 1st and second level
         
        '  20/11
        ' bandPositions must go left to right with bottom not above top
        ' 0,1,2 bottomOfBands must not be > topofbands
        Dim tempBottomBand As Double
        Dim tempMidBand As Double
        Dim tempTopBand As Double
        Dim i As Integer
        ' All three positions are reset before the empty check, so an empty band list leaves them
        ' all at zero instead of keeping stale values.
        For i = 0 To 2
            localv.bandPositions(i).topOfBands = 0
            localv.bandPositions(i).bottomOfBands = 0

        Next
        If bands.Count < 1 Then
            Exit Sub
        End If
        tempBottomBand = 0
        tempMidBand = 0
        tempTopBand = 0
        For Each band As clsPlotBand0 In bands
            Select Case band.bandLocation()
                Case "M"
                    tempMidBand = Math.Max(tempMidBand, band.TopLine)
                Case "T"
                    tempTopBand = Math.Max(tempTopBand, band.TopLine)
                ' Any location other than "M" or "T", including an empty one, counts as a bottom
                ' band here.
                Case Else
                    tempBottomBand = Math.Max(tempBottomBand, band.TopLine)


            End Select
        Next
        If tempMidBand = 0 Then
            tempMidBand = tempBottomBand
        End If
        If tempTopBand = 0 Then
            tempTopBand = tempMidBand
        End If
        ' must always be mid < top and  bottom  < mid 
        Me.localv.bandPositions(0).bottomOfBands = 0 'SHOULD always be zero
        Me.localv.bandPositions(0).topOfBands = tempBottomBand
        Me.localv.bandPositions(1).bottomOfBands = tempBottomBand
        Me.localv.bandPositions(1).topOfBands = tempMidBand
        Me.localv.bandPositions(2).bottomOfBands = tempMidBand
        Me.localv.bandPositions(2).topOfBands = tempTopBand

    End Sub
    ''' <summary>
    ''' This returns 0 when there are no bands.
    ''' </summary>
    Public Function BottomlineYPosition() As Double
        ' first band is always at zero unless for some reason the mins of the band is below zero
        If bands.Count > 0 Then
            Return bands(0).bottomLine
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' The datum is taken from the minimum found in step 8, so that step must run first.
    ''' </summary>
    Public Sub computeDatumProfileStep10()
        'this datum is the value
        ' for that part of the data range which is below 
        localv.datumYValue = localv.minimumWorldDataValueY
    End Sub

    Public Sub computeGridsProfileStep9()
        Exit Sub


    End Sub
    ''' <summary>
    ''' The min and max start at opposite sentinels. With no bands they stay at +1.0E+30 and
    ''' -1.0E+30, so the maximum is below the minimum.
    ''' </summary>
    Public Sub computeWorldMaxminProfileStep8()
        'start of both
        '8/12/00
        'just returns the lowest and highest vertical
        'value of the original data in the original y coords -  
        Dim datayReturnMax As Double, datayReturnMin As Double
        localv.maximumWorldDataValueY = -1.0E+30

        localv.minimumWorldDataValueY = 1.0E+30

        ' any value is a gridarea value will do - since the maximumWorldDataValueY is above the positive extremity of all the data
        'and the minimumWorldDataValueY is the one below the lowest extremity

        For Each band As clsPlotBand0 In bands

            band.lineDataONERange.maxMinY(datayReturnMin, datayReturnMax)

            localv.maximumWorldDataValueY = Math.Max(datayReturnMax, localv.maximumWorldDataValueY)
            localv.minimumWorldDataValueY = Math.Min(datayReturnMin, localv.minimumWorldDataValueY)
        Next

    End Sub

End Class
Public Class clsLocalData

    Public startChainage As Double 'world startchainage
    Public endChainage As Double 'world endchainage
    Public minimumWorldDataValueY As Double '  the most negative value of the data in world terms of Y
    Public maximumWorldDataValueY As Double '  the most positive value of the data in world terms Y
    Public datumYValue As Double  'mapped onto location 0 of the vertical band
    Public xCorner As Double
    Public yCorner As Double

    Public roadDictID As Integer    'Road ID number from dictionary 
    Public profileORSectNumber As Integer
    Public datumSetBy As Integer
    Public maxSetFromRangeFOrm As Boolean
    Public bandPositions As List(Of bandRange)

    ' Other local info about the profile
    Public currentRoad As clsDummyRoad
    ''' <summary>
    ''' The level is in plot mm relative to yCorner. It is tested against all six group edges with a
    ''' 0.0001 tolerance.
    ''' </summary>
    Public Function isBandVal(ByVal level As Double) As Boolean
        Dim counter As Integer
        For counter = 0 To 2
            If Math.Abs(bandPositions(counter).topOfBands - level) < 0.0001 Then
                Return True
            End If
            If Math.Abs(bandPositions(counter).bottomOfBands - level) < 0.0001 Then
                Return True
            End If
        Next

        Return False

    End Function
    Public Sub New()
        ' There are always exactly three ranges, 0 bottom, 1 mid and 2 top, because other code
        ' indexes 0 to 2 directly.
        bandPositions = New List(Of bandRange)
        bandPositions.Add(New bandRange)
        bandPositions.Add(New bandRange)
        bandPositions.Add(New bandRange)
    End Sub
    Public Sub makestring(ByVal output As List(Of String))

        Dim s As New StringBuilder
        output.Add("")
        output.Add("Band Information")
        output.Add("")
        s.Append("LOCALS Start/End " & myUtility.fPbFormat(startChainage, 10, 3) & myUtility.fPbFormat(endChainage, 10, 3))
        output.Add(s.ToString)
        s = New StringBuilder
        s.Append("Y Range " & myUtility.fPbFormat(minimumWorldDataValueY, 10, 3) & myUtility.fPbFormat(maximumWorldDataValueY, 10, 3))
        output.Add(s.ToString)
        s = New StringBuilder
        s.Append("Corner " & myUtility.fPbFormat(xCorner, 10, 3) & myUtility.fPbFormat(yCorner, 10, 3))
        output.Add(s.ToString)
        s = New StringBuilder
        s.Append("Datum " & myUtility.fPbFormat(datumYValue, 10, 3))
        output.Add(s.ToString)
        s = New StringBuilder
        s.Append("Bottom Band " & myUtility.fPbFormat(bandPositions(0).bottomOfBands, 10, 3) & "  " & myUtility.fPbFormat(bandPositions(0).topOfBands, 10, 3))
        output.Add(s.ToString)
        s = New StringBuilder
        s.Append("Mid Band " & myUtility.fPbFormat(bandPositions(1).bottomOfBands, 10, 3) & "  " & myUtility.fPbFormat(bandPositions(1).topOfBands, 10, 3))
        output.Add(s.ToString)
        s = New StringBuilder
        s.Append("Top Band " & myUtility.fPbFormat(bandPositions(2).bottomOfBands, 10, 3) & "  " & myUtility.fPbFormat(bandPositions(2).topOfBands, 10, 3))
        output.Add(s.ToString)
        output.Add("")

        s = New StringBuilder
        s.Append("Profile Number " & profileORSectNumber & " Road ID " & roadDictID)
        output.Add(s.ToString)
        output.Add("")
    End Sub
End Class
Public Class clsGlobalData
    Public xscale As Double  'mm/m for horizontal scale of plot 
    Public yscale As Double  'mm/m for vertical plot scale

    ''' <summary>
    ''' Heights and clearances are in plot mm. The scales convert world metres to plot mm.
    ''' </summary>
    Public defaultBandHeight As Double = 20 'plot mm 
    Public YClearanceBetweenPlots As Double = 100 'plot mm
    ' yClearanceToTopBand on long section may not work.

    Public yClearanceToTopBand As Double = 100 'plot mm this is used for adjusting the top band position to place the ranges
    Public lowestChainageInTheData As Double
    Public highestChainageInTheData As Double
    Public profileScales As DATfrmProfileScales  'hold the settings
    Public profileSettings As DATfrmProfileSettings
    Public profileGrid As DATfrmObjectGrid

End Class
Public Class clsScaledPlotLines

    Public scaledLineSegs As New List(Of clsDrawLineSegment)
    Public text As New List(Of clsAutocadText)
    Public Sub New()

    End Sub
    Public Sub plotLines(ByVal output As List(Of String))
        For Each seg As clsDrawLineSegment In scaledLineSegs
            seg.plot(output)
        Next
        For Each t As clsAutocadText In text
            Dim tt As String
            tt = drawText(t.x, t.y, t.textAngle, t.textSize, t.textLayer, t.text, t.horizontalMode, _
            t.verticalMode, t.textStyle)
            output.Add(tt)
        Next
    End Sub
    Public Function drawText(ByVal x1 As Double, ByVal y1 As Double, ByVal angle As Double, ByVal size As Double, ByVal layer As String, _
ByVal text As String, ByVal hmode As Integer, ByVal vmode As Integer, _
 ByVal style As String) As String


        Return ("")
    End Function
End Class

'*********************************************************************************************************************************
