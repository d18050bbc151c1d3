' Builds a fixed form of labelled input fields inside a panel supplied by the caller, and turns
' user edits into events for a host that works through the IEditor2 contract. The constructor
' creates every control, lays them out in nine rows on the given panel, and only then attaches
' handlers, so the setup itself raises no events. Most edits funnel through dataEdit into
' dataEditE. The road name combo raises comboEditE instead, the two pointer buttons raise
' buttonclick with the chainage text box they belong to, and the colour button raises
' buttonColour. The classID passed in at construction is kept in _Fid and exposed through the fid
' property.
#Region "imports"
#End Region
Public Class clsEd2Tab35
    Implements IEditor2

    ''' <summary>
    ''' Raised for every plain field edit. It carries no data, so a handler must read the public
    ''' controls to learn what changed.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Carries the chainage text box that a pointer button belongs to, so one handler can serve
    ''' both the start and end buttons and write its result into the right box.
    ''' </summary>
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Carries the colour button itself, not a colour value.
    ''' </summary>
    Public Event buttonColour(button As Button)
    ''' <summary>
    ''' Raised only by the road name combo, separately from dataEditE, with that combo as argument.
    ''' </summary>
    Public Event comboEditE(cbo As ComboBox)

    ''' <summary>
    ''' Identifier given to the constructor as classID; it is read and replaced through the fid
    ''' property.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' Called from the road name SelectedIndexChanged handler; it always passes cbo033RoadName_x3
    ''' as the argument.
    ''' </summary>
    Public Sub comboEdit()
        RaiseEvent comboEditE(cbo033RoadName_x3)
    End Sub
    ''' <summary>
    ''' Start pointer path: hands the start chainage box to buttonclick handlers. buttonEndclicked
    ''' does the same with the end box.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD033StartChainage_x5)
    End Sub
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD033EndChainage_x6)
    End Sub
    ''' <summary>
    ''' Shared funnel for the name box, the surface and code combos, both chainage boxes, the
    ''' selectable check box and the active combo.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' Both colour methods raise buttonColour with the same cmd033Colour_x7 button. Only
    ''' buttonLowerColour is wired to its Click in the constructor.
    ''' </summary>
    Public Sub buttonLowerColour()
        RaiseEvent buttonColour(cmd033Colour_x7)
    End Sub
    Public Sub buttonUpperColour()
        RaiseEvent buttonColour(cmd033Colour_x7)
    End Sub

    ''' <summary>
    ''' The Panel1 parameter shadows the field of the same name, so every Panel1 reference in this
    ''' body means the caller's panel. classID is stored first, so fid holds it as soon as
    ''' construction returns.
    ''' </summary>
    Public Sub New(Panel1 As Windows.Forms.Panel, classID As String)
        _Fid = classID
        Label033_x1 = New System.Windows.Forms.Label
        txtS033Name_x1 = New System.Windows.Forms.TextBox
        Label033_x2 = New System.Windows.Forms.Label
        cbo033SurfaceName_x2 = New System.Windows.Forms.ComboBox
        Label033_x3 = New System.Windows.Forms.Label
        cbo033RoadName_x3 = New System.Windows.Forms.ComboBox
        Label033_x4 = New System.Windows.Forms.Label
        cbo033Code_x4 = New System.Windows.Forms.ComboBox
        Label033_x5 = New System.Windows.Forms.Label
        txtD033StartChainage_x5 = New System.Windows.Forms.TextBox
        cmd033StartChainage_x5 = New System.Windows.Forms.Button
        Label033_x6 = New System.Windows.Forms.Label
        txtD033EndChainage_x6 = New System.Windows.Forms.TextBox
        cmd033EndChainage_x6 = New System.Windows.Forms.Button
        Label033_x7 = New System.Windows.Forms.Label
        cmd033Colour_x7 = New System.Windows.Forms.Button
        chk033Selectable_x8 = New System.Windows.Forms.CheckBox
        Label033_x9 = New System.Windows.Forms.Label
        cbo033Active_x9 = New System.Windows.Forms.ComboBox
        ' Suspends layout while nineteen controls are added and positioned, which avoids a layout
        ' pass per change; it is paired with ResumeLayout and PerformLayout further down.
        Panel1.SuspendLayout()


        ' Controls are added before their properties are set. Adding order does not decide the Tab
        ' order, which comes from the TabIndex values set below.
        Panel1.Controls.Add(Label033_x1)
        Panel1.Controls.Add(txtS033Name_x1)
        Panel1.Controls.Add(Label033_x2)
        Panel1.Controls.Add(cbo033SurfaceName_x2)
        Panel1.Controls.Add(Label033_x3)
        Panel1.Controls.Add(cbo033RoadName_x3)
        Panel1.Controls.Add(Label033_x4)
        Panel1.Controls.Add(cbo033Code_x4)
        Panel1.Controls.Add(Label033_x5)
        Panel1.Controls.Add(txtD033StartChainage_x5)
        Panel1.Controls.Add(cmd033StartChainage_x5)
        Panel1.Controls.Add(Label033_x6)
        Panel1.Controls.Add(txtD033EndChainage_x6)
        Panel1.Controls.Add(cmd033EndChainage_x6)
        Panel1.Controls.Add(Label033_x7)
        Panel1.Controls.Add(cmd033Colour_x7)
        Panel1.Controls.Add(chk033Selectable_x8)
        Panel1.Controls.Add(Label033_x9)
        Panel1.Controls.Add(cbo033Active_x9)
        ' Panel geometry is 470 by 270 at (97,127) with 5 pixels of padding. The last row sits at
        ' y=212 with a 24-high label, so it ends at 236, inside the 270 height.
        Panel1.Location = New System.Drawing.Point(97, 127)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 270)
        Panel1.TabIndex = 1
        'Label033_x1
        Label033_x1.BackColor = System.Drawing.SystemColors.Control
        Label033_x1.Cursor = System.Windows.Forms.Cursors.Default
        Label033_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label033_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' The left column holds labels at x=18, each 152 wide, so a label ends at 170 and its
        ' input starts 8 pixels later at x=178.
        Label033_x1.Location = New System.Drawing.Point(18, 11)
        Label033_x1.Name = "Label033_x1"
        Label033_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label033_x1.Size = New System.Drawing.Size(152, 24)
        ' Inputs take TabIndex 0 to 10 in row order, which sets the Tab sequence top to bottom.
        ' Labels cannot take focus, so their numbers from 12 up do not interrupt it.
        Label033_x1.TabIndex = 12
        Label033_x1.Text = "Name"
        'txtS033Name_x1
        txtS033Name_x1.AcceptsReturn = True
        txtS033Name_x1.BackColor = System.Drawing.SystemColors.Window
        txtS033Name_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS033Name_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS033Name_x1.ForeColor = System.Drawing.SystemColors.WindowText
        txtS033Name_x1.Location = New System.Drawing.Point(178, 11)
        ' A MaxLength of zero sets no field-specific cap; the chainage boxes do the same.
        txtS033Name_x1.MaxLength = 0
        txtS033Name_x1.Name = "txtS033Name_x1"
        txtS033Name_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS033Name_x1.Size = New System.Drawing.Size(192, 21)
        txtS033Name_x1.TabIndex = 0
        'Label033_x2
        Label033_x2.BackColor = System.Drawing.SystemColors.Control
        Label033_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label033_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label033_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows are not evenly spaced. The y values 11, 35, 62, 89, 116, 140, 164, 187 and 212 step
        ' by 24, 27, 27, 27, 24, 24, 23 and 25.
        Label033_x2.Location = New System.Drawing.Point(18, 35)
        Label033_x2.Name = "Label033_x2"
        Label033_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label033_x2.Size = New System.Drawing.Size(152, 24)
        Label033_x2.TabIndex = 15
        Label033_x2.Text = "Surface Name"
        'cbo033SurfaceName_x2
        cbo033SurfaceName_x2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo033SurfaceName_x2.Location = New System.Drawing.Point(178, 35)
        cbo033SurfaceName_x2.Name = "cbo033SurfaceName_x2"
        ' The surface and road combos are 220 wide and reach x=398. That is level with the right
        ' edge of the pointer buttons (376+22).
        cbo033SurfaceName_x2.Size = New System.Drawing.Size(220, 21)
        cbo033SurfaceName_x2.TabIndex = 1
        'Label033_x3
        Label033_x3.BackColor = System.Drawing.SystemColors.Control
        Label033_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label033_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label033_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Label033_x3.Location = New System.Drawing.Point(18, 62)
        Label033_x3.Name = "Label033_x3"
        Label033_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label033_x3.Size = New System.Drawing.Size(152, 24)
        Label033_x3.TabIndex = 17
        Label033_x3.Text = "Road Name"
        'cbo033RoadName_x3
        cbo033RoadName_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo033RoadName_x3.Location = New System.Drawing.Point(178, 62)
        cbo033RoadName_x3.Name = "cbo033RoadName_x3"
        cbo033RoadName_x3.Size = New System.Drawing.Size(220, 21)
        cbo033RoadName_x3.TabIndex = 2
        'Label033_x4
        Label033_x4.BackColor = System.Drawing.SystemColors.Control
        Label033_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label033_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label033_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Label033_x4.Location = New System.Drawing.Point(18, 89)
        Label033_x4.Name = "Label033_x4"
        Label033_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label033_x4.Size = New System.Drawing.Size(152, 24)
        Label033_x4.TabIndex = 19
        Label033_x4.Text = "Code"
        'cbo033Code_x4
        cbo033Code_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo033Code_x4.Location = New System.Drawing.Point(178, 89)
        cbo033Code_x4.Name = "cbo033Code_x4"
        ' The code and active combos use the 192 width of the text boxes instead.
        cbo033Code_x4.Size = New System.Drawing.Size(192, 21)
        cbo033Code_x4.TabIndex = 3
        'Label033_x5
        Label033_x5.BackColor = System.Drawing.SystemColors.Control
        Label033_x5.Cursor = System.Windows.Forms.Cursors.Default
        Label033_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label033_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Label033_x5.Location = New System.Drawing.Point(18, 116)
        Label033_x5.Name = "Label033_x5"
        Label033_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label033_x5.Size = New System.Drawing.Size(152, 24)
        Label033_x5.TabIndex = 21
        ' The caption comes from zdat.variableItems.returnString, called with a number and the
        ' fixed wording, and the result is used as-is. The other labels use literal captions.
        Label033_x5.Text = zdat.variableItems.returnString(85, "Start Chainage")
        'txtD033StartChainage_x5
        txtD033StartChainage_x5.AcceptsReturn = True
        txtD033StartChainage_x5.BackColor = System.Drawing.SystemColors.Window
        txtD033StartChainage_x5.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD033StartChainage_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD033StartChainage_x5.ForeColor = System.Drawing.SystemColors.WindowText
        txtD033StartChainage_x5.Location = New System.Drawing.Point(178, 116)
        txtD033StartChainage_x5.MaxLength = 0
        txtD033StartChainage_x5.Name = "txtD033StartChainage_x5"
        txtD033StartChainage_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD033StartChainage_x5.Size = New System.Drawing.Size(192, 21)
        txtD033StartChainage_x5.TabIndex = 4
        'cmd033StartChainage_x5
        cmd033StartChainage_x5.BackColor = System.Drawing.SystemColors.Control
        cmd033StartChainage_x5.Cursor = System.Windows.Forms.Cursors.Default
        cmd033StartChainage_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd033StartChainage_x5.ForeColor = System.Drawing.SystemColors.ControlText
        ' The pointer button sits at x=376, which is 6 pixels right of the text box end
        ' (178+192=370). Its y of 115 is one pixel above the box, and with a height of 22 it
        ' frames the 21-high box.
        cmd033StartChainage_x5.Location = New System.Drawing.Point(376, 115)
        cmd033StartChainage_x5.Name = "cmd033StartChainage_x5"
        cmd033StartChainage_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd033StartChainage_x5.Size = New System.Drawing.Size(22, 22)
        cmd033StartChainage_x5.TabIndex = 5
        ' With visual styles off for this button, its BackColor is what gets drawn.
        cmd033StartChainage_x5.UseVisualStyleBackColor = False
        'Label033_x6
        Label033_x6.BackColor = System.Drawing.SystemColors.Control
        Label033_x6.Cursor = System.Windows.Forms.Cursors.Default
        Label033_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label033_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Label033_x6.Location = New System.Drawing.Point(18, 140)
        Label033_x6.Name = "Label033_x6"
        Label033_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label033_x6.Size = New System.Drawing.Size(152, 24)
        Label033_x6.TabIndex = 24
        ' Same lookup as the start caption, with its own number and wording.
        Label033_x6.Text = zdat.variableItems.returnString(97, "End Chainage")
        'txtD033EndChainage_x6
        txtD033EndChainage_x6.AcceptsReturn = True
        txtD033EndChainage_x6.BackColor = System.Drawing.SystemColors.Window
        txtD033EndChainage_x6.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD033EndChainage_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD033EndChainage_x6.ForeColor = System.Drawing.SystemColors.WindowText
        txtD033EndChainage_x6.Location = New System.Drawing.Point(178, 140)
        txtD033EndChainage_x6.MaxLength = 0
        txtD033EndChainage_x6.Name = "txtD033EndChainage_x6"
        txtD033EndChainage_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD033EndChainage_x6.Size = New System.Drawing.Size(192, 21)
        txtD033EndChainage_x6.TabIndex = 6
        'cmd033EndChainage_x6
        cmd033EndChainage_x6.BackColor = System.Drawing.SystemColors.Control
        cmd033EndChainage_x6.Cursor = System.Windows.Forms.Cursors.Default
        cmd033EndChainage_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd033EndChainage_x6.ForeColor = System.Drawing.SystemColors.ControlText
        cmd033EndChainage_x6.Location = New System.Drawing.Point(376, 139)
        cmd033EndChainage_x6.Name = "cmd033EndChainage_x6"
        cmd033EndChainage_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd033EndChainage_x6.Size = New System.Drawing.Size(22, 22)
        cmd033EndChainage_x6.TabIndex = 7
        cmd033EndChainage_x6.UseVisualStyleBackColor = False
        'Label033_x7
        Label033_x7.BackColor = System.Drawing.SystemColors.Control
        Label033_x7.Cursor = System.Windows.Forms.Cursors.Default
        Label033_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label033_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Label033_x7.Location = New System.Drawing.Point(18, 164)
        Label033_x7.Name = "Label033_x7"
        Label033_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label033_x7.Size = New System.Drawing.Size(152, 24)
        Label033_x7.TabIndex = 28
        Label033_x7.Text = "Colour"
        'cmd033Colour_x7
        cmd033Colour_x7.BackColor = System.Drawing.SystemColors.Control
        cmd033Colour_x7.Cursor = System.Windows.Forms.Cursors.Default
        cmd033Colour_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd033Colour_x7.ForeColor = System.Drawing.SystemColors.ControlText
        ' The colour button is 72 by 24 and sits in the input column rather than beside a text
        ' box.
        cmd033Colour_x7.Location = New System.Drawing.Point(178, 164)
        cmd033Colour_x7.Name = "cmd033Colour_x7"
        cmd033Colour_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd033Colour_x7.Size = New System.Drawing.Size(72, 24)
        cmd033Colour_x7.TabIndex = 8
        ' Turning visual styles off means a BackColor set on this button is drawn, so the button
        ' can display a colour.
        cmd033Colour_x7.UseVisualStyleBackColor = False
        'chk033Selectable_x8
        chk033Selectable_x8.BackColor = System.Drawing.SystemColors.Control
        ' Starts checked, with Checked and CheckState set to agree. No handler is attached yet, so
        ' this does not raise dataEditE.
        chk033Selectable_x8.Checked = True
        chk033Selectable_x8.CheckState = System.Windows.Forms.CheckState.Checked
        chk033Selectable_x8.Cursor = System.Windows.Forms.Cursors.Default
        chk033Selectable_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chk033Selectable_x8.ForeColor = System.Drawing.SystemColors.ControlText
        chk033Selectable_x8.Location = New System.Drawing.Point(178, 187)
        chk033Selectable_x8.Name = "chk033Selectable_x8"
        chk033Selectable_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk033Selectable_x8.Size = New System.Drawing.Size(152, 24)
        chk033Selectable_x8.TabIndex = 9
        chk033Selectable_x8.Text = "Selectable"
        chk033Selectable_x8.UseVisualStyleBackColor = False
        'Label033_x9
        Label033_x9.BackColor = System.Drawing.SystemColors.Control
        Label033_x9.Cursor = System.Windows.Forms.Cursors.Default
        Label033_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label033_x9.ForeColor = System.Drawing.SystemColors.ControlText
        Label033_x9.Location = New System.Drawing.Point(18, 212)
        Label033_x9.Name = "Label033_x9"
        Label033_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label033_x9.Size = New System.Drawing.Size(152, 24)
        Label033_x9.TabIndex = 30
        Label033_x9.Text = "Active"
        'cbo033Active_x9
        cbo033Active_x9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo033Active_x9.Location = New System.Drawing.Point(178, 212)
        cbo033Active_x9.Name = "cbo033Active_x9"
        cbo033Active_x9.Size = New System.Drawing.Size(192, 21)
        cbo033Active_x9.TabIndex = 10


        ' ResumeLayout(False) ends the suspension without an immediate pass. PerformLayout then
        ' runs one pass with every control in place.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()



        ' Both pointer buttons get the same resource image, centred rather than stretched on their
        ' 22 by 22 face.
        cmd033StartChainage_x5.BackgroundImage = My.Resources.pointer
        cmd033StartChainage_x5.BackgroundImageLayout = ImageLayout.Center
        cmd033EndChainage_x6.BackgroundImage = My.Resources.pointer
        cmd033EndChainage_x6.BackgroundImageLayout = ImageLayout.Center

        ' Handlers are attached last, so values assigned above, such as the checked state, fire no
        ' events during construction. The lambdas drop the sender and event arguments and call the
        ' class methods, which raise the public events.
        AddHandler txtS033Name_x1.TextChanged, Sub() dataEdit()
        AddHandler cbo033SurfaceName_x2.SelectedIndexChanged, Sub() dataEdit()
        ' A road name change goes to comboEdit rather than dataEdit, so it raises comboEditE and
        ' not dataEditE.
        AddHandler cbo033RoadName_x3.SelectedIndexChanged, Sub() comboEdit()
        AddHandler cbo033Code_x4.SelectedIndexChanged, Sub() dataEdit()
        AddHandler txtD033StartChainage_x5.TextChanged, Sub() dataEdit()
        AddHandler cmd033StartChainage_x5.Click, Sub() buttonStartclicked()
        AddHandler txtD033EndChainage_x6.TextChanged, Sub() dataEdit()
        AddHandler cmd033EndChainage_x6.Click, Sub() buttonEndclicked()
        ' The colour click routes through buttonLowerColour; buttonUpperColour is not attached to
        ' any control here.
        AddHandler cmd033Colour_x7.Click, Sub() buttonLowerColour()
        AddHandler chk033Selectable_x8.CheckedChanged, Sub() dataEdit()
        AddHandler cbo033Active_x9.SelectedIndexChanged, Sub() dataEdit()
    End Sub
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Controls are public so the host can read and fill them directly. No Handles clauses use them
    ''' in this class, because the wiring is done by AddHandler in the constructor.
    ''' </summary>
    Public WithEvents Label033_x1 As System.Windows.Forms.Label
    Public WithEvents txtS033Name_x1 As System.Windows.Forms.TextBox
    Public WithEvents Label033_x2 As System.Windows.Forms.Label
    Public WithEvents cbo033SurfaceName_x2 As System.Windows.Forms.ComboBox
    Public WithEvents Label033_x3 As System.Windows.Forms.Label
    Public WithEvents cbo033RoadName_x3 As System.Windows.Forms.ComboBox
    Public WithEvents Label033_x4 As System.Windows.Forms.Label
    Public WithEvents cbo033Code_x4 As System.Windows.Forms.ComboBox
    Public WithEvents Label033_x5 As System.Windows.Forms.Label
    Public WithEvents txtD033StartChainage_x5 As System.Windows.Forms.TextBox
    Public WithEvents cmd033StartChainage_x5 As System.Windows.Forms.Button
    Public WithEvents Label033_x6 As System.Windows.Forms.Label
    Public WithEvents txtD033EndChainage_x6 As System.Windows.Forms.TextBox
    Public WithEvents cmd033EndChainage_x6 As System.Windows.Forms.Button
    Public WithEvents Label033_x7 As System.Windows.Forms.Label
    Public WithEvents cmd033Colour_x7 As System.Windows.Forms.Button
    Public WithEvents chk033Selectable_x8 As System.Windows.Forms.CheckBox
    Public WithEvents Label033_x9 As System.Windows.Forms.Label
    Public WithEvents cbo033Active_x9 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Satisfies IEditor2.Editor2Dummy. With no Return statement, a call yields 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Reads and writes _Fid directly with no check, so setting it after construction replaces the
    ''' classID value.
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
