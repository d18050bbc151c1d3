''' <summary>
''' Keeps one stored value, the invert level of a pipe. Obvert, top and bottom levels are worked out
''' from it using the attached pipe's internal diameter and wall thicknesses. Every setter turns the
''' level it is given back into an invert, so the invert remains the only stored level. With no pipe
''' attached, all four levels read as the invert. setPipe swaps the pipe while holding one chosen
''' level fixed.
''' </summary>
Public Class clsPipeLevels
    Dim _invertLevel As Double
    Private _pipe As IPipeType

    Public Property invertlevel() As Double
        Get
            Return _invertLevel
        End Get
        Set(value As Double)
            _invertLevel = value
        End Set
    End Property


    ''' <summary>
    ''' Obvert is invert plus internal diameter. Example: invert 10.0 with diameter 0.375 gives
    ''' 10.375; setting 10.375 stores 10.0 again.
    ''' </summary>
    Public Property obvertLevel As Double
        Get
            If _pipe Is Nothing Then
                Return _invertLevel

            Else
                Return _invertLevel + _pipe.internalDiameter3
            End If
        End Get
        Set(ByVal value As Double)
            If _pipe Is Nothing Then
                _invertLevel = value

            Else
                _invertLevel = value - _pipe.internalDiameter3
            End If
        End Set
    End Property
    ''' <summary>
    ''' Top is invert plus diameter plus top wall. Example: 10 + 0.375 + 0.05 = 10.425.
    ''' </summary>
    Public Property topLevel As Double
        Get
            If _pipe Is Nothing Then
                Return _invertLevel

            Else
                Return _invertLevel + _pipe.internalDiameter3 + _pipe.topwallthicknessD
            End If
        End Get
        Set(ByVal value As Double)
            If _pipe Is Nothing Then
                _invertLevel = value

            Else
                _invertLevel = value - _pipe.internalDiameter3 - _pipe.topwallthicknessD
            End If
        End Set
    End Property
    ''' <summary>
    ''' Bottom is invert minus bottom wall. Example: 10 - 0.06 = 9.94.
    ''' </summary>
    Public Property bottomLevel As Double
        Get
            If _pipe Is Nothing Then
                Return _invertLevel

            Else
                Return _invertLevel - _pipe.bottomwallthicknessD
            End If
        End Get
        Set(ByVal value As Double)
            If _pipe Is Nothing Then
                _invertLevel = value

            Else
                _invertLevel = value + _pipe.bottomwallthicknessD
            End If
        End Set
    End Property

    ''' <summary>
    ''' No pipe is attached, so every level reads back as this invert until setPipe is called.
    ''' </summary>
    Public Sub New(ByVal invertlevel As Double)
        _invertLevel = invertlevel
    End Sub

    ''' <summary>
    ''' Converts whichever level is given into an invert. If levelIs matches none of the four cases,
    ''' neither field is set.
    ''' </summary>
    Public Sub New(newpipe As IPipeType, levelIs As leveltokeep, level As Double)
        Select Case levelIs
            Case leveltokeep.invert
                _pipe = newpipe
                _invertLevel = level
            Case leveltokeep.obvert
                _invertLevel = level - newpipe.internalDiameter3
                _pipe = newpipe
            Case leveltokeep.bottom
                _invertLevel = level + newpipe.bottomwallthicknessD
                _pipe = newpipe
            Case leveltokeep.top
                _invertLevel = level - newpipe.topwallthicknessD - newpipe.internalDiameter3
                _pipe = newpipe
        End Select
    End Sub
    Public Sub setPipe(newpipe As IPipeType, keep As leveltokeep)

        Select Case keep
            ' Keeping the invert means obvert, top and bottom shift with the new pipe's sizes.
            Case leveltokeep.invert
                _pipe = newpipe
            Case leveltokeep.obvert
                ' obvertLevel is read while _pipe still holds the old pipe, so the old obvert is
                ' kept. Example: old diameter 0.3 with invert 10 gives obvert 10.3; a new diameter
                ' 0.45 then gives invert 9.85. Assigning _pipe first would break this.
                _invertLevel = obvertLevel - newpipe.internalDiameter3
                _pipe = newpipe
            Case leveltokeep.bottom
                ' The old bottom is read before the swap, then the new bottom wall is added back.
                _invertLevel = bottomLevel + newpipe.bottomwallthicknessD
                _pipe = newpipe
            Case leveltokeep.top
                _invertLevel = topLevel - newpipe.topwallthicknessD - newpipe.internalDiameter3
                _pipe = newpipe
        End Select
    End Sub
    Public Function getPipe() As IPipeType
        Return _pipe
    End Function
End Class
