''' <summary>
''' Pairs one level value with the contour settings that apply to it.
''' </summary>
Public Class clscontourValueAndSetting
    Public value As Double
    Public setting As contourType
End Class
