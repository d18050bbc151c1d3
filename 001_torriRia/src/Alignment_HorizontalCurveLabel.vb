''' <summary>
''' Two plain holders pair a plan point's x and y with its chainage and offset along an alignment;
''' clsAlignIntersectionPt sets all four fields in its constructor.
''' </summary>
Public Class clsAlignLineIntersection
    Public chainage As Double
    Public offset As Double
    Public x As Double
    Public y As Double
End Class
Public Class clsAlignIntersectionPt
    Public x As Double
    Public y As Double
    Public chainage As Double
    Public offset As Double
    Public Sub New(ByVal x1 As Double, ByVal y1 As Double, ByVal ch1 As Double, ByVal off1 As Double)
        x = x1
        y = y1
        chainage = ch1
        offset = off1
    End Sub
End Class
