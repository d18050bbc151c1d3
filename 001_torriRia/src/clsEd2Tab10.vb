' Builds a fixed editing layout on a panel supplied by the caller and relays user activity to
' whoever holds it through IEditor2. The constructor creates the labels, combo boxes, text boxes,
' checkboxes and two image buttons. It then configures the caller's panel and attaches handlers
' only at the very end. Every value-changing control event is funnelled through dataEdit into the
' parameterless dataEditE event. Each image button instead raises buttonclick carrying the text
' box beside it, so the listener knows which field to fill. The only other state is the id string
' kept for the fid property.
Imports System.Windows.Forms
Public Class clsEd2Tab10
    Implements IEditor2

#Region " Events & Declarations"

    ''' <summary>
    ''' Backing value for fid; it is set from classID in New and can be replaced later through the
    ''' property setter.
    ''' </summary>
    Private _Fid As String

    ''' <summary>
    ''' Public field with the same name as the constructor parameter. Inside New the unqualified
    ''' name means the parameter, so this field is not the panel the controls are added to.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The control fields are public so outside code can read and fill them directly. Matching
    ''' suffixes pair each label with its input, e.g. Label008_x2 with txtD008StartChainage_x2 and
    ''' cmd008StartChainage_x2. Label14 pairs with this combo by position, since both sit at y 167.
    ''' </summary>
    Public WithEvents cbo008InsideCode_x9 As System.Windows.Forms.ComboBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label008_x1 As System.Windows.Forms.Label
    Public WithEvents cbo008Code_x1 As System.Windows.Forms.ComboBox
    Public WithEvents Label008_x2 As System.Windows.Forms.Label
    Public WithEvents txtD008StartChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd008StartChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label008_x3 As System.Windows.Forms.Label
    Public WithEvents txtD008EndChainage_x3 As System.Windows.Forms.TextBox
    Public WithEvents cmd008EndChainage_x3 As System.Windows.Forms.Button
    Public WithEvents Label008_x4 As System.Windows.Forms.Label
    Public WithEvents cbo008Surface_x4 As System.Windows.Forms.ComboBox
    Public WithEvents Label008_x5 As System.Windows.Forms.Label
    Public WithEvents cbo008OptionalAlignment_x5 As System.Windows.Forms.ComboBox
    Public WithEvents Label008_x6 As System.Windows.Forms.Label
    Public WithEvents txtS008HeightAdjustment_x6 As System.Windows.Forms.TextBox
    Public WithEvents chk008CreateChainageatStart_x7 As System.Windows.Forms.CheckBox
    Public WithEvents chk008CreateChainageatEnd_x8 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Carries no argument, so a listener learns only that something changed, not which control
    ''' changed or what the new value is.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' The argument is the chainage text box next to the clicked button, so the listener can put a
    ''' value into it. If that changes the box's text, its TextChanged fires and dataEditE follows
    ''' as well.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' Wired to the start button's Click in New. The parameterless signature is accepted there
    ''' through VB's relaxed delegate conversion.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked

        RaiseEvent buttonclick(txtD008StartChainage_x2)

    End Sub

    ''' <summary>
    ''' Same as buttonStartclicked, but it hands over the end chainage box instead of the start one.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked

        RaiseEvent buttonclick(txtD008EndChainage_x3)

    End Sub

#End Region

#Region "Changed Items"
    ''' <summary>
    ''' Single sink for the SelectedIndexChanged, TextChanged and CheckedChanged events of all nine
    ''' inputs. Being Public and part of the interface, it can also be called from outside to raise
    ''' a change notification.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub
#End Region

