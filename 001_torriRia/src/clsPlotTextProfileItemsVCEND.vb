''' <summary>
''' Profile text item with key prefix VCE2 and heading "VC End", in group "V"; the base class builds
''' its keys.
''' </summary>
Public Class clsPlotTextProfileItemsVCEnd
    Inherits clsPlotTextProfileItemsBASE

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Function FID() As String
        Return "VCE2"
    End Function

    Public Overrides Function formheading() As String
        Return "VC End"
    End Function
    Public Overrides Function groupType() As String
        Return "V"
    End Function
End Class
