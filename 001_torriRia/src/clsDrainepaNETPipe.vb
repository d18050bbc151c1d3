' Pipe that implements iPipe but keeps its identity only in pipeID, pipeType and actualPipe. Its
' saved record holds just a type tag, the ID and the type. The level, HGL and velocity members are
' auto-properties kept only in memory. pipeNominalSize is derived from actualPipe rather than
' stored.
Imports System.Text
Public Class clsDrainepaNETPipe
    Implements iPipe

    Public Property pipeID As Integer Implements iPipe.pipeID 'Pipe ID
    Public pipeType As String
    Public Property actualPipe As clsPipeTable0 Implements iPipe.actualPipe
    ''' <summary>
    ''' Copies pipeType and actualPipe into newpipe; the target's pipeID is left as it was.
    ''' </summary>
    Public Sub clone(newpipe As clsDrainepaNETPipe)
        With newpipe
            .pipeType = pipeType
            .actualPipe = actualPipe
        End With
    End Sub
    Public Property Area() As Double Implements iPipe.Area
        Get

        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    ''' <summary>
    ''' Field 0 is the tag written by makeString and is skipped. Field 1 goes through Val, so text
    ''' that does not start with a number gives ID 0. A record with fewer than three fields throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Sub breakString(data As String) Implements iPipe.breakString
        Dim secondsplit() As String
        secondsplit = Strings.Split(data, "|", , CompareMethod.Text)
        pipeID = Val(secondsplit(1))
        pipeType = (secondsplit(2))

    End Sub
    Public Property dsInvertLevel1() As Double Implements iPipe.dsInvertLevel1
        Get

        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    Public Property externalHeight() As Double Implements iPipe.externalHeight
        Get

        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    Public Property externalWidth() As Double Implements iPipe.externalWidth
        Get

        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    Public Function FID() As String Implements iPipe.FID
        Return "PIPEEPA"
    End Function
    Public Property internalHeight() As Double Implements iPipe.internalHeight
        Get

        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    Public Property internalWidth() As Double Implements iPipe.internalWidth
        Get

        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    ''' <summary>
    ''' Writes only the tag, ID and type, in the order breakString reads them. actualPipe and the
    ''' auto-properties below are not saved.
    ''' </summary>
    Public Function makeString() As String Implements iPipe.makeString
        Dim myStr As New Text.StringBuilder()
        appendItem(myStr, FID)
        appendItem(myStr, pipeID)
        appendItem(myStr, pipeType)
        Return myStr.ToString
    End Function
    Public Property nominalDiameter() As String Implements iPipe.nominalDiameter
        Get

        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Public Function returnID() As Integer Implements iPipe.returnID

    End Function
    Public Property usInvertLevel2() As Double Implements iPipe.usInvertLevel2
        Get

        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    Public Property slope() As Double Implements iPipe.slope
        Get

        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    Public Property slopePercen() As Double Implements iPipe.slopePercen
        Get

        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    Public Sub computeSlope(pipeLength As Double) Implements iPipe.computeSlope

    End Sub

    Private Property iPipe_pipeID As Integer
        Get

        End Get
        Set(value As Integer)

        End Set
    End Property

    Public Property USsumpDepth As Double Implements iPipe.USsumpDepth
        Get

        End Get
        Set(value As Double)

        End Set
    End Property

    Public Property maxFlow As Double Implements iPipe.maxFlow
        Get

        End Get
        Set(value As Double)

        End Set
    End Property

    Public Property pipeClass As String Implements iPipe.pipeClass
        Get

        End Get
        Set(value As String)

        End Set
    End Property

    Private Property iPipe_actualPipe As clsPipeTable0
        Get

        End Get
        Set(value As clsPipeTable0)

        End Set
    End Property

    Public Property pipeClassHeader As clsPipeTable1 Implements iPipe.pipeClassHeader
        Get

        End Get
        Set(value As clsPipeTable1)

        End Set
    End Property

    ''' <summary>
    ''' These auto-properties hold their values in memory only. makeString does not write them, so
    ''' they are lost across a save and reload.
    ''' </summary>
    Public Property dsBottomLevel As Double Implements iPipe.dsBottomLevel
    Public Property dsObvertLevel As Double Implements iPipe.dsObvertLevel
    Public Property dsTopLevel As Double Implements iPipe.dsTopLevel
    Public Property usBottomLevel As Double Implements iPipe.usBottomLevel
    Public Property usObvertLevel As Double Implements iPipe.usObvertLevel
    Public Property usTopLevel As Double Implements iPipe.usTopLevel
    Public Property HGL As clsHGL Implements iPipe.HGL
    Public Property velocity As Double Implements iPipe.velocity

    ''' <summary>
    ''' Taken from actualPipe.nominalDiameter2, or "" when no pipe-table entry is set; assignments
    ''' are discarded.
    ''' </summary>
    Public Property pipeNominalSize As String Implements iPipe.pipeNominalSize
        Get
            If actualPipe Is Nothing Then
                Return ""
            Else
                Return actualPipe.nominalDiameter2
            End If
        End Get
        Set(value As String)

        End Set
    End Property
End Class
