Public Class clsHorizontalSlider

    'class to produce a horizontal track bar like item.  Consists of
    '       a groupBox, with three overlaid picture boxes and one label
    '       the middle picture box (along with the label) consitutes a pan control
    '       the outer picture boxes constitute endpoint controls
    '       The moveement of each picture box (and the label) sends a Sub
    '   called SliderMoved thru.  the calling Sub
    '

    ' Required references make sure all are here   the user controls need to be placed on the target forn


    Public Event SliderMoved()

    Private pictureBox1 As PictureBox
    Private pictureBox2 As PictureBox
    Private groupBox1 As GroupBox
    Private label1 As Label

    ''' <summary>
    ''' p1 and p2 mirror each handle's edges in group coordinates. fractionOfGroup keeps the left
    ''' edge as a share of the group width, so formResize can put the handle back.
    ''' </summary>
    Private p1 As boxPos
    Private p2 As boxPos

    Private Class boxPos
        Public leftPos As Integer
        Public rightPos As Integer
        Public fractionOfGroup As Double

        Public Function inside(x As Integer) As Boolean
            If x >= leftPos And x <= rightPos Then Return True
            Return False
        End Function

        Public Sub computeFraction(gLen As Integer)
            ' Example: leftPos -10 in a group 400 wide gives -0.025. A group width of zero gives
            ' an infinite or NaN fraction.
            fractionOfGroup = leftPos / gLen
        End Sub
    End Class

    Dim panCOunter As Integer
    Dim panDownPosition As Integer
    Dim labelPositionAtPanDown As Integer


    ''' <summary>
    ''' Both handles start centred on the group's ends. Example: handles 20 wide in a group 400 wide
    ''' get Left -10 and Left 390.
    ''' </summary>
    Public Sub passInControls(ByRef pic1 As PictureBox,
                              pic2 As PictureBox,
                              lab1 As Label,
                              group1 As GroupBox,
                              topBorder As Integer,
                              botBorder As Integer)

        Dim groupHt As Integer

        pictureBox1 = pic1
        pictureBox2 = pic2
        label1 = lab1
        groupBox1 = group1


        pictureBox1.Top = topBorder
        pictureBox2.Top = topBorder
        label1.Top = topBorder

        groupBox1.Height = pictureBox1.Height + topBorder + botBorder

        p1 = New boxPos
        p2 = New boxPos

        'Instead of pic1.Left = 0, make it halfway outside.  If it is zero, then the group control
        ' displays a gray border between the groupBox1 and the left edge of pic1
        pictureBox1.Left = -pictureBox1.Width / 2
        p1.leftPos = pictureBox1.Left
        p1.rightPos = pictureBox1.Left + pictureBox1.Width
        p1.computeFraction(groupBox1.Width)
        '
        pictureBox2.Left = groupBox1.Width - pictureBox2.Width / 2
        p2.leftPos = pictureBox2.Left
        p2.rightPos = pictureBox2.Left + pictureBox2.Width
        p2.computeFraction(groupBox1.Width)

        label1.Left = pictureBox1.Left + pictureBox1.Width
        label1.Width = pictureBox2.Left - pictureBox1.Left - pictureBox1.Width

        ' -100 means no pan drag is in progress. mouseMove tests for it before moving a handle.
        panDownPosition = -100

    End Sub

    ''' <summary>
    ''' e.X and e.Y must be in the same coordinates as groupBox1.Left and Top, because the group
    ''' offset is subtracted. A pan only starts when the button goes down in the gap between the
    ''' handles. Any other press clears the pan state.
    ''' </summary>
    Public Sub mouseDown(e As MouseEventArgs)

        If e.Button = MouseButtons.Left Then
            If e.X >= groupBox1.Left And
                e.X <= groupBox1.Left + groupBox1.Width Then

                If e.Y >= groupBox1.Top And
                    e.Y <= groupBox1.Top + groupBox1.Height Then

                    Dim panXpos As Integer = e.X - groupBox1.Left
                    If panXpos > pictureBox1.Left + pictureBox1.Width + 1 And
                        panXpos < pictureBox2.Left Then

                        panDownPosition = panXpos
                        labelPositionAtPanDown = label1.Left
                        Exit Sub

                    End If

                End If

            End If

        End If

        panDownPosition = -100

    End Sub

    ''' <summary>
    ''' Handles are put back from their stored fractions. Each is clamped so no more than half of it
    ''' sits outside the group, and the label is refitted to the gap.
    ''' </summary>
    Public Sub formResize(e As EventArgs)

        pictureBox1.Left = groupBox1.Width * p1.fractionOfGroup
        If pictureBox1.Left < (-pictureBox1.Width / 2) Then
            pictureBox1.Left = -pictureBox1.Width / 2
        End If
        p1.leftPos = pictureBox1.Left
        p1.rightPos = p1.leftPos + pictureBox1.Width
        'set the left coord of the pan box
        label1.Left = pictureBox1.Left + pictureBox1.Width

        pictureBox2.Left = groupBox1.Width * p2.fractionOfGroup
        If pictureBox2.Left > (groupBox1.Width - pictureBox2.Width / 2) Then
            pictureBox2.Left = groupBox1.Width - pictureBox2.Width / 2
        End If
        p2.leftPos = pictureBox2.Left
        p2.rightPos = p2.leftPos + pictureBox2.Width

        label1.Width = pictureBox2.Left - pictureBox1.Left - pictureBox1.Width

        RaiseEvent SliderMoved()

    End Sub

    Public Sub mouseMove(e As MouseEventArgs)

        'cursor is moved.  If no buttons are pressed, or the left mouse button is up, we will never get to
        '   this code

        If e.Button = MouseButtons.Left Then
            'left button is down.  We are dragging the slider(s)
            If e.X >= groupBox1.Left And
                e.X <= groupBox1.Left + groupBox1.Width Then

                If e.Y >= groupBox1.Top And
                    e.Y <= groupBox1.Top + groupBox1.Height Then

                    'cursor is inside the groupBox1 control.  Is it inside the left or right end, if it is, drag that picture box
                    'to the x position of the cursor

                    Dim xPos As Integer = e.X - groupBox1.Left

                    ' Handles are dragged only when no pan started on mouse-down. The left handle
                    ' is tested first, so it wins where the two overlap.
                    If panDownPosition = -100 Then

                        If p1.inside(xPos) Then

                            ' The handle is centred on the cursor, but only while a gap stays
                            ' before the right handle. Otherwise this test falls through and
                            ' nothing moves.
                            If xPos + 1 + pictureBox1.Width / 2 < pictureBox2.Left Then
                                pictureBox1.Left = xPos - pictureBox1.Width / 2
                                p1.leftPos = pictureBox1.Left
                                p1.rightPos = p1.leftPos + pictureBox1.Width
                                p1.computeFraction(groupBox1.Width)

                                label1.Left = pictureBox1.Left + pictureBox1.Width
                                label1.Width = pictureBox2.Left - pictureBox1.Left - pictureBox1.Width

                                RaiseEvent SliderMoved()
                                Exit Sub

                            End If

                        End If

                        If p2.inside(xPos) Then

                            ' Mirror of the left handle test: the right handle must stay clear of
                            ' the left handle's right edge.
                            If xPos - 1 - pictureBox2.Width / 2 > pictureBox1.Left + pictureBox1.Width Then

                                pictureBox2.Left = xPos - pictureBox2.Width / 2
                                p2.leftPos = pictureBox2.Left
                                p2.rightPos = p2.leftPos + pictureBox2.Width
                                p2.computeFraction(groupBox1.Width)

                                label1.Width = pictureBox2.Left - pictureBox1.Left - pictureBox1.Width
                                RaiseEvent SliderMoved()
                                Exit Sub

                            End If

                        End If

                    End If

                    'we get here if the cursor is within the pan bounds  (filled box between left & right end boxes
                    If xPos > pictureBox1.Left + pictureBox1.Width + 1 And
                        xPos < pictureBox2.Left Then

                        'if left mouse is down: two options
                        'option 1. is the mouse down event in the pan range
                        'option 2. was a drag started inside the pan range
                        'only process if option 2

                        If panDownPosition < 0 Then Exit Sub

                        ' Movement is measured from the press point and applied to the label's
                        ' position at the press, so rounding does not build up. Example: press at
                        ' 150 with the label at 100, cursor at 170, gives label Left 120.
                        Dim panMovement As Integer = xPos - panDownPosition

                        'test whether the front end of pan will go beyond the parent group box
                        '   if so, exit sub
                        Dim panStart As Integer = labelPositionAtPanDown + panMovement - pictureBox1.Width / 2
                        ' A move that would push the left handle's centre past the group's left
                        ' edge is dropped whole, not clamped.
                        If panStart < 0 Then Exit Sub

                        'test whether the far end of pan will go beyond the parent group box
                        '   if so, exit sub
                        Dim panEnd As Integer = labelPositionAtPanDown + panMovement + label1.Width + pictureBox2.Width / 2
                        ' The same rule applies at the right edge, using the label width plus half
                        ' the right handle.
                        If panEnd > groupBox1.Width Then Exit Sub

                        label1.Left = labelPositionAtPanDown + panMovement
                        pictureBox1.Left = label1.Left - pictureBox1.Width
                        p1.leftPos = pictureBox1.Left
                        p1.rightPos = p1.leftPos + pictureBox1.Width
                        p1.computeFraction(groupBox1.Width)

                        ' Both handles follow the label, and the label width is unchanged, so the
                        ' selected range keeps its width.
                        pictureBox2.Left = label1.Left + label1.Width
                        p2.leftPos = pictureBox2.Left
                        p2.rightPos = p2.leftPos + pictureBox2.Width
                        p2.computeFraction(groupBox1.Width)

                        'don't resize the label1 widget - that is in a fixed position
                        RaiseEvent SliderMoved()

                    End If

                End If

            End If

        End If

    End Sub

End Class
