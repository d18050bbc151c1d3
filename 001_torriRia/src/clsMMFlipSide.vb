' Holds two points as four coordinates and converts them to and from a "|"-delimited line whose
' first field is the fid. A field missing from the input leaves its coordinate unchanged because
' errors are resumed.
Option Compare Text

Public Class clsMMFlipSide
    Implements torriRia.ImodelManager
    Private _fID As String = "mmEditFlip"
    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double

    Public Sub breakString(ByVal data As String)
        Dim DSArray() As String
        DSArray = Split(data, "|")
        On Error Resume Next
        _fID = DSArray(0)
        x1 = Val(DSArray(1))
        y1 = Val(DSArray(2))
        x2 = Val(DSArray(3))
        y2 = Val(DSArray(4))
    End Sub
    Public Function makeString() As String
        Return _fID & "|" & x1.ToString & "|" & y1.ToString & "|" & x2.ToString & "|" & y2.ToString & "|"
    End Function
    Public Function fid() As String Implements ImodelManager.fid
        Return _fID
    End Function
End Class
