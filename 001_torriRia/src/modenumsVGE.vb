''' <summary>
''' Shared enums naming actions, display types, drawn entities, pipe level positions and scaling
''' modes, plus large sentinel constants and small numeric helpers. domaxminY widens a y range, the
''' two range tests build clsRange objects and defer to its contains and overlaps methods, and
''' interpolate reads a y value off the straight line through two points.
''' </summary>
Public Module modenumsVGE
    Public Enum VGEAction
        idle = 0
        zoomwindow = 1
        startZoomWIndow = 2
        pick2ndpoint = 3
    End Enum
    Public Enum VGEDataDIsplayTYPE
        notselectable = 0
        pipeprofile = 1
        roadprofile = 2
        roadsection = 3
    End Enum
    Public Enum VGEDrawingENTITY
        currentSelectedPipe = 1
        designPipes = 2
        pipeDefaultSUrface = 3
        pipeExtraSUrface = 4
        roadDesignProfile = 5
        incomingpipes = 6
        foreignProjections = 7
    End Enum
    Public Enum pipelevellocations
        dsInvert = 1
        dsObvert = 2
        dsTop = 3
        dsBottom = 4
        usInvert = 5
        usObvert = 6
        usTop = 7
        usBottom = 8
    End Enum
    Public Enum VGEScalingOptions
        rescale = 1
        fixedthenrescale = 2
        fixed = 3
        freescaling = 4
    End Enum
    Public Const largePlus = 1.0E+44
    Public Const largeMinus = -1.0E+44
    ''' <summary>
    ''' The test values are a tenth of the sentinels, so a value still at largePlus or largeMinus
    ''' lies beyond them.
    ''' </summary>
    Public Const largeTestPLUS = 1.0E+43
    Public Const largeTestMINUS = -1.0E+43
    ''' <summary>
    ''' Widens the y bounds so they take in level, leaving them unchanged when level already lies
    ''' between them.
    ''' </summary>
    Public Sub domaxminY(minpt As clsXYPoint, maxpt As clsXYPoint, level As Double)
        minpt.y = Math.Min(minpt.y, level)
        maxpt.y = Math.Max(maxpt.y, level)
    End Sub
    Public Function range2IsContained(range1V1 As Double, range1V2 As Double, range2V1 As Double, range2V2 As Double) As Boolean
        Dim range1 As New clsRange(range1V1, range1V2)
        Dim range2 As New clsRange(range2V1, range2V2)
        Return range1.contains(range2)
    End Function
    Public Function overlapVGE(range1V1 As Double, range1V2 As Double, range2V1 As Double, range2V2 As Double) As Boolean
        Dim range1 As New clsRange(range1V1, range1V2)
        Dim range2 As New clsRange(range2V1, range2V2)
        ' Wraps the four values in clsRange objects and calls the clsRange overload below.
        Return overlapVGE(range1, range2)
    End Function
    Public Function overlapVGE(range1 As clsRange, range2 As clsRange) As Boolean
        overlapVGE = range1.overlaps(range2)
    End Function
    Public Function interpolate(p1x As Double, p1y As Double, _
                                 p2x As Double, p2y As Double, _
                                 px As Double) As Double
        ' returns py  at point px between two points p1 and p2
        ' px should be in range p1x to p2x
        Dim pxChange As Double = p2x - p1x
        Dim pyChange As Double = p2y - p1y
        ' careful here
        If pxChange = 0 Then
            interpolate = p1y
        Else
            ' Linear interpolation: p1 (0,10), p2 (4,18) and px 1 give 10 + 1 * 8 / 4 = 12; a px
            ' outside the range extrapolates along the same line.
            interpolate = p1y + (px - p1x) * pyChange / pxChange
        End If
    End Function
    Public Function interpolate(pt1 As clsXYPoint, pt2 As clsXYPoint, px As Double) As Double

        ' returns py  at point px between two points p1 and p2
        ' px should be in range p1x to p2x
        Dim pxChange As Double = pt2.x - pt1.x
        Dim pyChange As Double = pt2.y - pt1.y
        ' careful here
        If pxChange = 0 Then
            interpolate = pt1.y
        Else
            interpolate = pt1.y + (px - pt1.x) * pyChange / pxChange
        End If
    End Function
End Module
