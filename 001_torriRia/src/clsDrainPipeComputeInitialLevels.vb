' Works out starting invert levels for one drainage pipe. It lowers the upstream and downstream
' inverts until they meet minimum cover at each end, a minimum drop below the lowest incoming
' invert, minimum slope, and clearance below the surface profile. computeLevels drives the
' process: getStarted seeds the working inverts and reads slope and wall data, then each IFLower
' setter turns a ceiling (ground minus cover, outside top or obvert) into an invert and applies it
' only if it is below the current value. Lowering the upstream invert through the AdjustDS setters
' also pushes the downstream invert down to keep the minimum slope. Each setter changes a level
' only when that end's lock is NoLock.
Option Compare Text

Public Class clsDrainPipeComputeInitialLevels
    Public basePipe As clsDrainPipeOnBranch
    Public selectedPipe As iPipe
    Public network As clsDrainBranchingNetwork1NOGOOD
    ''' <summary>
    ''' Working upstream invert. It starts at 1.0E+30, meaning no limit yet, unless getStarted
    ''' copies in a hard-locked level, so the first IFLower call on a free end always takes effect.
    ''' </summary>
    Public mUSInvert2 As Double
    Public mDSInvert1 As Double
    Public minSlope As Double
    Public TOPwallThickness As Double
    Public bottomWallThickness As Double
    Public incomingHGL As Double
    Public lowestUSInvert As Double
    Public groundlevelUS2 As Double
    Public groundLevelDS1 As Double
    Public Sub getStarted()

        ' Both inverts start at 1.0E+30 so any real level compares lower; only hard-locked ends
        ' get their actual levels here.
        Me.mDSInvert1 = 1.0E+30
        Me.mUSInvert2 = 1.0E+30

        If Me.basePipe.DSLock1 = pipelock.HardLock Then Me.mDSInvert1 = Me.basePipe.pipeObject.dsInvertLevel1
        If Me.basePipe.USLock2 = pipelock.HardLock Then Me.mUSInvert2 = Me.basePipe.pipeObject.usInvertLevel2


        ' The design data holds slope as a percentage, so 0.5 becomes 0.005 m per m.
        Me.minSlope = Me.network.networkDesignData.txtdMinimumSlopePercen / 100.0#
        Me.TOPwallThickness = Me.selectedPipe.actualPipe.topwallthicknessD
        Me.bottomWallThickness = Me.selectedPipe.actualPipe.bottomwallthicknessD


        ' With the upstream end fixed and the downstream end free, seed the downstream invert at
        ' minimum slope; for example, US invert 10.0, length 40 and slope 0.005 give 9.8.
        If Me.basePipe.USLock2 = pipelock.HardLock Then
            If Me.basePipe.DSLock1 = pipelock.NoLock Then
                Me.mDSInvert1 = Me.mUSInvert2 - Me.basePipe.pipeLength * Me.minSlope

            End If
        End If

    End Sub
    Public Function computeLevels() As Boolean

        ' Nothing to compute when both end levels are locked; allLocked is the stricter case of
        ' levelsLocked.
        If Me.basePipe.allLocked Then Return False
        If Me.basePipe.levelsLocked Then Return False

        ' getStarted must run first so the sentinels, slope and wall thicknesses are in place for
        ' the setters below.
        Me.getStarted()

        Dim cover5 As Double = Me.selectedPipe.actualPipe.cover5

        ' Constraints go in order: cover at the upstream end (ground 100.0, cover 0.6, diameter
        ' 0.45, top wall 0.05 give invert 98.9), then minimum drop below the lowest incoming
        ' invert, then cover at the downstream end; each only lowers levels, so the deepest
        ' requirement wins.
        Me.setUSTOP2IFLower = groundlevelUS2 - cover5
        Me.setUSInvert2IFLower = lowestUSInvert - Me.network.networkDesignData.txtdMinDropm

        Me.setDSTOP1IFLower = Me.groundLevelDS1 - Me.selectedPipe.actualPipe.cover5


        ' Least clearance between the surface profile and the pipe top, less the cover; a negative
        ' value is the shortfall and both inverts drop by it, though a locked end does not move.
        Dim distance As Double = Me.pipeToProfileDistance - cover5
        If distance < 0 AndAlso Me.basePipe.profilePVIsDStoUS IsNot Nothing Then
            Me.setDSInvert1 = Me.setDSInvert1 + distance
            Me.setUSInvert2 = Me.setUSInvert2 + distance
        End If
        Return True


    End Function
    ''' <summary>
    ''' Takes an upstream invert and applies it, with the slope knock-on to the downstream end, only
    ''' if it is below the current one.
    ''' </summary>
    Public WriteOnly Property setUSInvert2IFLower As Object

        Set(value As Object)
            If Me.basePipe.USLock2 = pipelock.NoLock Then
                If value < Me.mUSInvert2 Then
                    Me.setUSInvert2AdjustDS = value
                End If

            End If
        End Set
    End Property
    ''' <summary>
    ''' Converts a ceiling for the outside top of the pipe into an invert by removing the internal
    ''' diameter and top wall thickness.
    ''' </summary>
    Public WriteOnly Property setUSTOP2IFLower As Object

        Set(value As Object)
            If Me.basePipe.USLock2 = pipelock.NoLock Then
                Dim invertUS2 As Double = value - Me.selectedPipe.actualPipe.internalDiameter3 - Me.TOPwallThickness
                If invertUS2 < Me.mUSInvert2 Then
                    Me.setUSInvert2AdjustDS = invertUS2
                End If

            End If
        End Set
    End Property
    ''' <summary>
    ''' Same as setUSTOP2IFLower but for the obvert, so only the internal diameter is removed.
    ''' </summary>
    Public WriteOnly Property setUSOBVERT2IFLower As Object

        Set(value As Object)
            If Me.basePipe.USLock2 = pipelock.NoLock Then
                Dim invertUS2 As Double = value - Me.selectedPipe.actualPipe.internalDiameter3
                If invertUS2 < Me.mUSInvert2 Then
                    Me.setUSInvert2AdjustDS = invertUS2
                End If

            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike the IFLower setters, this can raise the level, and it never touches the downstream
    ''' end.
    ''' </summary>
    Public Property setUSInvert2 As Double
        Get
            Return Me.mUSInvert2
        End Get
        Set(value As Double)
            If Me.basePipe.USLock2 = pipelock.NoLock Then
                Me.mUSInvert2 = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets the upstream invert, then lowers the downstream invert if needed so the fall over
    ''' pipeLength is at least minSlope; a downstream level that is already lower is kept.
    ''' </summary>
    Public Property setUSInvert2AdjustDS As Double
        Get
            Return Me.mUSInvert2
        End Get
        Set(value As Double)
            If Me.basePipe.USLock2 = pipelock.NoLock Then
                Me.mUSInvert2 = value
                Dim dsInvert1 As Double = Me.mUSInvert2 - Me.minSlope * Me.basePipe.pipeLength
                If dsInvert1 < Me.mDSInvert1 Then
                    Me.setDSInvert1 = dsInvert1
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The other setters write the downstream invert through this setter, so a locked downstream
    ''' end ignores every change.
    ''' </summary>
    Public Property setDSInvert1 As Double
        Get
            Return Me.mDSInvert1
        End Get
        Set(value As Double)
            If Me.basePipe.DSLock1 = pipelock.NoLock Then
                Me.mDSInvert1 = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Works on the outside top level: top = invert + internal diameter + top wall thickness.
    ''' </summary>
    Public Property setUSTop2AdjustDS As Double
        Get
            Return Me.mUSInvert2 + Me.selectedPipe.actualPipe.internalDiameter3 + Me.TOPwallThickness
        End Get
        Set(value As Double)
            If Me.basePipe.USLock2 = pipelock.NoLock Then
                Me.mUSInvert2 = value - Me.selectedPipe.actualPipe.internalDiameter3 - Me.TOPwallThickness
                Dim dsInvert1 As Double = Me.mUSInvert2 - Me.minSlope * Me.basePipe.pipeLength
                If dsInvert1 < Me.mDSInvert1 Then
                    Me.setDSInvert1 = dsInvert1
                End If
            End If
        End Set
    End Property

    Public Property setDSTOP1 As Double
        Get
            Return Me.mDSInvert1 + Me.selectedPipe.actualPipe.internalDiameter3 + Me.TOPwallThickness
        End Get
        Set(value As Double)
            If Me.basePipe.DSLock1 = pipelock.NoLock Then
                Me.setDSInvert1 = value - Me.selectedPipe.actualPipe.internalDiameter3 - Me.TOPwallThickness
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lowers the downstream invert to sit under the given top level, only if that is below the
    ''' current invert.
    ''' </summary>
    Public WriteOnly Property setDSTOP1IFLower As Double
        Set(value As Double)
            If Me.basePipe.DSLock1 = pipelock.NoLock Then
                Dim invert1 As Double = value - Me.selectedPipe.actualPipe.internalDiameter3 - Me.TOPwallThickness
                If invert1 < Me.mDSInvert1 Then
                    setDSInvert1 = invert1
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Smallest vertical gap from pipe top to surface, found at each profile point by linear
    ''' interpolation of the top level between the pipe's end chainages, using basePipe.pipeObject
    ''' dimensions. Returns 0 with no profile and 1.0E+30 for an empty one.
    ''' </summary>
    Public Function pipeToProfileDistance() As Double
        Dim minvalue As Double = 1.0E+30
        Dim profilevalue As Double
        If Me.basePipe.profilePVIsDStoUS Is Nothing Then Return 0
        Dim dststartlevel As Double = Me.mDSInvert1 + basePipe.pipeObject.actualPipe.internalDiameter3 + basePipe.pipeObject.actualPipe.topwallthicknessD
        Dim dsendlevel As Double = Me.mUSInvert2 + basePipe.pipeObject.actualPipe.internalDiameter3 + basePipe.pipeObject.actualPipe.topwallthicknessD
        For Each lpvi As clsMYPVI In Me.basePipe.profilePVIsDStoUS
            profilevalue = lpvi.elevation - myUtility.RoadPtsInterpolate(basePipe.dsChainageOnBranch1, dststartlevel, basePipe.usChainageOnBranch2, dsendlevel, lpvi.station)
            minvalue = Math.Min(profilevalue, minvalue)
        Next
        Return minvalue
    End Function

End Class
