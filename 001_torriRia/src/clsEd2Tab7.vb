''' <summary>
''' Builds an editing form for a record identified by a caller-supplied ID. It creates labels,
''' drop-down lists, two chainage text boxes with pointer buttons, and two check boxes, then places
''' them on the panel it is given. Every change to a list, text box or check box goes through
''' dataEdit and comes out as the single dataEditE event. The two pointer buttons instead raise
''' buttonclick, passing along the text box that belongs to that button. The ID is kept in _Fid and
''' read or replaced through fid. Events only start once the constructor has attached its handlers
''' at the end.
''' </summary>
Public Class clsEd2Tab7
    Implements IEditor2
    ''' <summary>
    ''' Set from the constructor's classID and later read or replaced only through the fid property.
    ''' </summary>
    Private _Fid As String
#Region "Defining Public Events"
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Attached to cmd005StartChainage_x2.Click without Click's sender and EventArgs parameters.
    ''' VB's relaxed delegate conversion allows this, so the argument-less signature must stay
    ''' compatible with the interface.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked  'Occurs when the button is clicked
        ' Passing the text box itself, rather than a value, lets a listener write a result
        ' straight into the start field without knowing the control names.
        RaiseEvent buttonclick(Me.txtD005StartChainage_x2)
    End Sub
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked  'Occurs when the button is clicked
        ' Same pattern as the start button, but targets the end-chainage box, so one buttonclick
        ' listener can tell the two buttons apart by the argument.
        RaiseEvent buttonclick(Me.txtD005EndChainage_x3)
    End Sub
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick  'Occurs when the button is clicked
    ''' <summary>
    ''' Eight change events funnel into this one method: three SelectedIndexChanged, two TextChanged
    ''' and two CheckedChanged from the constructor, plus the Code list. Listeners therefore learn
    ''' that something changed, but not which control.
    ''' </summary>
    Sub dataEdit() Implements IEditor2.dataEdit  'Occurs when the data is editted
        RaiseEvent dataEditE()
    End Sub
#End Region

#Region "Particular Part of This Class"
    ''' <summary>
    ''' The Panel1 parameter is the container the controls are added to and whose size and position
    ''' are set. The ID in classID is stored before any control is built.
    ''' </summary>
    Public Sub New(Panel1 as Panel, ByVal classID As String)
        MyBase.New()
        Me._Fid = classID
        Me.Label005_x1 = New Label()
        Me.cbo005Code_x1 = New ComboBox()
        Me.Label005_x2 = New Label()
        Me.txtD005StartChainage_x2 = New TextBox()
        Me.cmd005StartChainage_x2 = New Button()
        Me.Label005_x3 = New Label()
        Me.txtD005EndChainage_x3 = New TextBox()
        Me.cmd005EndChainage_x3 = New Button()
        Me.Label005_x4 = New Label()
        Me.cbo005Alignment_x4 = New ComboBox()
        Me.Label005_x5 = New Label()
        Me.cbo005SlopeCalculatedfromSurface_x5 = New ComboBox()
        Me.Label005_x6 = New Label()
        Me.cbo005Surface_x6 = New ComboBox()
        Me.chk005CreateChainageatStart_x7 = New CheckBox()
        Me.chk005CreateChainageatEnd_x8 = New CheckBox()
        ' Suspending layout while sixteen controls are added and positioned avoids a relayout
        ' after each Add. ResumeLayout(False) and PerformLayout below then do one pass at the end.
        Panel1.SuspendLayout()

        Panel1.Controls.Add(Me.Label005_x1)
        Panel1.Controls.Add(Me.cbo005Code_x1)
        Panel1.Controls.Add(Me.Label005_x2)
        Panel1.Controls.Add(Me.txtD005StartChainage_x2)
        Panel1.Controls.Add(Me.cmd005StartChainage_x2)
        Panel1.Controls.Add(Me.Label005_x3)
        Panel1.Controls.Add(Me.txtD005EndChainage_x3)
        Panel1.Controls.Add(Me.cmd005EndChainage_x3)
        Panel1.Controls.Add(Me.Label005_x4)
        Panel1.Controls.Add(Me.cbo005Alignment_x4)
        Panel1.Controls.Add(Me.Label005_x5)
        Panel1.Controls.Add(Me.cbo005SlopeCalculatedfromSurface_x5)
        Panel1.Controls.Add(Me.Label005_x6)
        Panel1.Controls.Add(Me.cbo005Surface_x6)
        Panel1.Controls.Add(Me.chk005CreateChainageatStart_x7)
        Panel1.Controls.Add(Me.chk005CreateChainageatEnd_x8)
        ' The panel is fixed at 470 by 286 pixels. The lowest control, the end check box at y 191
        ' with height 24, ends at 215, so everything fits with room below.
        Panel1.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New Point(19, 111)
        Panel1.Name = "Panel1"
        Panel1.Padding = New Padding(5)
        Panel1.Size = New Size(470, 286)
        Panel1.TabIndex = 1
        Me.Label005_x1.BackColor = SystemColors.Control
        Me.Label005_x1.Cursor = Cursors.Default
        Me.Label005_x1.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label005_x1.ForeColor = SystemColors.ControlText
        ' Labels sit in a column at x 18, 152 wide (ending at 170). Inputs start at x 178, leaving
        ' an 8-pixel gap. Rows advance by roughly 24 to 26 pixels: 11, 37, 61, 85, 111, 137.
        Me.Label005_x1.Location = New Point(18, 11)
        Me.Label005_x1.Name = "Label005_x1"
        Me.Label005_x1.RightToLeft = RightToLeft.No
        Me.Label005_x1.Size = New Size(152, 24)
        Me.Label005_x1.TabIndex = 9
        Me.Label005_x1.Text = "Code"
        ' DropDownList restricts the Code field to listed items. No items are added here, so the
        ' list starts empty until the caller fills it.
        Me.cbo005Code_x1.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cbo005Code_x1.Location = New Point(178, 11)
        Me.cbo005Code_x1.Name = "cbo005Code_x1"
        Me.cbo005Code_x1.Size = New Size(192, 21)
        ' Tab order runs through the six inputs first (0 to 5), then the two pointer buttons (6,
        ' 7), then the check boxes (8, 9). Tabbing out of a chainage box therefore skips its
        ' button.
        Me.cbo005Code_x1.TabIndex = 0
        Me.Label005_x2.BackColor = SystemColors.Control
        Me.Label005_x2.Cursor = Cursors.Default
        Me.Label005_x2.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label005_x2.ForeColor = SystemColors.ControlText
        Me.Label005_x2.Location = New Point(18, 37)
        Me.Label005_x2.Name = "Label005_x2"
        Me.Label005_x2.RightToLeft = RightToLeft.No
        Me.Label005_x2.Size = New Size(152, 24)
        Me.Label005_x2.TabIndex = 12
        ' Unlike the fixed "Code" text, this caption comes from
        ' modPublics.zdat.variableItems.returnString, called with a number and a default-looking
        ' string.
        Me.Label005_x2.Text = modPublics.zdat.variableItems.returnString(85, "Start Chainage")
        Me.txtD005StartChainage_x2.AcceptsReturn = True
        Me.txtD005StartChainage_x2.BackColor = SystemColors.Window
        Me.txtD005StartChainage_x2.Cursor = Cursors.IBeam
        Me.txtD005StartChainage_x2.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.txtD005StartChainage_x2.ForeColor = SystemColors.WindowText
        Me.txtD005StartChainage_x2.Location = New Point(178, 37)
        ' On a WinForms TextBox, a MaxLength of 0 removes the control's own limit and leaves only
        ' the system maximum.
        Me.txtD005StartChainage_x2.MaxLength = 0
        Me.txtD005StartChainage_x2.Name = "txtD005StartChainage_x2"
        Me.txtD005StartChainage_x2.RightToLeft = RightToLeft.No
        Me.txtD005StartChainage_x2.Size = New Size(192, 21)
        Me.txtD005StartChainage_x2.TabIndex = 1
        Me.cmd005StartChainage_x2.BackColor = SystemColors.Control
        Me.cmd005StartChainage_x2.Cursor = Cursors.Default
        Me.cmd005StartChainage_x2.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmd005StartChainage_x2.ForeColor = SystemColors.ControlText
        ' The button starts at x 376, just right of the 192-wide text box ending at 370, and is
        ' one pixel higher so its 22-pixel square lines up with the 21-pixel box.
        Me.cmd005StartChainage_x2.Location = New Point(376, 36)
        Me.cmd005StartChainage_x2.Name = "cmd005StartChainage_x2"
        Me.cmd005StartChainage_x2.RightToLeft = RightToLeft.No
        Me.cmd005StartChainage_x2.Size = New Size(22, 22)
        Me.cmd005StartChainage_x2.TabIndex = 6
        Me.cmd005StartChainage_x2.UseVisualStyleBackColor = False
        Me.Label005_x3.BackColor = SystemColors.Control
        Me.Label005_x3.Cursor = Cursors.Default
        Me.Label005_x3.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label005_x3.ForeColor = SystemColors.ControlText
        Me.Label005_x3.Location = New Point(18, 61)
        Me.Label005_x3.Name = "Label005_x3"
        Me.Label005_x3.RightToLeft = RightToLeft.No
        Me.Label005_x3.Size = New Size(152, 24)
        Me.Label005_x3.TabIndex = 16
        ' Filled the same way as the start caption, through returnString with its own number and
        ' default string.
        Me.Label005_x3.Text = modPublics.zdat.variableItems.returnString(97, "End Chainage")
        Me.txtD005EndChainage_x3.AcceptsReturn = True
        Me.txtD005EndChainage_x3.BackColor = SystemColors.Window
        Me.txtD005EndChainage_x3.Cursor = Cursors.IBeam
        Me.txtD005EndChainage_x3.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.txtD005EndChainage_x3.ForeColor = SystemColors.WindowText
        Me.txtD005EndChainage_x3.Location = New Point(178, 61)
        Me.txtD005EndChainage_x3.MaxLength = 0
        Me.txtD005EndChainage_x3.Name = "txtD005EndChainage_x3"
        Me.txtD005EndChainage_x3.RightToLeft = RightToLeft.No
        Me.txtD005EndChainage_x3.Size = New Size(192, 21)
        Me.txtD005EndChainage_x3.TabIndex = 2
        Me.cmd005EndChainage_x3.BackColor = SystemColors.Control
        Me.cmd005EndChainage_x3.Cursor = Cursors.Default
        Me.cmd005EndChainage_x3.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmd005EndChainage_x3.ForeColor = SystemColors.ControlText
        Me.cmd005EndChainage_x3.Location = New Point(376, 60)
        Me.cmd005EndChainage_x3.Name = "cmd005EndChainage_x3"
        Me.cmd005EndChainage_x3.RightToLeft = RightToLeft.No
        Me.cmd005EndChainage_x3.Size = New Size(22, 22)
        Me.cmd005EndChainage_x3.TabIndex = 7
        Me.cmd005EndChainage_x3.UseVisualStyleBackColor = False
        Me.Label005_x4.BackColor = SystemColors.Control
        Me.Label005_x4.Cursor = Cursors.Default
        Me.Label005_x4.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label005_x4.ForeColor = SystemColors.ControlText
        Me.Label005_x4.Location = New Point(18, 85)
        Me.Label005_x4.Name = "Label005_x4"
        Me.Label005_x4.RightToLeft = RightToLeft.No
        Me.Label005_x4.Size = New Size(152, 24)
        Me.Label005_x4.TabIndex = 20
        Me.Label005_x4.Text = "Alignment"
        Me.cbo005Alignment_x4.DropDownStyle = ComboBoxStyle.DropDownList
        ' The box is 220 wide, so it ends at 398, level with the pointer buttons' right edge (376
        ' + 22). The open list is wider still, at 290, so long entries can be read.
        Me.cbo005Alignment_x4.DropDownWidth = 290
        Me.cbo005Alignment_x4.Location = New Point(178, 85)
        Me.cbo005Alignment_x4.Name = "cbo005Alignment_x4"
        Me.cbo005Alignment_x4.Size = New Size(220, 21)
        Me.cbo005Alignment_x4.TabIndex = 3
        Me.Label005_x5.BackColor = SystemColors.Control
        Me.Label005_x5.Cursor = Cursors.Default
        Me.Label005_x5.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label005_x5.ForeColor = SystemColors.ControlText
        Me.Label005_x5.Location = New Point(18, 111)
        Me.Label005_x5.Name = "Label005_x5"
        Me.Label005_x5.RightToLeft = RightToLeft.No
        Me.Label005_x5.Size = New Size(152, 24)
        Me.Label005_x5.TabIndex = 22
        Me.Label005_x5.Text = "Slope Calculated from Surface"
        Me.cbo005SlopeCalculatedfromSurface_x5.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cbo005SlopeCalculatedfromSurface_x5.Location = New Point(178, 111)
        Me.cbo005SlopeCalculatedfromSurface_x5.Name = "cbo005SlopeCalculatedfromSurface_x5"
        Me.cbo005SlopeCalculatedfromSurface_x5.Size = New Size(192, 21)
        Me.cbo005SlopeCalculatedfromSurface_x5.TabIndex = 4
        Me.Label005_x6.BackColor = SystemColors.Control
        Me.Label005_x6.Cursor = Cursors.Default
        Me.Label005_x6.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label005_x6.ForeColor = SystemColors.ControlText
        Me.Label005_x6.Location = New Point(18, 137)
        Me.Label005_x6.Name = "Label005_x6"
        Me.Label005_x6.RightToLeft = RightToLeft.No
        Me.Label005_x6.Size = New Size(152, 24)
        Me.Label005_x6.TabIndex = 24
        Me.Label005_x6.Text = "Surface"
        Me.cbo005Surface_x6.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cbo005Surface_x6.Location = New Point(178, 137)
        Me.cbo005Surface_x6.Name = "cbo005Surface_x6"
        Me.cbo005Surface_x6.Size = New Size(192, 21)
        Me.cbo005Surface_x6.TabIndex = 5
        Me.chk005CreateChainageatStart_x7.BackColor = SystemColors.Control
        Me.chk005CreateChainageatStart_x7.Cursor = Cursors.Default
        Me.chk005CreateChainageatStart_x7.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.chk005CreateChainageatStart_x7.ForeColor = SystemColors.ControlText
        ' The check boxes sit in the input column at x 178 with no label, because their own Text
        ' carries the caption. They are stacked 24 pixels apart at y 167 and 191.
        Me.chk005CreateChainageatStart_x7.Location = New Point(178, 167)
        Me.chk005CreateChainageatStart_x7.Name = "chk005CreateChainageatStart_x7"
        Me.chk005CreateChainageatStart_x7.RightToLeft = RightToLeft.No
        Me.chk005CreateChainageatStart_x7.Size = New Size(152, 24)
        Me.chk005CreateChainageatStart_x7.TabIndex = 8
        Me.chk005CreateChainageatStart_x7.Text = "Create Chainage at Start"
        Me.chk005CreateChainageatStart_x7.UseVisualStyleBackColor = False
        Me.chk005CreateChainageatEnd_x8.BackColor = SystemColors.Control
        Me.chk005CreateChainageatEnd_x8.Cursor = Cursors.Default
        Me.chk005CreateChainageatEnd_x8.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.chk005CreateChainageatEnd_x8.ForeColor = SystemColors.ControlText
        Me.chk005CreateChainageatEnd_x8.Location = New Point(178, 191)
        Me.chk005CreateChainageatEnd_x8.Name = "chk005CreateChainageatEnd_x8"
        Me.chk005CreateChainageatEnd_x8.RightToLeft = RightToLeft.No
        Me.chk005CreateChainageatEnd_x8.Size = New Size(152, 24)
        Me.chk005CreateChainageatEnd_x8.TabIndex = 9
        Me.chk005CreateChainageatEnd_x8.Text = "Create Chainage at End"
        Me.chk005CreateChainageatEnd_x8.UseVisualStyleBackColor = False
        ' ResumeLayout(False) re-enables layout without running it, and PerformLayout then applies
        ' one layout pass for all the added controls.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' Both pointer buttons share the same resource image. It is centred rather than stretched,
        ' so it keeps its own size inside the 22-pixel buttons.
        Me.cmd005StartChainage_x2.BackgroundImage = My.Resources.pointer
        Me.cmd005StartChainage_x2.BackgroundImageLayout = ImageLayout.Center
        Me.cmd005EndChainage_x3.BackgroundImage = My.Resources.pointer
        Me.cmd005EndChainage_x3.BackgroundImageLayout = ImageLayout.Center
        'Declaring the events
        AddHandler Me.cbo005Code_x1.SelectedIndexChanged, AddressOf Me.dataEdit
        AddHandler Me.txtD005StartChainage_x2.TextChanged, AddressOf Me.dataEdit
        ' Clicks are routed through buttonStartclicked and buttonEndclicked, not dataEdit, so
        ' pressing a pointer button does not count as an edit. Any later text written into the box
        ' does count, through its TextChanged handler.
        AddHandler Me.cmd005StartChainage_x2.Click, AddressOf Me.buttonStartclicked
        AddHandler Me.txtD005EndChainage_x3.TextChanged, AddressOf Me.dataEdit
        AddHandler Me.cmd005EndChainage_x3.Click, AddressOf Me.buttonEndclicked
        AddHandler Me.cbo005Alignment_x4.SelectedIndexChanged, AddressOf Me.dataEdit
        AddHandler Me.cbo005SlopeCalculatedfromSurface_x5.SelectedIndexChanged, AddressOf Me.dataEdit
        AddHandler Me.cbo005Surface_x6.SelectedIndexChanged, AddressOf Me.dataEdit
        AddHandler Me.chk005CreateChainageatStart_x7.CheckedChanged, AddressOf Me.dataEdit
        AddHandler Me.chk005CreateChainageatEnd_x8.CheckedChanged, AddressOf Me.dataEdit
    End Sub
#Region "Defining Visual Objects"
    Public WithEvents Panel1 As Panel
    Public WithEvents Label005_x1 As Label
    Public WithEvents cbo005Code_x1 As ComboBox
    Public WithEvents Label005_x2 As Label
    Public WithEvents txtD005StartChainage_x2 As TextBox
    Public WithEvents cmd005StartChainage_x2 As Button
    Public WithEvents Label005_x3 As Label
    Public WithEvents txtD005EndChainage_x3 As TextBox
    Public WithEvents cmd005EndChainage_x3 As Button
    Public WithEvents Label005_x4 As Label
    Public WithEvents cbo005Alignment_x4 As ComboBox
    Public WithEvents Label005_x5 As Label
    Public WithEvents cbo005SlopeCalculatedfromSurface_x5 As ComboBox
    Public WithEvents Label005_x6 As Label
    Public WithEvents cbo005Surface_x6 As ComboBox
    Public WithEvents chk005CreateChainageatStart_x7 As CheckBox
    Public WithEvents chk005CreateChainageatEnd_x8 As CheckBox
#End Region
#End Region

    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
    End Function
    ''' <summary>
    ''' Exposes the ID given to the constructor. Setting it only replaces the stored string and does
    ''' not touch any control.
    ''' </summary>
    Public Property fid() As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal Value As String)
            _Fid = Value
        End Set
    End Property
End Class
