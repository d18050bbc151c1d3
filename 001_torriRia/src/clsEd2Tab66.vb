' Builds an editor for a table of start and end chainages with height adjustments, placing its
' controls into a Panel supplied by the caller instead of a form of its own. The constructor
' creates a four-column grid and four checkboxes, lays them out inside that panel, and then
' attaches handlers. Toggling either of the two Create Chainages checkboxes calls dataEdit, which
' raises dataEditE so that whoever holds the IEditor2 reference learns the data changed. The
' identifier passed at construction is kept in _Fid and exposed through fid.
Imports torriRia.csdControls_net.formsCsdStd_net.tableDefinitions

Public Class clsEd2Tab66
    Implements IEditor2
    ''' <summary>
    ''' Backing store for fid; it is set from classID in the constructor and replaced only by the
    ''' fid setter.
    ''' </summary>
    Private _Fid As String

    Public Event dataEditE() Implements IEditor2.dataEditE
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked

    End Sub
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked

    End Sub
    ''' <summary>
    ''' Raises dataEditE with no arguments, so listeners learn that something changed but not which
    ''' control changed it.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' The passed panel is changed in place: its size, location, font, padding and scroll setting
    ''' are overwritten, so any earlier settings the caller made on it are lost.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        _Fid = classID

        CheckBox2 = New System.Windows.Forms.CheckBox()
        CheckBox1 = New System.Windows.Forms.CheckBox()
        flex066 = New System.Windows.Forms.DataGridView()
        colum1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        chk057CreateChainageatStart_x5 = New System.Windows.Forms.CheckBox()
        chk057CreateChainageatEnd_x6 = New System.Windows.Forms.CheckBox()
        ' Layout is suspended on the panel and BeginInit is called on the grid so the many
        ' property changes below are applied together; the matching ResumeLayout and EndInit calls
        ' near the end must stay paired with these.
        Panel1.SuspendLayout()
        CType(flex066, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Panel1
        '
        Panel1.AutoScroll = True
        Panel1.BackColor = System.Drawing.SystemColors.Control
        Panel1.Controls.Add(Me.CheckBox2)
        Panel1.Controls.Add(Me.CheckBox1)
        Panel1.Controls.Add(Me.flex066)
        Panel1.Controls.Add(Me.chk057CreateChainageatStart_x5)
        Panel1.Controls.Add(Me.chk057CreateChainageatEnd_x6)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(108, 129)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        ' At 456 by 263 the panel fits the lowest controls, which start at y 231 and are 24 tall,
        ' so they end at 255; AutoScroll adds scroll bars if the panel is later made smaller.
        Panel1.Size = New System.Drawing.Size(456, 263)
        Panel1.TabIndex = 6
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox2.Location = New System.Drawing.Point(199, 8)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(172, 17)
        Me.CheckBox2.TabIndex = 29
        Me.CheckBox2.Text = "Vertical Wall at End Chainages"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(8, 8)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(175, 17)
        Me.CheckBox1.TabIndex = 28
        Me.CheckBox1.Text = "Vertical Wall at Start Chainages"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'flex066
        '
        Me.flex066.AllowUserToDeleteRows = False
        Me.flex066.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ' The order in AddRange sets the displayed column order: start chainage, start height
        ' adjust, end chainage, end height adjust.
        Me.flex066.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colum1, Me.Column1, Me.Column3, Me.Column4})
        ' EditOnEnter puts a cell into edit mode as soon as it gets focus, so typing goes straight
        ' into the cell without a click or F2.
        Me.flex066.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        ' The grid starts at y 31, just below the wall checkboxes at y 8 with height 17, and its
        ' height of 166 ends at y 197, above the chainage checkboxes at y 231.
        Me.flex066.Location = New System.Drawing.Point(8, 31)
        Me.flex066.Name = "flex066"
        Me.flex066.RowHeadersVisible = False
        Me.flex066.Size = New System.Drawing.Size(360, 166)
        Me.flex066.TabIndex = 26
        '
        'colum1
        '
        Me.colum1.HeaderText = zdat.variableItems.returnString(85, "Start Chainage")
        ' The header just set comes from zdat.variableItems.returnString, given a number and
        ' English text; the two height columns use fixed text instead.
        Me.colum1.MinimumWidth = 40
        Me.colum1.Name = "colum1"
        Me.colum1.Width = 90
        '
        'Column1
        '
        Me.Column1.HeaderText = "Start Height Adjust"
        Me.Column1.MinimumWidth = 40
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 90
        '
        'Column3
        '
        Me.Column3.HeaderText = zdat.variableItems.returnString(97, "End Chainage")
        Me.Column3.MinimumWidth = 40
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 90
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        ' Column4 was set to Fill just above, so with the other three at 90 each (270 in all) it
        ' takes whatever is left of the grid's 360 width after borders, and it widens when the
        ' grid is resized.
        Me.Column4.HeaderText = "End Height Adjust"
        Me.Column4.MinimumWidth = 40
        Me.Column4.Name = "Column4"
        '
        'chk057CreateChainageatStart_x5
        '
        Me.chk057CreateChainageatStart_x5.BackColor = System.Drawing.SystemColors.Control
        Me.chk057CreateChainageatStart_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk057CreateChainageatStart_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk057CreateChainageatStart_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk057CreateChainageatStart_x5.Location = New System.Drawing.Point(8, 231)
        Me.chk057CreateChainageatStart_x5.Name = "chk057CreateChainageatStart_x5"
        Me.chk057CreateChainageatStart_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk057CreateChainageatStart_x5.Size = New System.Drawing.Size(152, 24)
        Me.chk057CreateChainageatStart_x5.TabIndex = 6
        Me.chk057CreateChainageatStart_x5.Text = "Create Chainages at Start"
        Me.chk057CreateChainageatStart_x5.UseVisualStyleBackColor = False
        '
        'chk057CreateChainageatEnd_x6
        '
        Me.chk057CreateChainageatEnd_x6.BackColor = System.Drawing.SystemColors.Control
        Me.chk057CreateChainageatEnd_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk057CreateChainageatEnd_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk057CreateChainageatEnd_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk057CreateChainageatEnd_x6.Location = New System.Drawing.Point(219, 231)
        Me.chk057CreateChainageatEnd_x6.Name = "chk057CreateChainageatEnd_x6"
        Me.chk057CreateChainageatEnd_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk057CreateChainageatEnd_x6.Size = New System.Drawing.Size(152, 24)
        Me.chk057CreateChainageatEnd_x6.TabIndex = 7
        Me.chk057CreateChainageatEnd_x6.Text = "Create Chainages at End"
        Me.chk057CreateChainageatEnd_x6.UseVisualStyleBackColor = False
        ' Layout is resumed without an immediate pass, then PerformLayout runs a single pass;
        ' EndInit then completes the grid's batched initialisation.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        CType(flex066, System.ComponentModel.ISupportInitialize).EndInit()

        'add the event procedures as required
        AddHandler chk057CreateChainageatStart_x5.CheckedChanged, AddressOf dataEdit
        ' dataEdit takes no parameters, and VB's relaxed delegate conversion lets it handle
        ' CheckedChanged without sender and e. Only these two checkboxes are connected, so
        ' CheckBox1, CheckBox2 and cell edits do not raise dataEditE here.
        AddHandler chk057CreateChainageatEnd_x6.CheckedChanged, AddressOf dataEdit
        AddHandler flex066.DataError, AddressOf flex53Drains_DataError
    End Sub
    ''' <summary>
    ''' Setting ThrowException to False stops the grid from throwing when a cell value cannot be
    ''' formatted, parsed or committed, so a bad entry does not end in an unhandled exception.
    ''' </summary>
    Private Sub flex53Drains_DataError(sender As System.Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
        e.ThrowException = False
    End Sub
    ''' <summary>
    ''' These fields are Public and WithEvents, so code outside the class can read the grid rows and
    ''' checkbox states directly after construction.
    ''' </summary>
    Public WithEvents Panel1 As Panel
    Public WithEvents flex066 As DataGridView

    Public WithEvents chk057CreateChainageatStart_x5 As System.Windows.Forms.CheckBox
    Public WithEvents chk057CreateChainageatEnd_x6 As System.Windows.Forms.CheckBox

    Public WithEvents CheckBox2 As CheckBox

    Public WithEvents CheckBox1 As CheckBox

    Public WithEvents colum1 As DataGridViewTextBoxColumn

    Public WithEvents Column1 As DataGridViewTextBoxColumn

    Public WithEvents Column3 As DataGridViewTextBoxColumn

    Public WithEvents Column4 As DataGridViewTextBoxColumn

    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    Public Sub fillcombos(ByVal data() As String)
        Dim lsttypes As New List(Of String)
        lsttypes.AddRange(data)

    End Sub

    ''' <summary>
    ''' Implements IEditor2.fid over _Fid, so the value is whatever classID was passed in until a
    ''' caller assigns a new one.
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
