''' <summary>
''' Profile text item for chainage labels: key prefix HCH8, heading "Chainage" and group "C". Keying
''' and storage come from the base class.
''' </summary>
Public Class clsPlotTextProfileItemsChainage
    Inherits clsPlotTextProfileItemsBASE

    Public Sub New()
        MyBase.New()
    End Sub


    Public Overrides Function FID() As String
        Return "HCH8"
    End Function

    Public Overrides Function formheading() As String
        Return "Chainage"
    End Function

    Public Overrides Function groupType() As String
        Return "C"
    End Function
End Class
