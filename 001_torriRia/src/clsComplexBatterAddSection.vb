' Parses, rebuilds and prints a section item stored as a two-field separator-delimited record
' whose second field is the label. It can print either to a file number or to a report line list.
Option Compare Text
Public Class clsComplexBatterAddSection
    Public label As String
    Public paramData As String
    Public Sub breakString(ByRef param As String)
        paramData = param
        Dim s() As String
        s = Split(param, zdat.cSep)
        label = s(1)
    End Sub
    ''' <summary>
    ''' useNumber is optional and defaults to False, so callers get the t member of ts(3) unless
    ''' they ask for a.
    ''' </summary>
    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        If useNumber = True Then
            makeARDString = ts(3).a & zdat.cSep & label
        Else
            makeARDString = ts(3).t & zdat.cSep & label
        End If
    End Function
    Public Sub printIt(ByRef fNum As Integer)
        PrintLine(fNum, Space(1))
        Dim aString As String
        aString = GETTEXT(6796, "ITEM Section")
        Dim addSpaces As String
        addSpaces = "     "
        PrintLine(fNum, aString, addSpaces, label)
    End Sub
    Public Sub printIt(ByRef fnum As List(Of String))
        printLine1(fnum, Space(1))
        Dim aString As String
        aString = GETTEXT(6796, "ITEM Section")
        Dim addSpaces As String
        addSpaces = "  "
        printLine1(fnum, aString + addSpaces + label)
    End Sub
End Class
