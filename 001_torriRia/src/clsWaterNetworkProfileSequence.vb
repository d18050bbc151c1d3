''' <summary>
''' Holds pit1No and declares the profile operations for a sequence: interpolating levels by
''' chainage, deciding direction, and drawing the profile and pipes through a clsEyeShotWrapper.
''' highlowProfile takes the same chainage range and clsMaxMinXY as the pipe version, but without
''' the direction and running-chainage arguments.
''' </summary>
Public Class clsWaterNetworkProfileSequence

    Public pit1No As Integer

    Sub New()
        MyBase.New()

    End Sub
    Function interpolateProfile(ByVal chainage As Double, ByRef level As Double) As Boolean

    End Function
    Sub drawProfile(ByVal eyeShWR As clsEyeShotWrapper)

    End Sub
    Function directionOK() As Boolean

    End Function
    Function figureChainage(ByVal direct As Boolean, ByVal chainage As Double) As Double

    End Function
    Sub drawPipes(ByVal eyeShWR As clsEyeShotWrapper, ByVal selectedPipeNo As Integer)

    End Sub
    Sub draw(ByVal eyeShWR As clsEyeShotWrapper, ByVal selectedPipe As Integer)


    End Sub

    Function interpolateRunningLevel(ByVal runningChainage As Double) As Double


    End Function
    Sub highlowProfile(ByVal firstchainage As Double, ByVal secondchainage As Double, ByVal maxmin As clsMaxMinXY)


    End Sub

End Class
