' Builds a four-row data-entry editor into a panel supplied by the caller and exposes it through
' IEditor2. The rows are a road-name drop-down, a code drop-down, a chainage text box with a pick
' button, and a spare text box. The constructor creates and positions the controls, then wires
' every input's change event to dataEdit, which re-raises dataEditE so the host hears of each
' edit. The pick button goes through buttonStartclicked, which raises buttonclick carrying the
' chainage text box. The class ID given at construction is kept in _Fid and exposed through fid.
Imports System.Windows.Forms

Public Class clsEd2Tab47
    Implements IEditor2

    ''' <summary>
    ''' The host receives the target text box as the argument. Inside this class, the only box ever
    ''' passed is txtD045Chainage_x3.
    ''' </summary>
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' Runs when cmd045Chainage_x3 is clicked. VB's relaxed delegate conversion lets this
    ''' parameterless sub handle a Click event.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD045Chainage_x3)
    End Sub

    ''' <summary>
    ''' This editor has no end-point control, so the interface member is left empty and nothing here
    ''' calls it.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        'do nothing
    End Sub

    ''' <summary>
    ''' This is the single handler for both combo boxes' SelectedIndexChanged and both text boxes'
    ''' TextChanged. It fires on every keystroke, and also when code sets Text or the selection.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    Public Event dataEditE() Implements IEditor2.dataEditE

    ''' <summary>
    ''' Set from classID in the constructor, and changed afterwards only through the fid property.
    ''' </summary>
    Private _Fid As String

    ''' <summary>
    ''' Within this constructor, Panel1 means the parameter, which hides the field of the same name.
    ''' Every panel setting below therefore goes to the caller's panel.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        _Fid = classID
        Me.Label045_x1 = New System.Windows.Forms.Label
        Me.cbo045RoadName_x1 = New System.Windows.Forms.ComboBox
        Me.Label045_x2 = New System.Windows.Forms.Label
        Me.cbo045Code_x2 = New System.Windows.Forms.ComboBox
        Me.Label045_x3 = New System.Windows.Forms.Label
        Me.txtD045Chainage_x3 = New System.Windows.Forms.TextBox
        Me.cmd045Chainage_x3 = New System.Windows.Forms.Button
        Me.Label045_x4 = New System.Windows.Forms.Label
        Me.txtS045Spare3_x4 = New System.Windows.Forms.TextBox
        ' Layout is suspended while controls are added and sized, then resumed once at the end, so
        ' the panel lays out a single time.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Me.Label045_x1)
        Panel1.Controls.Add(Me.cbo045RoadName_x1)
        Panel1.Controls.Add(Me.Label045_x2)
        Panel1.Controls.Add(Me.cbo045Code_x2)
        Panel1.Controls.Add(Me.Label045_x3)
        Panel1.Controls.Add(Me.txtD045Chainage_x3)
        Panel1.Controls.Add(Me.cmd045Chainage_x3)
        Panel1.Controls.Add(Me.Label045_x4)
        Panel1.Controls.Add(Me.txtS045Spare3_x4)
        ' The panel's font, location, padding and size are overwritten here, replacing whatever
        ' the caller set.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(46, 97)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        Me.Label045_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label045_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label045_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label045_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows are spaced 24 pixels apart, at y = 11, 35, 59 and 83. Labels sit at x = 18 and are
        ' 152 wide, so inputs start at x = 178. The pick button sits at 336, which is 178 + 152 +
        ' 6.
        Me.Label045_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label045_x1.Name = "Label045_x1"
        Me.Label045_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label045_x1.Size = New System.Drawing.Size(152, 24)
        Me.Label045_x1.TabIndex = 6
        Me.Label045_x1.Text = "Road Name"
        ' DropDownList allows only picking existing items. No items are added in this class, so
        ' both lists start empty until the host fills them.
        Me.cbo045RoadName_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo045RoadName_x1.Location = New System.Drawing.Point(178, 11)
        Me.cbo045RoadName_x1.Name = "cbo045RoadName_x1"
        Me.cbo045RoadName_x1.Size = New System.Drawing.Size(152, 21)
        Me.cbo045RoadName_x1.TabIndex = 7
        Me.Label045_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label045_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label045_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label045_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label045_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label045_x2.Name = "Label045_x2"
        Me.Label045_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label045_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label045_x2.TabIndex = 9
        Me.Label045_x2.Text = "Code"
        Me.cbo045Code_x2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo045Code_x2.Location = New System.Drawing.Point(178, 35)
        Me.cbo045Code_x2.Name = "cbo045Code_x2"
        Me.cbo045Code_x2.Size = New System.Drawing.Size(152, 21)
        ' With TabIndex 7, 8, 10, 12 and 13 on the inputs, Tab moves from road name to code,
        ' chainage, spare, and then the pick button.
        Me.cbo045Code_x2.TabIndex = 8
        Me.Label045_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label045_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label045_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label045_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label045_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label045_x3.Name = "Label045_x3"
        Me.Label045_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label045_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label045_x3.TabIndex = 11
        Me.Label045_x3.Text = "Chainage"
        Me.txtD045Chainage_x3.AcceptsReturn = True
        Me.txtD045Chainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD045Chainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD045Chainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD045Chainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD045Chainage_x3.Location = New System.Drawing.Point(178, 59)
        ' A MaxLength of 0 removes the text box's length cap rather than blocking input.
        Me.txtD045Chainage_x3.MaxLength = 0
        Me.txtD045Chainage_x3.Name = "txtD045Chainage_x3"
        Me.txtD045Chainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD045Chainage_x3.Size = New System.Drawing.Size(152, 21)
        Me.txtD045Chainage_x3.TabIndex = 10
        Me.cmd045Chainage_x3.BackColor = System.Drawing.SystemColors.Control
        Me.cmd045Chainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd045Chainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd045Chainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd045Chainage_x3.Location = New System.Drawing.Point(336, 59)
        Me.cmd045Chainage_x3.Name = "cmd045Chainage_x3"
        Me.cmd045Chainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd045Chainage_x3.Size = New System.Drawing.Size(22, 22)
        Me.cmd045Chainage_x3.TabIndex = 13
        Me.cmd045Chainage_x3.UseVisualStyleBackColor = False
        Me.Label045_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label045_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label045_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label045_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label045_x4.Location = New System.Drawing.Point(18, 83)
        Me.Label045_x4.Name = "Label045_x4"
        Me.Label045_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label045_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label045_x4.TabIndex = 14
        Me.Label045_x4.Text = "Spare3"
        Me.txtS045Spare3_x4.AcceptsReturn = True
        Me.txtS045Spare3_x4.BackColor = System.Drawing.SystemColors.Window
        Me.txtS045Spare3_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS045Spare3_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS045Spare3_x4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS045Spare3_x4.Location = New System.Drawing.Point(178, 83)
        Me.txtS045Spare3_x4.MaxLength = 0
        Me.txtS045Spare3_x4.Name = "txtS045Spare3_x4"
        Me.txtS045Spare3_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS045Spare3_x4.Size = New System.Drawing.Size(152, 21)
        Me.txtS045Spare3_x4.TabIndex = 12
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' The image is loaded from the project resources and set after layout resumes. Because the
        ' button has no Text, this image is its only visible face.
        Me.cmd045Chainage_x3.BackgroundImage = Global.torriRia.My.Resources.Resources.pointer
        Me.cmd045Chainage_x3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        ' Handlers are attached only after every property above is set, so nothing done during
        ' construction raises dataEditE.
        AddHandler Me.cbo045RoadName_x1.SelectedIndexChanged, AddressOf Me.dataEdit
        AddHandler Me.cbo045Code_x2.SelectedIndexChanged, AddressOf Me.dataEdit
        AddHandler Me.txtD045Chainage_x3.TextChanged, AddressOf Me.dataEdit
        ' The button does not raise dataEditE. Only a later change to the chainage text raises it.
        AddHandler Me.cmd045Chainage_x3.Click, AddressOf Me.buttonStartclicked
        AddHandler Me.txtS045Spare3_x4.TextChanged, AddressOf Me.dataEdit

    End Sub
    ''' <summary>
    ''' These fields are public, so the host can fill the combo boxes and read values directly. No
    ''' Handles clauses use WithEvents here; all wiring is done with AddHandler.
    ''' </summary>
    Public WithEvents Panel1 As Panel
    Public WithEvents Label045_x1 As Label
    Public WithEvents cbo045RoadName_x1 As ComboBox
    Public WithEvents Label045_x2 As Label
    Public WithEvents cbo045Code_x2 As ComboBox
    Public WithEvents Label045_x3 As Label
    Public WithEvents txtD045Chainage_x3 As TextBox
    Public WithEvents cmd045Chainage_x3 As Button
    Public WithEvents Label045_x4 As Label
    Public WithEvents txtS045Spare3_x4 As TextBox

    ''' <summary>
    ''' The function ends without a Return, so callers always get 0.
    ''' </summary>
    Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
        'just a placeholder
    End Function

    ''' <summary>
    ''' Reading or setting the ID only touches _Fid. Setting it does not change any control or raise
    ''' dataEditE.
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
