' Builds an editing page inside a panel supplied by the caller: a grid of Width, Depth, Check
' Depth, Minimum Depth, Label and Plot rows, two chainage text boxes with pointer buttons, a side
' list and two checkboxes. The constructor creates every control, adds it to that panel and lays
' it out, and only then wires events to the public methods. Edits to the side list, the chainage
' boxes, the checkboxes or a grid cell all go through dataEdit to raise dataEditE. The two pointer
' buttons raise buttonclick with the matching chainage text box. The grid switches between
' EditOnEnter and EditOnF2 as cells are entered or row headers are clicked.
Imports System.Windows.Forms
''' <summary>
''' Implements IEditor2, so the host can treat this page like other editors and listen only to
''' dataEditE and buttonclick.
''' </summary>
Public Class clsEd2Tab54
    Implements IEditor2
    ''' <summary>
    ''' Holds the classID given to the constructor. It is read and replaced only through fid, and
    ''' this class never interprets it.
    ''' </summary>
    Private _Fid As String

    ''' <summary>
    ''' Carries no arguments, so a listener learns only that something changed and must read the
    ''' public controls itself to find what.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' The argument is the start or end chainage text box, chosen by whichever pointer button was
    ''' clicked, so one handler can serve both.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick

    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents cmdInsert As System.Windows.Forms.Button
    ''' <summary>
    ''' Declared WithEvents, but its handlers are attached with AddHandler in the constructor rather
    ''' than with Handles clauses.
    ''' </summary>
    Public WithEvents flex53Drains As System.Windows.Forms.DataGridView
    Public WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Column3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Public WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Column6 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Public WithEvents cmdEndChainage53 As System.Windows.Forms.Button
    Public WithEvents cmdStartChainage53 As System.Windows.Forms.Button
    Public WithEvents cbo053Side As System.Windows.Forms.ComboBox
    Public WithEvents txtD053EndChainage As System.Windows.Forms.TextBox
    Public WithEvents txtD053StartChainage As System.Windows.Forms.TextBox
    Public WithEvents chk053End As System.Windows.Forms.CheckBox
    Public WithEvents chk053Start As System.Windows.Forms.CheckBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label

    ''' <summary>
    ''' Hooked to cmdInsert.Click through a relaxed delegate, since it takes no parameters. Being
    ''' public, the host can also call it directly.
    ''' </summary>
    Public Sub buttonInsert()
        ' If the grid has no current cell, CurrentCell is Nothing and there is no row to insert
        ' before, so nothing is inserted.
        If flex53Drains.CurrentCell Is Nothing Then Exit Sub
        Dim rowIndex As Integer = flex53Drains.CurrentCell.RowIndex
        ' The empty object array makes a blank row at the current row's index. With the current
        ' cell in row 2, the new row becomes row 2 and the old row 2 moves to row 3.
        flex53Drains.Rows.Insert(rowIndex, New Object() {})
    End Sub

    ''' <summary>
    ''' Clicking cmdStartChainage53 raises buttonclick with txtD053StartChainage, letting the
    ''' listener write a start value into that box.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD053StartChainage)
    End Sub

    ''' <summary>
    ''' Same as the start button, but passes txtD053EndChainage.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD053EndChainage)
    End Sub

    ''' <summary>
    ''' Single target for every change notification. Its empty parameter list lets AddHandler accept
    ''' it for SelectedIndexChanged, TextChanged, CheckedChanged and CellEndEdit alike.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Restores EditOnEnter after a row-header click has set EditOnF2, so entering any cell again
    ''' starts editing at once without pressing F2.
    ''' </summary>
    Private Sub flex53Drains_CellEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim grid As DataGridView = CType(sender, DataGridView)
        grid.EditMode = DataGridViewEditMode.EditOnEnter
    End Sub

    Private Sub flex53Drains_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
        ' Handling DataError at all replaces the grid's default error dialog. Keeping
        ' ThrowException False stops the exception from being rethrown, so a value the cell cannot
        ' accept is dropped without a message.
        e.ThrowException = False
    End Sub

    Private Sub flex53Drains_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Dim dg As DataGridView = CType(sender, DataGridView)

        ' getting the HitTestInfo
        Dim hti As System.Windows.Forms.DataGridView.HitTestInfo
        ' e.X and e.Y are client coordinates of the grid, which is what HitTest expects.
        hti = dg.HitTest(e.X, e.Y)

        ' testing if the clicked Cell is an HeaderCell
        If hti.Type = System.Windows.Forms.DataGridViewHitTestType.RowHeader Then
            ' With EditOnEnter still active, the row-header click would leave a cell in edit mode.
            ' Switching to EditOnF2 lets the row be selected as a whole, and CellEnter switches
            ' back later.
            dg.EditMode = DataGridViewEditMode.EditOnF2
            ' Ends any open cell edit. That fires CellEndEdit, and so dataEditE, if a cell was
            ' being edited.
            dg.EndEdit()
        End If
    End Sub


    ''' <summary>
    ''' The Panel1 parameter, not the field of the same name, receives every control. The caller's
    ''' panel is also moved, resized and given a font here.
    ''' </summary>
    Public Sub New(ByVal Panel1 As System.Windows.Forms.Panel, classID As String)
        MyBase.new()

        _Fid = classID
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmdInsert = New System.Windows.Forms.Button()
        Me.flex53Drains = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cmdEndChainage53 = New System.Windows.Forms.Button()
        Me.cmdStartChainage53 = New System.Windows.Forms.Button()
        Me.cbo053Side = New System.Windows.Forms.ComboBox()
        Me.txtD053EndChainage = New System.Windows.Forms.TextBox()
        Me.txtD053StartChainage = New System.Windows.Forms.TextBox()
        Me.chk053End = New System.Windows.Forms.CheckBox()
        Me.chk053Start = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        ' Layout and grid initialisation are deferred until all properties are set. The matching
        ' ResumeLayout, PerformLayout and EndInit calls come after the last control is configured.
        Panel1.SuspendLayout()
        CType(Me.flex53Drains, System.ComponentModel.ISupportInitialize).BeginInit()
        Panel1.Controls.Add(Me.cmdInsert)
        Panel1.Controls.Add(Me.flex53Drains)
        Panel1.Controls.Add(Me.cmdEndChainage53)
        Panel1.Controls.Add(Me.cmdStartChainage53)
        Panel1.Controls.Add(Me.cbo053Side)
        Panel1.Controls.Add(Me.txtD053EndChainage)
        Panel1.Controls.Add(Me.txtD053StartChainage)
        Panel1.Controls.Add(Me.chk053End)
        Panel1.Controls.Add(Me.chk053Start)
        Panel1.Controls.Add(Me.Label6)
        Panel1.Controls.Add(Me.Label7)
        Panel1.Controls.Add(Me.Label8)
        ' Child controls that do not set their own font inherit this Tahoma 8.25 point font from
        ' the panel.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' The panel is placed at (81, 45) and sized 460 by 444, which must be large enough for the
        ' lowest control, chk053End at y 405 plus 17 high.
        Panel1.Location = New System.Drawing.Point(81, 45)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(460, 444)
        Panel1.TabIndex = 1

        '
        'cmdInsert
        '
        Me.cmdInsert.Location = New System.Drawing.Point(366, 384)
        Me.cmdInsert.Name = "cmdInsert"
        Me.cmdInsert.Size = New System.Drawing.Size(84, 22)
        Me.cmdInsert.TabIndex = 25
        Me.cmdInsert.Text = "Insert Before"
        Me.cmdInsert.UseVisualStyleBackColor = True
        '
        'flex53Drains
        '
        Me.flex53Drains.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flex53Drains.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.flex53Drains.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ' This order fixes column indices: 0 Width, 1 Depth, 2 Check Depth, 3 Minimum Depth, 4
        ' Label, 5 Plot. Indices 2 and 5 hold checkbox cells.
        Me.flex53Drains.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.Column3, Me.Column4, Me.Column5, Me.Column6})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.flex53Drains.DefaultCellStyle = DataGridViewCellStyle2
        ' The starting edit mode. It is toggled at run time by the CellEnter and MouseClick
        ' handlers.
        Me.flex53Drains.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flex53Drains.Location = New System.Drawing.Point(10, 74)
        Me.flex53Drains.Name = "flex53Drains"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flex53Drains.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        ' The grid spans y 74 to 378 (74 + 304). That leaves the band from 384 down for the
        ' checkboxes and the Insert Before button.
        Me.flex53Drains.Size = New System.Drawing.Size(440, 304)
        Me.flex53Drains.TabIndex = 24
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Width"
        ' The fixed widths add up to 305 (75 + 75 + 40 + 75 + 40). The Label column fills whatever
        ' remains of the 440-pixel grid after the row headers.
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 75
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Depth"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn3.Width = 75
        '
        'Column3
        '
        Me.Column3.HeaderText = "Check Depth"
        Me.Column3.Name = "Column3"
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column3.Width = 40
        '
        'Column4
        '
        Me.Column4.HeaderText = "Minimum Depth"
        Me.Column4.Name = "Column4"
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.Width = 75
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        ' Fill mode makes this the only column that grows or shrinks with the grid.
        Me.Column5.HeaderText = "Label"
        Me.Column5.Name = "Column5"
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column6
        '
        Me.Column6.HeaderText = "Plot"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 40
        '
        'cmdEndChainage53
        '
        Me.cmdEndChainage53.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdEndChainage53.Location = New System.Drawing.Point(196, 27)
        Me.cmdEndChainage53.Name = "cmdEndChainage53"
        Me.cmdEndChainage53.Size = New System.Drawing.Size(28, 20)
        Me.cmdEndChainage53.TabIndex = 23
        Me.cmdEndChainage53.UseVisualStyleBackColor = True
        '
        'cmdStartChainage53
        '
        Me.cmdStartChainage53.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdStartChainage53.Location = New System.Drawing.Point(196, 5)
        Me.cmdStartChainage53.Name = "cmdStartChainage53"
        Me.cmdStartChainage53.Size = New System.Drawing.Size(28, 20)
        Me.cmdStartChainage53.TabIndex = 22
        Me.cmdStartChainage53.UseVisualStyleBackColor = True
        '
        'cbo053Side
        '
        Me.cbo053Side.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' DropDownList allows only listed items, so SelectedIndexChanged rather than TextChanged
        ' is the event wired for changes. The class adds no items itself.
        Me.cbo053Side.FormattingEnabled = True
        Me.cbo053Side.Location = New System.Drawing.Point(104, 50)
        Me.cbo053Side.Name = "cbo053Side"
        Me.cbo053Side.Size = New System.Drawing.Size(88, 21)
        Me.cbo053Side.TabIndex = 21
        '
        'txtD053EndChainage
        '
        Me.txtD053EndChainage.Location = New System.Drawing.Point(104, 27)
        Me.txtD053EndChainage.Name = "txtD053EndChainage"
        Me.txtD053EndChainage.Size = New System.Drawing.Size(88, 20)
        Me.txtD053EndChainage.TabIndex = 20
        '
        'txtD053StartChainage
        '
        Me.txtD053StartChainage.Location = New System.Drawing.Point(104, 5)
        Me.txtD053StartChainage.Name = "txtD053StartChainage"
        Me.txtD053StartChainage.Size = New System.Drawing.Size(88, 20)
        Me.txtD053StartChainage.TabIndex = 19
        '
        'chk053End
        '
        Me.chk053End.AutoSize = True
        Me.chk053End.Location = New System.Drawing.Point(15, 405)
        Me.chk053End.Name = "chk053End"
        Me.chk053End.Size = New System.Drawing.Size(131, 17)
        Me.chk053End.TabIndex = 18
        Me.chk053End.Text = "Create chainge at end"
        Me.chk053End.UseVisualStyleBackColor = True
        '
        'chk053Start
        '
        Me.chk053Start.AutoSize = True
        Me.chk053Start.Location = New System.Drawing.Point(15, 384)
        Me.chk053Start.Name = "chk053Start"
        Me.chk053Start.Size = New System.Drawing.Size(133, 17)
        Me.chk053Start.TabIndex = 17
        Me.chk053Start.Text = "Create chainge at start"
        Me.chk053Start.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Side"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(74, 13)
        Me.Label7.TabIndex = 1
        ' The label text comes from zdat.variableItems.returnString, called with a number and an
        ' English text.
        Me.Label7.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = zdat.variableItems.returnString(85, "Start Chainage")
        ' False skips an immediate layout pass, and the explicit PerformLayout that follows then
        ' lays out all children once.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' Ends the grid initialisation started by BeginInit, applying the columns and styles set
        ' above together.
        CType(Me.flex53Drains, System.ComponentModel.ISupportInitialize).EndInit()


        Me.cmdEndChainage53.BackgroundImageLayout = ImageLayout.Center
        ' The chainage buttons have no Text, so this pointer image is their only visible face.
        Me.cmdEndChainage53.BackgroundImage = My.Resources.pointer
        Me.cmdEndChainage53.BackgroundImageLayout = ImageLayout.Center
        Me.cmdStartChainage53.BackgroundImageLayout = ImageLayout.Center
        Me.cmdStartChainage53.BackgroundImage = My.Resources.pointer
        Me.cmdStartChainage53.BackgroundImageLayout = ImageLayout.Center

        ' Handlers are attached only after all properties are set, so configuring the controls
        ' during construction never raises dataEditE or buttonclick.
        AddHandler Me.cmdInsert.Click, AddressOf buttonInsert
        AddHandler Me.cmdEndChainage53.Click, AddressOf buttonEndclicked
        AddHandler Me.cmdStartChainage53.Click, AddressOf buttonStartclicked

        AddHandler Me.cbo053Side.SelectedIndexChanged, AddressOf dataEdit
        ' TextChanged fires on every keystroke, so typing 12.5 into a chainage box raises
        ' dataEditE four times.
        AddHandler Me.txtD053EndChainage.TextChanged, AddressOf dataEdit
        AddHandler Me.txtD053StartChainage.TextChanged, AddressOf dataEdit

        ' Checking or unchecking either checkbox counts as an edit through the same dataEdit path.
        AddHandler Me.chk053End.CheckedChanged, AddressOf dataEdit
        AddHandler Me.chk053Start.CheckedChanged, AddressOf dataEdit

        ' Attaching this handler is what suppresses the grid's default error dialog for invalid
        ' cell values.
        AddHandler Me.flex53Drains.DataError, AddressOf flex53Drains_DataError
        AddHandler Me.flex53Drains.CellEnter, AddressOf flex53Drains_CellEnter
        AddHandler Me.flex53Drains.MouseClick, AddressOf flex53Drains_MouseClick

        ' With EditOnEnter, each entered cell goes into edit mode. Moving across cells therefore
        ' ends edits and raises dataEditE even when no value changed.
        AddHandler Me.flex53Drains.CellEndEdit, AddressOf dataEdit
    End Sub

    ''' <summary>
    ''' Satisfies the interface. The local is never assigned, so the result is always the Double
    ''' default of 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
        Dim result As Double
        Return result
    End Function

    ''' <summary>
    ''' Gets or replaces the identifier first set from the constructor's classID. It does not touch
    ''' any control.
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
