''' <summary>
''' Builds a chainage editor inside a panel the caller passes in and exposes it through the IEditor2
''' contract. The constructor creates the labels, text boxes, pointer buttons, check boxes and combo
''' boxes, places them in that panel, and then routes their change events to dataEdit, which raises
''' dataEditE. The two pointer buttons go through buttonStartclicked and buttonEndclicked, which
''' raise buttonclick carrying the text box on the same row. The id given at construction is kept in
''' _Fid and read or replaced through fid.
''' </summary>
Public Class clsEd2Tab61
    Implements IEditor2

    ''' <summary>
    ''' Raises buttonclick with the start text box, so a listener of the start pointer button
    ''' receives the box on that row rather than the button itself.
    ''' </summary>
    Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD061StartChainage_x1)
    End Sub
    ''' <summary>
    ''' Same pattern as buttonStartclicked, but it hands over the end text box that sits beside the
    ''' end pointer button on the second row.
    ''' </summary>
    Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD061EndChainage_x2)
    End Sub
    ''' <summary>
    ''' Every wired control funnels into this one parameterless event, so listeners learn only that
    ''' something changed, not which control changed or what its new value is.
    ''' </summary>
    Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Inside this constructor the parameter Panel1 shadows the Panel1 field, so every Panel1 line
    ''' below configures the caller's panel. All controls are created first, then the panel and each
    ''' control are set up, and event handlers are attached last.
    ''' </summary>
    Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        ' The id is stored before any control is built, so fid already returns it by the time the
        ' constructor returns.
        _Fid = classID

        ' Each control must exist before the Panel1.Controls.Add calls below, because Add is given
        ' these fields and a field that was never assigned would be passed as Nothing.
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label058_x1 = New System.Windows.Forms.Label
        Me.cbo058Code_x1 = New System.Windows.Forms.ComboBox
        Me.chk058End = New System.Windows.Forms.CheckBox
        Me.chk058Start = New System.Windows.Forms.CheckBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtD061StartChainage_x1 = New System.Windows.Forms.TextBox
        Me.cmd061StartChainage_x1 = New System.Windows.Forms.Button
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtD061EndChainage_x2 = New System.Windows.Forms.TextBox
        Me.cmd061EndChainage_x2 = New System.Windows.Forms.Button
        Me.chk057CreateChainageatStart_x5 = New System.Windows.Forms.CheckBox
        Me.chk057CreateChainageatEnd_x6 = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        ' SuspendLayout holds back layout passes while many controls are added and sized; the
        ' matching ResumeLayout and PerformLayout further down redo the layout once at the end.
        Panel1.SuspendLayout()
        '
        'Panel1
        '
        Panel1.AutoScroll = True
        ' The caller's panel is moved to 116,142 and resized to 456 by 263, so any position or
        ' size the caller gave it beforehand is replaced. AutoScroll, set just above, adds scroll
        ' bars if the content grows past that area.
        Panel1.BackColor = System.Drawing.SystemColors.Control
        Panel1.Controls.Add(Me.Label3)
        Panel1.Controls.Add(Me.ComboBox1)
        Panel1.Controls.Add(Me.Label058_x1)
        Panel1.Controls.Add(Me.cbo058Code_x1)
        Panel1.Controls.Add(Me.chk058End)
        Panel1.Controls.Add(Me.chk058Start)
        Panel1.Controls.Add(Me.Label21)
        Panel1.Controls.Add(Me.txtD061StartChainage_x1)
        Panel1.Controls.Add(Me.cmd061StartChainage_x1)
        Panel1.Controls.Add(Me.Label22)
        Panel1.Controls.Add(Me.txtD061EndChainage_x2)
        Panel1.Controls.Add(Me.cmd061EndChainage_x2)
        Panel1.Controls.Add(Me.chk057CreateChainageatStart_x5)
        Panel1.Controls.Add(Me.chk057CreateChainageatEnd_x6)
        ' Passing CType(0, Byte) fills the GDI character-set argument of the Font constructor. The
        ' same Tahoma 8.25 point font is repeated on most controls below.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(116, 142)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(456, 263)
        Panel1.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(152, 24)
        Me.Label3.TabIndex = 46
        Me.Label3.Text = "To Code"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The layout is a two-column grid. Labels sit at x 8 and are 152 wide, and inputs start at
        ' x 168. Rows sit at y 7, 34, 65, 95 and 135.
        Me.ComboBox1.Location = New System.Drawing.Point(168, 95)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(216, 24)
        Me.ComboBox1.TabIndex = 45
        '
        'Label058_x1
        '
        Me.Label058_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label058_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label058_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label058_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label058_x1.Location = New System.Drawing.Point(8, 68)
        Me.Label058_x1.Name = "Label058_x1"
        Me.Label058_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label058_x1.Size = New System.Drawing.Size(152, 24)
        Me.Label058_x1.TabIndex = 44
        Me.Label058_x1.Text = "From Code"
        '
        'cbo058Code_x1
        '
        Me.cbo058Code_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' DropDownList lets the user pick only an item already in the list, so the selection, and
        ' with it SelectedIndexChanged, can change only through the list.
        Me.cbo058Code_x1.Location = New System.Drawing.Point(168, 65)
        Me.cbo058Code_x1.Name = "cbo058Code_x1"
        Me.cbo058Code_x1.Size = New System.Drawing.Size(216, 24)
        Me.cbo058Code_x1.TabIndex = 43
        '
        'chk058End
        '
        Me.chk058End.BackColor = System.Drawing.SystemColors.Control
        Me.chk058End.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk058End.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk058End.ForeColor = System.Drawing.SystemColors.ControlText
        ' The lock check boxes start at x 266, just right of the pointer buttons. Those buttons
        ' run from 239 to 260, which leaves a 6 pixel gap.
        Me.chk058End.Location = New System.Drawing.Point(266, 32)
        Me.chk058End.Name = "chk058End"
        Me.chk058End.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk058End.Size = New System.Drawing.Size(97, 24)
        Me.chk058End.TabIndex = 42
        Me.chk058End.Text = "Lock to End"
        Me.chk058End.UseVisualStyleBackColor = False
        '
        'chk058Start
        '
        Me.chk058Start.BackColor = System.Drawing.SystemColors.Control
        Me.chk058Start.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk058Start.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk058Start.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk058Start.Location = New System.Drawing.Point(266, 6)
        Me.chk058Start.Name = "chk058Start"
        Me.chk058Start.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk058Start.Size = New System.Drawing.Size(97, 24)
        Me.chk058Start.TabIndex = 41
        Me.chk058Start.Text = "Lock to Start"
        Me.chk058Start.UseVisualStyleBackColor = False
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(8, 10)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(152, 23)
        Me.Label21.TabIndex = 20
        ' This label text is not a fixed literal. It comes from
        ' modPublics.zdat.variableItems.returnString, so what is shown depends on that call at run
        ' time. Label22 gets its text the same way.
        Me.Label21.Text = modPublics.zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD061StartChainage_x1
        '
        Me.txtD061StartChainage_x1.AcceptsReturn = True
        Me.txtD061StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtD061StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD061StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD061StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD061StartChainage_x1.Location = New System.Drawing.Point(168, 7)
        ' A MaxLength of 0 means the control sets no length limit of its own.
        Me.txtD061StartChainage_x1.MaxLength = 0
        Me.txtD061StartChainage_x1.Name = "txtD061StartChainage_x1"
        Me.txtD061StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD061StartChainage_x1.Size = New System.Drawing.Size(65, 21)
        ' The tab order runs start text 0, start button 1, end text 2, end button 3, create check
        ' boxes 6 and 7, lock check boxes 41 and 42, and the combo boxes 43 and 45. From a
        ' chainage box, Tab therefore reaches its pointer button next.
        Me.txtD061StartChainage_x1.TabIndex = 0
        Me.txtD061StartChainage_x1.Text = "|||Y"
        '
        'cmd061StartChainage_x1
        '
        Me.cmd061StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        Me.cmd061StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd061StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd061StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' The text box spans x 168 to 233 and the 21 pixel square button starts at 239, so each
        ' pointer button sits right next to the box it reports through buttonclick.
        Me.cmd061StartChainage_x1.Location = New System.Drawing.Point(239, 7)
        Me.cmd061StartChainage_x1.Name = "cmd061StartChainage_x1"
        Me.cmd061StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd061StartChainage_x1.Size = New System.Drawing.Size(21, 21)
        Me.cmd061StartChainage_x1.TabIndex = 1
        Me.cmd061StartChainage_x1.Tag = "pointer.bmp|txtD001StartChainage_x1"
        Me.cmd061StartChainage_x1.UseVisualStyleBackColor = False
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(8, 35)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(152, 23)
        Me.Label22.TabIndex = 25
        Me.Label22.Text = modPublics.zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD061EndChainage_x2
        '
        Me.txtD061EndChainage_x2.AcceptsReturn = True
        Me.txtD061EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD061EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD061EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD061EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD061EndChainage_x2.Location = New System.Drawing.Point(168, 34)
        Me.txtD061EndChainage_x2.MaxLength = 0
        Me.txtD061EndChainage_x2.Name = "txtD061EndChainage_x2"
        Me.txtD061EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD061EndChainage_x2.Size = New System.Drawing.Size(65, 21)
        Me.txtD061EndChainage_x2.TabIndex = 2
        ' The starting text is given here, before the TextChanged handler is attached near the end
        ' of the constructor, so filling it in does not raise dataEditE.
        Me.txtD061EndChainage_x2.Text = "|||Y"
        '
        'cmd061EndChainage_x2
        '
        Me.cmd061EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd061EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd061EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd061EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd061EndChainage_x2.Location = New System.Drawing.Point(239, 34)
        Me.cmd061EndChainage_x2.Name = "cmd061EndChainage_x2"
        Me.cmd061EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd061EndChainage_x2.Size = New System.Drawing.Size(21, 21)
        Me.cmd061EndChainage_x2.TabIndex = 3
        Me.cmd061EndChainage_x2.Tag = "pointer.bmp|txtD001EndChainage_x2"
        Me.cmd061EndChainage_x2.UseVisualStyleBackColor = False
        '
        'chk057CreateChainageatStart_x5
        '
        Me.chk057CreateChainageatStart_x5.BackColor = System.Drawing.SystemColors.Control
        Me.chk057CreateChainageatStart_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk057CreateChainageatStart_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk057CreateChainageatStart_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk057CreateChainageatStart_x5.Location = New System.Drawing.Point(8, 135)
        Me.chk057CreateChainageatStart_x5.Name = "chk057CreateChainageatStart_x5"
        Me.chk057CreateChainageatStart_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk057CreateChainageatStart_x5.Size = New System.Drawing.Size(152, 24)
        Me.chk057CreateChainageatStart_x5.TabIndex = 6
        Me.chk057CreateChainageatStart_x5.Text = "Create Chainage at Start"
        Me.chk057CreateChainageatStart_x5.UseVisualStyleBackColor = False
        '
        'chk057CreateChainageatEnd_x6
        '
        Me.chk057CreateChainageatEnd_x6.BackColor = System.Drawing.SystemColors.Control
        Me.chk057CreateChainageatEnd_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk057CreateChainageatEnd_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk057CreateChainageatEnd_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk057CreateChainageatEnd_x6.Location = New System.Drawing.Point(232, 135)
        Me.chk057CreateChainageatEnd_x6.Name = "chk057CreateChainageatEnd_x6"
        Me.chk057CreateChainageatEnd_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk057CreateChainageatEnd_x6.Size = New System.Drawing.Size(152, 24)
        Me.chk057CreateChainageatEnd_x6.TabIndex = 7
        Me.chk057CreateChainageatEnd_x6.Text = "Create Chainage at End"
        Me.chk057CreateChainageatEnd_x6.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(134, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(387, 42)
        Me.Label1.TabIndex = 6
        ' Label1 is set up here but does not appear in the Panel1.Controls.Add calls above, so it
        ' is not placed on the panel.
        Me.Label1.Text = "set this up so that there are 2 lines in the grid.  Check for 2 lines when the us" & _
            "er tries to save"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(136, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(387, 42)
        Me.Label2.TabIndex = 7
        ' Each ChrW(13) & ChrW(10) pair is a carriage return plus line feed. Two pairs in a row
        ' leave a blank line between parts of the text.
        Me.Label2.Text = "Basically the same as form60! " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Remove Ht Adju" & _
            "st column and surface stuff and offset stuff." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "No Table" & _
            " - just have a From Code and To Code"
        ' Layout is resumed without an immediate pass, and then PerformLayout applies it once to
        ' everything added while layout was suspended.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' Centering keeps the pointer image in the middle of the 21 by 21 button whatever the
        ' bitmap's own size. Both buttons use the same My.Resources pointer image.
        Me.cmd061EndChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd061EndChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd061StartChainage_x1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd061StartChainage_x1.BackgroundImage = My.Resources.Resources.pointer
        ' All handlers are attached after every property, text and check state has been set, so
        ' building the editor raises no dataEditE. Only later user or code changes do. dataEdit
        ' takes no arguments, but VB's relaxed delegate conversion lets it handle events that pass
        ' sender and e.
        AddHandler txtD061StartChainage_x1.TextChanged, AddressOf dataEdit
        ' Each pointer button's Click goes to its own method, and that method is what fixes which
        ' text box the buttonclick event carries.
        AddHandler cmd061StartChainage_x1.Click, AddressOf buttonStartclicked
        AddHandler txtD061EndChainage_x2.TextChanged, AddressOf dataEdit
        AddHandler cmd061EndChainage_x2.Click, AddressOf buttonEndclicked
        AddHandler chk057CreateChainageatStart_x5.CheckedChanged, AddressOf dataEdit
        AddHandler chk057CreateChainageatEnd_x6.CheckedChanged, AddressOf dataEdit
        ' Both lock check boxes and both combo boxes report through dataEdit, just like the
        ' chainage boxes. A listener therefore cannot tell from the event which of the ten sources
        ' fired.
        AddHandler chk058End.CheckedChanged, AddressOf dataEdit
        AddHandler chk058Start.CheckedChanged, AddressOf dataEdit
        AddHandler cbo058Code_x1.SelectedIndexChanged, AddressOf dataEdit
        AddHandler ComboBox1.SelectedIndexChanged, AddressOf dataEdit
    End Sub


    ''' <summary>
    ''' The signature matches the DataGridView DataError event.
    ''' </summary>
    Private Sub flex53Drains_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
        ' Setting ThrowException to False tells the grid not to rethrow the data error after the
        ' handler returns, so the bad value is not surfaced as an exception.
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' These fields are WithEvents so handlers can be attached to them. The constructor assigns
    ''' every field below except Panel1, which it does not set, because the panel it configures is
    ''' its own parameter.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents txtD061StartChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd061StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents txtD061EndChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd061EndChainage_x2 As System.Windows.Forms.Button
    Public WithEvents chk057CreateChainageatStart_x5 As System.Windows.Forms.CheckBox
    Public WithEvents chk057CreateChainageatEnd_x6 As System.Windows.Forms.CheckBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents chk058End As System.Windows.Forms.CheckBox
    Public WithEvents chk058Start As System.Windows.Forms.CheckBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents Label058_x1 As System.Windows.Forms.Label
    Public WithEvents cbo058Code_x1 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Backing store for fid. It starts as the classID passed to the constructor and changes only
    ''' through the fid setter.
    ''' </summary>
    Private _Fid As String

    ''' <summary>
    ''' A Function with no Return statement gives back the default for Double, which is 0, so every
    ''' call returns 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function
    ''' <summary>
    ''' AddRange copies every element of data, duplicates and Nothing entries included, into the
    ''' local list. Passing Nothing as the array itself makes AddRange throw an
    ''' ArgumentNullException.
    ''' </summary>
    Public Sub fillcombos(ByVal data() As String)
        Dim identifiers As New List(Of String)
        identifiers.AddRange(data)


    End Sub


    ''' <summary>
    ''' The text box is passed as the argument, so the handler gets the control itself and can read
    ''' or write its Text directly.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Carries no arguments, so the handler must read the editor's public control fields itself to
    ''' find the current values.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE

    ''' <summary>
    ''' Implements IEditor2.fid, so code holding the editor only through the interface reads and
    ''' replaces the same _Fid value set by the constructor.
    ''' </summary>
    Public Property fid() As String Implements IEditor2.fid
        Get
            Return Me._Fid
        End Get
        Set(ByVal value As String)
            ' The setter stores any value unchecked, Nothing and empty strings included, and no
            ' event is raised when the id changes.
            Me._Fid = value
        End Set
    End Property
End Class
