' Parses, rebuilds and prints a single label item held in a separator-delimited record.
' breakString and makeARDString use the same two-field layout, so a parsed record can be written
' back.
Option Compare Text
Public Class clsComplexBatterAddLabel
    Implements IFormReader
    Public label As String
    Public paramData As String
    Public useNumber As Boolean
    Sub New()

    End Sub

    Public Sub breakString(param As String) Implements IFormReader.breakString
        paramData = param
        Dim s() As String
        s = Split(param, zdat.cSep)
        ' Field 0, the record's leading token, is skipped, so the record needs at least two fields
        ' for field 1 to become the label.
        label = s(1)
    End Sub
    Public Function makeARDString() As String Implements IFormReader.makeARDString
        ' useNumber picks the a or t member of ts(4) as field 0, and the label follows as field 1,
        ' matching what breakString reads.
        If useNumber = True Then
            makeARDString = ts(4).a & zdat.cSep & label
        Else
            makeARDString = ts(4).t & zdat.cSep & label
        End If
    End Function
    Public Sub printIt(ByRef fnum As List(Of String))
        printLine1(fnum, Space(1))

        Dim aString As String
        aString = GETTEXT(6795, "ITEM GOTO Label")
        Dim indent As String
        indent = "   "
        printLine1(fnum, aString, indent, label)
    End Sub

    Public Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm
    End Sub


    Public Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm
    End Sub
End Class
