''' <summary>
''' Junction at one pit, with a single downstream pipe (dspipe, resolved into thePipe) and an
''' upstream entry list numbered from 1 that addUpEntry grows and NumUp counts. addPipes resolves
''' all pipe numbers through baseGroup, so baseGroup must be set first, as
''' oldDrainNetwork0.findPipes does. DrGetTheAngles computes each upstream entry's angle, findMaxMin
''' records the extremes, and angles hands them back.
''' </summary>
Public Class oldV7Node
    Public usPitList() As modStructFromRoads.v7Nodes
    Public pitNumber As Integer
    Public dsPit As Integer
    Public thePipe As clsOldPipe0
    Public dspipe As Integer
    Public NumUp As Integer
    Public key As String
    Public maxAngle As Double
    Public minAngle As Double
    Public MaxPos As Integer
    Public MinPos As Integer

    Public baseGroup As clsOLDDrainage
    Public Sub addPipes()
        Dim mm1 As Integer
        mm1 = UBound(usPitList)
        Dim i As Integer

        For i = 1 To mm1
            If baseGroup.oldPipe.pipeDict.ContainsKey(usPitList(i).pipeNo) Then
                usPitList(i).thePipe = baseGroup.oldPipe.pipeDict(usPitList(i).pipeNo)
            Else
                usPitList(i).thePipe = Nothing
            End If
        Next
        If baseGroup.oldPipe.pipeDict.ContainsKey(dspipe) Then
            thePipe = baseGroup.oldPipe.pipeDict(dspipe)
        Else
            thePipe = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Slot 0 is allocated but unused, so upstream entries start at index 1.
    ''' </summary>
    Private Sub Class_Initialize()
        'sets the dataframe
        ReDim usPitList(0)

        dsPit = 0
        dspipe = 0
        NumUp = 0
    End Sub
    Public Sub New()
        Class_Initialize()
    End Sub

    ''' <summary>
    ''' Grows the array by one while keeping existing entries; for example, NumUp 2 becomes 3 and
    ''' the array's upper bound becomes 3.
    ''' </summary>
    Public Sub addUpEntry(ByRef pipeNo As Integer, ByRef usPit As Integer, ByRef dsPit As Integer)
        NumUp = NumUp + 1
        ReDim Preserve Me.usPitList(NumUp)

        With usPitList(NumUp)
            .pipeNo = pipeNo
            .usPit = usPit
            .dsPit = dsPit
        End With

    End Sub
    Public Sub printUSPitData()
        Dim i As Integer

    End Sub
    ''' <summary>
    ''' Returns zeros for all three outputs when Position is outside 1 to NumUp.
    ''' </summary>
    Public Sub returnUPStreamData(ByRef Position As Integer, ByRef pipeNo As Integer, ByRef usPitNo As Integer, ByRef dsPitNo As Integer)
        If Position < 1 Or Position > Me.NumUp Then
            pipeNo = 0
            usPitNo = 0
            dsPitNo = 0
        Else
            With usPitList(Position)
                pipeNo = .pipeNo
                usPitNo = .usPit
                dsPitNo = .dsPit
            End With
        End If

    End Sub
    Public Sub angles(ByRef tmaxAngle As Double, ByRef tminAngle As Double, ByRef tmaxPos As Integer, ByRef tminPos As Integer)
        tmaxAngle = Me.maxAngle
        tminAngle = Me.minAngle
        tmaxPos = Me.MaxPos
        tminPos = Me.MinPos

    End Sub
    ''' <summary>
    ''' Starts from ±5000 so any real angle replaces them. The strict comparisons keep the first
    ''' position on ties, and with no entries both positions stay 0.
    ''' </summary>
    Private Sub findMaxMin()
        Dim n As Integer
        Dim i As Integer
        MaxPos = 0
        MinPos = 0
        minAngle = 5000
        maxAngle = -5000
        n = Me.NumUp
        For i = 1 To n

            With usPitList(i)
                If Me.maxAngle < .angle Then
                    Me.maxAngle = .angle
                    Me.MaxPos = i
                End If
                If Me.minAngle > .angle Then
                    Me.minAngle = .angle
                    Me.MinPos = i
                End If

            End With
        Next

    End Sub
    ''' <summary>
    ''' Each entry's angle is measured at (x2,y2) between the direction to (x1,y1) and the direction
    ''' to the upstream pit, then stored as |deg − 180| in radians; 90° and 270° both give π/2. An
    ''' unknown pit gets 0, and entries with usPit 0 keep their previous angle.
    ''' </summary>
    Public Sub DrGetTheAngles(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double)

        '  Sub to compute the angles about the junction
        '
        'x1,y1  Co ordinates of intersection point
        'x2,y2  Co-ordinates of a point on the line
        'returns the vertical angle for each pipe and determines the largest and smallest angles
        '
        Dim i As Integer
        Dim us As Integer
        Dim n As Integer

        Dim x As Double
        Dim y As Double
        Dim p1 As Integer
        Dim CPointX As Double
        Dim CPointY As Double
        Dim uaa As Integer
        Dim XP As Double
        Dim Ang As Double
        Dim uab As Integer

        Dim uac As Integer
        Dim PipeAng As Double

        Dim mypit As clsOldPit0
        Dim DummyVal1 As Integer, DummyVal2 As Integer, DummyVal3 As Integer, DummyVal4 As Integer, DummyVal5 As Integer, DummyVal6 As Integer, DummyVal7 As Integer, DummyVal8 As Integer, DummyVal9 As Integer, DummyVal10 As Integer, DummyVal22 As Integer

        n = UBound(Me.usPitList)
        For i = 1 To n

            If usPitList(i).usPit <> 0 Then
                baseGroup.oldPit.findPitByNumber(usPitList(i).usPit, mypit)

                If mypit Is Nothing Then
                    usPitList(i).angle = 0
                Else

                    CPointX = mypit.x
                    CPointY = mypit.y
                    PipeAngle(x1, y1, x2, y2, CPointX, CPointY, PipeAng)
                    Ang = Math.Abs(PipeAng - 180) * Math.PI / 180
                    usPitList(i).angle = Ang

                End If
            End If

        Next i
        Me.findMaxMin()


    End Sub
    ''' <summary>
    ''' The bearing difference is converted to degrees, and a negative result is wrapped by adding
    ''' 360, so -30 becomes 330.
    ''' </summary>
    Private Sub PipeAngle(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef PipAngle As Double)

        Dim Ang1 As Double
        Dim Ang2 As Double
        Ang1 = myUtility.fGetBearRad(x2, y2, x1, y1)
        Ang2 = myUtility.fGetBearRad(x2, y2, x3, y3)
        PipAngle = (Ang2 - Ang1)
        PipAngle = fRadToDecDeg(PipAngle)
        If PipAngle < 0 Then PipAngle = PipAngle + 360

    End Sub
End Class
