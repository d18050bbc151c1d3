' Holds a model name and an active flag, and writes or reads them as a ts(45) tag followed by two
' zdat.cSep fields. breakString throws when a record has fewer than three fields.
Option Compare Text

Public Class clsModelManIncludeModelc3d
    Public cboModelName As String
    Public chkActive As String

    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String

        Dim out$
        If useNumber Then
            out = ts(45).a & zdat.cSep
        Else
            out = ts(45).t & zdat.cSep
        End If

        out = out & cboModelName & zdat.cSep & chkActive

        Return out

    End Function
    Public Sub breakString(ByRef param As String)
        Dim temp$()
        temp = Split(param, zdat.cSep)
        cboModelName = Trim$(temp(1))
        chkActive = Trim$(temp(2))

    End Sub
End Class
