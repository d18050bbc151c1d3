''' <summary>
''' Profile text item with key prefix VCL5 and heading "VC Hi/Low", grouped under "V" with the other
''' vertical curve items.
''' </summary>
Public Class clsPlotTextProfileItemsHILO
    Inherits clsPlotTextProfileItemsBASE

    Public Sub New()
        MyBase.New()
    End Sub
    Public Overrides Function FID() As String
        Return "VCL5"
    End Function

    Public Overrides Function formheading() As String
        Return "VC Hi/Low"
    End Function

    Public Overrides Function groupType() As String
        Return "V"
    End Function
End Class
