''' <summary>
''' Point at a chainage: x and y coordinates plus cossq and sinsq.
''' </summary>
Public Class clsChainagePt
    Public chainage As Double
    Public x As Double
    Public y As Double
    Public cossq As Double
    Public sinsq As Double
End Class
