Option Compare Text

''' <summary>
''' A chainage range tied to a subgrade table name. The tag always uses the text form from entry
''' 172, with no numbered option.
''' </summary>
Public Class clsAddV5SubgradeRegions
    Public dataString As String
    ''' <summary>
    ''' A chainage at or below -1E29 stands for a blank field. convert produces -1E30 for blank
    ''' text, and AddToString writes such values back as blank.
    ''' </summary>
    Public startChainage As Double, endChainage As Double
    Public tableName As String
    Public Function makeARDString() As String
        Dim s As String
        s = ts(172).t & ","
        ' AddToString takes s ByRef and appends to it in place, so no assignment is needed here.
        ' The record is tag, start, end and table name, each followed by a comma.
        AddToString(s, startChainage)
        AddToString(s, endChainage)
        s = s & tableName & ","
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
        ' There is no error handling here, so a record with fewer than four fields raises out of
        ' splitString.
        c = bits(1) : startChainage = convert(c)
        ' bits(0) is the tag and is skipped. convert turns a blank chainage into the -1E30
        ' sentinel rather than 0.
        c = bits(2) : endChainage = convert(c)
        tableName = Trim(bits(3))
    End Sub
    '
    '--------------------------------------------------------------------------------
    Private Function convert(ByRef aStr As String) As Double
        '--------------------------------------------------------------------------------
        If Trim(aStr) = "" Then
            convert = -1 * 10 ^ 30
        Else
            ' Val reads the leading number, so "12.5m" gives 12.5 and text with no leading number
            ' gives 0.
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
