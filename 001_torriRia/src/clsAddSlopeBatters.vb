' Holds batter cut and fill values for a chainage range and converts them to and from a
' comma-separated record tagged "BATTERS". In memory, a blank numeric field is a large negative
' sentinel: convert produces it from a blank field and AddToString writes it back as a blank, so a
' blank survives a load and save. Field 7 carries the constant-slope flag between the start and
' end values. Fields 12 to 14 carry the alignment and side-control text.
Option Compare Text

Public Class clsAddSlopeBatters
    Public dataString As String
    Public startChainage As Double, endChainage As Double
    Public startLeftCut As Double, startLeftFill As Double
    Public startRightCut As Double, startRightFill As Double
    Public endLeftCut As Double, endLeftFill As Double
    Public endRightCut As Double, endRightFill As Double
    Public constantSlope As Boolean
    Public leftAlign As String, rightAlign As String, sideControl As String
    Public Function makeARDString() As String
        Dim s As String
        s = "BATTERS,"
        AddToString(s, startChainage)
        AddToString(s, endChainage)
        AddToString(s, startLeftCut)
        AddToString(s, startLeftFill)
        AddToString(s, startRightCut)
        AddToString(s, startRightFill)
        ' The flag is written as "1" or "0" at field 7, between the start and end cut/fill values,
        ' matching the index splitString reads.
        If constantSlope = True Then
            s = s & "1,"
        Else
            s = s & "0,"
        End If
        AddToString(s, endLeftCut)
        AddToString(s, endLeftFill)
        AddToString(s, endRightCut)
        AddToString(s, endRightFill)
        s = s & leftAlign & ","
        s = s & rightAlign & ","
        s = s & sideControl & ","
        makeARDString = s
    End Function

    '
    '--------------------------------------------------------------------------------
    Private Sub AddToString(ByRef startStr As String, ByRef value As Double)
        '--------------------------------------------------------------------------------
        If value > -1 * 10 ^ 29 Then
            startStr = startStr & Trim(myUtility.fPbFormat(value, 10, 3)) & ","
        Else
            startStr = startStr & " ,"
        End If
    End Sub
    '
    '--------------------------------------------------------------------------------
    Public Sub splitString(ByRef theString As String)
        '--------------------------------------------------------------------------------
        dataString = theString
        Dim bits() As String, c As String
        bits = Split(dataString, ",")
        ' Fields 1 to 11 are read without error handling, so a record with fewer than 12 elements
        ' raises an out-of-range exception to the caller.
        c = bits(1) : startChainage = convert(c)
        c = bits(2) : endChainage = convert(c)
        c = bits(3) : startLeftCut = convert(c)
        c = bits(4) : startLeftFill = convert(c)
        c = bits(5) : startRightCut = convert(c)
        c = bits(6) : startRightFill = convert(c)
        ' Any nonzero number counts as constant, e.g. "1" or "2"; "0", blank or non-numeric text
        ' gives False.
        If Val(bits(7)) = 0 Then
            constantSlope = False
        Else
            constantSlope = True
        End If
        c = bits(8) : endLeftCut = convert(c)
        c = bits(9) : endLeftFill = convert(c)
        c = bits(10) : endRightCut = convert(c)
        c = bits(11) : endRightFill = convert(c)
        ' The alignment and side-control fields are optional; missing ones keep their earlier
        ' values.
        On Error Resume Next
        leftAlign = Trim(bits(12))
        rightAlign = Trim(bits(13))
        sideControl = Trim(bits(14))
    End Sub
    '
    '--------------------------------------------------------------------------------
    Private Function convert(ByRef aStr As String) As Double
        '--------------------------------------------------------------------------------
        If Trim(aStr) = "" Then
            convert = -1 * 10 ^ 30
        Else
            convert = Val(aStr)
        End If
    End Function
    '
    '--------------------------------------------------------------------------------
    Public Function createInterpolatedStringLeft(ByRef chainage As Double) As String
        '--------------------------------------------------------------------------------
        createInterpolatedStringLeft = ""
    End Function
    '
    '--------------------------------------------------------------------------------
    Public Function createInterpolatedStringRight(ByRef chainage As Double) As String
        '--------------------------------------------------------------------------------
        createInterpolatedStringRight = ""
    End Function

End Class
