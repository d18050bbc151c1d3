''' <summary>
''' Profile text item with key prefix PS11 and heading "Pit Sump", in group "P"; the base class
''' builds its keys.
''' </summary>
Public Class clsPlotTextProfileItemsSumpStuff
    Inherits clsPlotTextProfileItemsBASE

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Function FID() As String
        Return "PS11"
    End Function

    Public Overrides Function formheading() As String
        Return "Pit Sump"
    End Function
    Public Overrides Function groupType() As String
        Return "P"
    End Function
End Class
