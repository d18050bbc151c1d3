' Carries only its fid. makeString writes the fid alone, and breakString keeps just the first
' "|"-delimited field of the input, so any later fields are ignored.
Option Compare Text

Public Class clsMMTrim
    Implements torriRia.ImodelManager
    Private _fID As String = "mmTrim"
    Public Sub breakString(ByVal data As String)
        Dim DSArray() As String
        DSArray = Split(data, "|")
        On Error Resume Next
        _fID = DSArray(0)
    End Sub
    Public Function makeString() As String
        Return _fID
    End Function
    Public Function fid() As String Implements ImodelManager.fid
        Return _fID
    End Function

End Class
