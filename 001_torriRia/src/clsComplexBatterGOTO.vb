Public Class clsComplexBatterGOTO
    '#TitleString ITEM GOTO   , "Structure reference in
    '#VariableString txtGOTO Link to this structure (enter STRUCTURE reference) *, "AMANNOTE, AMANNOTE,"
    Public txtGOTO As String
    ''' <summary>
    ''' Field 0 is the item key, either the numbered form or the text form. Field 1 is the structure
    ''' reference.
    ''' </summary>
    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        If useNumber = True Then
            makeARDString = ts(7).a & zdat.cSep & txtGOTO
        Else
            makeARDString = ts(7).t & zdat.cSep & txtGOTO
        End If
    End Function
    Public Sub breakString(ByRef param As String)
        Dim params() As String
        params = Split(param, zdat.cSep, , vbTextCompare)
        ' Expects at least one separator. A string without one raises an error at params(1).
        txtGOTO = Trim(params(1))
    End Sub
    Public Sub printIt(ByRef fnum As List(Of String))
        Call printLine1(fnum, New String() {" "})
        Call printLine1(fnum, New String() {"ITEM GOTO ", "     ", txtGOTO})
    End Sub
End Class
