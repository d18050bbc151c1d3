''' <summary>
''' Profile text item with key prefix PR10 and heading "Pit Rim", in group "P"; the base class
''' builds its keys.
''' </summary>
Public Class clsPlotTextProfileItemsRIMStuff
    Inherits clsPlotTextProfileItemsBASE

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Function FID() As String
        Return "PR10"

    End Function

    Public Overrides Function formheading() As String
        Return "Pit Rim"
    End Function
    Public Overrides Function groupType() As String
        Return "P"
    End Function
End Class
