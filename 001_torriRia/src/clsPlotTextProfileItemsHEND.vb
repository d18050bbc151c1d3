''' <summary>
''' Profile text item for the end of a horizontal curve: key prefix HCE7, heading "HC End", in group
''' "H".
''' </summary>
Public Class clsPlotTextProfileItemsHEND
    Inherits clsPlotTextProfileItemsBASE

    Public Sub New()
        MyBase.New()
    End Sub


    Public Overrides Function FID() As String
        Return "HCE7"
    End Function

    Public Overrides Function formheading() As String
        Return "HC End"
    End Function

    Public Overrides Function groupType() As String
        Return "H"
    End Function
End Class
