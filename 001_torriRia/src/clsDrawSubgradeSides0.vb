' Draws a vertical measurement line for one cross-section segment and labels it with the height
' difference between its two ends. addPts stores the ends in an order set by the sign of z1.
' drawTheLine then picks the right or left variant by comparing a reference x with the first
' stored point.
Imports devDept.Eyeshot.Entities

Public Class clsDrawSubgradeSides0
    Public pts As New List(Of xyzCodeTYPE)
    Dim depth As Double
    Dim xAve As Double
    Dim yAve As Double
    Dim theText As String
    Public Sub addPts(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, y2 As Double, z2 As Double)
        'if not both above or below centre line add
        Dim tpt As xyzCodeTYPE
        ' A z1 below -1 keeps the given order and a z1 above 1 reverses it; between -1 and 1
        ' nothing is stored, and the draw methods need two points.
        If z1 < -1 Then
            'so both are left
            tpt.x = x1
            tpt.y = y1
            pts.Add(tpt)
            tpt.x = x2
            tpt.y = y2
            pts.Add(tpt)
        ElseIf z1 > 1 Then
            tpt.x = x2
            tpt.y = y2
            pts.Add(tpt)
            tpt.x = x1
            tpt.y = y1
            pts.Add(tpt)

        End If
    End Sub
    ''' <summary>
    ''' Draws on the right when the reference x lies beyond the first stored point, otherwise on the
    ''' left.
    ''' </summary>
    Public Sub drawTheLine(ByVal refx As Double, refy As Double, ByVal xPerPixel As Double, eyeShot As clsEyeShotWrapper, htext As clsHorizontalText)
        'this assumes z = 0 is centre line
        'z>0 is right
        'z<0 is left

        If refx > pts(0).x Then
            'right
            Call addRight(xPerPixel, eyeShot, htext)
        Else
            Call addLeft(xPerPixel, eyeShot, htext)

        End If


    End Sub
    Public Sub addRight(xPerPixel As Double, eyeShot As clsEyeShotWrapper, htext As clsHorizontalText)
        ' Example: points (5,2) then (6,3.5) give a depth of 1.5 drawn at x 6, labelled at y 2.75
        ' one pixel outward and rotated 90 degrees.
        depth = pts(1).y - pts(0).y
        yAve = (pts(0).y + pts(1).y) * 0.5
        xAve = Math.Max(pts(1).x, pts(0).x)
        Call eyeShot.drawLine(xAve, pts(1).y, xAve, pts(0).y, 0, Drawing.Color.Beige, 1)
        theText = Trim(myUtility.fPbFormat(depth, 10, 3))
        theText = removeTrailingZero(theText)
        theText = removeTrailingDecimal(theText)
        Call eyeShot.drawText(theText, xAve + xPerPixel, yAve, htext.textTotalHeight, 90.0#, True, textAlignment.BaseLineCenter, Drawing.Color.Beige)

    End Sub
    Public Sub addLeft(xPerPixel As Double, eyeShot As clsEyeShotWrapper, htext As clsHorizontalText)
        depth = pts(1).y - pts(0).y
        yAve = (pts(0).y + pts(1).y) * 0.5
        ' Mirrors addRight: it uses the smaller x, shifts the label one pixel left and aligns it
        ' top-centre.
        xAve = Math.Min(pts(1).x, pts(0).x)
        Call eyeShot.drawLine(xAve, pts(1).y, xAve, pts(0).y, 0, Drawing.Color.Beige, 1)
        theText = Trim(myUtility.fPbFormat(depth, 10, 3))
        theText = removeTrailingZero(theText)
        theText = removeTrailingDecimal(theText)
        Call eyeShot.drawText(theText, xAve - xPerPixel, yAve, htext.textTotalHeight, 90.0#, True, textAlignment.TopCenter, Drawing.Color.Beige)

    End Sub
End Class
