Namespace Global.RoadsDrainsCommunicator
    ''' <summary>
    ''' One pipe as the drainage side hands it over: its ends in plan (1 upstream, 2 downstream),
    ''' invert and obvert levels at each end, and its size. A box culvert has isBox set and its outer
    ''' size in externalWidth and externalHeight.
    ''' </summary>
    Public Class clsCommonPipe
        Public pipeID As String
        Public pipeClass As String
        Public x1US As Double
        Public y1US As Double
        Public x2DS As Double
        Public y2DS As Double
        Public usInvert1 As Double
        Public usObvert1 As Double
        Public dsInvert2 As Double
        Public dsObvert2 As Double
        Public internalHeight As Double
        Public externalHeight As Double
        Public externalWidth As Double
        Public isBox As Boolean
    End Class
End Namespace
