Option Compare Text

Imports BricscadApp
Imports BricscadDb


Module Mod_calcs

    ''' <summary>
    ''' The result is measured counterclockwise from east, so a zero-length vector (0,0) returns 0.
    ''' </summary>
    Function calcptangle_in_radians(ByRef deast As Double, ByRef dnorth As Double) As Double
        'returns the angle between the easting line and the line given by (deast,dnorth)
        'the returned value is in radians
        'the returned angle can be 0 to 2pi
        ' with the convention that the angle is measured from 'east' and counter clockwise
        Dim polar_angle As Double
        If dnorth = 0 Then
            If deast = 0 Then
                polar_angle = 0#
            ElseIf deast > 0 Then
                polar_angle = 0#
            Else
                polar_angle = 3.14159265358979
            End If
        Else
            ' Both axes reduce to the first-quadrant angle; the sign checks below move it into its
            ' quadrant, so deast=-1, dnorth=1 gives pi-pi/4.
            polar_angle = Math.Atan(Math.Abs(dnorth / deast))
            If deast < 0 Then
                If dnorth < 0 Then
                    polar_angle = 3.14159265358979 + polar_angle
                Else
                    polar_angle = 3.14159265358979 - polar_angle
                End If
            Else
                If dnorth < 0 Then
                    polar_angle = 2 * 3.14159265358979 - polar_angle
                End If
            End If
        End If
        Do While polar_angle < 0
            polar_angle = polar_angle + 3.14159265358979
        Loop

        Return polar_angle
    End Function

    ''' <summary>
    ''' Despite the wording, deast and dnorth are the two differences, not points.
    ''' </summary>
    Function calcptangle(ByRef deast As Double, ByRef dnorth As Double) As Double
        'returns the angle between the northing line and a line between point 1 (north,east) and point2(north,east)
        'the returned value is in degrees
        'the returned angle can be 0 to 360 degrees
        ' with the convention that the angle is measured from 'north' and clockwise
        Dim polar_angle As Double
        If dnorth = 0 Then
            If deast = 0 Then
                polar_angle = 0
            ElseIf deast > 0 Then
                polar_angle = 90
            Else
                polar_angle = 270
            End If
        Else
            ' Atan returns radians, and each branch divides by the radians-per-degree constant, so
            ' deast=1, dnorth=-1 gives 180-45 = 135.
            polar_angle = Math.Atan(Math.Abs(deast / dnorth))
            If deast < 0 Then
                If dnorth < 0 Then
                    polar_angle = 180 + polar_angle / 0.017453292519943278
                Else
                    polar_angle = 360 - polar_angle / 0.017453292519943278
                End If
            Else
                If dnorth < 0 Then
                    polar_angle = 180 - polar_angle / 0.017453292519943278
                Else
                    polar_angle = polar_angle / 0.017453292519943278
                End If
            End If
        End If
        Do While polar_angle < 0
            polar_angle = polar_angle + 360
        Loop
        Return polar_angle
    End Function


    Function calcptangle_radians(ByVal point1 As Object, ByVal point2 As Object) As Double
        'returns the angle between the northing line and a line between point 1 (north,east) and point2(north,east)
        'the returned value is in radians
        'the returned angle can be 0 to 2pi or 0 to 360 degrees
        ' with the convention that the angle is measured from 'north' and clockwise
        Dim polar_angle As Double
        Dim deast As Double
        Dim dnorth As Double

        ' Index 0 is read as easting and index 1 as northing.
        dnorth = point2(1) - point1(1)
        deast = point2(0) - point1(0)

        If dnorth = 0 Then
            If deast = 0 Then
                polar_angle = 0#
            ElseIf deast > 0 Then
                polar_angle = 1.570796326794895
            Else
                polar_angle = 4.712388980384685
            End If
        Else
            ' The result is a clockwise azimuth from north, so point1 (0,0) and point2 (1,1) give
            ' pi/4, and (1,-1) gives 3pi/4.
            polar_angle = Math.Atan(Math.Abs(deast / dnorth))
            If deast < 0 Then
                If dnorth < 0 Then
                    polar_angle = 3.14159265358979 + polar_angle
                Else
                    polar_angle = 2 * 3.14159265358979 - polar_angle
                End If
            Else
                If dnorth < 0 Then
                    polar_angle = 3.14159265358979 - polar_angle
                Else
                    polar_angle = polar_angle
                End If
            End If
        End If
        Do While polar_angle < 0
            polar_angle = polar_angle + 2 * 3.14159265358979
        Loop
        Return polar_angle
    End Function

    Function convert_angle(ByVal polar_angle_in_radians As Double, Optional ByVal secondsrounding As Integer = 1) As String
        'convert a standard polar angle in radians (measured counter clockwise
        'from the x axis/east direction
        'to a survey angle (N degs minutes seconds e/W)
        Dim anglestring As String
        Dim bearing As String
        Dim direction As String
        ' This turns counterclockwise-from-east into clockwise-from-north, so pi/2 (east-to-north)
        ' becomes 0.
        polar_angle_in_radians = 1.570796326794895 - polar_angle_in_radians
        If polar_angle_in_radians < 0.0 Then polar_angle_in_radians = 2 * 3.14159265358979 + polar_angle_in_radians
        ' With AUNITS 4 (surveyor's units), the azimuth is reduced to a quadrant bearing, so 100
        ' degrees prints as S80°00'00"E; any other setting prints the plain azimuth.
        If App.ActiveDocument.GetVariable("aunits") = 4 Then
            Select Case polar_angle_in_radians
                Case Is <= 1.570796326794895
                    bearing = "N"
                    direction = "E"
                Case Is <= 3.14159265358979
                    polar_angle_in_radians = 3.14159265358979 - polar_angle_in_radians
                    bearing = "S"
                    direction = "E"
                Case Is <= 4.712388980384685
                    polar_angle_in_radians = polar_angle_in_radians - 3.14159265358979
                    bearing = "S"
                    direction = "W"
                Case Else
                    polar_angle_in_radians = 2 * 3.14159265358979 - polar_angle_in_radians
                    bearing = "N"
                    direction = "W"
            End Select
        Else
            bearing = ""
            direction = ""
        End If
        anglestring = radians_to_DMS(polar_angle_in_radians, secondsrounding)
        If Not bearing = "" Then
            anglestring = bearing + anglestring + direction
        End If
        Return anglestring
    End Function

    ''' <summary>
    ''' ByRef: the caller's variable is overwritten with the value in degrees.
    ''' </summary>
    Function radians_to_DMS(ByRef dmsangle As Double, Optional ByVal secondsrounding As Integer = 1) As String
        'formats a radians angle to decimal degrees minuts seconds
        Dim deg As Single
        Dim min As Short
        Dim sec As Single
        Dim temp As Single
        Dim radians_dmsangle As Double

        radians_to_DMS = ""
        dmsangle = 180 * dmsangle / 3.14159265358979
        Dim Ipos As Short = InStr(dmsangle, ".")
        deg = Fix(dmsangle)
        ' The fraction is turned into seconds, so 30.5125 degrees gives temp 1845, min 30, sec 45.
        temp = (dmsangle - deg) * 3600
        min = Fix(temp / 60)
        sec = temp - min * 60.0#

        ' This only applies when secondsrounding is above 1. Seconds are snapped to a multiple,
        ' and a result of 60 carries into minutes and then degrees, wrapping 360 to 0.
        If secondsrounding > 1 Then
            sec = secondsrounding * Math.Round(sec / secondsrounding)
            If sec > 59 Then
                sec = 0
                min = min + 1
                If min > 59 Then
                    min = 0
                    deg = deg + 1
                    If deg = 360 Then deg = 0
                End If
            End If
        End If

        ' These carries keep seconds and minutes under 60 and degrees under 360 in the printed
        ' text.
        sec = Math.Round(sec, MidpointRounding.AwayFromZero)
        If sec >= 60 Then
            min = min + 1
            sec = sec - 60
        End If
        If min >= 60 Then
            deg = deg + 1
            min = min - 60
        End If
        If deg >= 360 Then deg = deg - 360
        radians_to_DMS = Format(deg, "##0") & Chr(176) & Format(min, "00") & "'" & Format(sec, "00") & Chr(34)
    End Function

    Function DECI_to_DMS(ByRef dmsangle As Double, Optional ByVal secondsrounding As Integer = 1) As String
        'formats a angle to decimal degrees minutes seconds
        ' angle is in decimal format with northing direction = 90'
        'value of 90.5 will result in 359'30"00"
        Dim deg As Single
        Dim min As Short
        Dim sec As Single
        Dim temp As Single
        Dim radians_dmsangle As Double

        DECI_to_DMS = ""
        ' Input is measured with north at 90, so 90.5 becomes -0.5, then 359.5, and prints as
        ' 359°30'00".
        dmsangle = 90 - dmsangle
        If dmsangle < 0 Then dmsangle = dmsangle + 360.0#
        Dim Ipos As Short = InStr(dmsangle, ".")
        deg = Fix(dmsangle)
        temp = (dmsangle - deg) * 3600
        min = Fix(temp / 60)
        sec = temp - min * 60.0#

        If secondsrounding > 1 Then
            sec = secondsrounding * Math.Round(sec / secondsrounding)
            If sec > 59 Then
                sec = 0
                min = min + 1
                If min > 59 Then
                    min = 0
                    deg = deg + 1
                    If deg = 360 Then deg = 0
                End If
            End If
        End If
        sec = Math.Round(sec, MidpointRounding.AwayFromZero)
        If sec >= 60 Then
            sec = sec - 60
            min = min + 1
            If min > 59 Then
                min = 0
                deg = deg + 1
                If deg = 360 Then deg = 0
            End If
        End If
        DECI_to_DMS = Format(deg, "##0") & Chr(176) & Format(min, "00") & "'" & Format(sec, "00") & Chr(34)
    End Function

    Function Actual_DECI_to_DMS(ByRef dmsangle As Double, Optional ByVal secondsrounding As Integer = 1) As String
        'formats a angle to decimal degrees minutes seconds
        'value of 90.5 will result in 90'30"00"
        Dim deg As Single
        Dim min As Short
        Dim sec As Single
        Dim temp As Single
        Dim radians_dmsangle As Double

        Actual_DECI_to_DMS = ""
        Dim Ipos As Short = InStr(dmsangle, ".")
        deg = Fix(dmsangle)
        ' Only degrees keep the sign, so -10.5 prints as -10°30'00".
        temp = Math.Abs(dmsangle - deg) * 3600
        min = Fix(temp / 60)
        sec = temp - min * 60.0#

        If secondsrounding > 1 Then
            sec = secondsrounding * Math.Round(sec / secondsrounding)
            If sec > 59 Then
                sec = 0
                min = min + 1
                If min > 59 Then
                    min = 0
                    ' A rounding carry moves degrees away from zero, keeping the sign.
                    If dmsangle >= 0.0# Then
                        deg = deg + 1.0#
                    Else
                        deg = deg - 1.0#
                    End If
                    If deg = 360 Then deg = 0
                End If
            End If
        End If
        sec = Math.Round(sec, MidpointRounding.AwayFromZero)
        If sec >= 60 Then
            sec = sec - 60
            min = min + 1
            If min > 59 Then
                min = 0
                If dmsangle >= 0.0# Then deg = deg + 1.0# Else deg = deg - 1.0#
            End If
        End If
        Actual_DECI_to_DMS = If(dmsangle < 0 And deg = 0, "-", "") & Format(deg, "##0") & Chr(176) & Format(min, "00") & "'" & Format(sec, "00") & Chr(34)
    End Function

    ''' <summary>
    ''' Input is packed DDD.MMSS with tenths of seconds in the next digit, so 45.3015 gives 45 +
    ''' (30*60+15)/3600 = 45.50417.
    ''' </summary>
    Function dmstodeci(ByRef dmsangle As Double) As Double
        'converts a dms double without needing to call the string function
        dmstodeci = 0#
        Dim deg As Short
        Dim min As Single
        Dim sec As Single
        Dim temp As Decimal
        deg = Fix(dmsangle)
        temp = (CDec(dmsangle) - deg) * 100
        ' The three digits after the minutes become seconds with one decimal, so .1525 gives 15.2.
        sec = Fix((temp - Fix(temp)) * 1000D) / 10
        dmstodeci = deg + ((Fix(temp) * 60) + sec) / 3600.0#
    End Function

    Function tdmstodeci(ByRef dmsangle As String) As Double
        'converts a text dms string to decimal degrees
        ' format of string must be ddDmm'ss" where dd = degrees, D = degree sign, mm=minuts, ss=sec
        'returns in radian measurements
        Dim X, temp As String
        tdmstodeci = -1.0#
        temp = dmsangle
        ' When a degree sign is present, dots are removed and it becomes the only separator, so
        ' 45°30'15" becomes "45.3015".
        Dim hasDeg As Boolean = InStr(temp, Chr(176)) > 0
        If hasDeg Then temp = Replace(temp, ".", "")
        temp = Replace(temp, "'", "")
        temp = Replace(temp, Chr(34), "")
        temp = Replace(temp, Chr(176), ".")
        temp = Replace(temp, " ", "")
        Dim dPos As Integer = InStr(temp, ".")

        ' A degree sign needs at least one digit before it. Without a degree sign, the whole
        ' remaining text is read as degrees.
        If hasDeg And dPos > 1 Then
            Dim deg As Short = CInt(Left(temp, dPos - 1))
            Dim min, sec As Single
            If Len(temp) > dPos Then
                ' Minutes and seconds are taken as exactly two digits each, so they need leading
                ' zeros: 45°05'10", not 45°5'10".
                min = CInt(Mid(temp, dPos + 1, 2))
            Else
                min = 0.0#
                sec = 0.0#
            End If

            If Len(temp) > dPos + 2 Then
                sec = CInt(Mid(temp, dPos + 3, 2))
            Else
                sec = 0.0#
            End If

            tdmstodeci = deg + ((Fix(min) * 60) + sec) / 3600.0#
        Else
            tdmstodeci = CDbl(temp)
        End If
        ' The result is in radians, not decimal degrees.
        tdmstodeci = tdmstodeci * 0.017453292519943278
    End Function

    ''' <summary>
    ''' Expects a letter N/S, a packed DDD.MMSS number, then a letter E/W, e.g. "S30.1500W". It
    ''' returns a clockwise azimuth from north, here 180+30.25 = 210.25.
    ''' </summary>
    Function SurveyBearing2Angle(ByVal survey_bearing As String) As Double
        'returns the math angle from 0 to 360 degrees
        'for a panel from the string (assumed N. or S and E or W)
        SurveyBearing2Angle = 0
        ' Error codes: -1 for short text, a non-numeric middle or a bad first letter; -3 for a bad
        ' last letter; -2 for an offset outside 0 to 90.
        If survey_bearing.Length < 3 Then
            Return -1
        End If
        Dim ns As String = Left(survey_bearing, 1)
        Dim degs As String = Mid(survey_bearing, 2, survey_bearing.Length - 2)
        If Not IsNumeric(degs) Then
            Return -1
        End If
        Dim offsetangle As Single = dmstodeci(Val(degs))
        Dim ew As String = Right(survey_bearing, 1)
        ns = LCase(ns)
        ew = LCase(ew)
        If ns <> "n" And ns <> "s" Then Return -1
        If ew <> "e" And ew <> "w" Then Return -3
        If offsetangle < 0 Or offsetangle > 90 Then Return -2

        Select Case ns
            Case "n"
                Select Case ew
                    Case "e"
                        Return 0 + offsetangle
                    Case "w"
                        Return 360 - offsetangle
                    Case Else
                        Return -99
                End Select
            Case "s"
                Select Case ew
                    Case "e"
                        Return 180 - offsetangle
                    Case "w"
                        Return 180 + offsetangle
                    Case Else
                        Return -99
                End Select
            Case Else
                Return -99
        End Select

    End Function

End Module
