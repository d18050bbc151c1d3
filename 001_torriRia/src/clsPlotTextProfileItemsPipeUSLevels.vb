''' <summary>
''' Profile text item with key prefix PS12 and heading "Pipe US", in group "P"; the base class
''' builds its keys.
''' </summary>
Public Class clsPlotTextProfileItemsPipeUSLevels
    Inherits clsPlotTextProfileItemsBASE

    Public Sub New()
        MyBase.New()
    End Sub


    Public Overrides Function FID() As String
        Return "PS12"
    End Function

    Public Overrides Function formheading() As String
        Return "Pipe US"
    End Function
    Public Overrides Function groupType() As String
        Return "P"
    End Function
End Class
