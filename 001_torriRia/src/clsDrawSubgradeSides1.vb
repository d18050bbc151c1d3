''' <summary>
''' Collects segments whose ends lie on opposite sides of z = 1 and draws each one's label against a
''' single shared reference point; setReference must run before drawLines, which otherwise draws
''' nothing.
''' </summary>
Public Class clsDrawSubgradeSides1
    Public lines As New List(Of clsDrawSubgradeSides0)
    Private referencePt As xyzCodeTYPE
    Private refSet As Boolean = False
    Public Sub addALine(ByVal x1 As Double, y1 As Double, ByVal z1 As Double, ByVal x2 As Double, y2 As Double, z2 As Double)
        Dim newLine As clsDrawSubgradeSides0
        ' And binds tighter than Or, so z1 = 2, z2 = -3 is kept while z1 = 0.5, z2 = -2 is
        ' dropped.
        If z1 > 1 And z2 < 1 Or z2 > 1 And z1 < 1 Then
            newLine = New clsDrawSubgradeSides0
            newLine.addPts(x1, y1, z1, x2, y2, z2)
            lines.Add(newLine)
        End If

    End Sub
    Public Sub setReference(ByVal x As Double, ByVal y As Double)
        refSet = True
        referencePt.x = x
        referencePt.y = y

    End Sub
    Public Sub drawLines(ByVal xperpixel As Double, eyeShot As clsEyeShotWrapper, htext As clsHorizontalText)
        Dim theline As clsDrawSubgradeSides0
        Dim refx As Double
        Dim refy As Double
        If refSet = False Then Exit Sub
        For Each theline In lines
            refx = referencePt.x
            refy = referencePt.y
            Call theline.drawTheLine(refx, refy, xperpixel, eyeShot, htext)
        Next
    End Sub


End Class
