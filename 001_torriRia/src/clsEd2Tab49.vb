''' <summary>
''' Builds a small four-row data-entry form inside a panel supplied by the caller and reports any
''' edit through a single event. The constructor creates three drop-down lists and one text box,
''' each paired with a caption label, places them on the panel in a fixed grid and wires their
''' change events to dataEdit. dataEdit then raises dataEditE, so a host needs to handle only that
''' one event to learn that something changed. The controls are public fields so the host can fill
''' and read them, and fid carries the identifier passed at construction.
''' </summary>
Public Class clsEd2Tab49
    Implements IEditor2
    ''' <summary>
    ''' Backing store for fid, first set from the classID constructor argument.
    ''' </summary>
    Private _Fid As String
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked


    End Sub

    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked


    End Sub

    ''' <summary>
    ''' All four change handlers call this. It also runs when code sets Text or SelectedIndex, so
    ''' filling the controls from code raises dataEditE too.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub


    Public Event dataEditE() Implements IEditor2.dataEditE


    Public Event buttonclick(ByVal textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' The Panel1 parameter shadows the public Panel1 field of the same name, so every Panel1
    ''' reference inside this constructor means the caller's panel.
    ''' </summary>
    Public Sub New(ByVal Panel1 As System.Windows.Forms.Panel, ByVal classID As String)

        _Fid = classID

        ' The controls are created before they are added and configured below, and each label is
        ' paired with the input that follows it.
        Label047_x1 = New System.Windows.Forms.Label
        cbo047RoadName_x1 = New System.Windows.Forms.ComboBox
        Label047_x2 = New System.Windows.Forms.Label
        cbo047Code_x2 = New System.Windows.Forms.ComboBox
        Label047_x3 = New System.Windows.Forms.Label
        cbo047CopyfromChainage_x3 = New System.Windows.Forms.ComboBox
        Label047_x4 = New System.Windows.Forms.Label
        txtS047Spare3_x4 = New System.Windows.Forms.TextBox

        ' Suspending layout lets the eight additions and all the property changes happen without a
        ' layout pass after each one. ResumeLayout(False) and PerformLayout below then lay the
        ' panel out once.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Label047_x1)
        Panel1.Controls.Add(cbo047RoadName_x1)
        Panel1.Controls.Add(Label047_x2)
        Panel1.Controls.Add(cbo047Code_x2)
        Panel1.Controls.Add(Label047_x3)
        Panel1.Controls.Add(cbo047CopyfromChainage_x3)
        Panel1.Controls.Add(Label047_x4)
        Panel1.Controls.Add(txtS047Spare3_x4)

        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' The caller's panel is moved to (99, 99) and resized to 470 by 231, replacing its earlier
        ' position and size.
        Panel1.Location = New System.Drawing.Point(99, 99)
        Panel1.Name = "Panel1"
        Panel1.Padding = New Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1

        Label047_x1.BackColor = System.Drawing.SystemColors.Control
        Label047_x1.Cursor = System.Windows.Forms.Cursors.Default
        Label047_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label047_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows are 24 pixels apart, matching the label height: y = 11, 35, 59 and 83. Labels span
        ' x 18 to 170 and inputs start at 178, leaving an 8-pixel gap.
        Label047_x1.Location = New System.Drawing.Point(18, 11)
        Label047_x1.Name = "Label047_x1"
        Label047_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label047_x1.Size = New System.Drawing.Size(152, 24)
        ' Tab order follows the inputs' TabIndex values 6, 7, 9 and 11, so Tab moves through Road
        ' Name, Code, Copy from Chainage and then Spare3. Labels hold the other numbers but cannot
        ' take focus.
        Label047_x1.TabIndex = 5
        Label047_x1.Text = "Road Name"

        ' DropDownList lets the user choose only existing items, and no items are added here.
        ' SelectedIndexChanged therefore fires only once items are loaded and one is selected.
        cbo047RoadName_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo047RoadName_x1.Location = New System.Drawing.Point(178, 11)
        cbo047RoadName_x1.Name = "cbo047RoadName_x1"
        cbo047RoadName_x1.Size = New System.Drawing.Size(152, 21)
        cbo047RoadName_x1.TabIndex = 6

        Label047_x2.BackColor = System.Drawing.SystemColors.Control
        Label047_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label047_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label047_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Label047_x2.Location = New System.Drawing.Point(18, 35)
        Label047_x2.Name = "Label047_x2"
        Label047_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label047_x2.Size = New System.Drawing.Size(152, 24)
        Label047_x2.TabIndex = 8
        Label047_x2.Text = "Code"

        cbo047Code_x2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo047Code_x2.Location = New System.Drawing.Point(178, 35)
        cbo047Code_x2.Name = "cbo047Code_x2"
        cbo047Code_x2.Size = New System.Drawing.Size(152, 21)
        cbo047Code_x2.TabIndex = 7

        Label047_x3.BackColor = System.Drawing.SystemColors.Control
        Label047_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label047_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label047_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Label047_x3.Location = New System.Drawing.Point(18, 59)
        Label047_x3.Name = "Label047_x3"
        Label047_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label047_x3.Size = New System.Drawing.Size(152, 24)
        Label047_x3.TabIndex = 10
        Label047_x3.Text = "Copy from Chainage"

        cbo047CopyfromChainage_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo047CopyfromChainage_x3.Location = New System.Drawing.Point(178, 59)
        cbo047CopyfromChainage_x3.Name = "cbo047CopyfromChainage_x3"
        cbo047CopyfromChainage_x3.Size = New System.Drawing.Size(152, 21)
        cbo047CopyfromChainage_x3.TabIndex = 9

        Label047_x4.BackColor = System.Drawing.SystemColors.Control
        Label047_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label047_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label047_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Label047_x4.Location = New System.Drawing.Point(18, 83)
        Label047_x4.Name = "Label047_x4"
        Label047_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label047_x4.Size = New System.Drawing.Size(152, 24)
        Label047_x4.TabIndex = 12
        Label047_x4.Text = "Spare3"

        txtS047Spare3_x4.AcceptsReturn = True
        txtS047Spare3_x4.BackColor = System.Drawing.SystemColors.Window
        txtS047Spare3_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS047Spare3_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS047Spare3_x4.ForeColor = System.Drawing.SystemColors.WindowText
        txtS047Spare3_x4.Location = New System.Drawing.Point(178, 83)
        txtS047Spare3_x4.MaxLength = 0
        txtS047Spare3_x4.Name = "txtS047Spare3_x4"
        txtS047Spare3_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS047Spare3_x4.Size = New System.Drawing.Size(152, 21)
        txtS047Spare3_x4.TabIndex = 11

        Panel1.ResumeLayout(False)

        Panel1.PerformLayout()


        ' dataEdit takes no parameters, and relaxed delegate conversion lets it handle these
        ' EventHandler events by dropping the sender and event arguments. As a result the handler
        ' cannot tell which control changed.
        AddHandler cbo047RoadName_x1.SelectedIndexChanged, AddressOf Me.dataEdit
        AddHandler cbo047Code_x2.SelectedIndexChanged, AddressOf Me.dataEdit
        AddHandler cbo047CopyfromChainage_x3.SelectedIndexChanged, AddressOf Me.dataEdit
        ' The text box reports on every keystroke, not only when editing finishes.
        AddHandler txtS047Spare3_x4.TextChanged, AddressOf Me.dataEdit


    End Sub

    ''' <summary>
    ''' These public WithEvents fields let the host read selections and text directly.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label047_x1 As System.Windows.Forms.Label
    Public WithEvents cbo047RoadName_x1 As System.Windows.Forms.ComboBox
    Public WithEvents Label047_x2 As System.Windows.Forms.Label
    Public WithEvents cbo047Code_x2 As System.Windows.Forms.ComboBox
    Public WithEvents Label047_x3 As System.Windows.Forms.Label
    Public WithEvents cbo047CopyfromChainage_x3 As System.Windows.Forms.ComboBox
    Public WithEvents Label047_x4 As System.Windows.Forms.Label
    Public WithEvents txtS047Spare3_x4 As System.Windows.Forms.TextBox

    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2dummy


    End Function
    ''' <summary>
    ''' The identifier given at construction. Setting it replaces the stored value without touching
    ''' any control.
    ''' </summary>
    Public Property fid() As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            _Fid = value
        End Set
    End Property

End Class
