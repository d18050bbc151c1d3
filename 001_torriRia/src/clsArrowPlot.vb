' Draws arrowheads and arrow-ended lines straight into the drawing, using instance fields that the
' constructor seeds from zdat.myDefaults and setParameters replaces. plotArrowsOnLineEnds clips
' the line to the x range given to setlimits and draws it through clsACW.drawLinePaper on
' zdat.paperObj. It then calls PlotArrow for each end, with orientation 1 at the start and -1 at
' the end. PlotArrow draws the line styles itself and passes the solid style to SolidArrow, which
' adds nothing while zdat.claytonsPlot is set. The public flags and plotX/plotY fields report the
' last line call.
Option Compare Text

Imports BricscadGi

Imports BricscadApp

Public Class clsArrowPlot
    Dim checkLimits As Boolean
    Dim xmin As Double
    Dim xmax As Double
    Dim layerName As String
    Dim length As Double
    Dim newAngle As Double
    Dim arrowType As arrowTypeEnum
    Public tagNumber As Integer
    Public linePlotted As Boolean
    Public endAdjusted As Boolean
    Public startAdjusted As Boolean


    Public plotX1 As Double
    Public plotX2 As Double
    Public plotY1 As Double
    Public plotY2 As Double


    ''' <summary>
    ''' The tip is at (x1, y1), and each barb end is (sin, cos) of an angle near pi/2, times length
    ''' and orientation. The head therefore opens along +x for orientation 1 and along -x for -1.
    ''' </summary>
    Public Sub PlotArrow(ByRef x1 As Double, ByRef y1 As Double, ByRef orientation As Double)
        Dim xa As Double
        Dim ya As Double
        Dim xb As Double
        Dim yb As Double
        Dim angle As Double
        Dim i As Integer
        Dim numArcs As Integer
        Dim numArcsF As Double
        Dim tag As New clsLineTag
        tag.tagNumber = tagNumber

        Select Case arrowType
            Case arrowTypeEnum.solidArc
                numArcs = 12
                numArcsF = numArcs

                For i = 1 To numArcs
                    ' Fan of 12 line pairs whose offset from pi/2 steps by 2*newAngle/144, up to
                    ' newAngle/6 at i = 12.
                    angle = 1.570796326794895 - (i / (numArcsF) * ((2 * newAngle) / numArcsF))
                    xb = Math.Sin(angle) * length * orientation
                    yb = Math.Cos(angle) * length * orientation
                    angle = 1.570796326794895 + (i / (numArcsF) * ((2 * newAngle) / numArcsF))
                    xa = Math.Sin(angle) * length * orientation
                    ya = Math.Cos(angle) * length * orientation
                    clsACW.drawLinePaper(zdat.paperObj, x1, y1, x1 + xb, y1 + yb, 0, layerName, tag)
                    clsACW.drawLinePaper(zdat.paperObj, x1, y1, x1 + xa, y1 + ya, 0, layerName, tag)
                Next i

            Case arrowTypeEnum.triangle
                ' Both barbs sit newAngle/4 either side of the axis; the triangle style adds a
                ' third line joining their ends.
                angle = (1.570796326794895 - ((2 * newAngle) / 8))
                xb = Math.Sin(angle) * length * orientation
                yb = Math.Cos(angle) * length * orientation
                angle = (1.570796326794895 + ((2 * newAngle) / 8))
                xa = Math.Sin(angle) * length * orientation
                ya = Math.Cos(angle) * length * orientation
                clsACW.drawLinePaper(zdat.paperObj, x1, y1, x1 + xb, y1 + yb, 0, layerName, tag)
                clsACW.drawLinePaper(zdat.paperObj, x1, y1, x1 + xa, y1 + ya, 0, layerName, tag)
                clsACW.drawLinePaper(zdat.paperObj, x1 + xa, y1 + ya, x1 + xb, y1 + yb, 0, layerName, tag)
            Case arrowTypeEnum.twoLines
                angle = (1.570796326794895 - ((2 * newAngle) / 8))
                xb = Math.Sin(angle) * length * orientation
                yb = Math.Cos(angle) * length * orientation
                angle = (1.570796326794895 + ((2 * newAngle) / 8))
                xa = Math.Sin(angle) * length * orientation
                ya = Math.Cos(angle) * length * orientation
                clsACW.drawLinePaper(zdat.paperObj, x1, y1, x1 + xb, y1 + yb, 0, layerName, tag)
                clsACW.drawLinePaper(zdat.paperObj, x1, y1, x1 + xa, y1 + ya, 0, layerName, tag)
            Case arrowTypeEnum.solidTriangle
                SolidArrow(zdat.paperObj, x1, y1, orientation)

        End Select

    End Sub


    ''' <summary>
    ''' Adds a filled triangle to paper space for the LAYOUT or PREVIEW plot types (matched
    ''' case-insensitively under Option Compare Text) and to model space otherwise. Its corners are
    ''' the tip and (xPos + length*orientation, yPos ± 0.3*length), with the fourth corner repeating
    ''' the third. Example: tip (0, 0), length 5 and orientation 1 give (5, -1.5) and (5, 1.5).
    ''' </summary>
    Public Sub SolidArrow(paperCache As clsMyObjectCollection, ByRef xPos As Double, ByRef yPos As Double, ByRef orientation As Double)
        Dim p1(2) As Double
        Dim p2(2) As Double
        Dim p3(2) As Double
        Dim p4(2) As Double

        ' When zdat.claytonsPlot is True the whole body is skipped and no solid is created.
        If Not zdat.claytonsPlot Then
            Dim yOffset As Double
            Dim dwg As acadDocument = clsACW.acadDWG()

            yOffset = 0.3

            p1(0) = xPos
            p1(1) = yPos

            p2(0) = xPos + (length * orientation)
            p2(1) = yPos - (length * yOffset)

            p3(0) = xPos + (length * orientation)
            p3(1) = yPos + (length * yOffset)

            p4(0) = p3(0)
            p4(1) = p3(1)
            Dim sd As BricscadDb.AcadSolid

            Select Case zdat.PBGlob.plotType
                Case "LAYOUT", "PREVIEW"
                    sd = dwg.PaperSpace.AddSolid(p1, p2, p3, p4)
                Case Else
                    sd = dwg.ModelSpace.AddSolid(p1, p2, p3, p4)
            End Select

            With sd
                ' A missing layer makes the first assignment fail. The error is ignored, the layer
                ' is created, and normal error handling returns before the layer is assigned
                ' again.
                On Error Resume Next
                .Layer = layerName
                If Err.Number <> 0 Then
                    clsACW.addLayer(layerName)
                End If
                Err.Clear()
                On Error GoTo 0
                .Layer = layerName
            End With
        End If
    End Sub

    Private Sub Class_Initialize_Renamed()
        checkLimits = False
        layerName = "0"
        length = zdat.myDefaults.txtDArrowSize
        ' The default angle is the fDegToRadians result divided by 6; setParameters stores its
        ' angle without that scaling.
        newAngle = fDegToRadians(zdat.myDefaults.txtDArrowAngle) / 6
        arrowType = arrowTypeEnum.twoLines 'choices are solidArc, Triangle, TwoLines

    End Sub
    Public Sub New()
        MyBase.New
        Class_Initialize_Renamed
    End Sub

    Public Sub setlimits(ByRef tXmin As Double, ByRef tXmax As Double)
        xmin = tXmin
        xmax = tXmax
        checkLimits = True
    End Sub
    Public Sub turnOffLimits()
        checkLimits = False
    End Sub

    Public Sub setParameters(ByRef tLayer As String, ByRef tAngle As Double, ByRef tLength As Double, ByRef tArrowType As arrowTypeEnum)
        layerName = tLayer
        newAngle = tAngle
        length = tLength
        arrowType = tArrowType
    End Sub

    ''' <summary>
    ''' With limits on, returns without drawing when x1 &gt; xmax or x2 &lt; xmin, leaving
    ''' linePlotted False and plotX/plotY unchanged. Otherwise it clamps x2 to xmax and x1 to xmin,
    ''' setting endAdjusted or startAdjusted.
    ''' </summary>
    Public Sub plotArrowsOnLineEnds(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double)
        Dim tag As New clsLineTag
        Dim X1d As Double
        Dim y1d As Double
        Dim x2d As Double
        Dim y2d As Double

        X1d = x1
        y1d = y1
        x2d = x2
        y2d = y2
        endAdjusted = False
        startAdjusted = False
        linePlotted = False

        If checkLimits = True Then
            If x1 > xmax Then
                Exit Sub
            End If
            If x2 < xmin Then
                Exit Sub
            End If
            If x2 > xmax Then
                endAdjusted = True
                x2d = xmax
            End If

            If x1 < xmin Then
                startAdjusted = True
                X1d = xmin
            End If
        End If
        tag.tagNumber = tagNumber

        clsACW.drawLinePaper(zdat.paperObj, X1d, y1d, x2d, y2d, 0, layerName, tag)
        linePlotted = True

        PlotArrow(X1d, y1d, 1)
        PlotArrow(x2d, y2d, -1)
        ' A clamped end gets an extra head one length inward when the span exceeds 3*length.
        ' Example: xmin 10, a line from 0 to 50 and length 4. The start clamps to 10, the span of
        ' 40 exceeds 12, the extra head goes at 14, and plotX1 becomes 14.
        If checkLimits = True Then
            If Math.Abs(X1d - x2d) > (3 * length) Then
                If startAdjusted = True Then
                    X1d = X1d + length
                    PlotArrow(X1d, y1d, 1)
                End If
                If endAdjusted = True Then
                    x2d = x2d - length
                    PlotArrow(x2d, y2d, -1)
                End If
            End If
        End If
        plotX1 = X1d
        plotX2 = x2d
        plotY1 = y1d
        plotY2 = y2d
    End Sub


End Class
