''' <summary>
''' Gives the level difference at a pit wall between an upstream and a downstream pipe, each
''' interpolated along its own length.
''' </summary>
Public Class clsPipesRealDrop0

    Public dsLevel As Double
    Public uslevel As Double
    Public length As Double
    Public distanceToPitWall As Double

End Class
Public Class clsPipesRealDrop
    Public dsPipe As clsPipesRealDrop0
    Public usPipe As clsPipesRealDrop0
    Public Sub New()
        dsPipe = New clsPipesRealDrop0
        usPipe = New clsPipesRealDrop0
    End Sub

    ''' <summary>
    ''' Each level is interpolated at distanceToPitWall from the pipe end at the pit; the result is
    ''' the usPipe level minus the dsPipe level.
    ''' </summary>
    Function realDrop() As Double
        Dim uplevel As Double
        Dim downLevel As Double

        With dsPipe
            myUtility.RoadPtsInterpolate(0, .uslevel, .length, .dsLevel, .distanceToPitWall, uplevel)
        End With

        With usPipe
            myUtility.RoadPtsInterpolate(0, .dsLevel, .length, .uslevel, .distanceToPitWall, downLevel)
        End With

        realDrop = downLevel - uplevel

    End Function
End Class
