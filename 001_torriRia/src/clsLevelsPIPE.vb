Option Compare Text
''' <summary>
''' The levels of one end of a pipe. Only the invert is held; the obvert, top and bottom follow
''' from the pipe's section (internal diameter and wall thicknesses of pipe.actualPipe, or of an old
''' pipe's libPipe), so setting any one of them moves the invert. With no pipe or section the four
''' levels are equal.
''' </summary>
Public Class clsLevelsPIPE
    Public pipe As Object
    Public lock As modEnums.pipelock
    Public sumpDepth As Double
    Private invert As Double

    Private Function section() As Object
        If pipe Is Nothing Then Return Nothing
        Return pipe.actualPipe
    End Function
    Private Function diameter() As Double
        If TypeOf pipe Is clsOldPipe0 Then Return pipe.libPipe.txtDinternalDiameter
        If section() Is Nothing Then Return 0
        Return section.internalDiameter3
    End Function
    Private Function topWall() As Double
        If TypeOf pipe Is clsOldPipe0 Then Return pipe.libPipe.txtDwallthickness
        If section() Is Nothing Then Return 0
        Return section.topwallthicknessD
    End Function
    Private Function bottomWall() As Double
        If TypeOf pipe Is clsOldPipe0 Then Return pipe.libPipe.txtDwallthickness
        If section() Is Nothing Then Return 0
        Return section.bottomwallthicknessD
    End Function

    Public Property InvertLevel As Double
        Get
            Return invert
        End Get
        Set(value As Double)
            invert = value
        End Set
    End Property
    Public Property ObvertLevel As Double
        Get
            Return invert + diameter()
        End Get
        Set(value As Double)
            invert = value - diameter()
        End Set
    End Property
    Public Property TopLevel As Double
        Get
            Return invert + diameter() + topWall()
        End Get
        Set(value As Double)
            invert = value - diameter() - topWall()
        End Set
    End Property
    Public Property BottomLevel As Double
        Get
            Return invert - bottomWall()
        End Get
        Set(value As Double)
            invert = value + bottomWall()
        End Set
    End Property

    ' A forced level is one the user fixed: it is set and the end is hard locked.
    Public WriteOnly Property forceInvertlevel As Double
        Set(value As Double)
            InvertLevel = value
            lock = modEnums.pipelock.HardLock
        End Set
    End Property
    Public WriteOnly Property forceObvertLevel As Double
        Set(value As Double)
            ObvertLevel = value
            lock = modEnums.pipelock.HardLock
        End Set
    End Property
    Public WriteOnly Property forceTopLevel As Double
        Set(value As Double)
            TopLevel = value
            lock = modEnums.pipelock.HardLock
        End Set
    End Property
    Public WriteOnly Property forceBottomLevel As Double
        Set(value As Double)
            BottomLevel = value
            lock = modEnums.pipelock.HardLock
        End Set
    End Property
End Class
