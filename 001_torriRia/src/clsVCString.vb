' Packs one IP's chainage, level, length, protect and ipSaved into a comma-separated string and
' parses it back with Val, which expects exactly that field order and fails with fewer than five
' fields.
Option Compare Text

Imports rallavioAssemblyOne

Public Class clsVCString
    Public chain, level, length As Double
    Public protect, ipSaved As Integer
    Public Function makeRALLAVIOString() As String

        Dim txt As String = ""

        txt = txt & Trim(myUtility.fPbFormat(chain, 10, 3)) & ","
        txt = txt & Trim(myUtility.fPbFormat(level, 10, 3)) & ","
        txt = txt & Trim(myUtility.fPbFormat(length, 10, 3)) & ","
        txt = txt & Trim(Str(protect)) & ","
        txt = txt & Trim(Str(ipSaved))

        Return txt

    End Function
    Public Sub breakString(ByRef param As String)
        Dim parts() As String = Split(param, ",")
        chain = Val(parts(0))
        level = Val(parts(1))
        length = Val(parts(2))
        protect = Val(parts(3))
        ipSaved = Val(parts(4))
    End Sub
End Class
