' Builds an editor inside a panel supplied by the caller and exposes it through IEditor2. The
' editor has two chainage text boxes with pointer buttons, two drop-down lists and two check
' boxes. The constructor creates the controls, adds them to that panel and lays them out in
' absolute positions. It then routes every value-change event to dataEdit, which raises dataEditE
' so a listener learns that some field changed. The two pointer buttons raise buttonclick carrying
' their paired text box, so the listener knows which box to act on. The fid property holds the
' identifier given at construction and can be replaced later.
Imports System.Windows.Forms
''' <summary>
''' Holds references to every control it creates, so the host can read the entered values through
''' these public fields after construction.
''' </summary>
Public Class clsEd2Tab3
Implements IEditor2
Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label001_x1 As System.Windows.Forms.Label
    Public WithEvents txtD001StartChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd001StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents Label001_x2 As System.Windows.Forms.Label
    Public WithEvents txtD001EndChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd001EndChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label001_x3 As System.Windows.Forms.Label
    Public WithEvents cbo001TemplateName_x3 As System.Windows.Forms.ComboBox
    Public WithEvents Label001_x4 As System.Windows.Forms.Label
    Public WithEvents cbo001Merge_x4 As System.Windows.Forms.ComboBox
    Public WithEvents chk001CreateChainageatStart_x5 As System.Windows.Forms.CheckBox
    Public WithEvents chk001CreateChainageatEnd_x6 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Backing store for fid, first set from the classID constructor argument.
    ''' </summary>
    Dim _Fid As String
    ''' <summary>
    ''' Carries no data, so a handler must read the controls itself to see what changed.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' The argument is the text box paired with the pushed pointer button: the start box for the
    ''' start button and the end box for the end button.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' Inside this constructor Panel1 names the parameter, which shadows the field of the same
    ''' name, so all setup applies to the caller's panel. All controls are created first so they
    ''' exist before being added and configured.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        _Fid = classID
        Label001_x1 = New Label
        txtD001StartChainage_x1 = New TextBox
        cmd001StartChainage_x1 = New Button
        Label001_x2 = New Label
        txtD001EndChainage_x2 = New TextBox
        cmd001EndChainage_x2 = New Button
        Label001_x3 = New Label
        cbo001TemplateName_x3 = New ComboBox
        Label001_x4 = New Label
        cbo001Merge_x4 = New ComboBox
        chk001CreateChainageatStart_x5 = New CheckBox
        chk001CreateChainageatEnd_x6 = New CheckBox

        ' Layout is suspended while dozens of properties change, so the panel lays itself out once
        ' at the end instead of after every assignment.
        Panel1.SuspendLayout()

        Panel1.AutoScroll = True
        Panel1.BackColor = System.Drawing.SystemColors.Control
        Panel1.Controls.Add(Label001_x1)
        Panel1.Controls.Add(txtD001StartChainage_x1)
        Panel1.Controls.Add(cmd001StartChainage_x1)
        Panel1.Controls.Add(Label001_x2)
        Panel1.Controls.Add(txtD001EndChainage_x2)
        Panel1.Controls.Add(cmd001EndChainage_x2)
        Panel1.Controls.Add(Label001_x3)
        Panel1.Controls.Add(cbo001TemplateName_x3)
        Panel1.Controls.Add(Label001_x4)
        Panel1.Controls.Add(cbo001Merge_x4)
        Panel1.Controls.Add(chk001CreateChainageatStart_x5)
        Panel1.Controls.Add(chk001CreateChainageatEnd_x6)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' Location and size overwrite whatever the caller had set on the panel. With AutoScroll
        ' on, any content past 470 by 179 becomes reachable by scrolling.
        Panel1.Location = New System.Drawing.Point(45, 61)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 179)
        Panel1.TabIndex = 1
        '
        'Label001_x1
        '
        Label001_x1.BackColor = System.Drawing.SystemColors.Control
        Label001_x1.Cursor = System.Windows.Forms.Cursors.Default
        Label001_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label001_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Label001_x1.Location = New System.Drawing.Point(18, 16)
        Label001_x1.Name = "Label001_x1"
        Label001_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label001_x1.Size = New System.Drawing.Size(152, 24)
        Label001_x1.TabIndex = 20
        ' This label text comes from returnString with key 85 and a literal, while the Template
        ' Name and Merge labels use fixed literals.
        Label001_x1.Text = modPublics.zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD001StartChainage_x1
        '
        txtD001StartChainage_x1.AcceptsReturn = True
        txtD001StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        txtD001StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD001StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD001StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        txtD001StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' For a WinForms text box, a MaxLength of 0 means no fixed character limit.
        txtD001StartChainage_x1.MaxLength = 0
        txtD001StartChainage_x1.Name = "txtD001StartChainage_x1"
        txtD001StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD001StartChainage_x1.Size = New System.Drawing.Size(152, 21)
        ' Tab order runs start box 0, start button 1, end box 2, end button 3, template list 4,
        ' merge list 5, then the check boxes 6 and 7. Labels get 20 and up so they sort after
        ' every input.
        txtD001StartChainage_x1.TabIndex = 0
        ' This initial text is set before the TextChanged handlers are attached further down, so
        ' it does not raise dataEditE during construction.
        txtD001StartChainage_x1.Text = "|||Y"
        '
        'cmd001StartChainage_x1
        '
        cmd001StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        cmd001StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        cmd001StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd001StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' The text box spans x 178 to 330 (178 + 152), so the button at 336 sits 6 pixels to its
        ' right on the same row.
        cmd001StartChainage_x1.Location = New System.Drawing.Point(336, 11)
        cmd001StartChainage_x1.Name = "cmd001StartChainage_x1"
        cmd001StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd001StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        cmd001StartChainage_x1.TabIndex = 1
        ' The Tag pairs an image name with the text box name, separated by "|". The image actually
        ' shown is assigned from resources after layout, and the pairing that takes effect is
        ' hard-coded in buttonStartclicked.
        cmd001StartChainage_x1.Tag = "pointer.bmp|txtD001StartChainage_x1"
        cmd001StartChainage_x1.UseVisualStyleBackColor = False
        '
        'Label001_x2
        '
        Label001_x2.BackColor = System.Drawing.SystemColors.Control
        Label001_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label001_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label001_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Label001_x2.Location = New System.Drawing.Point(18, 38)
        Label001_x2.Name = "Label001_x2"
        Label001_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label001_x2.Size = New System.Drawing.Size(152, 24)
        Label001_x2.TabIndex = 25
        Label001_x2.Text = modPublics.zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD001EndChainage_x2
        '
        txtD001EndChainage_x2.AcceptsReturn = True
        txtD001EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        txtD001EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD001EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD001EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        txtD001EndChainage_x2.Location = New System.Drawing.Point(178, 35)
        txtD001EndChainage_x2.MaxLength = 0
        txtD001EndChainage_x2.Name = "txtD001EndChainage_x2"
        txtD001EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD001EndChainage_x2.Size = New System.Drawing.Size(152, 21)
        txtD001EndChainage_x2.TabIndex = 2
        txtD001EndChainage_x2.Text = "|||Y"
        '
        'cmd001EndChainage_x2
        '
        cmd001EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        cmd001EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        cmd001EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd001EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        cmd001EndChainage_x2.Location = New System.Drawing.Point(336, 35)
        cmd001EndChainage_x2.Name = "cmd001EndChainage_x2"
        cmd001EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd001EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        cmd001EndChainage_x2.TabIndex = 3
        ' Same Tag layout as the start button. At runtime the pairing comes from buttonEndclicked.
        cmd001EndChainage_x2.Tag = "pointer.bmp|txtD001EndChainage_x2"
        cmd001EndChainage_x2.UseVisualStyleBackColor = False
        '
        'Label001_x3
        '
        Label001_x3.BackColor = System.Drawing.SystemColors.Control
        Label001_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label001_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label001_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Label001_x3.Location = New System.Drawing.Point(18, 67)
        Label001_x3.Name = "Label001_x3"
        Label001_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label001_x3.Size = New System.Drawing.Size(152, 24)
        Label001_x3.TabIndex = 29
        Label001_x3.Text = "Template Name"
        '
        'cbo001TemplateName_x3
        '
        cbo001TemplateName_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo001TemplateName_x3.DropDownWidth = 290
        ' Both strings are added as two ordinary list entries, exactly as written.
        cbo001TemplateName_x3.Items.AddRange(New Object() {"TemplateComboList", "|N"})
        cbo001TemplateName_x3.Location = New System.Drawing.Point(178, 62)
        cbo001TemplateName_x3.Name = "cbo001TemplateName_x3"
        ' The list reaches x 462 (178 + 284), inside the 465 limit left by the panel's 470 width
        ' minus its 5 padding.
        cbo001TemplateName_x3.Size = New System.Drawing.Size(284, 24)
        cbo001TemplateName_x3.TabIndex = 4
        cbo001TemplateName_x3.Tag = ""
        '
        'Label001_x4
        '
        Label001_x4.BackColor = System.Drawing.SystemColors.Control
        Label001_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label001_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label001_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Label001_x4.Location = New System.Drawing.Point(18, 97)
        Label001_x4.Name = "Label001_x4"
        Label001_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label001_x4.Size = New System.Drawing.Size(152, 24)
        Label001_x4.TabIndex = 31
        Label001_x4.Text = "Merge"
        '
        'cbo001Merge_x4
        '
        cbo001Merge_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' As with the template list, these two literal strings become the only selectable entries.
        cbo001Merge_x4.Items.AddRange(New Object() {"YesNoCComboFill", "N|Y"})
        cbo001Merge_x4.Location = New System.Drawing.Point(178, 92)
        cbo001Merge_x4.Name = "cbo001Merge_x4"
        cbo001Merge_x4.Size = New System.Drawing.Size(152, 24)
        cbo001Merge_x4.TabIndex = 5
        '
        'chk001CreateChainageatStart_x5
        '
        chk001CreateChainageatStart_x5.BackColor = System.Drawing.SystemColors.Control
        chk001CreateChainageatStart_x5.Cursor = System.Windows.Forms.Cursors.Default
        chk001CreateChainageatStart_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chk001CreateChainageatStart_x5.ForeColor = System.Drawing.SystemColors.ControlText
        ' The two check boxes stack at y 122 and 146, each 24 high. The lower one ends at 170,
        ' inside the panel's 179 height.
        chk001CreateChainageatStart_x5.Location = New System.Drawing.Point(178, 122)
        chk001CreateChainageatStart_x5.Name = "chk001CreateChainageatStart_x5"
        chk001CreateChainageatStart_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk001CreateChainageatStart_x5.Size = New System.Drawing.Size(152, 24)
        chk001CreateChainageatStart_x5.TabIndex = 6
        chk001CreateChainageatStart_x5.Text = "Create Chainage at Start"
        chk001CreateChainageatStart_x5.UseVisualStyleBackColor = False
        '
        'chk001CreateChainageatEnd_x6
        '
        chk001CreateChainageatEnd_x6.BackColor = System.Drawing.SystemColors.Control
        chk001CreateChainageatEnd_x6.Cursor = System.Windows.Forms.Cursors.Default
        chk001CreateChainageatEnd_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chk001CreateChainageatEnd_x6.ForeColor = System.Drawing.SystemColors.ControlText
        chk001CreateChainageatEnd_x6.Location = New System.Drawing.Point(178, 146)
        chk001CreateChainageatEnd_x6.Name = "chk001CreateChainageatEnd_x6"
        chk001CreateChainageatEnd_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk001CreateChainageatEnd_x6.Size = New System.Drawing.Size(152, 24)
        chk001CreateChainageatEnd_x6.TabIndex = 7
        chk001CreateChainageatEnd_x6.Text = "Create Chainage at End"
        chk001CreateChainageatEnd_x6.UseVisualStyleBackColor = False

        ' ResumeLayout(False) skips an immediate layout pass, and PerformLayout then runs exactly
        ' one.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' Images are assigned after layout and centered on the 22 by 22 buttons. Both buttons use
        ' the same resource.
        cmd001StartChainage_x1.BackgroundImage = My.Resources.pointer
        cmd001StartChainage_x1.BackgroundImageLayout = ImageLayout.Center
        cmd001EndChainage_x2.BackgroundImage = My.Resources.pointer
        cmd001EndChainage_x2.BackgroundImageLayout = ImageLayout.Center

        'edits

        AddHandler txtD001StartChainage_x1.TextChanged, Sub() dataEdit()
        AddHandler txtD001EndChainage_x2.TextChanged, Sub() dataEdit()
        AddHandler cbo001TemplateName_x3.SelectedIndexChanged, Sub() dataEdit()
        AddHandler cbo001Merge_x4.SelectedIndexChanged, Sub() dataEdit()
        AddHandler chk001CreateChainageatStart_x5.CheckedChanged, Sub() dataEdit()
        AddHandler chk001CreateChainageatEnd_x6.CheckedChanged, Sub() dataEdit()

        ' Clicks go through the public interface methods, so a host can also trigger the same
        ' buttonclick path directly through IEditor2.
        AddHandler cmd001EndChainage_x2.Click, Sub() buttonEndclicked()
        AddHandler cmd001StartChainage_x1.Click, Sub() buttonStartclicked()

    End Sub
    ''' <summary>
    ''' The listener receives the start chainage text box itself, not its text, and can write a
    ''' value into it.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD001StartChainage_x1)
    End Sub
    ''' <summary>
    ''' The listener receives the end chainage text box itself, not its text, and can write a value
    ''' into it.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD001EndChainage_x2)
    End Sub
#Disable Warning IDE1006 ' Naming Styles
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
#Enable Warning IDE1006 ' Naming Styles
        Return Nothing
    End Function

    ''' <summary>
    ''' Raises dataEditE. If no handler is attached, RaiseEvent does nothing, so edits made before
    ''' the host subscribes are not reported.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Reads and writes _Fid with no checks, so Nothing or an empty string is stored as given.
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
