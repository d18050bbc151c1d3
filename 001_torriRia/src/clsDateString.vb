Option Compare Text

''' <summary>
''' Converts the current local time to a bar-separated year-to-millisecond string and parses such a
''' string back into a Date, both through the shared public dateTime field. makeDateString
''' overwrites dateTime and currentDateTimeString, while breakDateTimeString overwrites only
''' dateTime.
''' </summary>
Public Class clsDateString
    Public dateTime As Date
    Public currentDateTimeString As String
    Public Function makeDateString() As String
        dateTime = Now
        ' Every field after the year is zero-padded. breakDateTimeString reads this same
        ' bar-separated order back.
        Dim holdDate As String = dateTime.Year & "|" & dateTime.Month.ToString.PadLeft(2, "0") & "|" & dateTime.Day.ToString.PadLeft(2, "0") & "|" & dateTime.Hour.ToString.PadLeft(2, "0") & "|" & dateTime.Minute.ToString.PadLeft(2, "0") & "|" & dateTime.Second.ToString.PadLeft(2, "0") & "|" & dateTime.Millisecond.ToString.PadLeft(3, "0")
        currentDateTimeString = holdDate
        Return holdDate
    End Function
    Public Sub breakDateTimeString(ByVal data As String)
        '    dateTime            year|month|day|hour|min|sec|millisec
        Dim temp As String = data & " |||||||||"
        Dim splitValues() As String = Split(temp, "|")
        Dim yr As Integer = Val(splitValues(0))
        Dim mo As Integer = Val(splitValues(1))
        Dim day As Integer = Val(splitValues(2))
        Dim hr As Integer = Val(splitValues(3))
        Dim min As Integer = Val(splitValues(4))
        Dim secs As Integer = Val(splitValues(5))
        Dim milli As Integer = Val(splitValues(6))
        ' Zeroed fields still fail here: input holding only year and month gives day 0, which this
        ' constructor rejects with an exception.
        dateTime = New Date(yr, mo, day, hr, min, secs, milli)
    End Sub
End Class
