''' <summary>
''' Plain data holders for a pipe, each with an offset count and two sets of distance, offset and
''' level, plus size, description and class text; the draw variant also keeps a half-width per set
''' and gives its size in millimetres.
''' </summary>
Public Class PipeDrawType

    Public numOffsets As Integer
    Public dist1 As Double
    Public offset1 As Double
    Public level1 As Double

    Public dist2 As Double
    Public offset2 As Double
    Public level2 As Double

    Public DiameterMM As Double
    Public description As String
    Public Class_Renamed As String
    Public hWidth1 As Double
    Public hWidth2 As Double
    ''' <summary>
    ''' Created on construction, so each instance starts with its own clsCommonPipe object.
    ''' </summary>
    Public actualData As New RoadsDrainsCommunicator.clsCommonPipe
End Class

Public Class PipeStuffType
    Public numOffsets As Integer
    Public dist1 As Double
    Public offset1 As Double
    Public level1 As Double

    Public dist2 As Double
    Public offset2 As Double
    Public level2 As Double

    Public Diameter As Double               'Diameter of pipe - used for depth checking along pipe
    Public description As String
    Public Class_Renamed As String
    Public actualData As New RoadsDrainsCommunicator.clsCommonPipe
End Class
