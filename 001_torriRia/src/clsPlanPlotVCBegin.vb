''' <summary>
''' Profile text item whose key prefix is PVCB, with heading "VC Begin" and group "V"; keying and
''' storage come from clsPlotTextProfileItemsBASE.
''' </summary>
Public Class clsPlanPlotVCBegin
    Inherits clsPlotTextProfileItemsBASE

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Function FID() As String
        Return "PVCB"
    End Function

    Public Overrides Function formheading() As String
        Return "VC Begin"
    End Function
    Public Overrides Function groupType() As String
        Return "V"
    End Function
End Class
