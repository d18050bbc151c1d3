' Builds a fixed editing form of labels, two pick buttons, two check boxes, two text boxes and
' four drop-down lists inside a panel the caller supplies, and reports user activity through the
' IEditor2 events. The constructor creates every control, adds it to the panel, sets its layout
' and wires its handlers last. Each pick button raises buttonclick with the chainage text box
' beside it, so a listener knows which box to fill. Any change in any of the eight input controls
' raises the argument-less dataEditE. The controls are public fields: no list items or values are
' loaded in this class, so the host fills and reads them directly.
Imports System.Windows.Forms
Imports TerrainModel
Public Class clsEd2Tab14

    Implements torriRia.IEditor2

    ''' <summary>
    ''' Holds the identifier passed as classID; it is read and replaced only through the fid
    ''' property.
    ''' </summary>
    Dim _Fid As String

    ''' <summary>
    ''' Carries the text box that a pick should fill; only the two button subs below raise it, so
    ''' the argument is always one of the two chainage text boxes.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Attached to the start pick button's Click at the end of the constructor. VB's relaxed
    ''' delegate conversion lets this parameterless sub serve as a Click handler, and it hands the
    ''' start chainage text box to listeners.
    ''' </summary>
    Public Sub buttonStartclicked Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD012StartChainage_x1)
    End Sub
    ''' <summary>
    ''' Same as buttonStartclicked for the end pick button, passing the end chainage text box
    ''' instead.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD012EndChainage_x5)
    End Sub

    ''' <summary>
    ''' A single change notification with no argument, so a listener cannot tell which control
    ''' changed and must reread all of them.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Shared by all eight input controls. WinForms raises TextChanged, CheckedChanged and
    ''' SelectedIndexChanged for changes made in code as well as by the user, so a host that loads
    ''' values after construction also triggers dataEditE.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub


    ''' <summary>
    ''' Inside this constructor the name Panel1 means the parameter, so every layout setting below
    ''' lands on the caller's panel; the class field of the same name is not assigned here.
    ''' </summary>
    Sub New(Panel1 As Panel, classID As String)

        ' The identifier is stored before any control work, so fid is usable even if the host
        ' reads it during construction.
        _Fid = classID
        ' Controls are created first, then added to the panel, then configured; configuring after
        ' adding is fine because layout is suspended at that point.
        Label012_x1 = New Label()
        cmd012StartChainage_x1 = New Button()
        Label012_x2 = New Label()
        Label012_x3 = New Label()
        Label012_x4 = New Label()
        Label012_x5 = New Label()
        cmd012EndChainage_x5 = New Button()
        Label012_x6 = New Label()
        Me.chk012CreateChainageatStart_x7 = New System.Windows.Forms.CheckBox()
        Me.chk012CreateChainageatEnd_x8 = New System.Windows.Forms.CheckBox()
        Me.txtD012StartChainage_x1 = New System.Windows.Forms.TextBox()
        Me.cbo012CodetoWarp_x2 = New System.Windows.Forms.ComboBox()
        Me.cbo012StartSurface_x3 = New System.Windows.Forms.ComboBox()
        Me.cbo012Alignment_x4 = New System.Windows.Forms.ComboBox()
        Me.txtD012EndChainage_x5 = New System.Windows.Forms.TextBox()
        Me.cbo012EndSurface_x6 = New System.Windows.Forms.ComboBox()
        ' Batches layout until ResumeLayout below, so the many size and location assignments do
        ' not each trigger a layout pass of the panel.
        Panel1.SuspendLayout()
        ' Add order only sets the z-order; keyboard order comes from the TabIndex values assigned
        ' further down.
        Panel1.Controls.Add(Me.Label012_x1)
        Panel1.Controls.Add(Me.cmd012StartChainage_x1)
        Panel1.Controls.Add(Me.Label012_x2)
        Panel1.Controls.Add(Me.Label012_x3)
        Panel1.Controls.Add(Me.Label012_x4)
        Panel1.Controls.Add(Me.Label012_x5)
        Panel1.Controls.Add(Me.cmd012EndChainage_x5)
        Panel1.Controls.Add(Me.Label012_x6)
        Panel1.Controls.Add(Me.chk012CreateChainageatStart_x7)
        Panel1.Controls.Add(Me.chk012CreateChainageatEnd_x8)
        Panel1.Controls.Add(Me.txtD012StartChainage_x1)
        Panel1.Controls.Add(Me.cbo012CodetoWarp_x2)
        Panel1.Controls.Add(Me.cbo012StartSurface_x3)
        Panel1.Controls.Add(Me.cbo012Alignment_x4)
        Panel1.Controls.Add(Me.txtD012EndChainage_x5)
        Panel1.Controls.Add(Me.cbo012EndSurface_x6)
        ' The caller's panel is moved, renamed and resized here to 470 by 231 at (29, 107),
        ' overriding whatever layout it had.
        Panel1.Location = New System.Drawing.Point(29, 107)
        ' Tahoma 8.25 pt with character set 0 is repeated on each control, so all of them look the
        ' same whatever font the host form uses.
        Panel1.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        ' Labels form a left column at x = 18, 152 wide; inputs start at x = 178, which is 18 +
        ' 152 + 8 px. The rows sit at y = 11, 35, 62, 89, 116 and 140.
        Label012_x1.BackColor = System.Drawing.SystemColors.Control
        Label012_x1.Cursor = System.Windows.Forms.Cursors.Default
        Label012_x1.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label012_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Label012_x1.Location = New System.Drawing.Point(18, 11)
        Label012_x1.Name = "Label012_x1"
        Label012_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label012_x1.Size = New System.Drawing.Size(152, 24)
        Label012_x1.TabIndex = 9
        ' The caption comes from returnString with the number 85 and the text shown, unlike the
        ' fixed captions of the labels that follow.
        Label012_x1.Text = modPublics.zdat.variableItems.returnString(85, "Start Chainage")
        cmd012StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        cmd012StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        cmd012StartChainage_x1.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        cmd012StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' The 192-wide text box starts at 178 and ends at 370, so this button at x = 376 sits 6 px
        ' to its right. It is 22 px square to hold the pointer image set after layout.
        cmd012StartChainage_x1.Location = New System.Drawing.Point(376, 9)
        cmd012StartChainage_x1.Name = "cmd012StartChainage_x1"
        cmd012StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd012StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        ' The buttons take TabIndex 8 and 9, while the inputs take 0 to 5 and the check boxes 6
        ' and 7, so Tab visits every input before the pick buttons.
        cmd012StartChainage_x1.TabIndex = 8
        cmd012StartChainage_x1.UseVisualStyleBackColor = False
        Label012_x2.BackColor = System.Drawing.SystemColors.Control
        Label012_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label012_x2.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label012_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Label012_x2.Location = New System.Drawing.Point(18, 35)
        Label012_x2.Name = "Label012_x2"
        Label012_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label012_x2.Size = New System.Drawing.Size(152, 24)
        Label012_x2.TabIndex = 14
        Label012_x2.Text = "Code to Warp"
        Label012_x3.BackColor = System.Drawing.SystemColors.Control
        Label012_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label012_x3.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label012_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Label012_x3.Location = New System.Drawing.Point(18, 62)
        Label012_x3.Name = "Label012_x3"
        Label012_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label012_x3.Size = New System.Drawing.Size(152, 24)
        Label012_x3.TabIndex = 16
        Label012_x3.Text = "Start Surface"
        Label012_x4.BackColor = System.Drawing.SystemColors.Control
        Label012_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label012_x4.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label012_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Label012_x4.Location = New System.Drawing.Point(18, 89)
        Label012_x4.Name = "Label012_x4"
        Label012_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label012_x4.Size = New System.Drawing.Size(152, 24)
        Label012_x4.TabIndex = 18
        Label012_x4.Text = "Alignment"
        Label012_x5.BackColor = System.Drawing.SystemColors.Control
        Label012_x5.Cursor = System.Windows.Forms.Cursors.Default
        Label012_x5.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label012_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Label012_x5.Location = New System.Drawing.Point(18, 116)
        Label012_x5.Name = "Label012_x5"
        Label012_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label012_x5.Size = New System.Drawing.Size(152, 24)
        Label012_x5.TabIndex = 20
        ' Like the start label, this caption is computed by returnString, here from the number 97
        ' and the text shown.
        Label012_x5.Text = modPublics.zdat.variableItems.returnString(97, "End Chainage")
        cmd012EndChainage_x5.BackColor = System.Drawing.SystemColors.Control
        cmd012EndChainage_x5.Cursor = System.Windows.Forms.Cursors.Default
        cmd012EndChainage_x5.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        cmd012EndChainage_x5.ForeColor = System.Drawing.SystemColors.ControlText
        ' y = 117 lines the end pick button up with the end chainage text box at y = 116, the same
        ' as the start pair at 9 and 11.
        cmd012EndChainage_x5.Location = New System.Drawing.Point(376, 117)
        cmd012EndChainage_x5.Name = "cmd012EndChainage_x5"
        cmd012EndChainage_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd012EndChainage_x5.Size = New System.Drawing.Size(22, 22)
        cmd012EndChainage_x5.TabIndex = 9
        cmd012EndChainage_x5.UseVisualStyleBackColor = False
        Label012_x6.BackColor = System.Drawing.SystemColors.Control
        Label012_x6.Cursor = System.Windows.Forms.Cursors.Default
        Label012_x6.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label012_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Label012_x6.Location = New System.Drawing.Point(18, 140)
        Label012_x6.Name = "Label012_x6"
        Label012_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label012_x6.Size = New System.Drawing.Size(152, 24)
        Label012_x6.TabIndex = 24
        Label012_x6.Text = "End Surface"
        Me.chk012CreateChainageatStart_x7.BackColor = System.Drawing.SystemColors.Control
        Me.chk012CreateChainageatStart_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk012CreateChainageatStart_x7.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.chk012CreateChainageatStart_x7.ForeColor = System.Drawing.SystemColors.ControlText
        ' Both check boxes sit in the input column at x = 178, one 24 px row apart at y = 170 and
        ' 194, below the last drop-down list at 140.
        Me.chk012CreateChainageatStart_x7.Location = New System.Drawing.Point(178, 170)
        Me.chk012CreateChainageatStart_x7.Name = "chk012CreateChainageatStart_x7"
        Me.chk012CreateChainageatStart_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk012CreateChainageatStart_x7.Size = New System.Drawing.Size(152, 24)
        Me.chk012CreateChainageatStart_x7.TabIndex = 6
        Me.chk012CreateChainageatStart_x7.Text = "Create Chainage at Start"
        Me.chk012CreateChainageatStart_x7.UseVisualStyleBackColor = False
        Me.chk012CreateChainageatEnd_x8.BackColor = System.Drawing.SystemColors.Control
        Me.chk012CreateChainageatEnd_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk012CreateChainageatEnd_x8.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.chk012CreateChainageatEnd_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk012CreateChainageatEnd_x8.Location = New System.Drawing.Point(178, 194)
        Me.chk012CreateChainageatEnd_x8.Name = "chk012CreateChainageatEnd_x8"
        Me.chk012CreateChainageatEnd_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk012CreateChainageatEnd_x8.Size = New System.Drawing.Size(152, 24)
        Me.chk012CreateChainageatEnd_x8.TabIndex = 7
        Me.chk012CreateChainageatEnd_x8.Text = "Create Chainage at End"
        Me.chk012CreateChainageatEnd_x8.UseVisualStyleBackColor = False
        Me.txtD012StartChainage_x1.AcceptsReturn = True
        Me.txtD012StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtD012StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD012StartChainage_x1.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.txtD012StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD012StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' A MaxLength of 0 lifts the character limit to the control's maximum.
        Me.txtD012StartChainage_x1.MaxLength = 0
        Me.txtD012StartChainage_x1.Name = "txtD012StartChainage_x1"
        Me.txtD012StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD012StartChainage_x1.Size = New System.Drawing.Size(192, 21)
        Me.txtD012StartChainage_x1.TabIndex = 0
        ' DropDownList stops typing, so the value changes only by picking an item and is reported
        ' through SelectedIndexChanged. No items are added in this class, so the list stays empty
        ' until the host fills it.
        Me.cbo012CodetoWarp_x2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo012CodetoWarp_x2.Location = New System.Drawing.Point(178, 35)
        Me.cbo012CodetoWarp_x2.Name = "cbo012CodetoWarp_x2"
        Me.cbo012CodetoWarp_x2.Size = New System.Drawing.Size(192, 21)
        Me.cbo012CodetoWarp_x2.TabIndex = 1
        Me.cbo012StartSurface_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The open list is 290 wide against the 220-wide box, so long names show in full; the
        ' code-to-warp list keeps the default width and the narrower 192 box.
        Me.cbo012StartSurface_x3.DropDownWidth = 290
        Me.cbo012StartSurface_x3.Location = New System.Drawing.Point(178, 62)
        Me.cbo012StartSurface_x3.Name = "cbo012StartSurface_x3"
        Me.cbo012StartSurface_x3.Size = New System.Drawing.Size(220, 21)
        Me.cbo012StartSurface_x3.TabIndex = 2
        Me.cbo012Alignment_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo012Alignment_x4.DropDownWidth = 290
        Me.cbo012Alignment_x4.Location = New System.Drawing.Point(178, 89)
        Me.cbo012Alignment_x4.Name = "cbo012Alignment_x4"
        Me.cbo012Alignment_x4.Size = New System.Drawing.Size(220, 21)
        Me.cbo012Alignment_x4.TabIndex = 3
        Me.txtD012EndChainage_x5.AcceptsReturn = True
        Me.txtD012EndChainage_x5.BackColor = System.Drawing.SystemColors.Window
        Me.txtD012EndChainage_x5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD012EndChainage_x5.Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.txtD012EndChainage_x5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD012EndChainage_x5.Location = New System.Drawing.Point(178, 116)
        Me.txtD012EndChainage_x5.MaxLength = 0
        Me.txtD012EndChainage_x5.Name = "txtD012EndChainage_x5"
        Me.txtD012EndChainage_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD012EndChainage_x5.Size = New System.Drawing.Size(192, 21)
        Me.txtD012EndChainage_x5.TabIndex = 4
        Me.cbo012EndSurface_x6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo012EndSurface_x6.DropDownWidth = 290
        Me.cbo012EndSurface_x6.Location = New System.Drawing.Point(178, 140)
        Me.cbo012EndSurface_x6.Name = "cbo012EndSurface_x6"
        Me.cbo012EndSurface_x6.Size = New System.Drawing.Size(220, 21)
        Me.cbo012EndSurface_x6.TabIndex = 5
        ' Resumes without an immediate layout and then forces one pass with PerformLayout, so all
        ' the settings above are applied at once.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' The pointer image is centered on each 22 px button, which has no text of its own.
        Me.cmd012StartChainage_x1.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd012StartChainage_x1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd012EndChainage_x5.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd012EndChainage_x5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        ' Handlers are attached only after every property is set, so building the form raises
        ' neither buttonclick nor dataEditE.
        AddHandler cmd012StartChainage_x1.Click, AddressOf buttonStartclicked
        AddHandler cmd012EndChainage_x5.Click, AddressOf buttonEndclicked
        ' Check boxes, text boxes and drop-down lists all feed the same dataEdit, whatever event
        ' each control raises.
        AddHandler chk012CreateChainageatStart_x7.CheckedChanged, AddressOf dataEdit
        AddHandler chk012CreateChainageatEnd_x8.CheckedChanged, AddressOf dataEdit
        AddHandler txtD012StartChainage_x1.TextChanged, AddressOf dataEdit
        AddHandler cbo012CodetoWarp_x2.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo012StartSurface_x3.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo012Alignment_x4.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtD012EndChainage_x5.TextChanged, AddressOf dataEdit
        AddHandler cbo012EndSurface_x6.SelectedIndexChanged, AddressOf dataEdit
    End Sub
    ''' <summary>
    ''' Declared WithEvents, but no Handles clauses are used; every event is connected with
    ''' AddHandler in the constructor. This Panel1 field is not assigned anywhere in the class.
    ''' </summary>
    Public WithEvents Panel1 As Panel
    Public WithEvents Label012_x1 As Label
    Public WithEvents cmd012StartChainage_x1 As Button
    Public WithEvents Label012_x2 As Label
    Public WithEvents Label012_x3 As Label
    Public WithEvents Label012_x4 As Label
    Public WithEvents Label012_x5 As Label
    Public WithEvents cmd012EndChainage_x5 As Button
    Public WithEvents Label012_x6 As Label
    Public WithEvents chk012CreateChainageatStart_x7 As CheckBox
    Public WithEvents chk012CreateChainageatEnd_x8 As CheckBox
    ''' <summary>
    ''' The two chainage text boxes are the only free-text inputs, and they are what buttonclick
    ''' passes to the pick listener.
    ''' </summary>
    Public WithEvents txtD012StartChainage_x1 As TextBox
    Public WithEvents cbo012CodetoWarp_x2 As ComboBox
    Public WithEvents cbo012StartSurface_x3 As ComboBox
    Public WithEvents cbo012Alignment_x4 As ComboBox
    Public WithEvents txtD012EndChainage_x5 As TextBox
    Public WithEvents cbo012EndSurface_x6 As ComboBox
    ''' <summary>
    ''' The body is empty, so the function returns the default Double value, 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function
    ''' <summary>
    ''' Reading fid returns the stored identifier; setting it replaces the classID given to the
    ''' constructor, and the controls do not change.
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
