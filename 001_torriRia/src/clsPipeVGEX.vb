' Holds the pipe items that meet a cross-section, draws them on an Eyeshot view and lowers the
' section's lower level bound so they fit. Each clsPipeVGEXSectDraw item is either a single point
' (numOffsets 1), drawn as a circle or box whose bottom sits at level1, or a run (numOffsets 2)
' from (dist1, level1) to (dist2, level2), drawn as two parallel lines. clsPIPEVGEXsectDataDraw
' keeps these in a 1-based draw array: the constructor creates only the unused slot 0, so items
' must sit from index 1 on before maxMin or drawOnXsect are called.
Imports ardAssemblyOne
Imports RoadsDrainsCommunicator

Public Class clsPipeVGEXSectDraw
    Public internalPipeNumber As Integer
    ''' <summary>
    ''' 1 for a point item placed at offset1/level1, 2 for a run between the two distance/level
    ''' pairs; the loops below ignore any other value.
    ''' </summary>
    Public numOffsets As Integer

    Public dist1 As Double 'use this for a pipe
    Public offset1 As Double
    Public level1 As Double
    Public dist2 As Double  'use for the start of a drain
    Public offset2 As Double
    Public level2 As Double
    ''' <summary>
    ''' Diameter in millimetres; divided by 2000 for the radius in metres and by 1000 for the
    ''' diameter in metres.
    ''' </summary>
    Public DiameterMM As Double
    Public description As String
    Public Class_Renamed As String
    Public hWidth1 As Double
    Public hWidth2 As Double

    ''' <summary>
    ''' Source pipe; drawOnXsect reads isBox and the external sizes from it for point items.
    ''' </summary>
    Public actualData As clsCommonPipe
End Class
Public Class clsPIPEVGEXsectDataDraw
    Public draw() As clsPipeVGEXSectDraw
    ''' <summary>
    ''' Lowers ymin to the lowest level among all items with no x window, so ymin must come in
    ''' holding a starting value; ymax is never changed.
    ''' </summary>
    Public Sub maxMin(ByRef ymin As Double, ByRef ymax As Double)
        Dim startX As Double
        Dim startY As Double
        Dim endX As Double
        Dim endY As Double
        Dim i As Integer
        ' Starts at 1 because slot 0 is left empty by the constructor.
        For i = 1 To UBound(draw)
            With draw(i)
                If .numOffsets = 1 Then 'pipe 
                    ymin = Math.Min(ymin, .level1)
                End If
                If .numOffsets = 2 Then
                    startX = .dist1
                    startY = .level1
                    endX = .dist2
                    endY = .level2
                    ymin = Math.Min(startY, ymin)
                    ymin = Math.Min(endY, ymin)
                End If
            End With
        Next i
    End Sub
    ''' <summary>
    ''' Same as the other overload but counts only what lies between xleft and xright, and skips any
    ''' level not above -1.0E+29.
    ''' </summary>
    Public Sub maxMin(xleft As Double, xright As Double, ByRef ymin As Double, ByRef ymax As Double)
        Dim startX As Double
        Dim startY As Double
        Dim endX As Double
        Dim endY As Double
        Dim i As Integer
        Dim leftY As Double
        Dim rightY As Double
        Dim diaM As Double
        Dim tol As Double
        For i = 1 To UBound(draw)
            With draw(i)
                If .numOffsets = 1 Then 'pipe or node
                    ' Half the diameter in metres; the window is widened by twice that, one full
                    ' diameter, on each side. E.g. 600 mm gives 0.3, so with xleft 10 and xright
                    ' 20 offsets from 9.4 to 20.6 are counted.
                    diaM = .DiameterMM / 2000
                    If .offset1 >= xleft - diaM - diaM And .offset1 <= xright + diaM + diaM Then
                        If .level1 > -1.0E+29 Then
                            ymin = Math.Min(ymin, .level1)
                        End If
                    End If
                End If
                If .numOffsets = 2 Then
                    startX = .dist1
                    startY = .level1
                    endX = .dist2
                    endY = .level2
                    ' Ordering the ends left to right lets the outside tests and the interpolation
                    ' below assume startX <= endX.
                    If startX > endX Then
                        swapDouble(startX, endX)
                        swapDouble(startY, endY)
                    End If
                    If endX < xleft Then
                        'outside the display on LHS
                        Continue For
                    End If
                    If startX > xright Then
                        'outside the display on RHS
                        Continue For
                    End If

                    tol = 0.001F * 1
                    ' An end inside the window counts with its own level; the 0.001 tolerance
                    ' keeps ends sitting on a window edge.
                    If inBetweenWithTolerance(startX, xleft, xright, tol) Then
                        If startY > -1.0E+29 Then
                            ymin = Math.Min(startY, ymin)
                        End If
                    End If
                    tol = 0.001F * 1
                    If inBetweenWithTolerance(endX, xleft, xright, tol) Then
                        If endY > -1.0E+29 Then
                            ymin = Math.Min(endY, ymin)
                        End If
                    End If
                    tol = 0.001 * 1
                    ' When a window edge cuts the run, the run's level at that edge is
                    ' interpolated and counted, so a sloping run that extends past the window
                    ' still contributes its lowest visible point.
                    If inBetweenWithTolerance(xleft, startX, endX, tol) Then
                        If startY > -1.0E+29 And endY > -1.0E+29 Then
                            myUtility.RoadPtsInterpolate(startX, startY, endX, endY, xleft, leftY)
                            ymin = Math.Min(leftY, ymin)
                        End If
                    End If
                    tol = 0.001 * 1
                    If inBetweenWithTolerance(xright, startX, endX, tol) Then
                        If startY > -1.0E+29 And endY > -1.0E+29 Then
                            myUtility.RoadPtsInterpolate(startX, startY, endX, endY, xright, rightY)
                            ymin = Math.Min(rightY, ymin)
                        End If
                    End If
                  
                End If
            End With
        Next i
    End Sub

    Public Sub drawOnXsect(eyeShot As clsEyeShotWrapper)
        Dim startX As Double
        Dim startY As Double
        Dim endX As Double
        Dim endY As Double
        Dim hHeight As Double
        Dim hWidth As Double
        Dim xmid As Double
        Dim ymid As Double
        Dim i As Integer
        For i = 1 To UBound(draw)
            With draw(i)
                If .numOffsets = 1 Then 'pipe 
                    ' Box pipes are drawn from the external width and height with level1 as the
                    ' bottom, so the centre is half the height above it.
                    If .actualData.isBox Then
                        hHeight = .actualData.externalHeight / 2#
                        hWidth = .actualData.externalWidth / 2#
                        xmid = .offset1
                        ymid = .level1 + hHeight
                        drawbox(xmid, ymid, hHeight, hWidth, eyeShot)
                    Else

                        ' Circle radius in metres with its centre one radius above level1, e.g.
                        ' 600 mm puts the centre 0.3 above level1.
                        Dim radiusM As Double = .DiameterMM / 2000#
                        startX = .offset1
                        startY = .level1 + radiusM
                        eyeShot.drawEllipse(startX, startY, radiusM, radiusM, 1, System.Drawing.Color.LightBlue, 0)
                    End If
                End If
                If .numOffsets = 2 Then
                    startX = .dist1
                    startY = .level1
                    endX = .dist2
                    endY = .level2
                    eyeShot.drawLine(startX, startY, endX, endY, 0, System.Drawing.Color.LightBlue, 1)
                    ' The second line is raised by the full diameter, e.g. 450 mm gives 0.45, so
                    ' the pair marks the bottom and top of the pipe along its run.
                    startY = startY + .DiameterMM / 1000#
                    endY = endY + .DiameterMM / 1000#
                    eyeShot.drawLine(startX, startY, endX, endY, 0, System.Drawing.Color.LightBlue, 1)
                End If
            End With
        Next i

    End Sub
    Public Sub New()
        ' Only slot 0 exists, which the loops skip, so an empty set draws nothing and leaves ymin
        ' as passed in.
        ReDim draw(0)
    End Sub
    ''' <summary>
    ''' Draws a rectangle centred on (xmid, ymid) as four lines: bottom left to right, right side
    ''' up, top right to left, then the left side from bottom to top.
    ''' </summary>
    Public Sub drawbox(
        xmid As Double, ymid As Double, hHeight As Double, hWidth As Double,
        eyeShot As clsEyeShotWrapper
    )
        Dim startX As Double
        Dim startY As Double
        Dim endX As Double
        Dim endY As Double
        Dim ltag As New clsLineTag
        startX = xmid - hWidth
        startY = ymid - hHeight
        endX = startX + 2 * hWidth
        endY = startY
        eyeShot.drawLine(startX, startY, endX, endY, 0, System.Drawing.Color.LightBlue, 1)
        startX = endX
        startY = endY
        endY = endY + hHeight * 2
        eyeShot.drawLine(startX, startY, endX, endY, 0, System.Drawing.Color.LightBlue, 1)
        startX = endX
        startY = endY
        endX = startX - 2 * hWidth
        eyeShot.drawLine(startX, startY, endX, endY, 0, System.Drawing.Color.LightBlue, 1)
        startX = endX
        startY = endY
        startY = startY - hHeight * 2
        eyeShot.drawLine(startX, startY, endX, endY, 0, System.Drawing.Color.LightBlue, 1)

    End Sub
End Class
