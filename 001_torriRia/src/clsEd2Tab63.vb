''' <summary>
''' Builds a form of chainage, code, grade-adjustment and offset-object inputs on a panel supplied
''' by the host, and reports user activity back through the IEditor2 interface. The constructor
''' creates every control, adds it to the supplied panel, sets its layout and starting values, and
''' only then attaches change handlers. Every text, selection, check-box and grid-cell change goes
''' through dataEdit, which raises dataEditE, so the host needs one subscription to hear about any
''' edit. The two chainage buttons instead raise buttonclick with the matching chainage textbox,
''' leaving it to the listener to decide what goes into that box. The fid property reads and writes
''' the identifier given to the constructor, and nothing else in the class uses it.
''' </summary>
Public Class clsEd2Tab63 : Implements IEditor2

    'simple class to return the internal variables to the master interface
    Dim _Fid As String
    ''' <summary>
    ''' Raised only from dataEdit. Because every change handler attached in the constructor calls
    ''' dataEdit, a listener receives this one parameterless event for any edit and must read the
    ''' controls itself to learn what changed.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' The argument tells the listener which textbox the click belongs to. buttonStartclicked
    ''' passes the start chainage box and buttonEndclicked passes the end chainage box, so a single
    ''' handler can serve both buttons.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' The constructor's parameter has the same name as this field and hides it inside the
    ''' constructor, so all the setup there acts on the panel object the caller passes in.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The grade-adjustment boxes start with the text "0.0". They hold plain strings with no
    ''' numeric check here, so whoever reads them must parse the text and handle input that is not a
    ''' number.
    ''' </summary>
    Public WithEvents txtd057EndGradeAdjust As System.Windows.Forms.TextBox
    Public WithEvents txtd057StartGradeAdjust As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The three code combos are DropDownList, so the user can only choose an existing entry. The
    ''' constructor adds no items to them, so they stay empty until something outside the
    ''' constructor fills them.
    ''' </summary>
    Public WithEvents cbo057Code2 As System.Windows.Forms.ComboBox
    Public WithEvents cbo057Code1 As System.Windows.Forms.ComboBox
    Public WithEvents cbo057AdjustCodeInside As System.Windows.Forms.ComboBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' Target passed with buttonclick when the start button is pressed. Its TextChanged also raises
    ''' dataEditE, so a listener that writes a value here signals an edit as well.
    ''' </summary>
    Public WithEvents txtD057StartChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd057StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents Label22 As System.Windows.Forms.Label
    ''' <summary>
    ''' Target passed with buttonclick when the end button is pressed. Like the start box, writing
    ''' to it raises dataEditE through its TextChanged handler.
    ''' </summary>
    Public WithEvents txtD057EndChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd057EndChainage_x2 As System.Windows.Forms.Button
    Public WithEvents chk057CreateChainageatStart_x5 As System.Windows.Forms.CheckBox
    Public WithEvents chk057CreateChainageatEnd_x6 As System.Windows.Forms.CheckBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents chk058End As System.Windows.Forms.CheckBox
    Public WithEvents chk058Start As System.Windows.Forms.CheckBox
    Public WithEvents cbo058SelectBy As System.Windows.Forms.ComboBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Grid of optional offset objects, one row each, with the four columns below in the order they
    ''' are passed to AddRange.
    ''' </summary>
    Public WithEvents flex059 As System.Windows.Forms.DataGridView
    Public WithEvents Column4 As System.Windows.Forms.DataGridViewComboBoxColumn
    Public WithEvents Column6 As System.Windows.Forms.DataGridViewButtonColumn
    Public WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Column8 As System.Windows.Forms.DataGridViewCheckBoxColumn

    ''' <summary>
    ''' Wired to the start button's Click in the constructor, and also exposed through IEditor2 so
    ''' the host can trigger the same request without a click. It does not call dataEdit. An edit is
    ''' reported only when the textbox text actually changes.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(Me.txtD057StartChainage_x1)
    End Sub
    ''' <summary>
    ''' Mirror of buttonStartclicked for the end chainage button and textbox.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(Me.txtD057EndChainage_x2)
    End Sub
    ''' <summary>
    ''' Single point through which every control change reaches the host. Adding a new control to
    ''' this form only needs a handler that calls this method.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' The order of steps matters. Controls are created first. Then layout is suspended and the
    ''' grid's initialisation is opened. Properties and defaults are set, then layout and
    ''' initialisation are closed. Handlers are attached last. Because of that last step, the
    ''' default assignments below, such as the "0.0" grade text and the checked lock boxes, run
    ''' before any handler exists and raise no dataEditE while the form is being built.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        ' Stored first, so fid already returns the caller's identifier even if a later setup step
        ' throws.
        _Fid = classID
        flex059 = New System.Windows.Forms.DataGridView()
        Column4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Column6 = New System.Windows.Forms.DataGridViewButtonColumn()
        Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Column8 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Label4 = New System.Windows.Forms.Label()
        chk058End = New System.Windows.Forms.CheckBox()
        cbo058SelectBy = New System.Windows.Forms.ComboBox()
        chk058Start = New System.Windows.Forms.CheckBox()
        Label3 = New System.Windows.Forms.Label()
        ComboBox1 = New System.Windows.Forms.ComboBox()
        Label1 = New System.Windows.Forms.Label()
        txtd057EndGradeAdjust = New System.Windows.Forms.TextBox()
        txtd057StartGradeAdjust = New System.Windows.Forms.TextBox()
        cbo057Code2 = New System.Windows.Forms.ComboBox()
        cbo057Code1 = New System.Windows.Forms.ComboBox()
        cbo057AdjustCodeInside = New System.Windows.Forms.ComboBox()
        Label15 = New System.Windows.Forms.Label()
        Label16 = New System.Windows.Forms.Label()
        Label17 = New System.Windows.Forms.Label()
        Label18 = New System.Windows.Forms.Label()
        Label19 = New System.Windows.Forms.Label()
        Label20 = New System.Windows.Forms.Label()
        Label21 = New System.Windows.Forms.Label()
        txtD057StartChainage_x1 = New System.Windows.Forms.TextBox()
        cmd057StartChainage_x1 = New System.Windows.Forms.Button()
        Label22 = New System.Windows.Forms.Label()
        txtD057EndChainage_x2 = New System.Windows.Forms.TextBox()
        cmd057EndChainage_x2 = New System.Windows.Forms.Button()
        chk057CreateChainageatStart_x5 = New System.Windows.Forms.CheckBox()
        chk057CreateChainageatEnd_x6 = New System.Windows.Forms.CheckBox()
        Label2 = New System.Windows.Forms.Label()
        ' Suspends the panel's layout while more than twenty controls are added and configured, so
        ' it is not re-laid out after each one. It is paired with ResumeLayout and PerformLayout
        ' at the end of the constructor.
        Panel1.SuspendLayout()
        ' Opens a batch initialisation of the grid so its columns and settings are applied
        ' together. It is closed by EndInit after layout resumes.
        CType(flex059, System.ComponentModel.ISupportInitialize).BeginInit()
        ' Lets the panel show scroll bars if it is displayed smaller than its contents. The lowest
        ' check boxes sit at y 432 with height 24, reaching 456 of the panel's 463 pixels.
        Panel1.AutoScroll = True
        Panel1.BackColor = System.Drawing.SystemColors.Control
        Panel1.Controls.Add(flex059)
        Panel1.Controls.Add(Label4)
        Panel1.Controls.Add(chk058End)
        Panel1.Controls.Add(cbo058SelectBy)
        Panel1.Controls.Add(chk058Start)
        Panel1.Controls.Add(Label3)
        Panel1.Controls.Add(ComboBox1)
        Panel1.Controls.Add(Label1)
        Panel1.Controls.Add(txtd057EndGradeAdjust)
        Panel1.Controls.Add(txtd057StartGradeAdjust)
        Panel1.Controls.Add(cbo057Code2)
        Panel1.Controls.Add(cbo057Code1)
        Panel1.Controls.Add(cbo057AdjustCodeInside)
        Panel1.Controls.Add(Label15)
        Panel1.Controls.Add(Label16)
        Panel1.Controls.Add(Label17)
        Panel1.Controls.Add(Label18)
        Panel1.Controls.Add(Label19)
        Panel1.Controls.Add(Label20)
        Panel1.Controls.Add(Label21)
        Panel1.Controls.Add(txtD057StartChainage_x1)
        Panel1.Controls.Add(cmd057StartChainage_x1)
        Panel1.Controls.Add(Label22)
        Panel1.Controls.Add(txtD057EndChainage_x2)
        Panel1.Controls.Add(cmd057EndChainage_x2)
        Panel1.Controls.Add(chk057CreateChainageatStart_x5)
        Panel1.Controls.Add(chk057CreateChainageatEnd_x6)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' Location and Size here replace whatever placement the caller gave the panel, so the
        ' host's own layout for it does not survive construction.
        Panel1.Location = New System.Drawing.Point(104, 53)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(456, 463)
        Panel1.TabIndex = 4
        flex059.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ' Display order follows this array: offset type, a narrow button, object identification,
        ' then the inactive flag. Code that reads cells by position depends on this order.
        flex059.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Column4, Column6, Column5, Column8})
        ' With EditOnEnter a cell goes into edit mode as soon as it becomes current, so the combo
        ' and text cells can be edited without an extra click or key press first.
        flex059.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        flex059.Location = New System.Drawing.Point(15, 243)
        flex059.Name = "flex059"
        flex059.RowHeadersVisible = False
        flex059.Size = New System.Drawing.Size(406, 142)
        flex059.TabIndex = 56
        ' No Items are added to this combo column here. A cell value that is not in its item list
        ' makes the grid raise DataError, which flex53Drains_DataError absorbs.
        Column4.HeaderText = "Offset Type"
        Column4.Name = "Column4"
        Column4.ToolTipText = "The Code offset can be set to an object, a drawing layer or an alignment"
        Column6.HeaderText = ""
        Column6.Name = "Column6"
        ' Fixed width of 20 keeps the button column to about the size of the 21-pixel pick buttons
        ' beside the chainage boxes.
        Column6.Width = 20
        ' Fill gives this column whatever width is left. With a 406-pixel grid, the fixed 20 and
        ' 50 columns and the combo column at its default 100, about 236 pixels remain, less
        ' borders and any vertical scroll bar.
        Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Column5.HeaderText = "Object Identification"
        Column5.Name = "Column5"
        Column8.HeaderText = "Inactive"
        Column8.Name = "Column8"
        Column8.Width = 50
        Label4.AutoSize = True
        Label4.BackColor = System.Drawing.SystemColors.Control
        Label4.Cursor = System.Windows.Forms.Cursors.Default
        Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Label4.Location = New System.Drawing.Point(169, 199)
        Label4.Name = "Label4"
        Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label4.Size = New System.Drawing.Size(45, 13)
        Label4.TabIndex = 51
        Label4.Text = "At Start"
        chk058End.BackColor = System.Drawing.SystemColors.Control
        ' Both lock check boxes start checked. This is set before handlers exist, so the default
        ' raises no event.
        chk058End.Checked = True
        chk058End.CheckState = System.Windows.Forms.CheckState.Checked
        chk058End.Cursor = System.Windows.Forms.Cursors.Default
        chk058End.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chk058End.ForeColor = System.Drawing.SystemColors.ControlText
        chk058End.Location = New System.Drawing.Point(270, 46)
        chk058End.Name = "chk058End"
        chk058End.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk058End.Size = New System.Drawing.Size(97, 24)
        chk058End.TabIndex = 50
        chk058End.Text = "Lock to End"
        chk058End.UseVisualStyleBackColor = False
        ' DropDownList with exactly the two entries Nearest and Furthest. No SelectedIndex is set,
        ' so the box starts at -1 with nothing chosen until the user or host picks one.
        cbo058SelectBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo058SelectBy.Items.AddRange(New Object() {"Nearest", "Furthest"})
        cbo058SelectBy.Location = New System.Drawing.Point(109, 397)
        cbo058SelectBy.Name = "cbo058SelectBy"
        cbo058SelectBy.Size = New System.Drawing.Size(192, 21)
        cbo058SelectBy.TabIndex = 34
        chk058Start.BackColor = System.Drawing.SystemColors.Control
        chk058Start.Checked = True
        chk058Start.CheckState = System.Windows.Forms.CheckState.Checked
        chk058Start.Cursor = System.Windows.Forms.Cursors.Default
        chk058Start.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chk058Start.ForeColor = System.Drawing.SystemColors.ControlText
        chk058Start.Location = New System.Drawing.Point(270, 18)
        chk058Start.Name = "chk058Start"
        chk058Start.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk058Start.Size = New System.Drawing.Size(97, 24)
        chk058Start.TabIndex = 49
        chk058Start.Text = "Lock to Start"
        chk058Start.UseVisualStyleBackColor = False
        Label3.AutoSize = True
        Label3.BackColor = System.Drawing.SystemColors.Control
        Label3.Cursor = System.Windows.Forms.Cursors.Default
        Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Label3.Location = New System.Drawing.Point(12, 402)
        Label3.Name = "Label3"
        Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label3.Size = New System.Drawing.Size(89, 13)
        Label3.TabIndex = 33
        Label3.Text = "Selection Method"
        ' Unlabelled name, but it sits beside the "Reference Code" label. It is DropDownList with
        ' no items added here, like the other code combos.
        ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ComboBox1.FormattingEnabled = True
        ComboBox1.Location = New System.Drawing.Point(172, 105)
        ComboBox1.Name = "ComboBox1"
        ComboBox1.Size = New System.Drawing.Size(121, 21)
        ComboBox1.TabIndex = 39
        Label1.AutoSize = True
        Label1.BackColor = System.Drawing.SystemColors.Control
        Label1.Cursor = System.Windows.Forms.Cursors.Default
        Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Label1.Location = New System.Drawing.Point(12, 111)
        Label1.Name = "Label1"
        Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label1.Size = New System.Drawing.Size(85, 13)
        Label1.TabIndex = 38
        Label1.Text = "Reference Code"
        txtd057EndGradeAdjust.AcceptsReturn = True
        txtd057EndGradeAdjust.BackColor = System.Drawing.SystemColors.Window
        txtd057EndGradeAdjust.Cursor = System.Windows.Forms.Cursors.IBeam
        txtd057EndGradeAdjust.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtd057EndGradeAdjust.ForeColor = System.Drawing.SystemColors.WindowText
        txtd057EndGradeAdjust.Location = New System.Drawing.Point(356, 196)
        ' A MaxLength of 0 removes the control's own character limit, so any length of text is
        ' accepted and passed on as typed.
        txtd057EndGradeAdjust.MaxLength = 0
        txtd057EndGradeAdjust.Name = "txtd057EndGradeAdjust"
        txtd057EndGradeAdjust.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtd057EndGradeAdjust.Size = New System.Drawing.Size(65, 21)
        txtd057EndGradeAdjust.TabIndex = 37
        txtd057EndGradeAdjust.Text = "0.0"
        txtd057StartGradeAdjust.AcceptsReturn = True
        txtd057StartGradeAdjust.BackColor = System.Drawing.SystemColors.Window
        txtd057StartGradeAdjust.Cursor = System.Windows.Forms.Cursors.IBeam
        txtd057StartGradeAdjust.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtd057StartGradeAdjust.ForeColor = System.Drawing.SystemColors.WindowText
        txtd057StartGradeAdjust.Location = New System.Drawing.Point(220, 195)
        txtd057StartGradeAdjust.MaxLength = 0
        txtd057StartGradeAdjust.Name = "txtd057StartGradeAdjust"
        txtd057StartGradeAdjust.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtd057StartGradeAdjust.Size = New System.Drawing.Size(65, 21)
        txtd057StartGradeAdjust.TabIndex = 36
        txtd057StartGradeAdjust.Text = "0.0"
        cbo057Code2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo057Code2.FormattingEnabled = True
        cbo057Code2.Location = New System.Drawing.Point(172, 166)
        cbo057Code2.Name = "cbo057Code2"
        cbo057Code2.Size = New System.Drawing.Size(121, 21)
        cbo057Code2.TabIndex = 34
        cbo057Code1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo057Code1.FormattingEnabled = True
        cbo057Code1.Location = New System.Drawing.Point(172, 135)
        cbo057Code1.Name = "cbo057Code1"
        cbo057Code1.Size = New System.Drawing.Size(121, 21)
        cbo057Code1.TabIndex = 33
        cbo057AdjustCodeInside.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo057AdjustCodeInside.FormattingEnabled = True
        cbo057AdjustCodeInside.Location = New System.Drawing.Point(172, 75)
        cbo057AdjustCodeInside.Name = "cbo057AdjustCodeInside"
        cbo057AdjustCodeInside.Size = New System.Drawing.Size(121, 21)
        cbo057AdjustCodeInside.TabIndex = 32
        Label15.AutoSize = True
        Label15.BackColor = System.Drawing.SystemColors.Control
        Label15.Cursor = System.Windows.Forms.Cursors.Default
        Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Label15.Location = New System.Drawing.Point(305, 198)
        Label15.Name = "Label15"
        Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label15.Size = New System.Drawing.Size(39, 13)
        Label15.TabIndex = 31
        Label15.Text = "At End"
        Label16.AutoSize = True
        Label16.BackColor = System.Drawing.SystemColors.Control
        Label16.Cursor = System.Windows.Forms.Cursors.Default
        Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Label16.Location = New System.Drawing.Point(14, 199)
        Label16.Name = "Label16"
        Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label16.Size = New System.Drawing.Size(108, 13)
        Label16.TabIndex = 30
        Label16.Text = "Grade Adjustment %"
        Label17.AutoSize = True
        Label17.BackColor = System.Drawing.SystemColors.Control
        Label17.Cursor = System.Windows.Forms.Cursors.Default
        Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Label17.Location = New System.Drawing.Point(12, 224)
        Label17.Name = "Label17"
        Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label17.Size = New System.Drawing.Size(166, 13)
        Label17.TabIndex = 29
        Label17.Text = "Optional Objects for Code Offset"
        Label18.AutoSize = True
        Label18.BackColor = System.Drawing.SystemColors.Control
        Label18.Cursor = System.Windows.Forms.Cursors.Default
        Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Label18.Location = New System.Drawing.Point(12, 172)
        Label18.Name = "Label18"
        Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label18.Size = New System.Drawing.Size(54, 13)
        Label18.TabIndex = 28
        Label18.Text = "to Code 2"
        Label19.AutoSize = True
        Label19.BackColor = System.Drawing.SystemColors.Control
        Label19.Cursor = System.Windows.Forms.Cursors.Default
        Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Label19.Location = New System.Drawing.Point(12, 141)
        Label19.Name = "Label19"
        Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label19.Size = New System.Drawing.Size(125, 13)
        Label19.TabIndex = 27
        Label19.Text = "Apply Slope from Code 1"
        Label20.AutoSize = True
        Label20.BackColor = System.Drawing.SystemColors.Control
        Label20.Cursor = System.Windows.Forms.Cursors.Default
        Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Label20.Location = New System.Drawing.Point(12, 81)
        Label20.Name = "Label20"
        Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label20.Size = New System.Drawing.Size(75, 13)
        Label20.TabIndex = 26
        Label20.Text = "Apply to Code"
        Label21.BackColor = System.Drawing.SystemColors.Control
        Label21.Cursor = System.Windows.Forms.Cursors.Default
        Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Label21.Location = New System.Drawing.Point(12, 22)
        Label21.Name = "Label21"
        Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label21.Size = New System.Drawing.Size(152, 23)
        Label21.TabIndex = 20
        ' The caption comes from modPublics.zdat.variableItems while the constructor runs, so that
        ' object must already exist when this editor is created, or construction fails at this
        ' line.
        Label21.Text = modPublics.zdat.variableItems.returnString(85, "Start Chainage")
        txtD057StartChainage_x1.AcceptsReturn = True
        txtD057StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        txtD057StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD057StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD057StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        txtD057StartChainage_x1.Location = New System.Drawing.Point(172, 19)
        txtD057StartChainage_x1.MaxLength = 0
        txtD057StartChainage_x1.Name = "txtD057StartChainage_x1"
        txtD057StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD057StartChainage_x1.Size = New System.Drawing.Size(65, 21)
        txtD057StartChainage_x1.TabIndex = 0
        txtD057StartChainage_x1.Text = "|||Y"
        cmd057StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        cmd057StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        cmd057StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd057StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        cmd057StartChainage_x1.Location = New System.Drawing.Point(243, 19)
        cmd057StartChainage_x1.Name = "cmd057StartChainage_x1"
        cmd057StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd057StartChainage_x1.Size = New System.Drawing.Size(21, 21)
        cmd057StartChainage_x1.TabIndex = 1
        cmd057StartChainage_x1.Tag = "pointer.bmp|txtD001StartChainage_x1"
        cmd057StartChainage_x1.UseVisualStyleBackColor = False
        Label22.BackColor = System.Drawing.SystemColors.Control
        Label22.Cursor = System.Windows.Forms.Cursors.Default
        Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Label22.Location = New System.Drawing.Point(12, 48)
        Label22.Name = "Label22"
        Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label22.Size = New System.Drawing.Size(152, 23)
        Label22.TabIndex = 25
        ' Same lookup as the start label, with its own number and caption. The same requirement
        ' applies: modPublics.zdat must be ready before construction.
        Label22.Text = modPublics.zdat.variableItems.returnString(97, "End Chainage")
        txtD057EndChainage_x2.AcceptsReturn = True
        txtD057EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        txtD057EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD057EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD057EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        txtD057EndChainage_x2.Location = New System.Drawing.Point(172, 47)
        txtD057EndChainage_x2.MaxLength = 0
        txtD057EndChainage_x2.Name = "txtD057EndChainage_x2"
        txtD057EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD057EndChainage_x2.Size = New System.Drawing.Size(65, 21)
        txtD057EndChainage_x2.TabIndex = 2
        txtD057EndChainage_x2.Text = "|||Y"
        cmd057EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        cmd057EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        cmd057EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd057EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        cmd057EndChainage_x2.Location = New System.Drawing.Point(243, 47)
        cmd057EndChainage_x2.Name = "cmd057EndChainage_x2"
        cmd057EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd057EndChainage_x2.Size = New System.Drawing.Size(21, 21)
        cmd057EndChainage_x2.TabIndex = 3
        cmd057EndChainage_x2.Tag = "pointer.bmp|txtD001EndChainage_x2"
        cmd057EndChainage_x2.UseVisualStyleBackColor = False
        ' The two "create chainage" boxes start unchecked and sit at the bottom of the panel, at x
        ' 12 and x 290 on the same row.
        chk057CreateChainageatStart_x5.BackColor = System.Drawing.SystemColors.Control
        chk057CreateChainageatStart_x5.Cursor = System.Windows.Forms.Cursors.Default
        chk057CreateChainageatStart_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chk057CreateChainageatStart_x5.ForeColor = System.Drawing.SystemColors.ControlText
        chk057CreateChainageatStart_x5.Location = New System.Drawing.Point(12, 432)
        chk057CreateChainageatStart_x5.Name = "chk057CreateChainageatStart_x5"
        chk057CreateChainageatStart_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk057CreateChainageatStart_x5.Size = New System.Drawing.Size(152, 24)
        chk057CreateChainageatStart_x5.TabIndex = 6
        chk057CreateChainageatStart_x5.Text = "Create Chainage at Start"
        chk057CreateChainageatStart_x5.UseVisualStyleBackColor = False
        chk057CreateChainageatEnd_x6.BackColor = System.Drawing.SystemColors.Control
        chk057CreateChainageatEnd_x6.Cursor = System.Windows.Forms.Cursors.Default
        chk057CreateChainageatEnd_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chk057CreateChainageatEnd_x6.ForeColor = System.Drawing.SystemColors.ControlText
        chk057CreateChainageatEnd_x6.Location = New System.Drawing.Point(290, 432)
        chk057CreateChainageatEnd_x6.Name = "chk057CreateChainageatEnd_x6"
        chk057CreateChainageatEnd_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk057CreateChainageatEnd_x6.Size = New System.Drawing.Size(152, 24)
        chk057CreateChainageatEnd_x6.TabIndex = 7
        chk057CreateChainageatEnd_x6.Text = "Create Chainage at End"
        chk057CreateChainageatEnd_x6.UseVisualStyleBackColor = False
        ' ResumeLayout(False) ends the suspension without laying out immediately. PerformLayout
        ' then runs one layout pass over all the controls added above.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' Closes the grid initialisation opened before the columns were added, so the grid applies
        ' its column set before any handler is attached.
        CType(flex059, System.ComponentModel.ISupportInitialize).EndInit()

        ' The lambdas drop the sender and event arguments. Because they are anonymous,
        ' RemoveHandler cannot detach them later; only a named handler like the DataError one
        ' could be removed.
        AddHandler txtd057EndGradeAdjust.TextChanged, Sub() dataEdit()
        AddHandler txtd057StartGradeAdjust.TextChanged, Sub() dataEdit()

        AddHandler cbo057Code2.SelectedIndexChanged, Sub() dataEdit()
        AddHandler cbo057Code1.SelectedIndexChanged, Sub() dataEdit()
        AddHandler cbo057AdjustCodeInside.SelectedIndexChanged, Sub() dataEdit()

        AddHandler txtD057StartChainage_x1.TextChanged, Sub() dataEdit()
        ' The click is routed to the button request rather than to dataEdit, so pressing a pick
        ' button alone never marks the data as edited.
        AddHandler cmd057StartChainage_x1.Click, Sub() buttonStartclicked()

        AddHandler txtD057EndChainage_x2.TextChanged, Sub() dataEdit()
        AddHandler cmd057EndChainage_x2.Click, Sub() buttonEndclicked()

        AddHandler chk057CreateChainageatStart_x5.CheckedChanged, Sub() dataEdit()
        AddHandler chk057CreateChainageatEnd_x6.CheckedChanged, Sub() dataEdit()
        AddHandler chk058End.CheckedChanged, Sub() dataEdit()
        AddHandler chk058Start.CheckedChanged, Sub() dataEdit()
        AddHandler cbo058SelectBy.SelectedIndexChanged, Sub() dataEdit()
        AddHandler ComboBox1.SelectedIndexChanged, Sub() dataEdit()
        ' CellValueChanged fires only when a cell's value is committed. For the combo and
        ' check-box cells that is usually when the cell loses focus, so dataEditE can arrive after
        ' the user moves on rather than at the moment of the click.
        AddHandler flex059.CellValueChanged, Sub() dataEdit()
        ' The only handler attached by name rather than through a lambda. It is needed because the
        ' grid otherwise reports cell data errors by itself, as described on the handler.
        AddHandler flex059.DataError, AddressOf flex53Drains_DataError

    End Sub

    ''' <summary>
    ''' Setting ThrowException to False makes the grid swallow the error silently. Without this, a
    ''' value that does not match a cell's type or combo list, for example a loaded offset type
    ''' missing from Column4's empty item list, would raise an exception.
    ''' </summary>
    Private Sub flex53Drains_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' Exists only to satisfy IEditor2. Return Nothing in a Double function yields 0.0, so callers
    ''' always get zero from this editor.
    ''' </summary>
    Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
        Return Nothing
    End Function

    Sub fillcombos(data() As String)
        Dim dataList As New List(Of String)
        dataList.AddRange(data)


    End Sub

    ''' <summary>
    ''' Plain pass-through to _Fid with no validation, so null or empty identifiers are stored as
    ''' given. The initial value is the classID passed to the constructor.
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
