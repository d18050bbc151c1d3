''' <summary>
''' Runs two picture boxes with a label between them as a vertical range slider inside a group box.
''' Positions are pixels relative to the group box and are also kept as fractions of its height, so
''' a resize can restore them.
''' </summary>
Public Class clsVerticalSlider

    'class is to perform the logic of generating a vertical slider
    'green rectangle voer a vertical scroll that runs the height of grassed areas
    'looks best of ends of It cross the boarder of the grassedareas groupbox
    'there is (1 pixel) clearance at the top and bottom - the slider can not go past this

    'scroll bar is controltlled fromm grass class

    'variables
    Private pictureBox1 As System.Windows.Forms.PictureBox 'topScroll
    Private pictureBox2 As System.Windows.Forms.PictureBox 'botScroll
    Private groupBox1 As System.Windows.Forms.GroupBox 'group containing the scrolls and the label between

    Private label1 As System.Windows.Forms.Label 'box that fills the scroll gap in between the green boxes

    'public variables that will contain values for available scroll locations nand fraction of total height
    ' topborder and bottom border define box top and bottom
    Private Class boxPos
        ''' <summary>
        ''' topPos and rightPos are the top and bottom pixel rows of a picture box within the group.
        ''' </summary>
        Public topPos As Integer
        Public rightPos As Integer
        Public fractionOfGroup As Double
        Public Function inside(x As Integer) As Boolean
            inside = False
            ' Both ends are inclusive.
            If x >= topPos And x <= rightPos Then
                inside = True
            End If
        End Function
        Public Sub computeFraction(gLen As Integer)
            ' "/" gives a Double, e.g. 50 / 200 = 0.25. A zero height gives Infinity or NaN rather
            ' than an exception.
            fractionOfGroup = topPos / gLen
        End Sub
    End Class
    Private p1 As boxPos
    Private p2 As boxPos
    Public Event SliderMoved()

    Private panCOunter As Integer
    Private panDownPosition As Integer
    Private labelPositionAtPanDown As Integer
    Private verticalFudgeForGroupBox As Integer = 5


    Public Sub passInControls(ByRef pic1 As System.Windows.Forms.PictureBox, pic2 As System.Windows.Forms.PictureBox, lab1 As System.Windows.Forms.Label, group1 As System.Windows.Forms.GroupBox, topBorder As Integer, botBorder As Integer)
        pictureBox1 = pic1
        pictureBox2 = pic2
        label1 = lab1
        groupBox1 = group1

        p1 = New boxPos
        p2 = New boxPos

        p1.topPos = pictureBox1.Top
        p1.rightPos = pictureBox1.Top + pictureBox1.Height
        p1.computeFraction(groupBox1.Height)

        p2.topPos = pictureBox2.Top
        p2.rightPos = pictureBox2.Top + pictureBox2.Height
        p2.computeFraction(groupBox1.Height)

        ' -100 marks that no pan of the gap label is in progress.
        panDownPosition = -100

    End Sub

    Public Sub mouseDown(e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            'only care about left button 
            'see if within groupbox1
            If e.X >= groupBox1.Left And e.X <= groupBox1.Left + groupBox1.Width Then
                If e.Y >= groupBox1.Top And e.Y <= groupBox1.Top + groupBox1.Height Then
                    Dim panCOunter As Integer = e.Y - groupBox1.Top
                    ' A pan only starts on the gap between the boxes, more than one pixel below
                    ' the top box. A press anywhere else clears the pan.
                    If panCOunter > pictureBox1.Top + pictureBox1.Height + 1 And panCOunter < pictureBox2.Top Then
                        panDownPosition = panCOunter
                        labelPositionAtPanDown = label1.Top
                        Exit Sub
                    End If
                End If
            End If
        End If
        panDownPosition = -100
    End Sub
    Public Sub formResize(e As System.EventArgs)
        'recompute the drawing - use fractionofgroup to compute current location of elements
        pictureBox1.Top = groupBox1.Height * p1.fractionOfGroup
        ' The top box may stick out above the group by half its height, and the bottom box below
        ' it by half its height. These are the same limits a pan allows.
        If pictureBox1.Top < -pictureBox1.Height / 2 Then pictureBox1.Top = -pictureBox1.Height / 2
        p1.topPos = pictureBox1.Top
        p1.rightPos = p1.topPos + pictureBox1.Height
        label1.Top = pictureBox1.Top + pictureBox1.Height

        pictureBox2.Top = groupBox1.Height * p2.fractionOfGroup
        If pictureBox2.Top > groupBox1.Height - pictureBox2.Height / 2 Then pictureBox2.Top = groupBox1.Height - pictureBox2.Height / 2
        p2.topPos = pictureBox2.Top
        p2.rightPos = p2.topPos + pictureBox2.Height

        ' The label fills the gap between the two boxes.
        label1.Height = pictureBox2.Top - pictureBox1.Top - pictureBox1.Height

        RaiseEvent SliderMoved()
    End Sub
    Public Sub mouseMove(e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            'only care about left button 
            'see if within groupbox1
            If e.X >= groupBox1.Left And e.X <= groupBox1.Left + groupBox1.Width Then
                If e.Y >= groupBox1.Top And e.Y <= groupBox1.Top + groupBox1.Height Then
                    Dim panCOunter As Integer = e.Y - groupBox1.Top

                    '13-8-2020 datermine if in pan or move contol
                    'See if point is inside p1 or p2
                    If panDownPosition = -100 Then

                        If p1.inside(panCOunter) Then
                            If panCOunter + 1 + pictureBox1.Height / 2 < pictureBox2.Top Then
                                pictureBox1.Top = panCOunter - pictureBox1.Height / 2
                                p1.topPos = pictureBox1.Top
                                p1.rightPos = p1.topPos + pictureBox1.Height
                                p1.computeFraction(groupBox1.Height)
                                label1.Top = pictureBox1.Top + pictureBox1.Height
                                label1.Height = pictureBox2.Top - pictureBox1.Top - pictureBox1.Height
                                RaiseEvent SliderMoved()
                                Exit Sub
                            End If
                        End If
                        If p2.inside(panCOunter) Then
                            If panCOunter - 1 - pictureBox2.Height / 2 > pictureBox1.Top + pictureBox1.Height Then
                                'can do the move
                                pictureBox2.Top = panCOunter - pictureBox2.Height / 2
                                p2.topPos = pictureBox2.Top
                                p2.rightPos = p2.topPos + pictureBox2.Height
                                p2.computeFraction(groupBox1.Height)

                                ' Only the bottom edge changes, so the label's top stays where it
                                ' is.
                                label1.Height = pictureBox2.Top - pictureBox1.Top - pictureBox1.Height
                                RaiseEvent SliderMoved()
                                Exit Sub
                            End If
                        End If
                    End If
                    ' A pan runs only while the cursor is still in the gap and a press there set
                    ' panDownPosition.
                    If panCOunter > pictureBox1.Top + pictureBox1.Height + 1 And panCOunter < pictureBox2.Top Then
                        If panDownPosition < 0 Then Exit Sub
                        ' The offset is taken from the press point and applied to the label top
                        ' saved then, so the total drag is measured from the press rather than
                        ' added move by move.
                        Dim offset As Integer = panCOunter - panDownPosition
                        Dim newlab1Top As Integer = labelPositionAtPanDown + offset
                        Dim proposedPicBox1Top As Integer = newlab1Top - pictureBox1.Height / 2
                        ' These limits let each box stick out of the group by up to half its
                        ' height: with height 20 and label top 15, the proposed top 5 passes and
                        ' the box is placed at -5.
                        If proposedPicBox1Top < 0 Then Exit Sub
                        Dim proposedPicbox2Top As Integer = newlab1Top + label1.Height + pictureBox2.Height / 2
                        If proposedPicbox2Top > groupBox1.Height Then Exit Sub
                        'do it

                        label1.Top = labelPositionAtPanDown + offset

                        pictureBox1.Top = label1.Top - pictureBox1.Height
                        p1.topPos = pictureBox1.Top
                        p1.rightPos = p1.topPos + pictureBox1.Height
                        p1.computeFraction(groupBox1.Height)

                        ' The label height is unchanged, so the range keeps its size while
                        ' panning.
                        pictureBox2.Top = label1.Top + label1.Height
                        p2.topPos = pictureBox2.Top
                        p2.rightPos = p2.topPos + pictureBox2.Height
                        p2.computeFraction(groupBox1.Height)

                        RaiseEvent SliderMoved()
                    End If
                End If
            End If
        End If
    End Sub
End Class
