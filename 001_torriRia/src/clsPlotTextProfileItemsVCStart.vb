''' <summary>
''' Profile text item with key prefix VCS1 and heading "VC Start", in group "V"; the base class
''' builds its keys.
''' </summary>
Public Class clsPlotTextProfileItemsVCStart
    Inherits clsPlotTextProfileItemsBASE

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Function FID() As String
        Return "VCS1"
    End Function

    Public Overrides Function formheading() As String
        Return "VC Start"
    End Function

    Public Overrides Function groupType() As String
        Return "V"
    End Function
End Class
