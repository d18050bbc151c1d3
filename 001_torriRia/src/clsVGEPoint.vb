''' <summary>
''' A single profile sample: chainages, plan position and level.
''' </summary>
Public Class clsVGEPoint
    Public distanceChainage As Double
    Public plottedChainage As Double
    Public referenceChainage As Double
    Public x As Double
    Public y As Double
    Public level As Double

End Class
