' Represents one pipe: its invert levels, maximum flow, velocity, sump depth, a pipe-table size
' entry and an HGL object, all saved to and loaded from one text record. Obvert, top and bottom
' levels are computed from the stored inverts plus the wall thicknesses and internal diameter of
' actualPipe, so those properties need actualPipe set first. Six import flags lock values: while a
' flag is nonzero, the matching property setter ignores new values. The level setters, clone and
' breakString write the invert fields directly and are not blocked. makeString and breakString
' share one layout: "|" fields, then the "\G#@" marker, then the HGL's own text.
Imports System.Text
Public Class clsDrainSWMMPipe
    Implements iPipe
    Private mPipeID As Integer 'Pipe ID
    Private m_pipeClass As String
    Private m_NominalSize As String
    Private m_actualPipe As clsPipeTable0
    Private m_pipeClassHeader As clsPipeTable1
    Private m_maxFlow As Double
    Private mUSInvert2 As Double
    Dim mSlope As Double
    Private mDSInvert1 As Double
    Private mUSsumpDepth As Double
    Private m_velocity As Double
    Private m_HGL As clsHGL
    ''' <summary>
    ''' A nonzero flag makes the setter of maxFlow, dsInvertLevel1, usInvertLevel2, HGL, velocity or
    ''' pipeClass ignore new values. importFlagPipeSize guards only pipeClass.
    ''' </summary>
    Public importFlagmaxFlow As Integer
    Public importFlagDSInvert As Integer
    Public importFlagUSInvert As Integer
    Public importFlagHGL As Integer
    Public importFlagVelocity As Integer
    Public importFlagPipeSize As Integer

    ''' <summary>
    ''' Copies class, size, table entries, flow, inverts, slope and sump depth straight into the
    ''' fields of newpipe, so the target's import flags cannot block them. pipeID, velocity, HGL and
    ''' the flags are not copied.
    ''' </summary>
    Public Sub clone(ByVal newpipe As clsDrainSWMMPipe)
        With newpipe
            .m_pipeClass = m_pipeClass
            .m_NominalSize = m_NominalSize
            .m_actualPipe = m_actualPipe
            .m_pipeClassHeader = m_pipeClassHeader
            .m_maxFlow = m_maxFlow
            .mUSInvert2 = mUSInvert2

            .mSlope = mSlope
            .mDSInvert1 = mDSInvert1
            .mUSsumpDepth = mUSsumpDepth
        End With
    End Sub

    ''' <summary>
    ''' Slope is the upstream invert minus the downstream invert, divided by the length, so a fall
    ''' gives a positive value: inverts 10.5 and 10.2 over 30 give 0.01. A length under 0.0001 in
    ''' magnitude gives 0 instead of dividing by nearly zero. The result is stored, not recomputed,
    ''' so it must be called again after the inverts change.
    ''' </summary>
    Public Sub computeSlope(ByVal pipeLength As Double) Implements iPipe.computeSlope
        If Math.Abs(pipeLength) < 0.0001 Then
            mSlope = 0
        Else
            mSlope = (mUSInvert2 - mDSInvert1) / pipeLength
        End If
    End Sub
    ''' <summary>
    ''' Returns a new pipe filled through the property setters; a fresh pipe has every flag at 0, so
    ''' every value is accepted. Unlike clone, it copies pipeID. It leaves out pipeClassHeader,
    ''' velocity and HGL, so the copy keeps the empty HGL made by its constructor.
    ''' </summary>
    Public Function cloneMeSWMMPipe() As clsDrainSWMMPipe
        Dim newpipe As New clsDrainSWMMPipe
        With newpipe
            .pipeID = mPipeID
            .pipeClass = pipeClass
            .pipeNominalSize = pipeNominalSize
            .actualPipe = actualPipe
            .maxFlow = maxFlow
            .mUSInvert2 = mUSInvert2
            .mDSInvert1 = mDSInvert1
            .USsumpDepth = mUSsumpDepth
            .mSlope = mSlope
        End With
        Return newpipe
    End Function

