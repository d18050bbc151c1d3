' Draws arrowheads, and lines with an arrowhead at each end, either straight into the drawing
' through clsACW and zdat.paperObj or as line and solid objects added to a clsMyObjectCollection.
' Style, size, opening angle and layer are held in instance fields. The constructor seeds them
' from zdat.myDefaults, and setParameters replaces them. setlimits turns on clipping of the line
' to an x range. plotArrowsOnLineEnds draws the line, then calls PlotArrow once per end, with
' orientation 1 at the start and -1 at the end; PlotArrow passes the solid style to SolidArrow.
' The public flags and plotX/plotY fields report the outcome of the last line call.
Option Compare Text

Imports BricscadGi

Imports BricscadApp

Public Class clsArrow
    ''' <summary>
    ''' When True, plotArrowsOnLineEnds clips the line to xmin..xmax. setlimits sets it;
    ''' turnOffLimits and the constructor clear it.
    ''' </summary>
    Dim checkLimits As Boolean
    Dim xmin As Double
    Dim xmax As Double
    Dim layerName As String
    Dim length As Double
    ''' <summary>
    ''' Angle fed to Math.Sin and Math.Cos in PlotArrow, so it is in radians. The triangle and
    ''' twoLines styles open each barb newAngle/4 from the axis, while the solidArc fan reaches
    ''' newAngle/6.
    ''' </summary>
    Dim newAngle As Double
    Dim arrowType As arrowTypeEnum
    ''' <summary>
    ''' Copied onto the clsLineTag passed with every line drawn through clsACW.drawLinePaper, so it
    ''' must be set before plotting.
    ''' </summary>
    Public tagNumber As Integer
    ''' <summary>
    ''' Becomes True only after the line is drawn. It stays False when plotArrowsOnLineEnds returns
    ''' early because the line lies wholly outside the limits.
    ''' </summary>
    Public linePlotted As Boolean
    ''' <summary>
    ''' True when the last plotArrowsOnLineEnds call clamped the end to xmax (or, for startAdjusted,
    ''' the start to xmin). Both are reset at the start of every call.
    ''' </summary>
    Public endAdjusted As Boolean
    Public startAdjusted As Boolean


    ''' <summary>
    ''' Positions of the last arrow tips placed by plotArrowsOnLineEnds. They are left unchanged
    ''' when that call exits early.
    ''' </summary>
    Public plotX1 As Double
    Public plotX2 As Double
    Public plotY1 As Double
    Public plotY2 As Double


    ''' <summary>
    ''' Draws one arrowhead with its tip at (x1, y1). Each barb end is (sin, cos) of an angle near
    ''' pi/2, times length and orientation. Since sin(pi/2)=1 and cos(pi/2)=0, the barbs run along
    ''' +x for orientation 1, so the head points toward -x, and orientation -1 flips both offsets.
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
                    ' The offset grows with i up to 2*newAngle/12 at i = 12, so the 12 line pairs
                    ' fan out to ±newAngle/6 and fill the head. Example: newAngle 0.6 gives steps
                    ' of about 0.0083 rad, reaching 0.1 rad.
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
                ' Each barb sits 2*newAngle/8 = newAngle/4 off the axis. Example: newAngle 0.4,
                ' length 2 and orientation 1 give an angle of 1.4708, so (xb, yb) ≈ (1.990, 0.200)
                ' and (xa, ya) ≈ (1.990, -0.200).
                angle = (1.570796326794895 - ((2 * newAngle) / 8))
                xb = Math.Sin(angle) * length * orientation
                yb = Math.Cos(angle) * length * orientation
                angle = (1.570796326794895 + ((2 * newAngle) / 8))
                xa = Math.Sin(angle) * length * orientation
                ya = Math.Cos(angle) * length * orientation
                clsACW.drawLinePaper(zdat.paperObj, x1, y1, x1 + xb, y1 + yb, 0, layerName, tag)
                clsACW.drawLinePaper(zdat.paperObj, x1, y1, x1 + xa, y1 + ya, 0, layerName, tag)
                ' The closing line between the two barb ends turns the open head into an outlined
                ' triangle.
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
                SolidArrow(x1, y1, orientation)

        End Select

    End Sub

    ''' <summary>
    ''' Adds a filled triangular head directly to the active drawing. The tip is at (xPos, yPos),
    ''' and the base lies one length away in x, signed by orientation, reaching 0.3*length above and
    ''' below. Example: tip (10, 5), length 2 and orientation -1 give base corners (8, 4.4) and (8,
    ''' 5.6).
    ''' </summary>
    Public Sub SolidArrow(ByRef xPos As Double, ByRef yPos As Double, ByRef orientation As Double)
        Dim p1(2) As Double
        Dim p2(2) As Double
        Dim p3(2) As Double
        Dim p4(2) As Double
        Dim yOffset As Double
        Dim dwg As acadDocument


        dwg = clsACW.acadDWG()
        yOffset = 0.3

        p1(0) = xPos
        p1(1) = yPos

        p2(0) = xPos + (length * orientation)
        p2(1) = yPos - (length * yOffset)

        p3(0) = xPos + (length * orientation)
        p3(1) = yPos + (length * yOffset)

        ' AddSolid takes four corners; repeating the third collapses the shape into a triangle.
        p4(0) = p3(0)
        p4(1) = p3(1)
        Dim sd As BricscadDb.AcadSolid

        ' Under Option Compare Text this match ignores case, so "layout" also goes to paper space.
        ' Every other plot type goes to model space.
        Select Case zdat.PBGlob.plotType
            Case "LAYOUT", "PREVIEW"
                sd = dwg.PaperSpace.AddSolid(p1, p2, p3, p4)
            Case Else
                sd = dwg.ModelSpace.AddSolid(p1, p2, p3, p4)
        End Select

        With sd
            ' Assigning a layer that does not exist raises an error, which is ignored here. The
            ' layer is then created through clsACW.addLayer, and error handling is restored before
            ' the second assignment.
            On Error Resume Next
            .Layer = layerName
            If Err.Number <> 0 Then
                clsACW.addLayer(layerName)
            End If
            Err.Clear()
            On Error GoTo 0
            .Layer = layerName
        End With
    End Sub

    Private Sub Class_Initialize_Renamed()
        checkLimits = False
        layerName = "0"
        length = zdat.myDefaults.txtDArrowSize
        ' The default angle is the fDegToRadians result divided by 6, whereas setParameters stores
        ' its angle unscaled.
        newAngle = fDegToRadians(zdat.myDefaults.txtDArrowAngle) / 6
        arrowType = arrowTypeEnum.twoLines 'choices are solidArc, Triangle, TwoLines

    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' The limits stay in force for every later plotArrowsOnLineEnds call until turnOffLimits is
    ''' called.
    ''' </summary>
    Public Sub setlimits(ByRef tXmin As Double, ByRef tXmax As Double)
        xmin = tXmin
        xmax = tXmax
        checkLimits = True
    End Sub
    Public Sub turnOffLimits()
        checkLimits = False
    End Sub

    ''' <summary>
    ''' Replaces all four drawing settings at once. tAngle is stored as given and used directly by
    ''' PlotArrow, with no division by 6.
    ''' </summary>
    Public Sub setParameters(ByRef tLayer As String, ByRef tAngle As Double, ByRef tLength As Double, ByRef tArrowType As arrowTypeEnum)
        layerName = tLayer
        newAngle = tAngle
        length = tLength
        arrowType = tArrowType
    End Sub

    ''' <summary>
    ''' Draws a line from (x1, y1) to (x2, y2) with a head at each end. With limits on, x1 is
    ''' treated as the left end. The call returns without drawing if x1 &gt; xmax or x2 &lt; xmin;
    ''' otherwise it clamps the ends into range and keeps their y values.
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

        ' Orientation 1 at the start and -1 at the end make both heads point outward from the
        ' line.
        PlotArrow(X1d, y1d, 1)
        PlotArrow(x2d, y2d, -1)
        ' A clamped end gets a second head one length further inward, but only when the drawn span
        ' exceeds three lengths. Example: xmin 0, xmax 100, a line from 20 to 150 and length 2.
        ' The end is clamped to 100, the span of 80 exceeds 6, and a second head goes at 98.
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
        ' These fields hold the shifted x of any second head, so in the example above plotX2 is 98
        ' although the line ends at 100.
        plotX1 = X1d
        plotX2 = x2d
        plotY1 = y1d
        plotY2 = y2d
    End Sub


    ''' <summary>
    ''' Uses the same arrowhead geometry as the drawing overload. Instead of drawing, it adds
    ''' clsAutocadLine objects on layerName to plotobjects.
    ''' </summary>
    Public Sub PlotArrow(plotobjects As clsMyObjectCollection, ByRef x1 As Double, ByRef y1 As Double, ByRef orientation As Double)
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
                    angle = 1.570796326794895 - (i / (numArcsF) * ((2 * newAngle) / numArcsF))
                    xb = Math.Sin(angle) * length * orientation
                    yb = Math.Cos(angle) * length * orientation
                    angle = 1.570796326794895 + (i / (numArcsF) * ((2 * newAngle) / numArcsF))
                    xa = Math.Sin(angle) * length * orientation
                    ya = Math.Cos(angle) * length * orientation

                    Dim newLine As New clsAutocadLine(x1, y1, x1 + xb, y1 + yb, layerName)
                    plotobjects.linesADD(newLine)
                    newLine = New clsAutocadLine(x1, y1, x1 + xa, y1 + ya, layerName)
                    plotobjects.linesADD(newLine)
                Next i


            Case arrowTypeEnum.triangle
                angle = (1.570796326794895 - ((2 * newAngle) / 8))
                xb = Math.Sin(angle) * length * orientation
                yb = Math.Cos(angle) * length * orientation
                angle = (1.570796326794895 + ((2 * newAngle) / 8))
                xa = Math.Sin(angle) * length * orientation
                ya = Math.Cos(angle) * length * orientation

                Dim newLine As New clsAutocadLine(x1, y1, x1 + xb, y1 + yb, layerName)
                plotobjects.linesADD(newLine)

                newLine = New clsAutocadLine(x1, y1, x1 + xa, y1 + ya, layerName)
                plotobjects.linesADD(newLine)

                newLine = New clsAutocadLine(x1 + xa, y1 + ya, x1 + xb, y1 + yb, layerName)
                plotobjects.linesADD(newLine)

            Case arrowTypeEnum.twoLines
                angle = (1.570796326794895 - ((2 * newAngle) / 8))
                xb = Math.Sin(angle) * length * orientation
                yb = Math.Cos(angle) * length * orientation
                angle = (1.570796326794895 + ((2 * newAngle) / 8))
                xa = Math.Sin(angle) * length * orientation
                ya = Math.Cos(angle) * length * orientation

                Dim newLine As New clsAutocadLine(x1, y1, x1 + xb, y1 + yb, layerName)
                plotobjects.linesADD(newLine)

                newLine = New clsAutocadLine(x1, y1, x1 + xa, y1 + ya, layerName)
                plotobjects.linesADD(newLine)

            Case arrowTypeEnum.solidTriangle
                SolidArrow(plotobjects, x1, y1, orientation)
        End Select
    End Sub


    ''' <summary>
    ''' Puts the same three corners into a clsAutocadSolid, with p4 equal to p3. It sets
    ''' updateSolids on plotobjects before adding the solid to its solids list.
    ''' </summary>
    Public Sub SolidArrow(plotobjects As clsMyObjectCollection, ByRef xPos As Double, ByRef yPos As Double, ByRef orientation As Double)
        Dim x(2) As Double
        Dim Y(2) As Double
        Dim yOffset As Double


        yOffset = 0.3

        x(0) = xPos
        Y(0) = yPos

        x(1) = xPos + (length * orientation)
        Y(1) = yPos - (length * yOffset)

        x(2) = xPos + (length * orientation)
        Y(2) = yPos + (length * yOffset)

        Dim X4(2) As Double
        Dim Y4(2) As Double
        X4(0) = x(2)
        X4(1) = Y(2)
        Dim newSolid As New clsAutocadSolid
        newSolid.solidLayer = layerName
        newSolid.p1 = New clsXYZPoint(x(0), Y(0), 0)
        newSolid.p2 = New clsXYZPoint(x(1), Y(1), 0)
        newSolid.p3 = New clsXYZPoint(x(2), Y(2), 0)
        newSolid.p4 = New clsXYZPoint(X4(0), X4(1), 0)

        plotobjects.updateSolids = True
        plotobjects.solids.Add(newSolid)

    End Sub
End Class