#Region "Initialize"

    ''' <summary>
    ''' Creates and lays out all controls on the given panel, then wires the events; classID becomes
    ''' the initial fid. Every Panel1 reference in this body targets the caller's panel through the
    ''' parameter.
    ''' </summary>
    Public Sub New(ByVal Panel1 As System.Windows.Forms.Panel, ByVal classID As String)
        _Fid = classID
        ' All controls are instantiated before layout is suspended and before any property is set,
        ' so the property blocks below can refer to any of them.
        Me.cbo008InsideCode_x9 = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label008_x1 = New System.Windows.Forms.Label()
        Me.cbo008Code_x1 = New System.Windows.Forms.ComboBox()
        Me.Label008_x2 = New System.Windows.Forms.Label()
        Me.txtD008StartChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd008StartChainage_x2 = New System.Windows.Forms.Button()
        Me.Label008_x3 = New System.Windows.Forms.Label()
        Me.txtD008EndChainage_x3 = New System.Windows.Forms.TextBox()
        Me.cmd008EndChainage_x3 = New System.Windows.Forms.Button()
        Me.Label008_x4 = New System.Windows.Forms.Label()
        Me.cbo008Surface_x4 = New System.Windows.Forms.ComboBox()
        Me.Label008_x5 = New System.Windows.Forms.Label()
        Me.cbo008OptionalAlignment_x5 = New System.Windows.Forms.ComboBox()
        Me.Label008_x6 = New System.Windows.Forms.Label()
        Me.txtS008HeightAdjustment_x6 = New System.Windows.Forms.TextBox()
        Me.chk008CreateChainageatStart_x7 = New System.Windows.Forms.CheckBox()
        Me.chk008CreateChainageatEnd_x8 = New System.Windows.Forms.CheckBox()
        ' Suspending layout stops the panel from recomputing positions after every Add and
        ' property change. ResumeLayout and PerformLayout undo this at the end of the body.
        Panel1.SuspendLayout()

        'Panel1
        '
        Panel1.Controls.Add(Me.cbo008InsideCode_x9)
        ' Add order only sets the collection order. Keyboard navigation is decided by the TabIndex
        ' values assigned further down.
        Panel1.Controls.Add(Me.Label14)
        Panel1.Controls.Add(Me.Label008_x1)
        Panel1.Controls.Add(Me.cbo008Code_x1)
        Panel1.Controls.Add(Me.Label008_x2)
        Panel1.Controls.Add(Me.txtD008StartChainage_x2)
        Panel1.Controls.Add(Me.cmd008StartChainage_x2)
        Panel1.Controls.Add(Me.Label008_x3)
        Panel1.Controls.Add(Me.txtD008EndChainage_x3)
        Panel1.Controls.Add(Me.cmd008EndChainage_x3)
        Panel1.Controls.Add(Me.Label008_x4)
        Panel1.Controls.Add(Me.cbo008Surface_x4)
        Panel1.Controls.Add(Me.Label008_x5)
        Panel1.Controls.Add(Me.cbo008OptionalAlignment_x5)
        Panel1.Controls.Add(Me.Label008_x6)
        Panel1.Controls.Add(Me.txtS008HeightAdjustment_x6)
        Panel1.Controls.Add(Me.chk008CreateChainageatStart_x7)
        Panel1.Controls.Add(Me.chk008CreateChainageatEnd_x8)
        ' These assignments overwrite the caller's Font, Location, Name, Padding, Size and
        ' TabIndex. The panel therefore ends up at (33, 63), sized 470 by 332, whatever the caller
        ' set. The combo boxes set no Font of their own and take this one from the panel.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(33, 63)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 332)
        Panel1.TabIndex = 1

        'cbo008InsideCode_x9
        '
        Me.cbo008InsideCode_x9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' Sits on the seventh row (y 167), between the height adjustment and the checkboxes. Its
        ' TabIndex of 26 is still the highest on the panel, so Tab reaches it last, after both
        ' pick buttons (8 and 9).
        Me.cbo008InsideCode_x9.Location = New System.Drawing.Point(168, 167)
        Me.cbo008InsideCode_x9.Name = "cbo008InsideCode_x9"
        Me.cbo008InsideCode_x9.Size = New System.Drawing.Size(192, 21)
        Me.cbo008InsideCode_x9.TabIndex = 26
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(8, 167)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(152, 24)
        Me.Label14.TabIndex = 25
        Me.Label14.Text = "Optional Inside Code"
        '
        'Label008_x1
        '
        Me.Label008_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label008_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label008_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label008_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Labels sit at x 8 with width 152, so inputs start at x 168 after an 8 pixel gap. Rows
        ' step down at y 11, 38, 62, 86, 113, 140 and 167.
        Me.Label008_x1.Location = New System.Drawing.Point(8, 11)
        Me.Label008_x1.Name = "Label008_x1"
        Me.Label008_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label008_x1.Size = New System.Drawing.Size(152, 24)
        Me.Label008_x1.TabIndex = 9
        Me.Label008_x1.Text = "Code"
        '
        'cbo008Code_x1
        '
        Me.cbo008Code_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' Being DropDownList, the box accepts no typed text, so SelectedIndexChanged is the only
        ' change it reports. TabIndex 0 makes it first in the tab order.
        Me.cbo008Code_x1.Location = New System.Drawing.Point(168, 11)
        Me.cbo008Code_x1.Name = "cbo008Code_x1"
        Me.cbo008Code_x1.Size = New System.Drawing.Size(192, 21)
        Me.cbo008Code_x1.TabIndex = 0
        '
        'Label008_x2
        '
        Me.Label008_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label008_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label008_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label008_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label008_x2.Location = New System.Drawing.Point(8, 38)
        Me.Label008_x2.Name = "Label008_x2"
        Me.Label008_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label008_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label008_x2.TabIndex = 12

        ' Unlike most labels, the text comes from modPublics.zdat.variableItems.returnString,
        ' called with index 85 and the English caption as arguments.
        Me.Label008_x2.Text = modPublics.zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD008StartChainage_x2
        '
        Me.txtD008StartChainage_x2.AcceptsReturn = True
        Me.txtD008StartChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD008StartChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD008StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD008StartChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD008StartChainage_x2.Location = New System.Drawing.Point(168, 38)
        Me.txtD008StartChainage_x2.MaxLength = 0
        Me.txtD008StartChainage_x2.Name = "txtD008StartChainage_x2"
        Me.txtD008StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD008StartChainage_x2.Size = New System.Drawing.Size(192, 21)
        ' TabIndex 1 follows Code directly. The pick button beside this box is only reached at 8,
        ' after all typed fields and both checkboxes.
        Me.txtD008StartChainage_x2.TabIndex = 1
        '
        'cmd008StartChainage_x2
        '
        Me.cmd008StartChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd008StartChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd008StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd008StartChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' x 366 = 168 + 192 + 6, placing the 22 by 22 button just right of the 192-wide text box
        ' on the same row.
        Me.cmd008StartChainage_x2.Location = New System.Drawing.Point(366, 38)
        Me.cmd008StartChainage_x2.Name = "cmd008StartChainage_x2"
        Me.cmd008StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd008StartChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd008StartChainage_x2.TabIndex = 8
        ' With UseVisualStyleBackColor off, the Control BackColor above is used. The button has no
        ' Text; its face is the pointer image set at the end of New.
        Me.cmd008StartChainage_x2.UseVisualStyleBackColor = False
        '
        'Label008_x3
        '
        Me.Label008_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label008_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label008_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label008_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label008_x3.Location = New System.Drawing.Point(8, 62)
        Me.Label008_x3.Name = "Label008_x3"
        Me.Label008_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label008_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label008_x3.TabIndex = 16
        ' Calls returnString twice with index 97, the inner call's result serving as the outer
        ' call's second argument.
        Me.Label008_x3.Text = modPublics.zdat.variableItems.returnString(97, modPublics.zdat.variableItems.returnString(97, "End Chainage"))
        '
        'txtD008EndChainage_x3
        '
        Me.txtD008EndChainage_x3.AcceptsReturn = True
        Me.txtD008EndChainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD008EndChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD008EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD008EndChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD008EndChainage_x3.Location = New System.Drawing.Point(168, 62)
        Me.txtD008EndChainage_x3.MaxLength = 0
        Me.txtD008EndChainage_x3.Name = "txtD008EndChainage_x3"
        Me.txtD008EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD008EndChainage_x3.Size = New System.Drawing.Size(192, 21)
        Me.txtD008EndChainage_x3.TabIndex = 2
        '
        'cmd008EndChainage_x3
        '
        Me.cmd008EndChainage_x3.BackColor = System.Drawing.SystemColors.Control
        Me.cmd008EndChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd008EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd008EndChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        ' Shares x 366 with the start button, so both pick buttons form one column at rows y 38
        ' and y 62.
        Me.cmd008EndChainage_x3.Location = New System.Drawing.Point(366, 62)
        Me.cmd008EndChainage_x3.Name = "cmd008EndChainage_x3"
        Me.cmd008EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd008EndChainage_x3.Size = New System.Drawing.Size(22, 22)
        Me.cmd008EndChainage_x3.TabIndex = 9
        Me.cmd008EndChainage_x3.UseVisualStyleBackColor = False
        '
        'Label008_x4
        '
        Me.Label008_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label008_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label008_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label008_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label008_x4.Location = New System.Drawing.Point(8, 86)
        Me.Label008_x4.Name = "Label008_x4"
        Me.Label008_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label008_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label008_x4.TabIndex = 20
        Me.Label008_x4.Text = "Surface"
        '
        'cbo008Surface_x4
        '
        Me.cbo008Surface_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' DropDownWidth 290 lets the open list be wider than the 220-wide box, so more of each
        ' long entry is visible.
        Me.cbo008Surface_x4.DropDownWidth = 290
        Me.cbo008Surface_x4.Location = New System.Drawing.Point(168, 86)
        Me.cbo008Surface_x4.Name = "cbo008Surface_x4"
        ' Width 220 ends at x 388, the same right edge as the 22-wide pick buttons at x 366. This
        ' lines the two wider combos up with the button column.
        Me.cbo008Surface_x4.Size = New System.Drawing.Size(220, 21)
        Me.cbo008Surface_x4.TabIndex = 3
        '
        'Label008_x5
        '
        Me.Label008_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label008_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label008_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label008_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label008_x5.Location = New System.Drawing.Point(8, 113)
        Me.Label008_x5.Name = "Label008_x5"
        Me.Label008_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label008_x5.Size = New System.Drawing.Size(152, 24)
        Me.Label008_x5.TabIndex = 22
        Me.Label008_x5.Text = "Optional Alignment"
        '
        'cbo008OptionalAlignment_x5
        '
        Me.cbo008OptionalAlignment_x5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo008OptionalAlignment_x5.DropDownWidth = 290
        Me.cbo008OptionalAlignment_x5.Location = New System.Drawing.Point(168, 113)
        Me.cbo008OptionalAlignment_x5.Name = "cbo008OptionalAlignment_x5"
        Me.cbo008OptionalAlignment_x5.Size = New System.Drawing.Size(220, 21)
        Me.cbo008OptionalAlignment_x5.TabIndex = 4
        '
        'Label008_x6
        '
        Me.Label008_x6.BackColor = System.Drawing.SystemColors.Control
        Me.Label008_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label008_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label008_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label008_x6.Location = New System.Drawing.Point(8, 140)
        Me.Label008_x6.Name = "Label008_x6"
        Me.Label008_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label008_x6.Size = New System.Drawing.Size(152, 24)
        Me.Label008_x6.TabIndex = 24
        Me.Label008_x6.Text = "Height Adjustment"
        '
        'txtS008HeightAdjustment_x6
        '
        Me.txtS008HeightAdjustment_x6.AcceptsReturn = True
        Me.txtS008HeightAdjustment_x6.BackColor = System.Drawing.SystemColors.Window
        Me.txtS008HeightAdjustment_x6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS008HeightAdjustment_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS008HeightAdjustment_x6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS008HeightAdjustment_x6.Location = New System.Drawing.Point(168, 140)
        Me.txtS008HeightAdjustment_x6.MaxLength = 0
        Me.txtS008HeightAdjustment_x6.Name = "txtS008HeightAdjustment_x6"
        Me.txtS008HeightAdjustment_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS008HeightAdjustment_x6.Size = New System.Drawing.Size(152, 21)
        Me.txtS008HeightAdjustment_x6.TabIndex = 5
        '
        'chk008CreateChainageatStart_x7
        '
        Me.chk008CreateChainageatStart_x7.BackColor = System.Drawing.SystemColors.Control
        Me.chk008CreateChainageatStart_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk008CreateChainageatStart_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk008CreateChainageatStart_x7.ForeColor = System.Drawing.SystemColors.ControlText
        ' The checkboxes sit 24 pixels apart, at y 207 and 231, in the input column below the
        ' inside-code row. With UseVisualStyleBackColor off, they show the Control back colour.
        Me.chk008CreateChainageatStart_x7.Location = New System.Drawing.Point(168, 207)
        Me.chk008CreateChainageatStart_x7.Name = "chk008CreateChainageatStart_x7"
        Me.chk008CreateChainageatStart_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk008CreateChainageatStart_x7.Size = New System.Drawing.Size(152, 24)
        Me.chk008CreateChainageatStart_x7.TabIndex = 6
        Me.chk008CreateChainageatStart_x7.Text = "Create Chainage at Start"
        Me.chk008CreateChainageatStart_x7.UseVisualStyleBackColor = False
        '
        'chk008CreateChainageatEnd_x8
        '
        Me.chk008CreateChainageatEnd_x8.BackColor = System.Drawing.SystemColors.Control
        Me.chk008CreateChainageatEnd_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk008CreateChainageatEnd_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk008CreateChainageatEnd_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk008CreateChainageatEnd_x8.Location = New System.Drawing.Point(168, 231)
        Me.chk008CreateChainageatEnd_x8.Name = "chk008CreateChainageatEnd_x8"
        Me.chk008CreateChainageatEnd_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk008CreateChainageatEnd_x8.Size = New System.Drawing.Size(152, 24)
        Me.chk008CreateChainageatEnd_x8.TabIndex = 7
        Me.chk008CreateChainageatEnd_x8.Text = "Create Chainage at End"
        Me.chk008CreateChainageatEnd_x8.UseVisualStyleBackColor = False
        '
        Panel1.ResumeLayout(False)
        ' ResumeLayout(False) re-enables layout without running it. PerformLayout then runs a
        ' single pass over everything added above.
        Panel1.PerformLayout()

        ' Both pick buttons use the same pointer resource. Center layout places it in the middle
        ' of the 22 by 22 face without scaling it.
        cmd008StartChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        cmd008StartChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        cmd008EndChainage_x3.BackgroundImage = My.Resources.Resources.pointer
        cmd008EndChainage_x3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        ' Handlers are attached only after every property is set, so the construction above raises
        ' neither dataEditE nor buttonclick. dataEdit takes no parameters and is accepted for
        ' these EventHandler events through relaxed delegate conversion.
        AddHandler cbo008InsideCode_x9.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo008Code_x1.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtD008StartChainage_x2.TextChanged, AddressOf dataEdit
        ' The two Click handlers are the only ones not routed through dataEdit. They raise
        ' buttonclick with the paired text box instead.
        AddHandler cmd008StartChainage_x2.Click, AddressOf buttonStartclicked
        AddHandler txtD008EndChainage_x3.TextChanged, AddressOf dataEdit
        AddHandler cmd008EndChainage_x3.Click, AddressOf buttonEndclicked
        AddHandler cbo008Surface_x4.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo008OptionalAlignment_x5.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtS008HeightAdjustment_x6.TextChanged, AddressOf dataEdit
        AddHandler chk008CreateChainageatStart_x7.CheckedChanged, AddressOf dataEdit
        AddHandler chk008CreateChainageatEnd_x8.CheckedChanged, AddressOf dataEdit

    End Sub

#End Region

#Region "iEditor2 functions"

    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Reads and replaces _Fid, which starts as the classID passed to New.
    ''' </summary>
    Public Property fid() As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal value As String)
            _Fid = value
        End Set
    End Property

#End Region
End Class
