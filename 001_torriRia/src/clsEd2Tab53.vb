' Builds a fixed form of labelled inputs inside a panel supplied by the caller, and exposes it
' through the IEditor2 interface. The constructor creates ten rows: two chainage text boxes, each
' with a pointer button, then alignment, offset, code, lift and active inputs. All input controls
' are wired to dataEdit, which raises the single dataEditE event. The two buttons are wired to
' methods that raise buttonclick with the text box on the same row. The identifier passed to the
' constructor is kept in _Fid and read or replaced through the fid property.
Imports System.Windows.Forms

Public Class clsEd2Tab53
    Implements IEditor2
    ''' <summary>
    ''' Holds the identifier given to the constructor as classID. Nothing else in this class reads
    ''' or changes it except the fid property.
    ''' </summary>
    Private _Fid As String


    ''' <summary>
    ''' Raised for every change in any input control, with no arguments. A listener cannot tell from
    ''' the event which field changed and must read the controls itself.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Carries the chainage text box on the same row as the clicked button, so one handler can
    ''' serve both the start and the end button.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' The constructor has a parameter with the same name, which shadows this field. The
    ''' constructor configures the parameter, so this field is not assigned by the code in this
    ''' class.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Each row pairs a label (suffix _xN) with an input control that has the same suffix. Labels
    ''' sit at x = 18 and inputs at x = 178. The rows run from y = 11 to y = 227 in steps of 24, for
    ''' example row x3 at 11 + 2 × 24 = 59.
    ''' </summary>
    Public WithEvents Label051_x1 As System.Windows.Forms.Label
    Public WithEvents txtD051StartChainage_x1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The two cmd buttons are the only buttons on the form. Each one sits just right of its
    ''' chainage text box and drives buttonclick.
    ''' </summary>
    Public WithEvents cmd051StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents Label051_x2 As System.Windows.Forms.Label
    Public WithEvents txtD051EndChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd051EndChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label051_x3 As System.Windows.Forms.Label
    ''' <summary>
    ''' The three combo boxes are DropDownList boxes, and no items are added to them in this class.
    ''' Until some other code fills them, they offer nothing to select.
    ''' </summary>
    Public WithEvents cbo051LeftAlignment_x3 As System.Windows.Forms.ComboBox
    Public WithEvents Label051_x4 As System.Windows.Forms.Label
    Public WithEvents txtD051LeftOffset_x4 As System.Windows.Forms.TextBox
    Public WithEvents Label051_x5 As System.Windows.Forms.Label
    Public WithEvents txtS051LeftCode_x5 As System.Windows.Forms.TextBox
    Public WithEvents Label051_x6 As System.Windows.Forms.Label
    Public WithEvents cbo051RightAlignment_x6 As System.Windows.Forms.ComboBox
    Public WithEvents Label051_x7 As System.Windows.Forms.Label
    Public WithEvents txtD051RightOffset_x7 As System.Windows.Forms.TextBox
    Public WithEvents Label051_x8 As System.Windows.Forms.Label
    Public WithEvents txtS051RightCode_x8 As System.Windows.Forms.TextBox
    Public WithEvents Label051_x9 As System.Windows.Forms.Label
    Public WithEvents txtD051Lift_x9 As System.Windows.Forms.TextBox
    Public WithEvents Label051_x10 As System.Windows.Forms.Label
    Public WithEvents cbo051Active_x10 As System.Windows.Forms.ComboBox


    ''' <summary>
    ''' Attached to the start button's Click in the constructor and also callable through IEditor2.
    ''' It passes txtD051StartChainage_x1 as the event argument.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD051StartChainage_x1)
    End Sub

    ''' <summary>
    ''' Same as buttonStartclicked but for the end row. It passes txtD051EndChainage_x2 so that
    ''' listeners can fill the end value.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD051EndChainage_x2)
    End Sub



    ''' <summary>
    ''' Takes no parameters, yet the constructor attaches it to TextChanged and
    ''' SelectedIndexChanged. This works because VB relaxed delegate conversion lets a method drop
    ''' the sender and e arguments.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Works on the panel that is passed in, not on a new one. It overwrites that panel's font,
    ''' location (94, 127), size (470 × 270), padding, name and tab index, so any values the caller
    ''' set earlier are replaced.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        _Fid = classID

        ' Every control is created before any of them is added to the panel or configured. The
        ' Controls.Add calls below therefore never receive Nothing.
        Me.Label051_x1 = New Label
        Me.txtD051StartChainage_x1 = New TextBox
        Me.cmd051StartChainage_x1 = New Button
        Me.Label051_x2 = New Label
        Me.txtD051EndChainage_x2 = New TextBox
        Me.cmd051EndChainage_x2 = New Button
        Me.Label051_x3 = New Label
        Me.cbo051LeftAlignment_x3 = New ComboBox
        Me.Label051_x4 = New Label
        Me.txtD051LeftOffset_x4 = New TextBox
        Me.Label051_x5 = New Label
        Me.txtS051LeftCode_x5 = New TextBox
        Me.Label051_x6 = New Label
        Me.cbo051RightAlignment_x6 = New ComboBox
        Me.Label051_x7 = New Label
        Me.txtD051RightOffset_x7 = New TextBox
        Me.Label051_x8 = New Label
        Me.txtS051RightCode_x8 = New TextBox
        Me.Label051_x9 = New Label
        Me.txtD051Lift_x9 = New TextBox
        Me.Label051_x10 = New Label
        Me.cbo051Active_x10 = New ComboBox
        ' Pauses layout while about twenty controls are added and resized. The matching
        ' ResumeLayout and PerformLayout calls come after the last combo box is configured, so the
        ' panel runs one layout pass instead of one per change.
        Panel1.SuspendLayout()

        Panel1.Controls.Add(Label051_x1)
        Panel1.Controls.Add(txtD051StartChainage_x1)
        Panel1.Controls.Add(cmd051StartChainage_x1)
        Panel1.Controls.Add(Label051_x2)
        Panel1.Controls.Add(txtD051EndChainage_x2)
        Panel1.Controls.Add(cmd051EndChainage_x2)
        Panel1.Controls.Add(Label051_x3)
        Panel1.Controls.Add(cbo051LeftAlignment_x3)
        Panel1.Controls.Add(Label051_x4)
        Panel1.Controls.Add(txtD051LeftOffset_x4)
        Panel1.Controls.Add(Label051_x5)
        Panel1.Controls.Add(txtS051LeftCode_x5)
        Panel1.Controls.Add(Label051_x6)
        Panel1.Controls.Add(cbo051RightAlignment_x6)
        Panel1.Controls.Add(Label051_x7)
        Panel1.Controls.Add(txtD051RightOffset_x7)
        Panel1.Controls.Add(Label051_x8)
        Panel1.Controls.Add(txtS051RightCode_x8)
        Panel1.Controls.Add(Label051_x9)
        Panel1.Controls.Add(txtD051Lift_x9)
        Panel1.Controls.Add(Label051_x10)
        Panel1.Controls.Add(cbo051Active_x10)
        ' The panel's font matches the font set on each label and text box. Tahoma 8.25 pt is used
        ' throughout.
        Panel1.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New Drawing.Point(94, 127)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New Drawing.Size(470, 270)
        Panel1.TabIndex = 1

        Label051_x1.BackColor = Drawing.SystemColors.Control
        Label051_x1.Cursor = System.Windows.Forms.Cursors.Default
        Label051_x1.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label051_x1.ForeColor = Drawing.SystemColors.ControlText
        Label051_x1.Location = New Drawing.Point(18, 11)
        Label051_x1.Name = "Label051_x1"
        Label051_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label051_x1.Size = New Drawing.Size(152, 24)
        Label051_x1.TabIndex = 13

        ' Only rows x1 and x2 take their label text from zdat.variableItems.returnString, with a
        ' numeric key and an English string as arguments. The labels for rows x3 to x10 are fixed
        ' English text.
        Label051_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")

        txtD051StartChainage_x1.AcceptsReturn = True
        txtD051StartChainage_x1.BackColor = Drawing.SystemColors.Window
        txtD051StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD051StartChainage_x1.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD051StartChainage_x1.ForeColor = Drawing.SystemColors.WindowText
        txtD051StartChainage_x1.Location = New Drawing.Point(178, 11)
        ' A MaxLength of 0 on a WinForms TextBox does not mean empty. It lifts the character limit
        ' to the control's maximum, and every text box here uses the same setting.
        txtD051StartChainage_x1.MaxLength = 0
        txtD051StartChainage_x1.Name = "txtD051StartChainage_x1"
        txtD051StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD051StartChainage_x1.Size = New Drawing.Size(152, 21)
        ' Focus moves in TabIndex order, not in the order the controls were added. Traced through
        ' the values set here, Tab goes start text (14), end text (15), start button (16), left
        ' alignment (17), left offset (19), end button (20), left code (21), right alignment (23),
        ' right offset (25), right code (27), lift (30), active (31). Labels have indexes too but
        ' cannot take focus.
        txtD051StartChainage_x1.TabIndex = 14

        cmd051StartChainage_x1.BackColor = Drawing.SystemColors.Control
        cmd051StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        cmd051StartChainage_x1.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd051StartChainage_x1.ForeColor = Drawing.SystemColors.ControlText
        cmd051StartChainage_x1.Location = New Drawing.Point(336, 11)
        cmd051StartChainage_x1.Name = "cmd051StartChainage_x1"
        cmd051StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' The text box spans x = 178 to 330, so this 22 × 22 button at x = 336 leaves a 6 px gap
        ' and ends at x = 358, inside the 470 px panel.
        cmd051StartChainage_x1.Size = New Drawing.Size(22, 22)
        cmd051StartChainage_x1.TabIndex = 16

        ' With visual-style back color turned off, the button shows the BackColor set above,
        ' behind the pointer image added after layout resumes.
        cmd051StartChainage_x1.UseVisualStyleBackColor = False

        Label051_x2.BackColor = Drawing.SystemColors.Control
        Label051_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label051_x2.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label051_x2.ForeColor = Drawing.SystemColors.ControlText
        Label051_x2.Location = New Drawing.Point(18, 35)
        Label051_x2.Name = "Label051_x2"
        Label051_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label051_x2.Size = New Drawing.Size(152, 24)
        Label051_x2.TabIndex = 18

        ' Uses a different returnString key from row x1. The second argument again gives the
        ' English text of the label.
        Label051_x2.Text = zdat.variableItems.returnString(97, "End Chainage")

        txtD051EndChainage_x2.AcceptsReturn = True
        txtD051EndChainage_x2.BackColor = Drawing.SystemColors.Window
        txtD051EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD051EndChainage_x2.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD051EndChainage_x2.ForeColor = Drawing.SystemColors.WindowText
        txtD051EndChainage_x2.Location = New Drawing.Point(178, 35)
        txtD051EndChainage_x2.MaxLength = 0
        txtD051EndChainage_x2.Name = "txtD051EndChainage_x2"
        txtD051EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD051EndChainage_x2.Size = New Drawing.Size(152, 21)
        txtD051EndChainage_x2.TabIndex = 15

        cmd051EndChainage_x2.BackColor = Drawing.SystemColors.Control
        cmd051EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        cmd051EndChainage_x2.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd051EndChainage_x2.ForeColor = Drawing.SystemColors.ControlText
        cmd051EndChainage_x2.Location = New Drawing.Point(336, 35)
        cmd051EndChainage_x2.Name = "cmd051EndChainage_x2"
        cmd051EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd051EndChainage_x2.Size = New Drawing.Size(22, 22)
        cmd051EndChainage_x2.TabIndex = 20

        cmd051EndChainage_x2.UseVisualStyleBackColor = False

        Label051_x3.BackColor = Drawing.SystemColors.Control
        Label051_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label051_x3.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label051_x3.ForeColor = Drawing.SystemColors.ControlText
        Label051_x3.Location = New Drawing.Point(18, 59)
        Label051_x3.Name = "Label051_x3"
        Label051_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label051_x3.Size = New Drawing.Size(152, 24)
        Label051_x3.TabIndex = 22
        Label051_x3.Text = "Left Alignment"

        ' In DropDownList style the user can only pick existing items and cannot type. Edits
        ' therefore arrive only as SelectedIndexChanged, which is the event wired to dataEdit.
        cbo051LeftAlignment_x3.DropDownStyle = ComboBoxStyle.DropDownList
        cbo051LeftAlignment_x3.Location = New Drawing.Point(178, 59)
        cbo051LeftAlignment_x3.Name = "cbo051LeftAlignment_x3"
        cbo051LeftAlignment_x3.Size = New Drawing.Size(152, 21)
        cbo051LeftAlignment_x3.TabIndex = 17


        Label051_x4.BackColor = Drawing.SystemColors.Control
        Label051_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label051_x4.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label051_x4.ForeColor = Drawing.SystemColors.ControlText
        Label051_x4.Location = New Drawing.Point(18, 83)
        Label051_x4.Name = "Label051_x4"
        Label051_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label051_x4.Size = New Drawing.Size(152, 24)
        Label051_x4.TabIndex = 24
        Label051_x4.Text = "Left Offset"

        txtD051LeftOffset_x4.AcceptsReturn = True
        txtD051LeftOffset_x4.BackColor = Drawing.SystemColors.Window
        txtD051LeftOffset_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD051LeftOffset_x4.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD051LeftOffset_x4.ForeColor = Drawing.SystemColors.WindowText
        txtD051LeftOffset_x4.Location = New Drawing.Point(178, 83)
        txtD051LeftOffset_x4.MaxLength = 0
        txtD051LeftOffset_x4.Name = "txtD051LeftOffset_x4"
        txtD051LeftOffset_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD051LeftOffset_x4.Size = New Drawing.Size(152, 21)
        txtD051LeftOffset_x4.TabIndex = 19

        Label051_x5.BackColor = Drawing.SystemColors.Control
        Label051_x5.Cursor = System.Windows.Forms.Cursors.Default
        Label051_x5.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label051_x5.ForeColor = Drawing.SystemColors.ControlText
        Label051_x5.Location = New Drawing.Point(18, 107)
        Label051_x5.Name = "Label051_x5"
        Label051_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label051_x5.Size = New Drawing.Size(152, 24)
        Label051_x5.TabIndex = 26
        Label051_x5.Text = "Left Code"

        txtS051LeftCode_x5.AcceptsReturn = True
        txtS051LeftCode_x5.BackColor = Drawing.SystemColors.Window
        txtS051LeftCode_x5.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS051LeftCode_x5.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS051LeftCode_x5.ForeColor = Drawing.SystemColors.WindowText
        txtS051LeftCode_x5.Location = New Drawing.Point(178, 107)
        txtS051LeftCode_x5.MaxLength = 0
        txtS051LeftCode_x5.Name = "txtS051LeftCode_x5"
        txtS051LeftCode_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS051LeftCode_x5.Size = New Drawing.Size(152, 21)
        txtS051LeftCode_x5.TabIndex = 21

        Label051_x6.BackColor = Drawing.SystemColors.Control
        Label051_x6.Cursor = System.Windows.Forms.Cursors.Default
        Label051_x6.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label051_x6.ForeColor = Drawing.SystemColors.ControlText
        Label051_x6.Location = New Drawing.Point(18, 131)
        Label051_x6.Name = "Label051_x6"
        Label051_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label051_x6.Size = New Drawing.Size(152, 24)
        Label051_x6.TabIndex = 28
        Label051_x6.Text = "Right Alignment"

        ' Configured the same way as the left alignment box: list-only, 152 px wide, and empty in
        ' this class.
        cbo051RightAlignment_x6.DropDownStyle = ComboBoxStyle.DropDownList
        cbo051RightAlignment_x6.Location = New Drawing.Point(178, 131)
        cbo051RightAlignment_x6.Name = "cbo051RightAlignment_x6"
        cbo051RightAlignment_x6.Size = New Drawing.Size(152, 21)
        cbo051RightAlignment_x6.TabIndex = 23

        Label051_x7.BackColor = Drawing.SystemColors.Control
        Label051_x7.Cursor = System.Windows.Forms.Cursors.Default
        Label051_x7.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label051_x7.ForeColor = Drawing.SystemColors.ControlText
        Label051_x7.Location = New Drawing.Point(18, 155)
        Label051_x7.Name = "Label051_x7"
        Label051_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label051_x7.Size = New Drawing.Size(152, 24)
        Label051_x7.TabIndex = 29
        Label051_x7.Text = "Right Offset"

        txtD051RightOffset_x7.AcceptsReturn = True
        txtD051RightOffset_x7.BackColor = Drawing.SystemColors.Window
        txtD051RightOffset_x7.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD051RightOffset_x7.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD051RightOffset_x7.ForeColor = Drawing.SystemColors.WindowText
        txtD051RightOffset_x7.Location = New Drawing.Point(178, 155)
        txtD051RightOffset_x7.MaxLength = 0
        txtD051RightOffset_x7.Name = "txtD051RightOffset_x7"
        txtD051RightOffset_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD051RightOffset_x7.Size = New Drawing.Size(152, 21)
        txtD051RightOffset_x7.TabIndex = 25

        Label051_x8.BackColor = Drawing.SystemColors.Control
        Label051_x8.Cursor = System.Windows.Forms.Cursors.Default
        Label051_x8.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label051_x8.ForeColor = Drawing.SystemColors.ControlText
        Label051_x8.Location = New Drawing.Point(18, 179)
        Label051_x8.Name = "Label051_x8"
        Label051_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label051_x8.Size = New Drawing.Size(152, 24)
        Label051_x8.TabIndex = 32
        Label051_x8.Text = "Right Code"

        txtS051RightCode_x8.AcceptsReturn = True
        txtS051RightCode_x8.BackColor = Drawing.SystemColors.Window
        txtS051RightCode_x8.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS051RightCode_x8.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS051RightCode_x8.ForeColor = Drawing.SystemColors.WindowText
        txtS051RightCode_x8.Location = New Drawing.Point(178, 179)
        txtS051RightCode_x8.MaxLength = 0
        txtS051RightCode_x8.Name = "txtS051RightCode_x8"
        txtS051RightCode_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS051RightCode_x8.Size = New Drawing.Size(152, 21)
        txtS051RightCode_x8.TabIndex = 27

        Label051_x9.BackColor = Drawing.SystemColors.Control
        Label051_x9.Cursor = System.Windows.Forms.Cursors.Default
        Label051_x9.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label051_x9.ForeColor = Drawing.SystemColors.ControlText
        Label051_x9.Location = New Drawing.Point(18, 203)
        Label051_x9.Name = "Label051_x9"
        Label051_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label051_x9.Size = New Drawing.Size(152, 24)
        Label051_x9.TabIndex = 33
        Label051_x9.Text = "Lift"

        ' The last text box. Like the others it is wired to TextChanged, so every keystroke raises
        ' dataEditE.
        txtD051Lift_x9.AcceptsReturn = True
        txtD051Lift_x9.BackColor = Drawing.SystemColors.Window
        txtD051Lift_x9.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD051Lift_x9.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD051Lift_x9.ForeColor = Drawing.SystemColors.WindowText
        txtD051Lift_x9.Location = New Drawing.Point(178, 203)
        txtD051Lift_x9.MaxLength = 0
        txtD051Lift_x9.Name = "txtD051Lift_x9"
        txtD051Lift_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD051Lift_x9.Size = New Drawing.Size(152, 21)
        txtD051Lift_x9.TabIndex = 30

        Label051_x10.BackColor = Drawing.SystemColors.Control
        Label051_x10.Cursor = System.Windows.Forms.Cursors.Default
        Label051_x10.Font = New Drawing.Font("Tahoma", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label051_x10.ForeColor = Drawing.SystemColors.ControlText
        Label051_x10.Location = New Drawing.Point(18, 227)
        Label051_x10.Name = "Label051_x10"
        Label051_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label051_x10.Size = New Drawing.Size(152, 24)
        Label051_x10.TabIndex = 34
        Label051_x10.Text = "Active"

        ' The active row uses a list-only combo box rather than a text box. A change of selection
        ' is the only way this row signals an edit.
        cbo051Active_x10.DropDownStyle = ComboBoxStyle.DropDownList
        cbo051Active_x10.Location = New Drawing.Point(178, 227)
        cbo051Active_x10.Name = "cbo051Active_x10"
        cbo051Active_x10.Size = New Drawing.Size(152, 21)
        cbo051Active_x10.TabIndex = 31

        ' Passing False defers the pending layout. The immediate PerformLayout call then runs it
        ' once with all controls in place.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' Both buttons share the same pointer image, centred so it stays in the middle of the 22
        ' px square whatever its size.
        Me.cmd051StartChainage_x1.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd051StartChainage_x1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd051EndChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd051EndChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        ' Handlers are attached only after every property has been set. Setup steps such as
        ' setting a name or size therefore do not fire dataEditE while the form is being built.
        AddHandler txtD051StartChainage_x1.TextChanged, AddressOf dataEdit
        ' The button clicks go to their own methods rather than to dataEdit. Pressing a button
        ' raises only buttonclick; any dataEditE follows only if a listener then changes the text
        ' box.
        AddHandler cmd051StartChainage_x1.Click, AddressOf buttonStartclicked
        AddHandler txtD051EndChainage_x2.TextChanged, AddressOf dataEdit
        AddHandler cmd051EndChainage_x2.Click, AddressOf buttonEndclicked
        ' Combo boxes report edits through SelectedIndexChanged, while text boxes use TextChanged.
        ' All of them end in the same dataEdit call.
        AddHandler cbo051LeftAlignment_x3.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtD051LeftOffset_x4.TextChanged, AddressOf dataEdit
        AddHandler txtS051LeftCode_x5.TextChanged, AddressOf dataEdit
        AddHandler cbo051RightAlignment_x6.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtD051RightOffset_x7.TextChanged, AddressOf dataEdit
        AddHandler txtS051RightCode_x8.TextChanged, AddressOf dataEdit
        AddHandler txtD051Lift_x9.TextChanged, AddressOf dataEdit
        AddHandler cbo051Active_x10.SelectedIndexChanged, AddressOf dataEdit
    End Sub



    ''' <summary>
    ''' The function has no Return statement, so by VB rules it yields 0, the default Double value.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Gets/Sets the id of the class
    ''' </summary>
    Public Property fid() As String Implements IEditor2.fid
        Get
            ' Returns the current identifier, which is classID unless the setter has replaced it.
            Return _Fid
        End Get
        Set(ByVal value As String)
            ' Replaces the stored identifier only. It changes no control and raises no event.
            _Fid = value
        End Set
    End Property

End Class