#Region "iPipe Interface"
    ''' <summary>
    ''' Bottom level is the invert minus the bottom wall thickness: invert 10.0 with a 0.05 wall
    ''' gives 9.95. The setter reverses this and writes the invert field directly, without checking
    ''' importFlagUSInvert.
    ''' </summary>
    Public Property usBottomLevel() As Double Implements iPipe.usBottomLevel
        Get
            Return mUSInvert2 - actualPipe.bottomwallthicknessD
        End Get
        Set(ByVal Value As Double)
            mUSInvert2 = Value + actualPipe.bottomwallthicknessD
        End Set
    End Property
    Public Property dsBottomLevel() As Double Implements iPipe.dsBottomLevel
        Get
            Return mDSInvert1 - actualPipe.bottomwallthicknessD
        End Get
        Set(ByVal Value As Double)
            mDSInvert1 = Value + actualPipe.bottomwallthicknessD
        End Set
    End Property

    ''' <summary>
    ''' Outside top is the invert plus the internal diameter plus the top wall: 10.0 with a 0.3 bore
    ''' and a 0.05 wall gives 10.35.
    ''' </summary>
    Public Property usTopLevel() As Double Implements iPipe.usTopLevel
        Get
            Return mUSInvert2 + actualPipe.topwallthicknessD + actualPipe.internalDiameter3
        End Get
        Set(ByVal Value As Double)
            mUSInvert2 = Value - actualPipe.topwallthicknessD - actualPipe.internalDiameter3
        End Set
    End Property
    Public Property dsTopLevel() As Double Implements iPipe.dsTopLevel
        Get
            Return mDSInvert1 + actualPipe.topwallthicknessD + actualPipe.internalDiameter3
        End Get
        Set(ByVal Value As Double)
            mDSInvert1 = Value - actualPipe.topwallthicknessD - actualPipe.internalDiameter3
        End Set
    End Property
    ''' <summary>
    ''' Obvert is the inside top, the invert plus the internal diameter: 10.0 + 0.3 = 10.3. The
    ''' setter works back to the invert.
    ''' </summary>
    Public Property usObvertLevel() As Double Implements iPipe.usObvertLevel
        Get
            Return mUSInvert2 + actualPipe.internalDiameter3
        End Get
        Set(ByVal Value As Double)
            mUSInvert2 = Value - actualPipe.internalDiameter3
        End Set
    End Property
    Public Property dsObvertLevel() As Double Implements iPipe.dsObvertLevel
        Get
            Return mDSInvert1 + actualPipe.internalDiameter3
        End Get
        Set(ByVal Value As Double)
            mDSInvert1 = Value - actualPipe.internalDiameter3
        End Set
    End Property
    Public Property Area() As Double Implements iPipe.Area
        Get

        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    Public Property dsInvertLevel1() As Double Implements iPipe.dsInvertLevel1
        Get
            Return mDSInvert1
        End Get
        Set(ByVal value As Double)
            If importFlagDSInvert = 0 Then
                mDSInvert1 = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Both external sizes return the same sum of the two wall thicknesses and the internal
    ''' diameter, and their setters discard the value.
    ''' </summary>
    Public Property externalHeight() As Double Implements iPipe.externalHeight
        Get
            Return actualPipe.topwallthicknessD + actualPipe.bottomwallthicknessD + actualPipe.internalDiameter3
        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    Public Property externalWidth() As Double Implements iPipe.externalWidth
        Get
            Return actualPipe.topwallthicknessD + actualPipe.bottomwallthicknessD + actualPipe.internalDiameter3
        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    Public Function FID() As String Implements iPipe.FID
        Return "PIPESWMM"
    End Function
    Public Property internalHeight() As Double Implements iPipe.internalHeight
        Get
            Return actualPipe.internalDiameter3
        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    Public Property internalWidth() As Double Implements iPipe.internalWidth
        Get
            Return actualPipe.internalDiameter3
        End Get
        Set(ByVal value As Double)

        End Set
    End Property
    ''' <summary>
    ''' Splits first on the "\G#@" marker: the part before it holds the pipe fields, and the part
    ''' after it goes to the HGL. Values set through properties are checked against the flags this
    ''' object already has, because the flags are read from the record only later, at fields 9 to
    ''' 14.
    ''' </summary>
    Public Sub breakString(data As String) Implements iPipe.breakString
        Dim firstSplit() As String
        firstSplit = Strings.Split(data, Chr(92) & "G#@", , CompareMethod.Text)
        Dim secondsplit() As String
        secondsplit = Strings.Split(firstSplit(0), "|", , CompareMethod.Text)
        ' From here on, any error, such as a missing field index, skips that statement and carries
        ' on. A short record therefore leaves the remaining fields at their earlier values instead
        ' of failing.
        On Error Resume Next
        pipeID = Val(secondsplit(1))
        pipeClass = secondsplit(2)
        pipeNominalSize = secondsplit(3)

        maxFlow = myUVal(secondsplit(4))
        ' The inverts go straight into the fields, so they load even when the object's invert
        ' flags are already nonzero.
        mUSInvert2 = myUVal(secondsplit(5))
        mDSInvert1 = myUVal(secondsplit(6))
        USsumpDepth = myUVal(secondsplit(7))
        velocity = myUVal(secondsplit(8))
        importFlagmaxFlow = Val(secondsplit(9))
        importFlagDSInvert = Val(secondsplit(10))
        importFlagUSInvert = Val(secondsplit(11))
        importFlagHGL = Val(secondsplit(12))
        importFlagVelocity = Val(secondsplit(13))
        importFlagPipeSize = Val(secondsplit(14))
        ' This assignment goes through the HGL setter, which now sees the just-read importFlagHGL.
        ' When that flag is nonzero, the existing HGL object is kept and the text after the marker
        ' is parsed into it.
        HGL = New clsHGL
        HGL.breakstring(firstSplit(1))
        HGL.importFlagHGL = importFlagHGL
    End Sub
    ''' <summary>
    ''' Field order matches the indexes breakString reads, and doubles use G17 so they read back
    ''' unchanged. HGL must not be Nothing here; the constructor and checkHGLfornothing supply one.
    ''' </summary>
    Public Function makeString() As String Implements iPipe.makeString
        Dim myStr As New Text.StringBuilder()
        appendItem(myStr, FID)
        appendItem(myStr, pipeID)
        appendItem(myStr, pipeClass)
        ' Writes "" when actualPipe is Nothing, whatever m_NominalSize holds, because that is what
        ' the pipeNominalSize getter returns.
        appendItem(myStr, Me.pipeNominalSize)
        appendItem(myStr, maxFlow.ToString("G17"))
        appendItem(myStr, mUSInvert2.ToString("G17"))
        appendItem(myStr, mDSInvert1.ToString("G17"))
        appendItem(myStr, USsumpDepth.ToString("G17"))
        appendItem(myStr, m_velocity.ToString("G17"))
        appendItem(myStr, importFlagmaxFlow)
        appendItem(myStr, importFlagDSInvert)
        appendItem(myStr, importFlagUSInvert)
        appendItem(myStr, importFlagHGL)
        appendItem(myStr, importFlagVelocity)
        appendItem(myStr, importFlagPipeSize)
        myStr.Append(Chr(92) & "G#@")
        myStr.Append(HGL.makestring)

        Return myStr.ToString
    End Function
    Public Property nominalDiameter() As String Implements iPipe.nominalDiameter
        Get

        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Public Function returnID() As Integer Implements iPipe.returnID
        Return pipeID
    End Function
    Public Property usInvertLevel2() As Double Implements iPipe.usInvertLevel2
        Get
            Return mUSInvert2
        End Get
        Set(ByVal value As Double)
            If importFlagUSInvert = 0 Then
                mUSInvert2 = value
            End If
        End Set
    End Property

    Public Property slope() As Double Implements iPipe.slope
        Get
            Return mSlope
        End Get
        Set(ByVal value As Double)
            mSlope = value
        End Set
    End Property

    ''' <summary>
    ''' Percent view of slope: 0.01 reads as 1, and setting 1 stores 0.01.
    ''' </summary>
    Public Property slopePercen() As Double Implements iPipe.slopePercen
        Get
            Return slope * 100
        End Get
        Set(ByVal value As Double)
            slope = value / 100
        End Set
    End Property
