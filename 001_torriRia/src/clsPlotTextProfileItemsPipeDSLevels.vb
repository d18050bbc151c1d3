''' <summary>
''' Profile text item with key prefix PS13 and heading "Pipe DS", in group "P"; the base class
''' builds its keys.
''' </summary>
Public Class clsPlotTextProfileItemsPipeDSLevels
    Inherits clsPlotTextProfileItemsBASE

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Function FID() As String
        Return "PS13"
    End Function

    Public Overrides Function formheading() As String
        Return "Pipe DS"
    End Function
    Public Overrides Function groupType() As String
        Return "P"
    End Function
End Class
