' Converts bearings between radians, degree-minute-second text in the DD.MMSS form, and grads.
' fDMStoRad parses text into radians through fDegToRadians. fRadToDMS goes the other way through
' fRadToDecDeg, nudging the degrees with sAddLittleBit before splitting them so float error does
' not drop a second.
Option Compare Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Module lorroVan
    Function fDMStoRad(dms As String) As Double
        Dim sigAngle, decDeg As Double
        Dim sigFlag As Boolean
        Dim decPart As String
        Dim decDeg2 As Integer
        Dim Minutes As Double
        Dim seconds As Double
        Dim parts() As String

        ' Text without a dot is whole degrees, and Val keeps any leading minus itself.
        If InStr(dms, ".", CompareMethod.Text) = 0 Then
            fDMStoRad = fDegToRadians(Val(dms))
        Else
            dms = Trim(dms)
            If Mid(dms, 1, 1) = "-" Then
                sigFlag = True
                dms = Replace(dms, "-", "", 1, , vbTextCompare)
            Else
                sigFlag = False
            End If
            ' Padding guarantees at least six digits after the dot, so the MM and SS slices always
            ' exist and any extra digits become fractional seconds; e.g. "45.3015" gives 45 +
            ' 30/60 + 15/3600 = 45.504167 degrees.
            dms = dms & "000000"
            parts = Split(dms, ".", , CompareMethod.Text)

            decDeg = Val(parts(0))
            decPart = Mid(parts(1), 1, 2)

            Minutes = Val(decPart) / 60 '  60 minutes in one degree
            decPart = Mid(parts(1), 3, 2)

            seconds = Val(decPart)
            decPart = Mid(parts(1), 5)
            decDeg2 = Len(decPart)
            seconds = seconds + (Val(decPart) / (10 ^ decDeg2))
            seconds = seconds / 3600
            decDeg = decDeg + (Minutes) + (seconds)
            sigAngle = fDegToRadians(decDeg)

            If sigFlag = True Then
                sigAngle = -sigAngle
            End If
            fDMStoRad = sigAngle
        End If
    End Function

    Function fRadToDMS(ByRef fRadBrg As Single, Optional ByRef mode As Byte = 2) As String
        'mode can be 1 or 2
        Dim decDeg As Double
        Dim sDMS As String
        Dim Degrees As Integer
        Dim Minutes As Integer
        Dim seconds As Integer
        Dim Neg As Boolean

        Neg = fRadBrg < 0
        fRadBrg = Math.Abs(fRadBrg)
        decDeg = fRadToDecDeg(fRadBrg)
        ' Adding 0.00014 degree and truncating to steps of 0.00001 stops 29.99999 from splitting
        ' as 29°59'59"; it becomes 30.00013, which gives 30°00'00".
        sAddLittleBit(decDeg, 0.00014!, 0.00001)
        Degrees = Int(decDeg)
        decDeg = decDeg - Degrees
        Minutes = Int(decDeg * 60)
        decDeg = decDeg - (Minutes / 60)
        seconds = Int(decDeg * 3600)

        ' Mode 2 gives 45°30'15" and mode 1 gives the parseable 45.3015; other modes build no DMS
        ' text.
        Select Case mode
            Case 2
                sDMS = Trim(CStr(Degrees)) & "°" & VB6.Format(Minutes, "00") & "'" & VB6.Format(seconds, "00") & Chr(34)
            Case 1
                sDMS = Trim(CStr(Degrees)) & "." & VB6.Format(Minutes, "00") & VB6.Format(seconds, "00")
        End Select

        If Neg Then sDMS = "-" & sDMS
        ' The ByRef argument was made positive above, so its sign is restored for the caller.
        If Neg Then fRadBrg = -fRadBrg

        fRadToDMS = Trim(sDMS)
    End Function
    Function fRadToGrads(ByRef radBrg As Single) As String


        Dim decDeg As Double
        Dim sDMS As String
        Dim Neg As Boolean
        Dim fTruncate As Integer
        Dim fDecimal As Integer
        Dim fMinutes As Integer
        decDeg = radBrg

        Neg = (decDeg < 0)
        decDeg = Math.Abs(decDeg)
        ' Radians times 200/pi gives grads; the sign was stripped first and is re-attached to the
        ' text.
        decDeg = (decDeg * 200) / 3.14159265358979

        sDMS = Trim(myUtility.fPbFormat(decDeg, 10, 4))

        If Neg = True Then
            sDMS = "-" & sDMS
        End If

        fRadToGrads = Trim(sDMS)

    End Function
    Function fDegToRadians(ByRef degrees As Double) As Double
        fDegToRadians = (degrees * 3.14159265358979) / 180
    End Function
    Function fRadToDecDeg(ByRef Rad As Single) As Single
        fRadToDecDeg = (Rad * 180) / 3.14159265358979
    End Function
    Sub sAddLittleBit(ByRef num As Double, ByRef littlebit As Double, ByRef precision As Double)
        ' Zero arguments are replaced with defaults, and because they are ByRef the caller's
        ' variables change too.
        If littlebit = 0 Then littlebit = 0.00001
        If precision = 0 Then precision = 0.00005
        num = Fix((num + littlebit) / precision) * precision
    End Sub
End Module
