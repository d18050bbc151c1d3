''' <summary>
''' Profile text item with key prefix PD9 and heading "Pipe Details", in group "P"; the base class
''' builds its keys.
''' </summary>
Public Class clsPlotTextProfileItemsPipeDetails
    Inherits clsPlotTextProfileItemsBASE

    Public Sub New()
        MyBase.New()
    End Sub


    Public Overrides Function FID() As String
        Return "PD9"
    End Function

    Public Overrides Function formheading() As String
        Return "Pipe Details"
    End Function
    Public Overrides Function groupType() As String
        Return "P"
    End Function
End Class
