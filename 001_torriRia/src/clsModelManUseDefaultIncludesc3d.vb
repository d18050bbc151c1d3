' Keeps only an active flag for the c3d default includes, written after a header from ts(43) and
' read back from field 1, without any of the ITrimming members.
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary

Public Class clsModelManUseDefaultIncludesc3d
    Public chkActive As String


    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim RetStr As String
        If useNumber Then
            RetStr = ts(43).a & zdat.cSep
        Else
            RetStr = ts(43).t & zdat.cSep
        End If

        ' No separator follows the flag.
        RetStr = RetStr & chkActive
        makeARDString = RetStr
    End Function
    Sub breakString(ByRef param As String)
        Dim DummyArray() As String
        DummyArray = Split(param, zdat.cSep, , CompareMethod.Text)
        chkActive = DummyArray(1)
    End Sub
End Class
