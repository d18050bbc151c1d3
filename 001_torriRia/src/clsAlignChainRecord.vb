''' <summary>
''' Plain record of a 3D point with an alignment number, two chainages and a location.
''' </summary>
Public Class clsAlignChainRecord
    Public x As Double
    Public y As Double
    Public z As Double
    Public alignNum As Integer
    Public checkChainage As Double
    Public startEndChainage As Double
    Public location As startEnd
End Class
