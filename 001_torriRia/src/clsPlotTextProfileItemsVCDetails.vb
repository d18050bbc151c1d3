''' <summary>
''' Profile text item with key prefix VCD3 and heading "VC Details", in group "V"; the base class
''' builds its keys.
''' </summary>
Public Class clsPlotTextProfileItemsVCDetails
    Inherits clsPlotTextProfileItemsBASE

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Function FID() As String
        Return "VCD3"
    End Function

    Public Overrides Function formheading() As String
        Return "VC Details"
    End Function
    Public Overrides Function groupType() As String
        Return "V"
    End Function
End Class
