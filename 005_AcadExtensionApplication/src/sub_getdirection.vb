''' <summary>
''' Converts survey points into polyline arc bulges and tracks the tangent direction at the end of
''' each arc. Each routine takes chord directions from ANGLEFROMXAXIS. It folds their difference
''' into a deflection angle DEFLANG between 0 and π, with a sign in TURNDIRECTION, and writes BULGE1
''' (and BULGE2). get_3pt_arc and get_2pt_arc also leave lastdirection as the tangent at the last
''' point. get_2pt_arc starts from that value, so it continues an arc fixed by an earlier call.
''' </summary>
Module sub_getdirection
    Private TURNDIRECTION As Short
    Private ANG2 As Double
    Private ANG1 As Double
    Private ANG3 As Double
    Private HALFDIST1 As Double
    Private HALFDIST2 As Double
    Private HALFDIST3 As Double
    Private DISTANCE3 As Double
    Private DEFLANG As Double


    Public Sub get_2pt_arc_ctr(ByRef ARCPT1() As Double, ByRef ARCPT2() As Double, ByRef ARCPT3() As Double)
        ' ARCPT3 is treated as the centre: both angles and DISTANCE2 are measured from it, so
        ' DISTANCE2 is the radius.
        ANG1 = ANGLEFROMXAXIS(ARCPT3, ARCPT1)
        ANG2 = ANGLEFROMXAXIS(ARCPT3, ARCPT2)
        Dim DISTANCE2 = distance(ARCPT1, ARCPT3)

        'this code added 3/10/2017
        DEFLANG = ANG1 - ANG2
        TURNDIRECTION = 1
        If DEFLANG > 0 And DEFLANG < PI Then TURNDIRECTION = -1

        If DEFLANG < 0 Then
            DEFLANG = 2 * PI + DEFLANG
            If DEFLANG > PI Then
                DEFLANG = 2 * PI - DEFLANG
            Else
                TURNDIRECTION = -1
            End If
        End If

        If DEFLANG > PI Then
            DEFLANG = 2 * PI - DEFLANG
        End If
        '=================================================================
        HALFDIST1 = distance(ARCPT1, ARCPT2) / 2
        ' This is the sagitta over the half-chord, which is the tangent of a quarter of the
        ' included angle; it always gives the minor arc, e.g. radius 1 and half-chord 1 give bulge
        ' ±1, a semicircle.
        BULGE1 = TURNDIRECTION * ((DISTANCE2 - (Math.Sqrt((DISTANCE2 * DISTANCE2 - HALFDIST1 * HALFDIST1)))) / HALFDIST1)

    End Sub


    Public Sub get_3pt_arc(ByRef ARCPT1, ByRef ARCPT2, ByRef ARCPT3)

        ANG1 = ANGLEFROMXAXIS(ARCPT1, ARCPT2)
        ANG2 = ANGLEFROMXAXIS(ARCPT2, ARCPT3)
        ANG3 = ANGLEFROMXAXIS(ARCPT1, ARCPT3)
        DISTANCE3 = distance(ARCPT1, ARCPT3)

        ' Example: ANG1 = π/4 and ANG2 = 7π/4 give -3π/2; adding 2π gives π/2, which is not above
        ' π, so TURNDIRECTION = -1 and DEFLANG = π/2.
        DEFLANG = ANG1 - ANG2

        TURNDIRECTION = 1
        If DEFLANG > 0 And DEFLANG < PI Then TURNDIRECTION = -1

        If DEFLANG < 0 Then
            DEFLANG = 2 * PI + DEFLANG
            If DEFLANG > PI Then
                DEFLANG = 2 * PI - DEFLANG
            Else
                TURNDIRECTION = -1
            End If

        End If

        If DEFLANG > PI Then
            DEFLANG = 2 * PI - DEFLANG
        End If

        Dim halfangle
        ' The deflection between the chords is the inscribed angle over chord 1-3, so that chord
        ' is 2·radius·sin(DEFLANG); for (0,0), (1,1), (2,0) this gives 2/(2·1) = 1. Division by
        ' zero gives infinity here, and the next check exits before it is used.
        Dim radius = DISTANCE3 / (2 * Math.Sin(DEFLANG))
        ' Collinear points give a straight segment, so both bulges are 0 and the outgoing
        ' direction is chord 1-3.
        If Math.Sin(DEFLANG) = 0 Then
            BULGE1 = 0
            BULGE2 = 0
            lastdirection = ANG3
            Exit Sub
        End If

        HALFDIST1 = distance(ARCPT1, ARCPT2) / 2
        HALFDIST2 = distance(ARCPT2, ARCPT3) / 2
        HALFDIST3 = DISTANCE3 / 2

        BULGE1 = TURNDIRECTION * ((radius - (Math.Sqrt((radius * radius - HALFDIST1 * HALFDIST1)))) / HALFDIST1)
        'I am not sure what is happening here
        BULGE2 = TURNDIRECTION * ((radius - (Math.Sqrt((radius * radius - HALFDIST2 * HALFDIST2)))) / HALFDIST2)

        ' This is half the central angle of the arc 1-2-3, which equals DEFLANG. The tangent at
        ' ARCPT3 differs from the chord direction by this much.
        halfangle = DEFLANG

        lastdirection = ANG3 + (TURNDIRECTION * halfangle)
        If lastdirection > 2 * PI Then lastdirection = lastdirection - 2 * PI
        If lastdirection < 0 Then lastdirection = 2 * PI + lastdirection


    End Sub

    Public Sub get_2pt_arc(ByRef ARCPT1, ByRef ARCPT2)
        ANG1 = ANGLEFROMXAXIS(ARCPT1, ARCPT2)
        HALFDIST1 = distance(ARCPT1, ARCPT2) / 2
        TURNDIRECTION = 1

        ' Needs lastdirection from a previous arc call, because the new arc starts tangent to it
        ' and the tangent-chord angle is half the central angle.
        DEFLANG = lastdirection - ANG1

        If DEFLANG > 0 And DEFLANG < PI Then TURNDIRECTION = -1

        If DEFLANG < 0 Then
            DEFLANG = 2 * PI + DEFLANG
            If DEFLANG > PI Then
                DEFLANG = 2 * PI - DEFLANG
            Else
                TURNDIRECTION = -1
            End If
        End If

        If DEFLANG > PI Then
            DEFLANG = 2 * PI - DEFLANG
        End If

        Dim halfangle
        If Math.Sin(DEFLANG) = 0 Then
            BULGE1 = 0
            lastdirection = ANG1
            Exit Sub
        End If
        ' Example: lastdirection 0 and a chord at π/2 fold to DEFLANG = π/2 with TURNDIRECTION 1,
        ' so radius equals HALFDIST1 and the bulge is 1.
        Dim radius = HALFDIST1 / Math.Sin(DEFLANG)

        BULGE1 = TURNDIRECTION * ((radius - (Math.Sqrt((radius * radius - HALFDIST1 * HALFDIST1)))) / HALFDIST1)

        halfangle = (1 - Math.Cos(DEFLANG)) / Math.Sin(DEFLANG)

        ' The exit tangent is the chord turned by the same angle again, so repeated calls chain
        ' tangent arcs.
        lastdirection = ANG1 + (TURNDIRECTION * DEFLANG)
        If lastdirection > 2 * PI Then lastdirection = lastdirection - 2 * PI
        If lastdirection < 0 Then lastdirection = 2 * PI + lastdirection
    End Sub



End Module
