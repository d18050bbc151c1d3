''' <summary>
''' Profile text item for the start of a horizontal curve: key prefix HCB6, heading "HC Start", in
''' group "H".
''' </summary>
Public Class clsPlotTextProfileItemsHBEGIN
    Inherits clsPlotTextProfileItemsBASE

    Public Sub New()
        MyBase.New()
    End Sub


    Public Overrides Function FID() As String
        Return "HCB6"
    End Function

    Public Overrides Function formheading() As String
        Return "HC Start"
    End Function

    Public Overrides Function groupType() As String
        Return "H"
    End Function
End Class
