' Builds label data for three kinds of label: a slope between two points, a single point, and a
' point measured against an alignment. Each plot class runs computeDerivedValues to sample surface
' heights and slopes through zdat.mysurface. fillStyleWithItems then clears the
' clsPlotDrawAllItems style and fills it with named variables, and returnXYetc hands back the
' anchor point, a rotation and the style. fillStyleWithItems reads tslope, which
' computeDerivedValues sets. The range classes store chainage ranges as pipe-delimited text and
' give each chainage the label group of the first range that contains it.
Option Compare Text
Imports TD_Mgd_Application
''' <summary>
''' Labels the grade between a left point (x, y) and a right point (x2, y2), both sampled on the
''' single surface surf1.
''' </summary>
Public Class clsRandomSlopesPlot
    Implements IlabelsPlot
    Public number As Integer
    Public x As Double
    Public y As Double 'co-ordinates at left end of slope
    Public x2 As Double
    Public y2 As Double   'co-ordates at right end of slope
    Public plotstyle As clsPlotDrawAllItems
    Public text1 As String
    Public text2 As String
    Public surf1 As Integer ' surface id
    Public level1 As Double 'surface height at left end
    Public level2 As Double 'surface height at right end
    Private chainage As Double
    Private offset As Double
    Private slope As Double
    Public tslope As clsSurfaceSlope
    ''' <summary>
    ''' If surf1 is 0, both levels keep their previous values and only a new slope object is made.
    ''' Otherwise tslope ends up as the slope object from the right end, and its slope is then
    ''' replaced below by the straight-line grade between the two ends.
    ''' </summary>
    Public Sub computeDerivedValues() Implements IlabelsPlot.computeDerivedValues

        'left end of slope
        If surf1 <> 0 Then
            level1 = zdat.mysurface.getHeight(surf1, x, y)
            tslope = zdat.mysurface.getSlope(surf1, x, y)
        Else
            tslope = New clsSurfaceSlope
        End If


        'right end of slope
        If surf1 <> 0 Then
            level2 = zdat.mysurface.getHeight(surf1, x2, y2)
            tslope = zdat.mysurface.getSlope(surf1, x2, y2)
        Else
            tslope = New clsSurfaceSlope
        End If
        If tslope Is Nothing Then tslope = New clsSurfaceSlope

        ' For ends 50 apart with levels 10.0 and 9.0, the slope is 1 / 50 = 0.02. Abs makes the
        ' slope non-negative whichever end is higher, and points at the same place give 0 rather
        ' than a division by zero.
        Dim slopeLen As Double = myUtility.distance(x, y, x2, y2)
        If slopeLen > 0 Then
            tslope.slope = Math.Abs(level2 - level1) / slopeLen
        Else
            tslope.slope = 0
        End If

        ' The bearing from the left end to the right end becomes the label rotation that
        ' returnXYetc reports.
        tslope.textangle = modPublics.myUtility.calcbearing(x, y, x2, y2)

        ' The grade is copied into the private field because fillStyleWithItems reads Me.slope,
        ' not tslope.slope.
        Me.slope = Me.tslope.slope

    End Sub
    Public Sub fillStyleWithItems() Implements IlabelsPlot.fillStyleWithItems
        With Me.plotstyle
            .clearData()

            .addToPlotVarDouble("plsX1", x)
            .addToPlotVarDouble("plsY2", y)

            .addToPlotVarDouble("plslevel3", level1)
            .addToPlotVarDouble("plslevel4", level2)
            ' Depth, cut and fill all hold the same value, level1 - level2; with levels 10.0 and
            ' 9.0 each is 1.0.
            .addToPlotVarDouble("plsdepth5", level1 - level2)

            .addToPlotVarDouble("pls-cut-6", level1 - level2)
            .addToPlotVarDouble("pls-fill-7", level1 - level2)
            ' A slope of 0.02 writes 2 as the percentage and 50 as the one-in value. A zero slope
            ' writes the text Flat instead, which avoids dividing by zero.
            .addToPlotVarDouble("plsSlope%-8", slope * 100)
            If Me.slope = 0 Then
                .addToPlotVarString("plsSlope1in-9", "Flat")
            Else
                .addToPlotVarDouble("plsSlope1in-9", 1 / slope)
            End If

            .addToPlotVarString("plText1", Me.text1)
            .addToPlotVarString("plText2", Me.text2)
            .addToPlotVarDouble("plsSlopeBear-10", Me.tslope.textangle)
            .addToPlotVarDouble("plALCH", chainage)
            .addToPlotVarDouble("plALOFF", offset)
            ' The slope line always runs from the lower end to the higher end; when the levels are
            ' equal, it starts at the right end.
            If level1 < level2 Then
                .setSlopeLine(x, y, x2, y2)
            Else
                .setSlopeLine(x2, y2, x, y)
            End If

            .addToPlotVarString("plBlank", "")
        End With
    End Sub
    ''' <summary>
    ''' Returns the left end as the anchor and the bearing between the ends as the start rotation;
    ''' chainagev is not touched.
    ''' </summary>
    Public Sub returnXYetc(ByRef xv As Double, ByRef Yv As Double, ByRef chainagev As Double, _
                           ByRef startBear As Double, ByRef dPlotStyle As clsPlotDrawAllItems) Implements IlabelsPlot.returnXYetc
        xv = x
        Yv = y
        dPlotStyle = Me.plotstyle
        startBear = tslope.textangle
    End Sub
End Class
''' <summary>
''' Labels one point with its levels on up to two surfaces, the slope of the first surface, and the
''' names of the alignment and surfaces when they are set.
''' </summary>
Public Class clsRandomPtPlot
    Implements IlabelsPlot
    Public surf1 As Integer
    Public surf2 As Integer
    Public alignNo As Integer
    Public level1 As Double
    Public level2 As Double
    Public x As Double
    Public y As Double
    Public labelType As String
    Public text1 As String
    Public text2 As String
    Public pointNO As Integer
    Public plotStyle As clsPlotDrawAllItems
    Public tslope As clsSurfaceSlope
    Public Sub computeDerivedValues() Implements IlabelsPlot.computeDerivedValues

        ' When surf1 is 0, level1 keeps its previous value and a new clsSurfaceSlope is used in
        ' place of a sampled one.
        If surf1 <> 0 Then
            level1 = zdat.mysurface.getHeight(surf1, x, y)
            tslope = zdat.mysurface.getSlope(surf1, x, y)
        Else
            tslope = New clsSurfaceSlope
        End If

        ' getSlope may return Nothing, so a new empty slope object is put in its place so that
        ' fillStyleWithItems can still read slope and textangle.
        If tslope Is Nothing Then tslope = New clsSurfaceSlope
        If surf2 > 0 Then
            level2 = zdat.mysurface.getHeight(surf2, x, y)
        Else
            ' With no second surface, level2 is 0, so depth, cut and fill all equal level1.
            level2 = 0
        End If

    End Sub

    Public Sub fillStyleWithItems() Implements IlabelsPlot.fillStyleWithItems
        ' Without a style nothing is written, and the caller receives no variables.
        If plotStyle Is Nothing Then Exit Sub
        With Me.plotStyle
            .clearData()
            .addToPlotVarDouble("plsX1", x)
            .addToPlotVarDouble("plsY2", y)

            .addToPlotVarDouble("plslevel3", level1)
            .addToPlotVarDouble("plslevel4", level2)
            .addToPlotVarDouble("plsdepth5", level1 - level2)

            .addToPlotVarDouble("pls-cut-6", level1 - level2)
            .addToPlotVarDouble("pls-fill-7", level1 - level2)
            .addToPlotVarDouble("plsSlope%-8", tslope.slope * 100)
            If tslope.slope = 0 Then
                .addToPlotVarString("plsSlope1in-9", "Flat")
            Else
                .addToPlotVarDouble("plsSlope1in-9", 1 / tslope.slope)
            End If
            .addToPlotVarString("plBlank", "")

            .addToPlotVarString("plText1", Me.text1)
            .addToPlotVarString("plText2", Me.text2)
            .addToPlotVarDouble("plsSlopeBear-10", tslope.textangle)
            .addToPlotVarString("plItem", pointNO)
            If Me.alignNo > 0 Then
                .addToPlotVarString("plALName", myalign.get_name(alignNo))
            Else
                .addToPlotVarString("plALName", "")
            End If
            Dim xname As String

            'get surfaces names
            If surf1 > 0 Then
                xname = zdat.mysurface.name(surf1)
                If isGUID(xname) Then
                    xname = roadBridge.nameForGradingGUID(xname)
                End If
                .addToPlotVarString("plSurf1Name", xname)
            Else
                .addToPlotVarString("plSurf1Name", "")
            End If

            If surf2 > 0 Then
                xname = zdat.mysurface.name(surf2)
                If isGUID(xname) Then
                    xname = roadBridge.nameForGradingGUID(xname)
                End If
                .addToPlotVarString("plSurf2Name", xname)
            Else
                .addToPlotVarString("plSurf2Name", "")
            End If

        End With
    End Sub
    Public Sub returnXYetc(ByRef xv As Double, ByRef Yv As Double, ByRef chainagev As Double, _
                           ByRef startBear As Double, ByRef dPlotStyle As clsPlotDrawAllItems) Implements IlabelsPlot.returnXYetc

        xv = x
        Yv = y
        ' The label turns to the surface slope bearing only when the style draws a slope;
        ' otherwise it stays at rotation 0.
        If plotStyle IsNot Nothing AndAlso plotStyle.hasslope Then
            startBear = tslope.textangle
        Else
            startBear = 0
        End If
        dPlotStyle = plotStyle
    End Sub
End Class
''' <summary>
''' Labels a point with its chainage and offset from alignment alignNo, together with surface levels
''' and names filled in the same way as clsRandomPtPlot.
''' </summary>
Public Class clsOffsetLabelPlot
    Implements IlabelsPlot
    Public surf1 As Integer
    Public surf2 As Integer
    Public alignNo As Integer
    Private alName As String
    Public level1 As Double
    Public level2 As Double
    Public chainage As Double
    Public offset As Double
    Public x As Double
    Public y As Double
    Public labelType As String
    Public text1 As String
    Public text2 As String
    Public pointNO As Integer
    Public bearing As Double
    Public plotStyle As clsPlotDrawAllItems
    Public tslope As clsSurfaceSlope
    Public Sub fillStyleWithItems() Implements IlabelsPlot.fillStyleWithItems
        If plotStyle Is Nothing Then Exit Sub
        With Me.plotStyle

            .clearData()
            With Me.plotStyle
                .clearData()

                .addToPlotVarDouble("plsX1", x)
                .addToPlotVarDouble("plsY2", y)

                .addToPlotVarDouble("plslevel3", level1)
                .addToPlotVarDouble("plslevel4", level2)
                .addToPlotVarDouble("plsdepth5", level1 - level2)

                .addToPlotVarDouble("pls-cut-6", level1 - level2)
                .addToPlotVarDouble("pls-fill-7", level1 - level2)
                .addToPlotVarDouble("plsSlope%-8", tslope.slope * 100)
                If tslope.slope = 0 Then
                    .addToPlotVarString("plsSlope1in-9", "Flat")
                Else
                    .addToPlotVarDouble("plsSlope1in-9", 1 / tslope.slope)
                End If

                .addToPlotVarString("plText1", Me.text1)
                .addToPlotVarString("plText2", Me.text2)
                .addToPlotVarDouble("plsSlopeBear-10", tslope.textangle)
                .addToPlotVarDouble("plALCH", chainage)
                .addToPlotVarDouble("plALOFF", offset)
                .addToPlotVarString("plItem", pointNO)
                alName = myalign.get_name(alignNo)
                .addToPlotVarString("plALName", alName)
                'get surfaces names
                Dim xname As String
                If surf1 > 0 Then
                    xname = zdat.mysurface.name(surf1)
                    If isGUID(xname) Then
                        xname = roadBridge.nameForGradingGUID(xname)
                    End If
                    .addToPlotVarString("plSurf1Name", xname)
                Else
                    .addToPlotVarString("plSurf1Name", "")
                End If

                If surf2 > 0 Then
                    xname = zdat.mysurface.name(surf2)
                    If isGUID(xname) Then
                        xname = roadBridge.nameForGradingGUID(xname)
                    End If
                    .addToPlotVarString("plSurf2Name", xname)
                Else
                    .addToPlotVarString("plSurf2Name", "")
                End If
            End With

            ' plBlank is added after the inner block, so it comes after the surface names in the
            ' style.
            .addToPlotVarString("plBlank", "")
        End With
    End Sub
    Public Sub returnXYetc(ByRef xv As Double, ByRef Yv As Double, ByRef chainagev As Double, ByRef startBear As Double, _
                                        ByRef dPlotStyle As clsPlotDrawAllItems) Implements IlabelsPlot.returnXYetc
        xv = x
        Yv = y
        ' The start rotation is the bearing left by computeDerivedValues, a quarter turn away from
        ' the alignment direction, and chainagev carries the computed chainage.
        startBear = bearing
        dPlotStyle = plotStyle
        chainagev = chainage
    End Sub
    Public Sub computeDerivedValues() Implements IlabelsPlot.computeDerivedValues
        If surf1 <> 0 Then
            level1 = zdat.mysurface.getHeight(surf1, x, y)
            tslope = zdat.mysurface.getSlope(surf1, x, y)
        Else
            tslope = New clsSurfaceSlope
        End If
        If tslope Is Nothing Then tslope = New clsSurfaceSlope
        If surf2 > 0 Then
            level2 = zdat.mysurface.getHeight(surf2, x, y)
        Else
            level2 = 0
        End If
        ' Chainage, offset and name are reset first, so a point with alignNo 0 reports zero
        ' chainage, zero offset and a blank name.
        chainage = 0
        offset = 0
        alName = ""
        Dim xx, yy As Double
        If alignNo <> 0 Then
            alName = myalign.get_name(alignNo)
            Try

                ' stationOffset projects the point onto the alignment, and pointLocation gives the
                ' alignment bearing at that chainage. A quarter turn (pi/2 radians) is then
                ' subtracted for a positive offset and added otherwise, so the text runs across
                ' the alignment; a bearing of 1.0 with offset 5 becomes about -0.5708.
                myalign.stationOffset(alignNo, x, y, chainage, offset, bearing)
                myalign.pointLocation(alignNo, chainage, offset, xx, yy, bearing)
                If offset > 0 Then
                    bearing -= 1.570796326794895
                Else
                    bearing += 1.570796326794895
                End If

                tslope.textangle = bearing

            Catch ex As Exception
                ' If either alignment call throws, chainage and offset are set to -1e30, far
                ' outside any real value, and bearing keeps whatever value it had before.
                chainage = -10 ^ 30
                offset = -10 ^ 30
            End Try
        End If
    End Sub


End Class
''' <summary>
''' One chainage range linked to a label group, stored as the line annoChRange|start|end|group.
''' </summary>
Public Class clsAlignmentChainageRangeAnnotation0
    Public startCh As Double
    Public endCh As Double
    Public labelGroup As String
    Public Function makeString() As String
        Return "annoChRange|" + startCh.ToString(System.Globalization.CultureInfo.InvariantCulture) + "|" + endCh.ToString(System.Globalization.CultureInfo.InvariantCulture) + "|" + labelGroup
    End Function
    Public Sub breakString(data As String)
        Dim bits As String() = Split(data, "|")
        ' Val always reads a period as the decimal mark, which matches the invariant-culture
        ' output of makeString. A line with fewer than four parts throws an index error here.
        startCh = Val(bits(1))
        endCh = Val(bits(2))
        labelGroup = bits(3)
    End Sub
