''' <summary>
''' Holds one pipe end's invert level and a lock with a single saved slot. Obvert, bottom and top
''' levels are computed from the invert and the dimensions of actualpIPE, and setting any of them
''' rewrites invertLevel, so actualpIPE must be assigned before they are used.
''' </summary>
Public Class clsWaterNetworkPipeLevels
    Public actualpIPE As IPipeType
    Public invertLevel As Double

    Public lock As pipelock
    Public locksavedValue As pipelock
    Sub restore()
        Me.lock = Me.locksavedValue
    End Sub
    Sub save()
        Me.locksavedValue = Me.lock
    End Sub
    Sub clear()
        Me.lock = pipelock.NoLock
    End Sub
    Sub New()
        MyBase.New()
        ' -9999999 marks an invert that has not been set.
        Me.invertLevel = -9999999
    End Sub

    Public Property obvertLevel As Double

        Get
            ' With invert 100 and internal diameter 0.3 the obvert is 100.3; setting the obvert to
            ' 101 stores an invert of 100.7.
            Return Me.invertLevel + Me.actualpIPE.internalDiameter3
        End Get
        Set(ByVal value As Double)
            Me.invertLevel = value - Me.actualpIPE.internalDiameter3

        End Set
    End Property
    Public Property bottomLevel As Double

        Get
            Return Me.invertLevel - Me.actualpIPE.bottomwallthicknessD
        End Get
        Set(ByVal value As Double)
            Me.invertLevel = value + Me.actualpIPE.bottomwallthicknessD

        End Set
    End Property
    Public Property toplevel As Double

        Get
            Return Me.invertLevel + Me.actualpIPE.internalDiameter3 + Me.actualpIPE.topwallthicknessD
        End Get
        Set(ByVal value As Double)
            Me.invertLevel = value - Me.actualpIPE.internalDiameter3 - Me.actualpIPE.topwallthicknessD

        End Set
    End Property
End Class
