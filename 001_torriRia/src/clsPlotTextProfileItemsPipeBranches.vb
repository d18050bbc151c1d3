''' <summary>
''' Profile text item with key prefix PS14 and heading "Branch In", grouped under "P" with the other
''' pipe items.
''' </summary>
Public Class clsPlotTextProfileItemsPipeBranches
    Inherits clsPlotTextProfileItemsBASE

    Public Sub New()
        MyBase.New()
    End Sub


    Public Overrides Function FID() As String
        Return "PS14"
    End Function

    Public Overrides Function formheading() As String
        Return "Branch In"
    End Function
    Public Overrides Function groupType() As String
        Return "P"
    End Function
End Class
