Public Class clsOldService
    ''' <summary>
    ''' Some of this data can also live in the pipe services in clsoldDrainage 
    ''' </summary>
    ''' <remarks>Not sure which form will be the same.</remarks>
    Public cboServiceName As String
    ''' <summary>
    ''' Kept as text; passInService converts these with Val, so non-numeric text becomes 0.
    ''' </summary>
    Public txtSServiceCoverMM As String
    Public txtSServiceTopClearanceMM As String
    Public txtSServiceSideClearanceMM As String
    Public txtSServiceBottomClearanceMM As String

    Public txtDCircleDiameterMM As Double
    Public txtDRectangleHeightMM As Double
    Public txtDRectangleWidthMM As Double
    ''' <summary>
    ''' passInService reads 1 as circle and 2 as rectangle; any other value only recomputes the
    ''' numeric cover and clearances from the existing text.
    ''' </summary>
    Public optServiceType As Integer

    Public txtSDescription As String
    Public txtDwallThickness As Double


End Class
