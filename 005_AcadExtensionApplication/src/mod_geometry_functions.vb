Imports System.Math

Module mod_geometry_functions

    Sub Closest_pt(ByVal x As Double, ByVal y As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByRef On_X As Double, ByRef On_Y As Double, ByRef offset_side As Double, ByRef chainage_direction_local As Double)

        Dim ua, a, b, c, d As Double


        offset_side = 1
        'on left if on
        If IsEqual(x1, x2) Then
            On_X = x1
            On_Y = y
        Else
            If IsEqual(y1, y2) Then
                On_X = x
                On_Y = y1
            Else
                'general case
                a = (y1 - y2) / (x1 - x2)
                c = y1 - (a * x1)

                ' The slope a cannot be zero here because horizontal lines are handled above, so
                ' the perpendicular slope is defined.
                b = -(1 / a)
                d = y - (b * x)

                'find  x and y on the line
                On_X = (d - c) / (a - b)
                On_Y = a * On_X + c
            End If
        End If  'vertical

        'find direction of crossing if not equal 1
        If (y1 - y2) * (y1 - On_Y) < 0 Or (x1 - x2) * (x1 - On_X) < 0 Then
            chainage_direction_local = -1
        Else
            chainage_direction_local = 1
        End If  'not crossing chainages

        ' Cross product of p1→p2 with p1→point: positive means the point is left of the line
        ' walking from p1 to p2, giving -1; right or on the line keeps 1.
        If (x2 - x1) * (y - y1) - (y2 - y1) * (x - x1) > 0 Then
            offset_side = -1
        End If

    End Sub


    Function hypot(ByVal x As Double, ByVal y As Double) As Double
        'Hypot equals square root of sum of squared variables
        hypot = Sqrt(x ^ 2 + y ^ 2)
    End Function

    Function IsEqual(ByVal Float1 As Double, ByVal Float2 As Double) As Boolean
        'check whether float1 = float 2 near to 1e-09

        If Abs(Float1 - Float2) < 10 ^ -9 Then
            IsEqual = True
        Else
            IsEqual = False
        End If
    End Function

    Function degrees(ByVal RadianAngle As Double) As Double
        'Returns degrees
        degrees = RadianAngle / PI * 180
    End Function

    Function radians(ByVal DegreeAngle As Double) As Double
        ' Returns radians 
        radians = DegreeAngle * PI / 180
    End Function


End Module
