''' <summary>
''' Pit type object, referenced by clsWaterNetworkPit.pitType, with only a default constructor.
''' </summary>
Public Class clsWaterNetworkPitType
    Sub New()
        MyBase.New()

    End Sub

End Class
