''' <summary>
''' Builds, at runtime, a four-row editor inside a panel the caller passes in: two drop-down lists,
''' a chainage text box with a pointer button beside it, and a free text box, each with a label on
''' its left. Every input's change event is routed through dataEdit, which raises dataEditE, so a
''' host holding only the IEditor2 interface learns of any edit without knowing the controls. The
''' pointer button goes through buttonEndclicked, which raises buttonclick with the chainage text
''' box, so the host can fill that box. The controls exist only after the constructor has run, and
''' fid carries the id passed to it.
''' </summary>
Public Class clsEd2Tab52
    Implements IEditor2

    ''' <summary>
    ''' Backing store for fid, first set from classID in the constructor and replaceable later
    ''' through the property setter.
    ''' </summary>
    Private _Fid As String

    ''' <summary>
    ''' Raised by dataEdit with no arguments, so listeners learn that something changed but not
    ''' which control changed.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Carries the TextBox the listener is expected to write a value into.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' Raises buttonclick with the chainage box, the same box buttonEndclicked passes. No control
    ''' in the constructor is wired to this method, so it fires only when called through IEditor2.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD050FinalChainage_x3)
    End Sub

    ''' <summary>
    ''' Attached to the pointer button's Click event, so a click ends up as buttonclick for the
    ''' chainage box.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD050FinalChainage_x3)
    End Sub


    ''' <summary>
    ''' Has no parameters, yet Visual Basic's relaxed delegate conversion still lets AddressOf
    ''' attach it to the EventHandler-typed change events in the constructor.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Creates the controls, adds them to the panel while its layout is suspended, sets their
    ''' properties, resumes layout, and only then attaches the change handlers. Edits made after
    ''' construction raise dataEditE.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        _Fid = classID

        '   Create new instances of all the controls for IEditor2
        Me.Label050_x1 = New System.Windows.Forms.Label
        Me.cbo050FromRoad_x1 = New System.Windows.Forms.ComboBox
        Me.Label050_x2 = New System.Windows.Forms.Label
        Me.cbo050Code_x2 = New System.Windows.Forms.ComboBox
        Me.Label050_x3 = New System.Windows.Forms.Label
        Me.txtD050FinalChainage_x3 = New System.Windows.Forms.TextBox
        Me.cmd050FinalChainage_x3 = New System.Windows.Forms.Button
        Me.Label050_x4 = New System.Windows.Forms.Label
        Me.txtS050Spare3_x4 = New System.Windows.Forms.TextBox

        ' add them to the panel1.

        Panel1.SuspendLayout()

        ' Controls are added before their properties are set. The suspended layout means their
        ' positions and sizes are applied in one pass when layout resumes.
        Panel1.Controls.Add(Me.Label050_x1)
        Panel1.Controls.Add(Me.cbo050FromRoad_x1)
        Panel1.Controls.Add(Me.Label050_x2)
        Panel1.Controls.Add(Me.cbo050Code_x2)
        Panel1.Controls.Add(Me.Label050_x3)
        Panel1.Controls.Add(Me.txtD050FinalChainage_x3)
        Panel1.Controls.Add(Me.cmd050FinalChainage_x3)
        Panel1.Controls.Add(Me.Label050_x4)
        Panel1.Controls.Add(Me.txtS050Spare3_x4)
        ' Moves and resizes the passed panel itself to (34, 98) and 470 by 231, replacing whatever
        ' placement the caller gave it.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(34, 98)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1

        '
        'Label050_x1
        '
        Me.Label050_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label050_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label050_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label050_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows step down 24 pixels, the label height, giving tops at 11, 35, 59 and 83. Labels
        ' start at x 18 and are 152 wide, so they end at x 170.
        Me.Label050_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label050_x1.Name = "Label050_x1"
        Me.Label050_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label050_x1.Size = New System.Drawing.Size(152, 24)
        Me.Label050_x1.TabIndex = 6
        Me.Label050_x1.Text = "From Road"
        '
        'cbo050FromRoad_x1
        '
        Me.cbo050FromRoad_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' Inputs start at x 178, 8 pixels right of the label column's edge at 170, and use the
        ' same 152 width.
        Me.cbo050FromRoad_x1.Location = New System.Drawing.Point(178, 11)
        Me.cbo050FromRoad_x1.Name = "cbo050FromRoad_x1"
        Me.cbo050FromRoad_x1.Size = New System.Drawing.Size(152, 21)
        Me.cbo050FromRoad_x1.TabIndex = 7
        '
        'Label050_x2
        '
        Me.Label050_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label050_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label050_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label050_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label050_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label050_x2.Name = "Label050_x2"
        Me.Label050_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label050_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label050_x2.TabIndex = 9
        Me.Label050_x2.Text = "Code"
        '
        'cbo050Code_x2
        '
        Me.cbo050Code_x2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo050Code_x2.Location = New System.Drawing.Point(178, 35)
        Me.cbo050Code_x2.Name = "cbo050Code_x2"
        Me.cbo050Code_x2.Size = New System.Drawing.Size(152, 21)
        ' The inputs' TabIndex values 7, 8, 10 and 12 put tabbing top to bottom, with the button
        ' last at 13. Labels hold 6, 9, 11 and 14 but do not take focus.
        Me.cbo050Code_x2.TabIndex = 8
        '
        'Label050_x3
        '
        Me.Label050_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label050_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label050_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label050_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label050_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label050_x3.Name = "Label050_x3"
        Me.Label050_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label050_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label050_x3.TabIndex = 11
        Me.Label050_x3.Text = "Final Chainage"
        '
        'txtD050FinalChainage_x3
        '
        Me.txtD050FinalChainage_x3.AcceptsReturn = True
        Me.txtD050FinalChainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD050FinalChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD050FinalChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD050FinalChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD050FinalChainage_x3.Location = New System.Drawing.Point(178, 59)
        ' A MaxLength of 0 lifts the TextBox's default length limit instead of blocking input.
        Me.txtD050FinalChainage_x3.MaxLength = 0
        Me.txtD050FinalChainage_x3.Name = "txtD050FinalChainage_x3"
        Me.txtD050FinalChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD050FinalChainage_x3.Size = New System.Drawing.Size(152, 21)
        Me.txtD050FinalChainage_x3.TabIndex = 10
        '
        'cmd050FinalChainage_x3
        '
        Me.cmd050FinalChainage_x3.BackColor = System.Drawing.SystemColors.Control
        Me.cmd050FinalChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd050FinalChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd050FinalChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        ' Sits on the chainage row, 6 pixels past the text box's right edge at 330, and is a 22
        ' pixel square.
        Me.cmd050FinalChainage_x3.Location = New System.Drawing.Point(336, 59)
        Me.cmd050FinalChainage_x3.Name = "cmd050FinalChainage_x3"
        Me.cmd050FinalChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd050FinalChainage_x3.Size = New System.Drawing.Size(22, 22)
        Me.cmd050FinalChainage_x3.TabIndex = 13
        Me.cmd050FinalChainage_x3.UseVisualStyleBackColor = False
        '
        'Label050_x4
        '
        Me.Label050_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label050_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label050_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label050_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label050_x4.Location = New System.Drawing.Point(18, 83)
        Me.Label050_x4.Name = "Label050_x4"
        Me.Label050_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label050_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label050_x4.TabIndex = 14
        Me.Label050_x4.Text = "Spare3"
        '
        'txtS050Spare3_x4
        '
        Me.txtS050Spare3_x4.AcceptsReturn = True
        Me.txtS050Spare3_x4.BackColor = System.Drawing.SystemColors.Window
        Me.txtS050Spare3_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS050Spare3_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS050Spare3_x4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS050Spare3_x4.Location = New System.Drawing.Point(178, 83)
        Me.txtS050Spare3_x4.MaxLength = 0
        Me.txtS050Spare3_x4.Name = "txtS050Spare3_x4"
        Me.txtS050Spare3_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS050Spare3_x4.Size = New System.Drawing.Size(152, 21)
        Me.txtS050Spare3_x4.TabIndex = 12
        ' ResumeLayout(False) skips an immediate layout, and the PerformLayout call after it
        ' forces the single pass over all the settings above.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' The pointer image is centred on the 22 pixel button. UseVisualStyleBackColor is False,
        ' so the button keeps its SystemColors.Control background behind the image.
        Me.cmd050FinalChainage_x3.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd050FinalChainage_x3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center


        ' SelectedIndexChanged fires whenever the selection changes, whether from the user or from
        ' code. A host that fills or preselects these lists after construction will therefore
        ' receive dataEditE as well.
        AddHandler Me.cbo050FromRoad_x1.SelectedIndexChanged, AddressOf Me.dataEdit
        AddHandler Me.cbo050Code_x2.SelectedIndexChanged, AddressOf Me.dataEdit
        ' TextChanged fires on each keystroke, so typing a value of five characters raises
        ' dataEditE five times.
        AddHandler Me.txtD050FinalChainage_x3.TextChanged, AddressOf Me.dataEdit
        AddHandler Me.cmd050FinalChainage_x3.Click, AddressOf Me.buttonEndclicked
        AddHandler Me.txtS050Spare3_x4.TextChanged, AddressOf Me.dataEdit

    End Sub

    Public WithEvents Panel1 As System.Windows.Forms.Panel


    ''' <summary>
    ''' The control fields are public, so host code can read selections and text directly or attach
    ''' its own handlers. They are only non-Nothing after the constructor runs.
    ''' </summary>
    Public WithEvents Label050_x1 As System.Windows.Forms.Label


    Public WithEvents cbo050FromRoad_x1 As System.Windows.Forms.ComboBox


    Public WithEvents Label050_x2 As System.Windows.Forms.Label


    Public WithEvents cbo050Code_x2 As System.Windows.Forms.ComboBox


    Public WithEvents Label050_x3 As System.Windows.Forms.Label


    ''' <summary>
    ''' Both button methods hand this box to buttonclick. When a listener writes its Text,
    ''' TextChanged fires, so the fill also raises dataEditE.
    ''' </summary>
    Public WithEvents txtD050FinalChainage_x3 As System.Windows.Forms.TextBox


    Public WithEvents cmd050FinalChainage_x3 As System.Windows.Forms.Button

    Public WithEvents Label050_x4 As System.Windows.Forms.Label

    Public WithEvents txtS050Spare3_x4 As System.Windows.Forms.TextBox



    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Returns the id stored in _Fid. Setting it changes only that stored string, and none of the
    ''' controls refer to it.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            _Fid = value
        End Set
    End Property

End Class
