''' <summary>
''' Builds a four-row data entry form inside a panel supplied by the caller, with two drop-down
''' lists and two text boxes, and reports any user edit through the single dataEditE event. The
''' constructor creates the labels and inputs and lays them out on the panel. It then hooks each
''' input's change event to dataEdit, which raises dataEditE, so a listener learns that something
''' changed but not which field or what value. The identifier passed at construction is kept in _Fid
''' and exposed through fid. The start and end button members do nothing, and Editor2Dummy returns
''' 0.
''' </summary>
Public Class clsEd2Tab46
    Implements IEditor2
    ''' <summary>
    ''' Holds the identifier given to the constructor as classID; the fid property reads and
    ''' replaces this same value.
    ''' </summary>
    Private _Fid As String
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label044_x1 As System.Windows.Forms.Label
    Public WithEvents cbo044RoadName_x1 As System.Windows.Forms.ComboBox
    Public WithEvents Label044_x2 As System.Windows.Forms.Label
    Public WithEvents cbo044Code_x2 As System.Windows.Forms.ComboBox
    Public WithEvents Label044_x3 As System.Windows.Forms.Label
    Public WithEvents txtS044Spare2_x3 As System.Windows.Forms.TextBox
    Public WithEvents Label044_x4 As System.Windows.Forms.Label
    Public WithEvents txtS044Spare3_x4 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Raised with no arguments by dataEdit whenever any of the four inputs changes; handlers must
    ''' read the controls themselves to find the new values.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Required by IEditor2 but does nothing here, as does buttonEndclicked below.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
    End Sub
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
    End Sub
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Bridges the controls' change events to dataEditE. It takes no parameters, yet it can still
    ''' be attached to EventHandler events because Visual Basic's relaxed delegate conversion lets
    ''' the sender and event arguments be dropped.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Inside this constructor the name Panel1 refers to the parameter, which hides the field of
    ''' the same name, so the controls are added to and laid out on the caller's panel. Handlers are
    ''' attached only after all properties are set, so the initial setup raises no dataEditE.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        _Fid = classID


        Me.Label044_x1 = New System.Windows.Forms.Label()
        Me.cbo044RoadName_x1 = New System.Windows.Forms.ComboBox()
        Me.Label044_x2 = New System.Windows.Forms.Label()
        Me.cbo044Code_x2 = New System.Windows.Forms.ComboBox()
        Me.Label044_x3 = New System.Windows.Forms.Label()
        Me.txtS044Spare2_x3 = New System.Windows.Forms.TextBox()
        Me.Label044_x4 = New System.Windows.Forms.Label()
        Me.txtS044Spare3_x4 = New System.Windows.Forms.TextBox()
        ' Layout is suspended while controls are added and positioned, so the panel recalculates
        ' once at ResumeLayout and PerformLayout below rather than after each change.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Me.Label044_x1)
        Panel1.Controls.Add(Me.cbo044RoadName_x1)
        Panel1.Controls.Add(Me.Label044_x2)
        Panel1.Controls.Add(Me.cbo044Code_x2)
        Panel1.Controls.Add(Me.Label044_x3)
        Panel1.Controls.Add(Me.txtS044Spare2_x3)
        Panel1.Controls.Add(Me.Label044_x4)
        Panel1.Controls.Add(Me.txtS044Spare3_x4)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' Moves and resizes the caller's panel, replacing any position it had before: it becomes
        ' 470 by 231 pixels at (37, 125) within its parent.
        Panel1.Location = New System.Drawing.Point(37, 125)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        '
        'Label044_x1
        '
        Me.Label044_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label044_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label044_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label044_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows are stacked 24 pixels apart, matching the label height. Labels start at x 18 with y
        ' values of 11, 35, 59 and 83. Each input sits at x 178, which is 18 plus the 152-pixel
        ' label width plus an 8-pixel gap.
        Me.Label044_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label044_x1.Name = "Label044_x1"
        Me.Label044_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label044_x1.Size = New System.Drawing.Size(152, 24)
        Me.Label044_x1.TabIndex = 5
        Me.Label044_x1.Text = "Road Name"
        '
        'cbo044RoadName_x1
        '
        Me.cbo044RoadName_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The DropDownList style set just above lets the user pick only listed items, so
        ' SelectedIndexChanged is the only change this combo needs to report; the code combo below
        ' works the same way.
        Me.cbo044RoadName_x1.Location = New System.Drawing.Point(178, 11)
        Me.cbo044RoadName_x1.Name = "cbo044RoadName_x1"
        Me.cbo044RoadName_x1.Size = New System.Drawing.Size(152, 21)
        ' Tab order runs road name (6), code (7), Spare2 (9), Spare3 (11); the labels hold the
        ' numbers in between but do not take focus.
        Me.cbo044RoadName_x1.TabIndex = 6
        '
        'Label044_x2
        '
        Me.Label044_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label044_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label044_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label044_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label044_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label044_x2.Name = "Label044_x2"
        Me.Label044_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label044_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label044_x2.TabIndex = 8
        Me.Label044_x2.Text = "Code"
        '
        'cbo044Code_x2
        '
        Me.cbo044Code_x2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo044Code_x2.Location = New System.Drawing.Point(178, 35)
        Me.cbo044Code_x2.Name = "cbo044Code_x2"
        Me.cbo044Code_x2.Size = New System.Drawing.Size(152, 21)
        Me.cbo044Code_x2.TabIndex = 7
        '
        'Label044_x3
        '
        Me.Label044_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label044_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label044_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label044_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label044_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label044_x3.Name = "Label044_x3"
        Me.Label044_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label044_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label044_x3.TabIndex = 10
        Me.Label044_x3.Text = "Spare2"
        '
        'txtS044Spare2_x3
        '
        Me.txtS044Spare2_x3.AcceptsReturn = True
        Me.txtS044Spare2_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtS044Spare2_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS044Spare2_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS044Spare2_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS044Spare2_x3.Location = New System.Drawing.Point(178, 59)
        ' A MaxLength of 0 leaves the text box with no limit of its own on how many characters can
        ' be typed; Spare3 below is set the same way.
        Me.txtS044Spare2_x3.MaxLength = 0
        Me.txtS044Spare2_x3.Name = "txtS044Spare2_x3"
        Me.txtS044Spare2_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS044Spare2_x3.Size = New System.Drawing.Size(152, 21)
        Me.txtS044Spare2_x3.TabIndex = 9
        '
        'Label044_x4
        '
        Me.Label044_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label044_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label044_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label044_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label044_x4.Location = New System.Drawing.Point(18, 83)
        Me.Label044_x4.Name = "Label044_x4"
        Me.Label044_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label044_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label044_x4.TabIndex = 12
        Me.Label044_x4.Text = "Spare3"
        '
        'txtS044Spare3_x4
        '
        Me.txtS044Spare3_x4.AcceptsReturn = True
        Me.txtS044Spare3_x4.BackColor = System.Drawing.SystemColors.Window
        Me.txtS044Spare3_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS044Spare3_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS044Spare3_x4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS044Spare3_x4.Location = New System.Drawing.Point(178, 83)
        Me.txtS044Spare3_x4.MaxLength = 0
        Me.txtS044Spare3_x4.Name = "txtS044Spare3_x4"
        Me.txtS044Spare3_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS044Spare3_x4.Size = New System.Drawing.Size(152, 21)
        Me.txtS044Spare3_x4.TabIndex = 11
        ' ResumeLayout(False) skips an immediate layout pass; PerformLayout on the next line then
        ' lays the panel out once with every child in place.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' Each of the four handlers below routes to dataEdit. The combos report a new selection,
        ' while the text boxes report every text change, so typing one five-letter word raises
        ' dataEditE five times.
        AddHandler cbo044RoadName_x1.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo044Code_x2.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtS044Spare2_x3.TextChanged, AddressOf dataEdit
        AddHandler txtS044Spare3_x4.TextChanged, AddressOf dataEdit
    End Sub

    ''' <summary>
    ''' No value is assigned, so callers always get 0, the default for Double.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy


    End Function
    ''' <summary>
    ''' Reads and writes _Fid directly, so setting it replaces the value passed to the constructor
    ''' without raising any event.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            Return Me._Fid
        End Get
        Set(ByVal value As String)
            _Fid = value
        End Set
    End Property
End Class