End Class
Public Class clsAlignmentChainageRangeAnnotationCollection1
    Public Sub addFromList(annoRange As List(Of clsAlignmentChainageRangeAnnotation0))
        ' Replaces the stored ranges instead of adding to them.
        rangeSelect = New List(Of clsAlignmentChainageRangeAnnotation0)
        rangeSelect.AddRange(annoRange)
    End Sub
    Public Function returnGroupName(chainage As Double) As String
        ' Ranges are tested in list order with a tolerance of 0.001, and the first match wins when
        ' ranges overlap; with no match the result is an empty string.
        For Each v In rangeSelect
            If inBetweenWithTolerance(chainage, v.startCh, v.endCh, 0.001) Then
                Return v.labelGroup

            End If

        Next
        Return ""
    End Function
    ''' <summary>
    ''' Uses the same test as returnGroupName but reports only whether any range matched, so it is
    ''' true even for a matching range whose group name is empty.
    ''' </summary>
    Public Function InsideRange(chainage As Double) As Boolean
        For Each v In rangeSelect
            If inBetweenWithTolerance(chainage, v.startCh, v.endCh, 0.001) Then
                Return True
            End If
        Next
        Return False
    End Function
    Public rangeSelect As List(Of clsAlignmentChainageRangeAnnotation0)
    Public Sub New()
        rangeSelect = New List(Of clsAlignmentChainageRangeAnnotation0)
    End Sub

End Class
