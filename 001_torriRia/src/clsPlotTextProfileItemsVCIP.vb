''' <summary>
''' Profile text item with key prefix VCI4 and heading "VC IP", in group "V"; the base class builds
''' its keys.
''' </summary>
Public Class clsPlotTextProfileItemsVCIP
    Inherits clsPlotTextProfileItemsBASE

    Public Sub New()
        MyBase.New()
    End Sub
    Public Overrides Function FID() As String
        Return "VCI4"
    End Function

    Public Overrides Function formheading() As String
        Return "VC IP"
    End Function
    Public Overrides Function groupType() As String
        Return "V"
    End Function
End Class
