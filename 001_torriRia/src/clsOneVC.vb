Imports devDept.Geometry

Public Class clsOneVC

    Public IP As clsXYPoint         'intersection point of grades
    Public prevIP As clsXYPoint     'start tangent point (may not be used)
    Public nextIP As clsXYPoint     ' end tagent point
    Public startCh As clsXYPoint
    Public endCh As clsXYPoint
    Public ipNO As Integer

    Public a As Double      'current conents of VC as a.x^2 + b.x + c
    Public b As Double
    Public c As Double

    Public currentInGrade As Double
    Public currentOutGrade As Double

    ''' <summary>
    ''' Outside the start-to-end chainage range this returns False and leaves level and grade
    ''' unchanged. Inside, x is measured from IP.x, so c is the level at the IP. For example, a =
    ''' 0.0005, b = -0.02 and x = 10 give level c - 0.15 and grade -0.01.
    ''' </summary>
    Public Function getLevel(ByVal chainage As Double, ByRef level As Double, ByRef grade As Double) As Boolean

        If inBetweenWithTolerance(chainage, startCh.x, endCh.x, 0.001) = False Then

            getLevel = False
        Else

            Dim x As Double
            x = chainage - IP.x

            level = a * x * x + b * x + c
            grade = 2 * a * x + b        'remember this is grade not percent
            getLevel = True

        End If

    End Function

    Public Sub New()
        Me.IP = New clsXYPoint
        Me.prevIP = New clsXYPoint
        Me.nextIP = New clsXYPoint
        Me.startCh = New clsXYPoint
        Me.endCh = New clsXYPoint

    End Sub

    Public Function draw(ByVal eyewrap As clsEyeShotWrapper) As List(Of Point3D)

        draw = New List(Of Point3D)

        'make pointset to draw
        Dim noDrawSegs As Integer                ' set a maximum number of draw segments
        Dim chsDrawInt As Double = 1.0             ' start with 1m

        ' One segment per metre, clamped to 2..25. The interval is then recomputed so the samples
        ' run from startCh.x to endCh.x. A 120 m curve gives 25 segments of 4.8 m and 26 points.
        noDrawSegs = (endCh.x - startCh.x) / chsDrawInt
        If (noDrawSegs > 25) Then noDrawSegs = 25

        If (noDrawSegs < 2) Then noDrawSegs = 2

        chsDrawInt = (endCh.x - startCh.x) / noDrawSegs

        For i = 0 To noDrawSegs

            Dim sampCh As Double = startCh.x + i * chsDrawInt
            Dim lvl As Double, gr As Double
            getLevel(sampCh, lvl, gr)

            Dim pNew As New Point3D

            pNew.X = eyewrap.world2ScreenX(sampCh)
            pNew.Y = eyewrap.world2ScreenY(lvl)
            pNew.Z = 0.0

            draw.Add(pNew)

        Next

    End Function



End Class
