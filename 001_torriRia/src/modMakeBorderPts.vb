' Builds the geometry for a boxed text label: a rectangle sized from the text extent plus a
' margin, its edge midpoints and centre, and for edited labels an arm point outside each edge.
' createBorder and createMidPoints fill 1-based arrays centred on the origin. createBoxedText
' rotates those points to the text angle and moves them so that either the centre or a chosen
' corner or edge point sits on the box position. It then adds the text, leader and border lines to
' the object collection. String matches in Select Case are case-insensitive under Option Compare
' Text.
Option Compare Text
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Public Module modMakeBorderPts
  Public Sub createBorder(ByRef bd() As clsTempPoint, ByVal halfHt As Double, ByVal halfW As Double, ByVal margin As Double)
    ' Element 0 stays unset, and the corners run counterclockwise from the bottom-left; halfW 5,
    ' halfHt 2 and margin 1 give (-6,-3), (6,-3), (6,3) and (-6,3).
    ReDim bd(4)
    bd(1) = New clsTempPoint
    bd(1).x = -halfW - margin
    bd(1).y = -halfHt - margin
    bd(2) = New clsTempPoint
    bd(2).x = halfW + margin
    bd(2).y = bd(1).y
    bd(3) = New clsTempPoint
    bd(3).x = bd(2).x
    bd(3).y = halfHt + margin
    bd(4) = New clsTempPoint
    bd(4).x = bd(1).x
    bd(4).y = bd(3).y

  End Sub

  ''' <summary>
  ''' Expects bd from createBorder: indices 1 to 4 become the midpoints of the bottom, right, top
  ''' and left edges, 5 is the centre, and when edited, 6 to 9 sit outside those same edges, so arm
  ''' n pairs with midpoint n - 5.
  ''' </summary>
  Public Sub createMidPoints(ByRef midPts() As clsTempPoint, ByVal bd() As clsTempPoint, edited As Boolean, ByVal editArm As Double, ByVal editArmSide As Double)
    If edited Then
      ReDim midPts(9)
    Else
      ReDim midPts(5)
    End If
    midPts(1) = New clsTempPoint
    midPts(1).x = (bd(1).x + bd(2).x) / 2
    midPts(1).y = (bd(1).y + bd(2).y) / 2
    midPts(2) = New clsTempPoint
    midPts(2).x = (bd(2).x + bd(3).x) / 2
    midPts(2).y = (bd(2).y + bd(3).y) / 2
    midPts(3) = New clsTempPoint
    midPts(3).x = (bd(3).x + bd(4).x) / 2
    midPts(3).y = (bd(3).y + bd(4).y) / 2
    midPts(4) = New clsTempPoint
    midPts(4).x = (bd(1).x + bd(4).x) / 2
    midPts(4).y = (bd(1).y + bd(4).y) / 2
    midPts(5) = New clsTempPoint
    ' The centre is set to the origin rather than averaged, which holds only because createBorder
    ' builds the rectangle symmetric about the origin.
    midPts(5).x = 0
    midPts(5).y = 0
    If edited Then
      midPts(6) = New clsTempPoint
      midPts(6).x = midPts(1).x
      ' With the example border, midPts(1) is (0,-3), so editArm 2 puts midPts(6) at (0,-5); the
      ' top and bottom arms use editArm and the side arms use editArmSide.
      midPts(6).y = midPts(1).y - editArm
      midPts(7) = New clsTempPoint
      midPts(7).x = midPts(2).x + editArmSide
      midPts(7).y = midPts(2).y
      midPts(8) = New clsTempPoint
      midPts(8).x = midPts(3).x
      midPts(8).y = midPts(3).y + editArm
      midPts(9) = New clsTempPoint
      midPts(9).x = midPts(4).x - editArmSide
      midPts(9).y = midPts(4).y
    End If
  End Sub



    ''' <summary>
    ''' adds a boxed text to the object list
    ''' </summary>
    Public Sub createBoxedText(ByVal myobj As clsMyObjectCollection, ByVal box As clsBoxedTextSettings, ByVal editedBlock As clsAutocadBlock)
        myobj.updateLines = True
        myobj.updateText = True
        Dim labelX As Double
        Dim labelY As Double
        Dim refX As Double
        Dim refY As Double
        Dim dat As clsAutocadText = New clsAutocadText
        'fillin main text
        box.checkLayers()
        dat.text = box.text
        dat.textsize = box.textSize
        dat.textStyle = box.textSyle
        dat.additionalData = box.additionalData
        'must adjust x and y to make rotate about centreLine
        'find bounding box
        Dim txw As Double
        Dim txh As Double
        Call clsACW.textSize(dat.text,
                          dat.textStyle,
                          dat.textsize,
                          txw,
                          txh)
        ' Halving gives half-extents, so createBorder produces a box of the full text size plus
        ' the margin on every side.
        txh = txh / 2
        txw = txw / 2

        Dim bd() As clsTempPoint
        Call createBorder(bd, txh, txw, margin:=box.margin)
        Dim midPts() As clsTempPoint
        Call createMidPoints(midPts, bd, box.textEdited, editArm:=box.editArmBottom, editArmSide:=box.editArmSide)
        'fillin leader line
        Dim line As clsAutocadLine = New clsAutocadLine
        line.x1 = box.leaderX1
        line.y1 = box.leaderY1
        Dim ta As Double
        ' The leader endpoints are the same in every branch; only the angle differs: the edited
        ' angle, the square angle when centred, or the square angle plus the text rotation for a
        ' Middle label.
        If (box.textEdited) Then
            line.x2 = box.leaderX2
            line.y2 = box.leaderY2
            ta = box.editTextANgle
        Else
            If (box.centred) Then
                line.x2 = box.leaderX2
                line.y2 = box.leaderY2
                ta = box.mathAnglesquare
            Else
                line.x2 = box.leaderX2
                line.y2 = box.leaderY2
                Select Case box.aboveBelow
                    Case "Middle"
                        ta = box.mathAnglesquare + box.textRotationAngle
                    Case Else
                        ta = box.mathAnglesquare
                End Select

            End If
        End If
        'rotate square so that it is at text Angle
        Dim rotM As clsMatrixOLD = New clsMatrixOLD
        rotM.rotation = -ta
        ' The loop runs to UBound(midPts), which is 5 or 9, while bd holds only 1 to 4, hence the
        ' n <= 4 guard; the border and the midpoints get the same transform so they stay aligned.
        For n = 1 To UBound(midPts)
            If (n <= 4) Then bd(n).transformby(rotM)
            midPts(n).transformby(rotM)
        Next
        'now make text middle at the correct position
        Select Case box.aboveBelow
            Case "Above"
                refX = midPts(5).x
                refY = midPts(5).y
                Select Case box.cboPosition
                    Case "Left"
                        labelX = bd(2).x
                        labelY = bd(2).y
                    Case "Right"
                        labelX = bd(1).x
                        labelY = bd(1).y
                End Select
            Case "Below"
                refX = midPts(5).x
                refY = midPts(5).y
                Select Case box.cboPosition
                    Case "Left"
                        labelX = bd(3).x
                        labelY = bd(3).y
                    Case "Right"
                        labelX = bd(4).x
                        labelY = bd(4).y
                End Select
            Case "Middle"
                refX = midPts(5).x
                refY = midPts(5).y
          If Math.Abs(box.textRotationAngle) > 0.7932521450314219 Then
                    Select Case box.cboPosition
                        Case "Left"
                            labelX = midPts(3).x
                            labelY = midPts(3).y
                        Case "Right"
                            labelX = midPts(1).x
                            labelY = midPts(1).y
                    End Select
                Else
                    Select Case box.cboPosition
                        Case "Left"
                            labelX = midPts(2).x
                            labelY = midPts(2).y
                        Case "Right"
                            labelX = midPts(4).x
                            labelY = midPts(4).y
                    End Select
                End If

        End Select
        'move middle point to text position
        If box.textEdited Then
            Dim transM As clsMatrixOLD = New clsMatrixOLD
            dat.x = box.x
            dat.y = box.y
            transM.xTranslate = dat.x - midPts(5).x
            transM.yTranslate = dat.y - midPts(5).y
            For n = 1 To UBound(midPts)
                If (n <= 4) Then bd(n).transformby(transM)
                midPts(n).transformby(transM)
            Next

        ElseIf box.centred Then
            Dim transM As clsMatrixOLD = New clsMatrixOLD
            dat.x = box.x
            dat.y = box.y
            transM.xTranslate = dat.x - midPts(5).x
            transM.yTranslate = dat.y - midPts(5).y
            For n = 1 To UBound(midPts)
                If (n <= 4) Then bd(n).transformby(transM)
                midPts(n).transformby(transM)
            Next
        Else
            Dim transM As clsMatrixOLD = New clsMatrixOLD
            transM.xTranslate = box.x - labelX
            transM.yTranslate = box.y - labelY
            For n = 1 To UBound(midPts)
                If (n <= 4) Then bd(n).transformby(transM)
                midPts(n).transformby(transM)
            Next
      Dim along As Double = 0
      Dim dist, other As Double
      qDistAlong(line.x1, line.y1, line.x2, line.y2, midPts(5).x, midPts(5).y, along, dist, other)
        End If

        dat.textAngle = ta
        FixBearing(dat.textAngle)
        planReadableSoAngleChanged(dat.textAngle)
        If Not box.textEdited Then
            dat.x = midPts(5).x
            dat.y = midPts(5).y
        End If
        ' Middle alignment in both directions makes dat.x, dat.y the centre of the text, matching
        ' midPts(5), the centre of the box.
        dat.horizontalMode = TextHorizontalMode.TextMid
        dat.verticalMode = TextVerticalMode.TextVerticalMid
        dat.textLayer = box.textLayer
    myobj.text.Add(dat)
    'write out leader
    line.lineLayer = box.leaderLayer
    If Not box.textEdited AndAlso box.chkAddLeader = "1" Then myobj.lines.Add(line)

        If box.textEdited Then
            If box.chkAddLeader = "1" Then
                ' Starting at 1.0E+30 lets the first real distance win, so the arm among 6 to 9
                ' nearest the leader start is chosen; bestN stays 0 only if no distance is
                ' smaller.
                Dim aClosestDist As Double = 1.0E+30
                Dim bestN As Integer = 0
                For n = 6 To 9
                    Dim d As Double = myUtility.distance(line.x1, line.y1, midPts(n).x, midPts(n).y)
                    If d < aClosestDist Then
                        aClosestDist = d
                        bestN = n
                    End If
                Next
                If bestN > 0 Then
                    Dim aLine As clsAutocadLine = New clsAutocadLine
                    aLine.x1 = line.x1
                    aLine.y1 = line.y1
                    aLine.x2 = midPts(bestN).x
                    aLine.y2 = midPts(bestN).y
                    aLine.lineLayer = box.leaderLayer
                    If editedBlock IsNot Nothing Then
                        Dim bearing As Double = myUtility.calcbearing(aLine.x1, aLine.y1, aLine.x2, aLine.y2)
                        ' As a worked case, a bearing of 0 sets the block angle to 3π/2, and a
                        ' bearing of π/2 sets it to π.
                        editedBlock.angle = Math.PI / 2 - bearing + Math.PI
                    End If
                    myobj.lines.Add(aLine)
                    aLine = New clsAutocadLine
                    aLine.x1 = midPts(bestN).x
                    aLine.y1 = midPts(bestN).y
                    ' bestN - 5 is the edge midpoint behind the chosen arm, so the leader bends at
                    ' the arm and ends on the box edge.
                    aLine.x2 = midPts(bestN - 5).x
                    aLine.y2 = midPts(bestN - 5).y
                    aLine.lineLayer = box.leaderLayer
                    myobj.lines.Add(aLine)
                End If
            End If
        End If
        'write out box
        If box.chkAddBorder = "1" Then
            For n = 1 To 4
                Dim n1 As Integer = n
                Dim n2 As Integer = n + 1
        ' Wrapping the last side back to corner 1 closes the rectangle as 1-2, 2-3, 3-4, 4-1.
        If n2 > 4 Then n2 = 1
        Dim aLine As clsAutocadLine = New clsAutocadLine
        aLine.x1 = bd(n1).x
        aLine.y1 = bd(n1).y
        aLine.x2 = bd(n2).x
        aLine.y2 = bd(n2).y
        aLine.lineLayer = box.boxLayer
        myobj.lines.Add(aLine)
      Next
    End If
  End Sub


End Module
