''' <summary>
''' How a pipe (mainPipe) meets a pipe of another network (foreignPipe): an intersection or a
''' projection along it, with the distances measured to the pits of both and the foreign pipe's
''' width projected onto the main one. The numbers end each name as they are listed in reports.
''' </summary>
Public Class clsPipeClash
    Public projectionsType As pipeClash
    Public mainPipe As clsDrainPipes
    Public foreignPipe As clsDrainPipes
    Public dsPitDistanceForeignPipe2 As Double
    Public usPitDistanceForeignPipe3 As Double
    Public distanceMAIN4 As Double
    Public projectedWidthOnMain5 As Double
    Public projectedWidthOnMainDS6 As Double
    Public projectedWidthOnMainUS7 As Double
    Public projDist1OnMain8 As Double
    Public projDist2OnMain9 As Double
    Public projDist1OnForeign10 As Double
    Public projDist2OnForeign11 As Double
End Class