#End Region
    Public Property pipeID() As Integer Implements iPipe.pipeID 'Pipe ID
        Get
            Return mPipeID
        End Get
        Set(ByVal value As Integer) 'Pipe ID
            mPipeID = value
        End Set
    End Property
    Public Property USsumpDepth() As Double Implements iPipe.USsumpDepth
        Get
            Return mUSsumpDepth
        End Get
        Set(value As Double)
            mUSsumpDepth = value
        End Set
    End Property

    Public Property maxFlow() As Double Implements iPipe.maxFlow
        Get
            Return m_maxFlow
        End Get
        Set(ByVal value As Double)
            If importFlagmaxFlow = 0 Then
                m_maxFlow = value
            End If
        End Set
    End Property

    Public Property pipeClass As String Implements iPipe.pipeClass
        Get
            Return m_pipeClass
        End Get
        Set(value As String)
            If importFlagPipeSize = 0 Then
                m_pipeClass = value
            End If
        End Set
    End Property

    Public Property actualPipe() As clsPipeTable0 Implements iPipe.actualPipe
        Get
            Return m_actualPipe
        End Get
        Set(value As clsPipeTable0)
            m_actualPipe = value
        End Set
    End Property

    Public Property pipeClassHeader() As clsPipeTable1 Implements iPipe.pipeClassHeader
        Get
            Return m_pipeClassHeader
        End Get
        Set(value As clsPipeTable1)
            m_pipeClassHeader = value
        End Set
    End Property

    Public Property HGL() As clsHGL Implements iPipe.HGL
        Get
            Return m_HGL
        End Get
        Set(value As clsHGL)
            If importFlagHGL = 0 Then
                m_HGL = value
            End If
        End Set
    End Property
    Public Property velocity() As Double Implements iPipe.velocity
        Get
            Return m_velocity
        End Get
        Set(ByVal value As Double)
            If importFlagVelocity = 0 Then
                m_velocity = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Recreates a missing HGL. Like any HGL assignment, it has no effect while importFlagHGL is
    ''' nonzero.
    ''' </summary>
    Public Sub checkHGLfornothing()
        If HGL Is Nothing Then
            HGL = New clsHGL
        End If
    End Sub
    ''' <summary>
    ''' Each new pipe starts with its own HGL, so makeString can call HGL.makestring at once.
    ''' </summary>
    Public Sub New()
        HGL = New clsHGL
    End Sub
    ''' <summary>
    ''' Returns "" while no pipe-table entry is set, even if a size was stored.
    ''' </summary>
    Public Property pipeNominalSize() As String Implements iPipe.pipeNominalSize
        Get
            If actualPipe Is Nothing Then
                Return ""
            Else
                Return m_NominalSize
            End If
        End Get
        Set(ByVal value As String)
            m_NominalSize = value
        End Set
    End Property
End Class
