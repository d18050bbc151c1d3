' Builds a four-field editor inside a panel supplied by the caller: two drop-down lists and two
' text boxes, each with a label to its left. The constructor creates the controls, adds them to
' the panel, lays them out in two columns, and only then connects every value change to dataEdit.
' dataEdit raises dataEditE, so a host that holds this object as IEditor2 learns that a field
' changed. A string identifier passed to the constructor is kept in _Fid and can be read or
' replaced through fid. Nothing here fills the lists or reads the entered values back.
Imports System.Windows.Forms
Public Class clsEd2Tab27
Implements IEditor2

    ''' <summary>
    ''' Holds the classID given to the constructor and is read and written only through fid, with no
    ''' check, so Nothing or an empty string is stored as given.
    ''' </summary>
    Private _Fid As String

    ''' <summary>
    ''' Raised with no arguments, so listeners learn that some field changed but not which one or
    ''' its new value.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE

    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick

    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
    End Sub

    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
    End Sub

    ''' <summary>
    ''' Takes no parameters, yet the AddHandler calls in the constructor attach it to
    ''' SelectedIndexChanged and TextChanged through relaxed delegate conversion, which drops sender
    ''' and e. Each attached change raises dataEditE once.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()

    End Sub

    ''' <summary>
    ''' Inside this constructor every Panel1 reference means the parameter, which shadows the public
    ''' field of the same name, so the field is not assigned here.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)

        _Fid = classID

        ' Controls are created first because every later line sets properties on them or adds them
        ' to the panel.
        Me.Label025_x1 = New Label
        Me.cbo025StartPosition_x1 = New ComboBox
        Me.Label025_x2 = New Label
        Me.txtS025StartMergeDistance_x2 = New TextBox
        Me.Label025_x3 = New Label
        Me.cbo025EndPosition_x3 = New ComboBox
        Me.Label025_x4 = New Label
        Me.txtS025EndMergeDistance_x4 = New TextBox

        ' Layout is suspended while the eight children are added and sized; ResumeLayout(False)
        ' and PerformLayout at the end apply it in one pass.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Label025_x1)
        Panel1.Controls.Add(cbo025StartPosition_x1)
        Panel1.Controls.Add(Label025_x2)
        Panel1.Controls.Add(txtS025StartMergeDistance_x2)
        Panel1.Controls.Add(Label025_x3)
        Panel1.Controls.Add(cbo025EndPosition_x3)
        Panel1.Controls.Add(Label025_x4)
        Panel1.Controls.Add(txtS025EndMergeDistance_x4)

        ' Moves, resizes and restyles the caller's panel as well, overriding any location or size
        ' it had: 470 by 231 at (50, 130) with 5 pixels of padding.
        Panel1.Location = New System.Drawing.Point(50, 130)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1

        'Label025_x1
        '
        Label025_x1.BackColor = System.Drawing.SystemColors.Control
        Label025_x1.Cursor = System.Windows.Forms.Cursors.Default
        Label025_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label025_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' The labels sit at x = 18 and are 152 wide, while the inputs sit at x = 178, leaving an
        ' 8-pixel gap. Rows are 24 apart, matching the label height: y = 11, 35, 59, 83.
        Label025_x1.Location = New System.Drawing.Point(18, 11)
        Label025_x1.Name = "Label025_x1"
        Label025_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label025_x1.Size = New System.Drawing.Size(152, 24)
        Label025_x1.TabIndex = 5
        Label025_x1.Text = "Start Position"
        '
        'cbo025StartPosition_x1
        '
        Me.cbo025StartPosition_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo025StartPosition_x1.Location = New System.Drawing.Point(178, 11)
        Me.cbo025StartPosition_x1.Name = "cbo025StartPosition_x1"
        Me.cbo025StartPosition_x1.Size = New System.Drawing.Size(152, 21)
        ' The inputs get TabIndex 6, 7, 9 and 11, so tabbing follows them top to bottom. The
        ' labels take the values in between.
        Me.cbo025StartPosition_x1.TabIndex = 6
        '
        'Label025_x2
        '
        Label025_x2.BackColor = System.Drawing.SystemColors.Control
        Label025_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label025_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label025_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Label025_x2.Location = New System.Drawing.Point(18, 35)
        Label025_x2.Name = "Label025_x2"
        Label025_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label025_x2.Size = New System.Drawing.Size(152, 24)
        Label025_x2.TabIndex = 8
        Label025_x2.Text = "Start Merge Distance"
        '
        'txtS025StartMergeDistance_x2
        '
        Me.txtS025StartMergeDistance_x2.AcceptsReturn = True
        txtS025StartMergeDistance_x2.BackColor = System.Drawing.SystemColors.Window
        txtS025StartMergeDistance_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS025StartMergeDistance_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS025StartMergeDistance_x2.ForeColor = System.Drawing.SystemColors.WindowText
        txtS025StartMergeDistance_x2.Location = New System.Drawing.Point(178, 35)
        ' A MaxLength of 0 lets the box take text up to the control's own maximum. Nothing here
        ' checks that the text is a number.
        txtS025StartMergeDistance_x2.MaxLength = 0
        txtS025StartMergeDistance_x2.Name = "txtS025StartMergeDistance_x2"
        txtS025StartMergeDistance_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS025StartMergeDistance_x2.Size = New System.Drawing.Size(152, 21)
        txtS025StartMergeDistance_x2.TabIndex = 7
        '
        'Label025_x3
        '
        Label025_x3.BackColor = System.Drawing.SystemColors.Control
        Label025_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label025_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label025_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Label025_x3.Location = New System.Drawing.Point(18, 59)
        Label025_x3.Name = "Label025_x3"
        Label025_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label025_x3.Size = New System.Drawing.Size(152, 24)
        Label025_x3.TabIndex = 10
        Label025_x3.Text = "End Position"
        '
        'cbo025EndPosition_x3
        '
        Me.cbo025EndPosition_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo025EndPosition_x3.Location = New System.Drawing.Point(178, 59)
        Me.cbo025EndPosition_x3.Name = "cbo025EndPosition_x3"
        Me.cbo025EndPosition_x3.Size = New System.Drawing.Size(152, 21)
        Me.cbo025EndPosition_x3.TabIndex = 9
        '
        'Label025_x4
        '
        Label025_x4.BackColor = System.Drawing.SystemColors.Control
        Label025_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label025_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label025_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Label025_x4.Location = New System.Drawing.Point(18, 83)
        Label025_x4.Name = "Label025_x4"
        Label025_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label025_x4.Size = New System.Drawing.Size(152, 24)
        Label025_x4.TabIndex = 12
        Label025_x4.Text = "End Merge Distance"
        '
        'txtS025EndMergeDistance_x4
        '
        Me.txtS025EndMergeDistance_x4.AcceptsReturn = True
        txtS025EndMergeDistance_x4.BackColor = System.Drawing.SystemColors.Window
        txtS025EndMergeDistance_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS025EndMergeDistance_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS025EndMergeDistance_x4.ForeColor = System.Drawing.SystemColors.WindowText
        txtS025EndMergeDistance_x4.Location = New System.Drawing.Point(178, 83)
        txtS025EndMergeDistance_x4.MaxLength = 0
        txtS025EndMergeDistance_x4.Name = "txtS025EndMergeDistance_x4"
        txtS025EndMergeDistance_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS025EndMergeDistance_x4.Size = New System.Drawing.Size(152, 21)
        txtS025EndMergeDistance_x4.TabIndex = 11

        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' Handlers are attached only after every property is set, so building the form does not
        ' raise dataEditE. TextChanged fires on each keystroke, so typing "12" raises it twice.
        AddHandler cbo025StartPosition_x1.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtS025StartMergeDistance_x2.TextChanged, AddressOf dataEdit
        AddHandler cbo025EndPosition_x3.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtS025EndMergeDistance_x4.TextChanged, AddressOf dataEdit

    End Sub

    ''' <summary>
    ''' The controls are public fields so a host can reach them directly, for example to fill the
    ''' lists or read the distances.
    ''' </summary>
    Public WithEvents Panel1 As Panel

    Public WithEvents Label025_x1 As Label
    Public WithEvents cbo025StartPosition_x1 As ComboBox
    Public WithEvents Label025_x2 As Label
    Public WithEvents txtS025StartMergeDistance_x2 As TextBox
    Public WithEvents Label025_x3 As Label
    Public WithEvents cbo025EndPosition_x3 As ComboBox
    Public WithEvents Label025_x4 As Label
    Public WithEvents txtS025EndMergeDistance_x4 As TextBox

    ''' <summary>
    ''' With an empty body, the function returns the default Double, 0.
    ''' </summary>
    Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Reads and replaces the same _Fid that the constructor set.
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
