' Builds a fixed editor form inside a panel passed in by the caller: six rows at 24-pixel steps,
' each a caption label and a text box, with a small image button beside the first two rows. The
' constructor creates every control, adds it to that panel, and sets position, size, font and tab
' order. Only then does it wire the events. A text change in any of the six boxes goes through
' dataEdit into the parameterless dataEditE event, while the two buttons raise buttonclick
' carrying the text box on their own row. The id given at construction is kept in _Fid and read
' back through fid.
Imports System.Windows.Forms

Public Class clsEd2Tab37
    Implements IEditor2
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function 'Editor2Dummy' doesn't return a value on all code paths

    ''' <summary>
    ''' Satisfies the IEditor2 member without doing any work. Nothing is assigned to the function
    ''' name, so Visual Basic returns the Double default, 0, which is why the BC42105 warning is
    ''' switched off around it.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

#Enable Warning BC42105 ' Function 'Editor2Dummy' doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths


    ''' <summary>
    ''' Backing store for fid. It is first filled from the constructor's classID argument, and the
    ''' setter can replace it later.
    ''' </summary>
    Dim _Fid As String
    Property fid() As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            _Fid = value
        End Set
    End Property
    ''' <summary>
    ''' Carries no arguments, so a subscriber learns only that some box changed, not which one or
    ''' what it now holds.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' The argument is the text box paired with the clicked button, so one subscriber can serve
    ''' both buttons and still tell the rows apart.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' Wired to the start button's Click. It passes the start chainage box, which shares the row at
    ''' y = 8.
    ''' </summary>
    Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD035StartChainage_x1)
    End Sub

    ''' <summary>
    ''' Wired to the end button's Click. It passes the end chainage box, which shares the row at y =
    ''' 32.
    ''' </summary>
    Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD035EndChainage_x1)
    End Sub
    ''' <summary>
    ''' Shared TextChanged target for all six text boxes. It takes no parameters; Visual Basic's
    ''' relaxed delegate conversion lets AddHandler attach it to an event whose handlers normally
    ''' take sender and e.
    ''' </summary>
    Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' Panel1 here is the parameter, which shadows the field of the same name, so every Panel1 line
    ''' below changes the caller's panel, not the field.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)


        ' Stored before any control is built; nothing else in the constructor reads it.
        _Fid = classID

        ' All fourteen controls (two buttons, six text boxes, six labels) are created first, so
        ' the Add calls and property settings below never meet a Nothing reference.
        cmd035StartChainage_x1 = New Button()
        txtD035StartChainage_x1 = New TextBox()
        Label1 = New Label()
        Label035_x1 = New Label()
        txtD035EndChainage_x1 = New TextBox()
        cmd035EndChainage_x1 = New Button()
        Label035_x2 = New Label()
        txtS035CutFactoratStart_x2 = New TextBox()
        Label035_x3 = New Label()
        txtS035CutFactoratEnd_x3 = New TextBox()
        Label035_x4 = New Label()
        txtS035FillFactoratStart_x4 = New TextBox()
        Label035_x5 = New Label()
        txtS035FillFactoratEnd_x5 = New TextBox()
        ' Suspending layout while controls are added and sized keeps the panel from re-laying
        ' itself out after each change. ResumeLayout and PerformLayout at the end apply the layout
        ' once.
        Panel1.SuspendLayout()

        ' The Add order fixes each control's index in Controls, not the Tab order. Tab order comes
        ' from the TabIndex values set further down.
        Panel1.Controls.Add(cmd035StartChainage_x1)
        Panel1.Controls.Add(txtD035StartChainage_x1)
        Panel1.Controls.Add(Label1)
        Panel1.Controls.Add(Label035_x1)
        Panel1.Controls.Add(txtD035EndChainage_x1)
        Panel1.Controls.Add(cmd035EndChainage_x1)
        Panel1.Controls.Add(Label035_x2)
        Panel1.Controls.Add(txtS035CutFactoratStart_x2)
        Panel1.Controls.Add(Label035_x3)
        Panel1.Controls.Add(txtS035CutFactoratEnd_x3)
        Panel1.Controls.Add(Label035_x4)
        Panel1.Controls.Add(txtS035FillFactoratStart_x4)
        Panel1.Controls.Add(Label035_x5)
        Panel1.Controls.Add(txtS035FillFactoratEnd_x5)
        ' Moves and sizes the caller's panel to 470 by 231 at (76, 144), replacing whatever
        ' placement it had. The last row ends at 128 + 24 = 152, well inside the 231 height.
        Panel1.Location = New System.Drawing.Point(76, 144)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        'cmd035StartChainage_x1
        cmd035StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        cmd035StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        cmd035StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd035StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Each button sits at x = 326, just right of its text box, which spans 168 to 168 + 152 =
        ' 320, leaving a 6-pixel gap. At 22 by 22 it fits within the 24-pixel row.
        cmd035StartChainage_x1.Location = New System.Drawing.Point(326, 8)
        cmd035StartChainage_x1.Name = "cmd035StartChainage_x1"
        cmd035StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd035StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        ' TabIndex 1 puts this button between the start box (0) and the end box (2). Tab therefore
        ' runs start box, start button, end box, end button (3), then the factor boxes 4 to 7.
        cmd035StartChainage_x1.TabIndex = 1
        cmd035StartChainage_x1.UseVisualStyleBackColor = False
        'txtD035StartChainage_x1
        txtD035StartChainage_x1.AcceptsReturn = True
        txtD035StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        txtD035StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD035StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD035StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        ' Text boxes form the middle column at x = 168. Rows go y = 8, 32, 56, 80, 104, 128, each
        ' 24 pixels below the last, matching the label height.
        txtD035StartChainage_x1.Location = New System.Drawing.Point(168, 8)
        txtD035StartChainage_x1.MaxLength = 0
        txtD035StartChainage_x1.Name = "txtD035StartChainage_x1"
        txtD035StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' At 21 pixels tall, each box is 3 pixels shorter than its 24-pixel row, leaving a small
        ' gap before the next one.
        txtD035StartChainage_x1.Size = New System.Drawing.Size(152, 21)
        txtD035StartChainage_x1.TabIndex = 0
        'Label1
        Label1.BackColor = System.Drawing.SystemColors.Control
        Label1.Cursor = System.Windows.Forms.Cursors.Default
        Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Labels fill the left column from x = 8 and are 152 wide, so they end at 160 and leave 8
        ' pixels before the text boxes.
        Label1.Location = New System.Drawing.Point(8, 8)
        Label1.Name = "Label1"
        Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label1.Size = New System.Drawing.Size(152, 24)
        ' Labels do not take focus, so this value adds no stop to the Tab sequence among the boxes
        ' and buttons.
        Label1.TabIndex = 18
        Label1.Text = "Start Chainage "
        'Label035_x1
        Label035_x1.BackColor = System.Drawing.SystemColors.Control
        Label035_x1.Cursor = System.Windows.Forms.Cursors.Default
        Label035_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label035_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Label035_x1.Location = New System.Drawing.Point(8, 32)
        Label035_x1.Name = "Label035_x1"
        Label035_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label035_x1.Size = New System.Drawing.Size(152, 24)
        Label035_x1.TabIndex = 7
        ' The other five captions are fixed strings, but this one is whatever returnString gives
        ' back for key 97 and the text "End Chainage".
        Label035_x1.Text = modPublics.zdat.variableItems.returnString(97, "End Chainage")
        'txtD035EndChainage_x1
        txtD035EndChainage_x1.AcceptsReturn = True
        txtD035EndChainage_x1.BackColor = System.Drawing.SystemColors.Window
        txtD035EndChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD035EndChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD035EndChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        txtD035EndChainage_x1.Location = New System.Drawing.Point(168, 32)
        txtD035EndChainage_x1.MaxLength = 0
        txtD035EndChainage_x1.Name = "txtD035EndChainage_x1"
        txtD035EndChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD035EndChainage_x1.Size = New System.Drawing.Size(152, 21)
        txtD035EndChainage_x1.TabIndex = 2
        'cmd035EndChainage_x1
        cmd035EndChainage_x1.BackColor = System.Drawing.SystemColors.Control
        cmd035EndChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        cmd035EndChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd035EndChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        cmd035EndChainage_x1.Location = New System.Drawing.Point(326, 32)
        cmd035EndChainage_x1.Name = "cmd035EndChainage_x1"
        cmd035EndChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd035EndChainage_x1.Size = New System.Drawing.Size(22, 22)
        cmd035EndChainage_x1.TabIndex = 3
        cmd035EndChainage_x1.UseVisualStyleBackColor = False

        'Label035_x2
        Label035_x2.BackColor = System.Drawing.SystemColors.Control
        Label035_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label035_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label035_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Label035_x2.Location = New System.Drawing.Point(8, 56)
        Label035_x2.Name = "Label035_x2"
        Label035_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label035_x2.Size = New System.Drawing.Size(152, 24)
        Label035_x2.TabIndex = 12
        Label035_x2.Text = "Cut Factor at Start"
        'txtS035CutFactoratStart_x2
        txtS035CutFactoratStart_x2.AcceptsReturn = True
        txtS035CutFactoratStart_x2.BackColor = System.Drawing.SystemColors.Window
        txtS035CutFactoratStart_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS035CutFactoratStart_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS035CutFactoratStart_x2.ForeColor = System.Drawing.SystemColors.WindowText
        txtS035CutFactoratStart_x2.Location = New System.Drawing.Point(168, 56)
        txtS035CutFactoratStart_x2.MaxLength = 0
        txtS035CutFactoratStart_x2.Name = "txtS035CutFactoratStart_x2"
        txtS035CutFactoratStart_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS035CutFactoratStart_x2.Size = New System.Drawing.Size(152, 21)
        txtS035CutFactoratStart_x2.TabIndex = 4
        'Label035_x3
        Label035_x3.BackColor = System.Drawing.SystemColors.Control
        Label035_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label035_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label035_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Label035_x3.Location = New System.Drawing.Point(8, 80)
        Label035_x3.Name = "Label035_x3"
        Label035_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label035_x3.Size = New System.Drawing.Size(152, 24)
        Label035_x3.TabIndex = 14
        Label035_x3.Text = "Cut Factor at End"
        'txtS035CutFactoratEnd_x3
        txtS035CutFactoratEnd_x3.AcceptsReturn = True
        txtS035CutFactoratEnd_x3.BackColor = System.Drawing.SystemColors.Window
        txtS035CutFactoratEnd_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS035CutFactoratEnd_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS035CutFactoratEnd_x3.ForeColor = System.Drawing.SystemColors.WindowText
        txtS035CutFactoratEnd_x3.Location = New System.Drawing.Point(168, 80)
        txtS035CutFactoratEnd_x3.MaxLength = 0
        txtS035CutFactoratEnd_x3.Name = "txtS035CutFactoratEnd_x3"
        txtS035CutFactoratEnd_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS035CutFactoratEnd_x3.Size = New System.Drawing.Size(152, 21)
        txtS035CutFactoratEnd_x3.TabIndex = 5
        'Label035_x4
        Label035_x4.BackColor = System.Drawing.SystemColors.Control
        Label035_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label035_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label035_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Label035_x4.Location = New System.Drawing.Point(8, 104)
        Label035_x4.Name = "Label035_x4"
        Label035_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label035_x4.Size = New System.Drawing.Size(152, 24)
        Label035_x4.TabIndex = 16
        Label035_x4.Text = "Fill Factor at Start"
        'txtS035FillFactoratStart_x4
        txtS035FillFactoratStart_x4.AcceptsReturn = True
        txtS035FillFactoratStart_x4.BackColor = System.Drawing.SystemColors.Window
        txtS035FillFactoratStart_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS035FillFactoratStart_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS035FillFactoratStart_x4.ForeColor = System.Drawing.SystemColors.WindowText
        txtS035FillFactoratStart_x4.Location = New System.Drawing.Point(168, 104)
        txtS035FillFactoratStart_x4.MaxLength = 0
        txtS035FillFactoratStart_x4.Name = "txtS035FillFactoratStart_x4"
        txtS035FillFactoratStart_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS035FillFactoratStart_x4.Size = New System.Drawing.Size(152, 21)
        txtS035FillFactoratStart_x4.TabIndex = 6
        'Label035_x5
        Label035_x5.BackColor = System.Drawing.SystemColors.Control
        Label035_x5.Cursor = System.Windows.Forms.Cursors.Default
        Label035_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label035_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Label035_x5.Location = New System.Drawing.Point(8, 128)
        Label035_x5.Name = "Label035_x5"
        Label035_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label035_x5.Size = New System.Drawing.Size(152, 24)
        Label035_x5.TabIndex = 17
        Label035_x5.Text = "Fill Factor at End"
        'txtS035FillFactoratEnd_x5
        txtS035FillFactoratEnd_x5.AcceptsReturn = True
        txtS035FillFactoratEnd_x5.BackColor = System.Drawing.SystemColors.Window
        txtS035FillFactoratEnd_x5.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS035FillFactoratEnd_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS035FillFactoratEnd_x5.ForeColor = System.Drawing.SystemColors.WindowText
        txtS035FillFactoratEnd_x5.Location = New System.Drawing.Point(168, 128)
        txtS035FillFactoratEnd_x5.MaxLength = 0
        txtS035FillFactoratEnd_x5.Name = "txtS035FillFactoratEnd_x5"
        txtS035FillFactoratEnd_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS035FillFactoratEnd_x5.Size = New System.Drawing.Size(152, 21)
        txtS035FillFactoratEnd_x5.TabIndex = 7
        ' ResumeLayout(False) lifts the suspension without forcing a layout pass. The
        ' PerformLayout call next then lays the panel out once, with all controls in place.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' Both buttons get the same pointer image, centred. No Text is set on either, so the image
        ' is their only visible face.
        cmd035StartChainage_x1.BackgroundImage = My.Resources.pointer
        cmd035StartChainage_x1.BackgroundImageLayout = ImageLayout.Center

        cmd035EndChainage_x1.BackgroundImage = My.Resources.pointer
        cmd035EndChainage_x1.BackgroundImageLayout = ImageLayout.Center


        ' Handlers are attached only after every property is set, so nothing done during
        ' construction raises dataEditE or buttonclick. Each Click goes to its own method, which
        ' is what ties a button to its row's text box.
        AddHandler cmd035StartChainage_x1.Click, AddressOf buttonStartclicked
        ' All six TextChanged events share dataEdit, so typing one character into any box raises
        ' dataEditE once.
        AddHandler txtD035StartChainage_x1.TextChanged, AddressOf dataEdit
        AddHandler txtD035EndChainage_x1.TextChanged, AddressOf dataEdit
        AddHandler cmd035EndChainage_x1.Click, AddressOf buttonEndclicked
        AddHandler txtS035CutFactoratStart_x2.TextChanged, AddressOf dataEdit
        AddHandler txtS035CutFactoratEnd_x3.TextChanged, AddressOf dataEdit
        AddHandler txtS035FillFactoratStart_x4.TextChanged, AddressOf dataEdit
        AddHandler txtS035FillFactoratEnd_x5.TextChanged, AddressOf dataEdit

    End Sub

    ''' <summary>
    ''' Declared WithEvents, yet no Handles clause uses it. The constructor's parameter shadows it,
    ''' so the constructor does not assign this field, and it stays Nothing unless set from outside.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Controls are public fields, so the host can read or fill the text boxes directly. Their
    ''' events are wired by AddHandler in the constructor rather than by Handles clauses.
    ''' </summary>
    Public WithEvents cmd035StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents txtD035StartChainage_x1 As TextBox
    Public WithEvents Label1 As Label
    Public WithEvents Label035_x1 As Label
    Public WithEvents txtD035EndChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd035EndChainage_x1 As System.Windows.Forms.Button
    Public WithEvents Label035_x2 As Label
    Public WithEvents txtS035CutFactoratStart_x2 As System.Windows.Forms.TextBox
    Public WithEvents Label035_x3 As Label
    Public WithEvents txtS035CutFactoratEnd_x3 As System.Windows.Forms.TextBox
    Public WithEvents Label035_x4 As Label
    Public WithEvents txtS035FillFactoratStart_x4 As System.Windows.Forms.TextBox
    Public WithEvents Label035_x5 As Label
    Public WithEvents txtS035FillFactoratEnd_x5 As System.Windows.Forms.TextBox
End Class
