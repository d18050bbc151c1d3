' Builds a chainage editor inside a panel that the caller supplies, and exposes the edits through
' the IEditor2 events. The constructor creates the controls, places them on that panel and wires
' their change events. Start and end chainage text boxes sit at the top, with pointer buttons
' beside them, a side combo and two grids below that pair a cut or fill depth with a template. Any
' edit to the text boxes, the side and check-code combos, three of the check boxes or a finished
' grid cell raises dataEditE. The pointer buttons raise buttonclick carrying the text box they
' belong to, and fillcombos loads the template choices into both grids afterwards.
Imports System.Windows.Forms

Public Class clsEd2Tab1
    Implements IEditor2

    ''' <summary>
    ''' Backing store for the fid property, seeded from the classID constructor argument and
    ''' replaceable later through the property setter.
    ''' </summary>
    Dim _Fid As String




    ''' <summary>
    ''' Single change notification for the whole tab; raised only through dataEdit, which every
    ''' wired control event in the constructor funnels into.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE


    ''' <summary>
    ''' Carries the text box that pairs with the pressed pointer button, so one subscriber can serve
    ''' both buttons and still write into the right field.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick


    ''' <summary>
    ''' Wired to the start pointer button's Click; forwards the start chainage text box, not the
    ''' button, as the event argument.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(Me.txtD051StartChainage)
    End Sub


    ''' <summary>
    ''' Wired to the end pointer button's Click; forwards the end chainage text box.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(Me.txtD051EndChainage)
    End Sub

    ''' <summary>
    ''' Takes no parameters yet is attached to TextChanged, SelectedIndexChanged, CheckedChanged and
    ''' CellEndEdit; Visual Basic relaxed delegate conversion lets a parameterless Sub handle them,
    ''' dropping sender and event args, so subscribers cannot tell which control changed.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub


    ''' <summary>
    ''' The controls go onto the Panel1 argument, which shadows the Panel1 field of the same name,
    ''' so the caller's panel ends up holding every control. Its font, location, size, name and tab
    ''' index are also overwritten below, so a caller must not rely on its earlier layout.
    ''' </summary>
    Public Sub New(Panel1 As Panel, classID As String)

        _Fid = classID
        Me.CheckBox2 = New CheckBox()
        CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.cbo051CheckCode = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmdEndChainage052 = New System.Windows.Forms.Button()
        Me.cmdStartChainage052 = New System.Windows.Forms.Button()
        Me.cbo051Side = New System.Windows.Forms.ComboBox()
        Me.txtD051EndChainage = New System.Windows.Forms.TextBox()
        Me.txtD051StartChainage = New System.Windows.Forms.TextBox()
        Me.chk051End = New System.Windows.Forms.CheckBox()
        Me.chk051Start = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.flex051Fill = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.GroupBox54 = New System.Windows.Forms.GroupBox()
        Me.flex051Cut = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.chk051MirrorOneSidedTemplate = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()

        ' Layout is suspended and both grids enter BeginInit before any property is set, so column
        ' and docking changes apply in one pass; each call is matched by ResumeLayout or EndInit
        ' further down, and removing one side of a pair leaves the control half-initialised.
        Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.flex051Fill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox54.SuspendLayout()
        CType(Me.flex051Cut, System.ComponentModel.ISupportInitialize).BeginInit()


        ' 
        ' Panel1
        ' 
        Panel1.Controls.Add(Me.CheckBox2)
        Panel1.Controls.Add(Me.CheckBox1)
        Panel1.Controls.Add(Me.cbo051CheckCode)
        Panel1.Controls.Add(Me.Label12)
        Panel1.Controls.Add(Me.cmdEndChainage052)
        Panel1.Controls.Add(Me.cmdStartChainage052)
        Panel1.Controls.Add(Me.cbo051Side)
        Panel1.Controls.Add(Me.txtD051EndChainage)
        Panel1.Controls.Add(Me.txtD051StartChainage)
        Panel1.Controls.Add(Me.chk051End)
        Panel1.Controls.Add(Me.chk051Start)
        Panel1.Controls.Add(Me.GroupBox2)
        Panel1.Controls.Add(Me.GroupBox54)
        Panel1.Controls.Add(Me.chk051MirrorOneSidedTemplate)
        Panel1.Controls.Add(Me.Label3)
        Panel1.Controls.Add(Me.Label2)
        Panel1.Controls.Add(Me.Label5)
        ' Tahoma 8.25 point is the panel default that child controls inherit, except the two group
        ' boxes, which set their own bold font further down.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(43, 13)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(460, 444)
        Panel1.TabIndex = 1

        ' 
        ' CheckBox2
        ' 
        Me.CheckBox2.AutoSize = True
        ' Checked and CheckState are both set to the same value; they describe one state. Neither
        ' lock box gets a change handler below, so toggling them never raises dataEditE.
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Location = New System.Drawing.Point(194, 37)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(84, 17)
        Me.CheckBox2.TabIndex = 29
        Me.CheckBox2.Text = "Lock to End"
        Me.CheckBox2.UseVisualStyleBackColor = True

        ' 
        ' CheckBox1
        ' 
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(194, 11)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(87, 17)
        Me.CheckBox1.TabIndex = 28
        Me.CheckBox1.Text = "Lock to Start"
        Me.CheckBox1.UseVisualStyleBackColor = True

        ' 
        ' cbo051CheckCode
        ' 
        Me.cbo051CheckCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo051CheckCode.FormattingEnabled = True
        Me.cbo051CheckCode.Location = New System.Drawing.Point(100, 62)
        Me.cbo051CheckCode.Name = "cbo051CheckCode"
        Me.cbo051CheckCode.Size = New System.Drawing.Size(88, 21)
        Me.cbo051CheckCode.TabIndex = 2
        ' The check code combo and its label are hidden but still wired to dataEdit, so a
        ' programmatic selection change here still raises dataEditE.
        Me.cbo051CheckCode.Visible = False
        ' 
        ' Label12
        ' 
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 65)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Check Code"
        Me.Label12.Visible = False
        ' 
        ' cmdEndChainage052
        ' 
        Me.cmdEndChainage052.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdEndChainage052.Location = New System.Drawing.Point(167, 35)
        Me.cmdEndChainage052.Name = "cmdEndChainage052"
        Me.cmdEndChainage052.Size = New System.Drawing.Size(21, 21)
        Me.cmdEndChainage052.TabIndex = 4
        Me.cmdEndChainage052.UseVisualStyleBackColor = True
        ' 
        ' cmdStartChainage052
        ' 
        Me.cmdStartChainage052.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdStartChainage052.Location = New System.Drawing.Point(167, 9)
        Me.cmdStartChainage052.Name = "cmdStartChainage052"
        Me.cmdStartChainage052.Size = New System.Drawing.Size(21, 21)
        Me.cmdStartChainage052.TabIndex = 1
        Me.cmdStartChainage052.UseVisualStyleBackColor = True

        ' 
        ' cbo051Side
        ' 
        Me.cbo051Side.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo051Side.FormattingEnabled = True
        Me.cbo051Side.Location = New System.Drawing.Point(100, 89)
        Me.cbo051Side.Name = "cbo051Side"
        Me.cbo051Side.Size = New System.Drawing.Size(88, 21)
        Me.cbo051Side.TabIndex = 5
        ' 
        ' txtD051EndChainage
        ' 
        Me.txtD051EndChainage.Location = New System.Drawing.Point(100, 35)
        Me.txtD051EndChainage.Name = "txtD051EndChainage"
        Me.txtD051EndChainage.Size = New System.Drawing.Size(65, 20)
        Me.txtD051EndChainage.TabIndex = 3
        ' 
        ' txtD051StartChainage
        ' 
        Me.txtD051StartChainage.Location = New System.Drawing.Point(100, 9)
        Me.txtD051StartChainage.Name = "txtD051StartChainage"
        Me.txtD051StartChainage.Size = New System.Drawing.Size(65, 20)
        Me.txtD051StartChainage.TabIndex = 0
        ' 
        ' chk051End
        ' 
        Me.chk051End.AutoSize = True
        ' The two create-chainage check boxes sit at y 424 below the fill grid, at the bottom edge
        ' of the 444-pixel-high panel.
        Me.chk051End.Location = New System.Drawing.Point(294, 424)
        Me.chk051End.Name = "chk051End"
        Me.chk051End.Size = New System.Drawing.Size(131, 17)
        Me.chk051End.TabIndex = 8
        Me.chk051End.Text = "Create chainge at end"
        Me.chk051End.UseVisualStyleBackColor = True
        ' 
        ' chk051Start
        ' 
        Me.chk051Start.AutoSize = True
        Me.chk051Start.Location = New System.Drawing.Point(11, 424)
        Me.chk051Start.Name = "chk051Start"
        Me.chk051Start.Size = New System.Drawing.Size(133, 17)
        Me.chk051Start.TabIndex = 7
        Me.chk051Start.Text = "Create chainge at start"
        Me.chk051Start.UseVisualStyleBackColor = True
        ' 
        ' GroupBox2
        ' 
        Me.GroupBox2.Controls.Add(Me.flex051Fill)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(8, 269)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(420, 152)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Fill Situation"

        ' 
        ' flex051Fill
        ' 
        Me.flex051Fill.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ' Column order matters: index 0 is the depth text column and index 1 the template combo
        ' column, which fillcombos addresses by position.
        Me.flex051Fill.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewComboBoxColumn1})
        Me.flex051Fill.Dock = System.Windows.Forms.DockStyle.Fill
        ' EditOnEnter puts a cell into edit mode as soon as it gets focus, and CellEndEdit, wired
        ' to dataEdit, fires only when the user leaves the cell, so grid edits raise dataEditE
        ' once per cell rather than per keystroke.
        Me.flex051Fill.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flex051Fill.Location = New System.Drawing.Point(3, 16)
        Me.flex051Fill.Name = "flex051Fill"
        Me.flex051Fill.Size = New System.Drawing.Size(414, 133)
        Me.flex051Fill.TabIndex = 0
        ' 
        ' DataGridViewTextBoxColumn1
        ' 
        Me.DataGridViewTextBoxColumn1.HeaderText = "Fill Depth"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 125
        ' 
        ' DataGridViewComboBoxColumn1
        ' 
        Me.DataGridViewComboBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewComboBoxColumn1.HeaderText = "Template"
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        Me.DataGridViewComboBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.True
        Me.DataGridViewComboBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        ' 
        ' GroupBox54
        ' 
        Me.GroupBox54.Controls.Add(Me.flex051Cut)
        Me.GroupBox54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox54.Location = New System.Drawing.Point(8, 111)
        Me.GroupBox54.Name = "GroupBox54"
        Me.GroupBox54.Size = New System.Drawing.Size(420, 152)
        Me.GroupBox54.TabIndex = 15
        Me.GroupBox54.TabStop = False
        Me.GroupBox54.Text = "Cut Situation"

        ' 
        ' flex051Cut
        ' 
        Me.flex051Cut.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ' Mirrors the fill grid exactly, again with depth at index 0 and template at index 1; keep
        ' both grids' column orders identical because fillcombos treats them the same way.
        Me.flex051Cut.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.flex051Cut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flex051Cut.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flex051Cut.Location = New System.Drawing.Point(3, 16)
        Me.flex051Cut.Name = "flex051Cut"
        Me.flex051Cut.Size = New System.Drawing.Size(414, 133)
        Me.flex051Cut.TabIndex = 0
        ' 
        ' Column1
        ' 
        Me.Column1.HeaderText = "Cut Depth"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 125
        ' 
        ' Column2
        ' 
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.HeaderText = "Template"
        Me.Column2.Name = "Column2"
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        ' 
        ' chk051MirrorOneSidedTemplate
        ' 
        Me.chk051MirrorOneSidedTemplate.AutoSize = True
        Me.chk051MirrorOneSidedTemplate.Location = New System.Drawing.Point(268, 91)
        Me.chk051MirrorOneSidedTemplate.Name = "chk051MirrorOneSidedTemplate"
        Me.chk051MirrorOneSidedTemplate.Size = New System.Drawing.Size(157, 17)
        Me.chk051MirrorOneSidedTemplate.TabIndex = 6
        Me.chk051MirrorOneSidedTemplate.Text = "Mirror One Sided Templates"
        Me.chk051MirrorOneSidedTemplate.UseVisualStyleBackColor = True
        ' 
        ' Label3
        ' 
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Side"
        ' 
        ' Label2
        ' 
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 1
        ' The caption comes from zdat.variableItems.returnString rather than being fixed here, and
        ' it is passed the shown text as its second argument.
        Me.Label2.Text = zdat.variableItems.returnString(97, "End Chainage")
        ' 
        ' Label5
        ' 
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = zdat.variableItems.returnString(85, "Start Chainage")

        ' ResumeLayout(False) restores layout without forcing it, and the explicit PerformLayout
        ' that follows then lays the panel out once with every child in place.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.flex051Fill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox54.ResumeLayout(False)
        CType(Me.flex051Cut, System.ComponentModel.ISupportInitialize).EndInit()


        Me.cmdEndChainage052.BackgroundImageLayout = ImageLayout.Center
        ' The shared pointer resource is the only visual content on either button, since neither
        ' has any text.
        Me.cmdEndChainage052.BackgroundImage = My.Resources.pointer




        Me.cmdEndChainage052.BackgroundImageLayout = ImageLayout.Center
        Me.cmdStartChainage052.BackgroundImageLayout = ImageLayout.Center
        Me.cmdStartChainage052.BackgroundImage = My.Resources.pointer

        Me.cmdStartChainage052.BackgroundImageLayout = ImageLayout.Center

        ' All handlers are attached after the controls are configured, so the property assignments
        ' above, such as setting the lock boxes to Checked, cannot raise dataEditE during
        ' construction.
        AddHandler Me.cbo051CheckCode.SelectedIndexChanged, AddressOf Me.dataEdit
        AddHandler Me.cmdEndChainage052.Click, AddressOf Me.buttonEndclicked
        AddHandler Me.cmdStartChainage052.Click, AddressOf Me.buttonStartclicked
        AddHandler Me.cbo051Side.SelectedIndexChanged, AddressOf Me.dataEdit
        AddHandler Me.txtD051EndChainage.TextChanged, AddressOf Me.dataEdit
        AddHandler Me.txtD051StartChainage.TextChanged, AddressOf Me.dataEdit
        AddHandler Me.chk051End.CheckedChanged, AddressOf Me.dataEdit
        AddHandler Me.chk051Start.CheckedChanged, AddressOf Me.dataEdit

        AddHandler Me.chk051MirrorOneSidedTemplate.CheckedChanged, AddressOf Me.dataEdit
        AddHandler Me.flex051Cut.CellEndEdit, AddressOf Me.dataEdit
        AddHandler Me.flex051Fill.CellEndEdit, AddressOf Me.dataEdit

        ' Both grids share one DataError handler.
        AddHandler Me.flex051Cut.DataError, AddressOf Me.flex53Drains_DataError
        AddHandler Me.flex051Fill.DataError, AddressOf Me.flex53Drains_DataError


    End Sub

    ''' <summary>
    ''' Setting ThrowException to False makes the DataGridView swallow formatting or value errors,
    ''' for example a template combo cell whose value is not in its item list, instead of throwing;
    ''' the bad cell value simply stays unshown.
    ''' </summary>
    Private Sub flex53Drains_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs)
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' These public fields let the owning code read and fill the controls directly; the values the
    ''' tab shows are held in these controls, not in separate fields.
    ''' </summary>
    Public WithEvents Panel1 As Panel
    Public WithEvents cbo051CheckCode As ComboBox
    Public WithEvents Label12 As Label
    Public WithEvents cmdEndChainage052 As Button
    Public WithEvents cmdStartChainage052 As Button
    Public WithEvents cbo051Side As ComboBox
    Public WithEvents txtD051EndChainage As TextBox
    Public WithEvents txtD051StartChainage As TextBox
    Public WithEvents chk051End As CheckBox
    Public WithEvents chk051Start As CheckBox
    Public WithEvents GroupBox2 As GroupBox
    Public WithEvents flex051Fill As DataGridView
    Public WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Public WithEvents DataGridViewComboBoxColumn1 As DataGridViewComboBoxColumn
    Public WithEvents GroupBox54 As GroupBox
    Public WithEvents flex051Cut As DataGridView
    Public WithEvents Column1 As DataGridViewTextBoxColumn
    Public WithEvents Column2 As DataGridViewComboBoxColumn
    Public WithEvents chk051MirrorOneSidedTemplate As CheckBox
    Public WithEvents Label3 As Label
    Public WithEvents Label2 As Label
    Public WithEvents Label5 As Label
    Public WithEvents CheckBox1 As CheckBox
    Public WithEvents CheckBox2 As CheckBox

    ''' <summary>
    ''' The body is empty, so the function returns the Double default of 0.
    ''' </summary>
    Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Call this after construction, once template names are known; before that the template combo
    ''' columns have no items, and existing cell values would trip DataError.
    ''' </summary>
    Public Sub fillcombos(ByVal data As String())

        ' The array is copied into a List because colComboList takes a List; an empty array yields
        ' an empty list and leaves both template columns without choices.
        Dim L As New List(Of String)
        L.AddRange(data)

        ' Both grids receive the same list in their template column at index 1, so cut and fill
        ' offer identical templates.
        colComboList(Me.flex051Cut.Columns(1), L)
        colComboList(Me.flex051Fill.Columns(1), L)

    End Sub

    ''' <summary>
    ''' Implements the IEditor2 identifier; the getter returns whatever classID the constructor
    ''' received until a caller assigns a new value.
    ''' </summary>
    Public Property fid() As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal value As String)
            _Fid = value
        End Set
    End Property
End Class
