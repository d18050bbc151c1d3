' Builds a fixed twelve-row editing form inside a panel that the caller supplies, and reports user
' activity to whoever listens through the IEditor2 interface. The constructor creates the labels,
' text boxes, drop-down lists and two pointer buttons. It adds them to the panel and places each
' one at fixed coordinates. Only after that does it attach handlers. Every text or selection
' change goes through dataEdit and is raised as dataEditE. Each pointer button goes through its
' own method and is raised as buttonclick, carrying the chainage text box on the same row. The
' class keeps one piece of state of its own, the identifier held in _Fid and exposed as fid.
#If TARGET_PLATFORM <> "net430" Then
Imports csDrawStuff
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing.Drawing2D

#End If

Imports System.Math

Imports ardAssemblyOne.Transforms
Imports ardAssemblyOne.clsCooTrans
Imports ardAssemblyOne.clsBorIron
Imports ardAssemblyOne.clsShpFile2
Imports ardAssemblyOne.modGeneral
Imports ardAssemblyOne.modShapefile
Imports ardAssemblyOne.clsIntersection
Imports ardAssemblyOne.clspl
Imports ardAssemblyOne.modColls

Imports polygonRoutines.clspolyg

Imports System.Exception


Imports TD.SandDock
Imports TD.SandDock.Rendering
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports RoadsDrainsCommunicator.clsManageLocalIni
Imports ardAssemblyOne
Imports csdControls.clsactiveX
''' <summary>
''' When TARGET_PLATFORM equals "net430", everything between the #If and #End If is dropped from the
''' build, so the class compiles empty: no IEditor2, no controls, no events and no fid property.
''' </summary>
Public Class clsEd2Tab17
#If TARGET_PLATFORM <> "net430" Then
    Implements IEditor2

    ''' <summary>
    ''' Visual Basic identifiers are case-insensitive, so the _fid used by the fid property is this
    ''' same field; the constructor sets it from classID and the property reads and replaces it.
    ''' </summary>
    Private _Fid As String

    ''' <summary>
    ''' Raised with no arguments for every text change or selection change in any of the fourteen
    ''' editable controls, so a listener cannot tell which control changed and must read the values
    ''' it needs from the public control fields.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Passes the text box that sits on the same row as the clicked pointer button, so a handler
    ''' can read or write that exact box without knowing which button fired; if nothing has
    ''' subscribed, RaiseEvent does nothing.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' The start pointer button is wired to this method, which always hands over the start chainage
    ''' text box, never the end one.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD015StartChainage_x1)
    End Sub
    ''' <summary>
    ''' Counterpart of buttonStartclicked for the second row: the end pointer button hands over the
    ''' end chainage text box.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD015EndChainage_x2)
    End Sub

    ''' <summary>
    ''' Every control handler funnels through this one method, and because it is public and part of
    ''' IEditor2, outside code can raise dataEditE along exactly the same path as a user edit.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub


    ''' <summary>
    ''' The constructor works in a set order. It creates all 26 controls, suspends the panel's
    ''' layout, adds the controls and sets the geometry of the panel and of each control, then
    ''' resumes layout. Only after that does it set the button images and attach handlers. The
    ''' parameter Panel1 shadows the field of the same name, so every Panel1 inside this method
    ''' means the caller's panel.
    ''' </summary>
    Public Sub New(Panel1 As System.Windows.Forms.Panel, classID As String)
        _Fid = classID
        ' Each control is created before any is added or configured, so the Controls.Add calls and
        ' the property blocks below can refer to any of them in any order.
        Me.Label015_x1 = New System.Windows.Forms.Label()
        Me.txtD015StartChainage_x1 = New System.Windows.Forms.TextBox()
        Me.cmd015StartChainage_x1 = New System.Windows.Forms.Button()
        Me.Label015_x2 = New System.Windows.Forms.Label()
        Me.txtD015EndChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd015EndChainage_x2 = New System.Windows.Forms.Button()
        Me.Label015_x3 = New System.Windows.Forms.Label()
        Me.cbo015CodeExistingtoTriggerVariation_x3 = New System.Windows.Forms.ComboBox()
        Me.Label015_x4 = New System.Windows.Forms.Label()
        Me.cbo015DeleteifCode_x4 = New System.Windows.Forms.ComboBox()
        Me.Label015_x5 = New System.Windows.Forms.Label()
        Me.cbo015hasCondition_x5 = New System.Windows.Forms.ComboBox()
        Me.Label015_x6 = New System.Windows.Forms.Label()
        Me.txtD015withValue_x6 = New System.Windows.Forms.TextBox()
        Me.Label015_x7 = New System.Windows.Forms.Label()
        Me.cbo015AndOr_x7 = New System.Windows.Forms.ComboBox()
        Me.Label015_x8 = New System.Windows.Forms.Label()
        Me.cbo015Code_x8 = New System.Windows.Forms.ComboBox()
        Me.Label015_x9 = New System.Windows.Forms.Label()
        Me.cbo015hasCondition_x9 = New System.Windows.Forms.ComboBox()
        Me.Label015_x10 = New System.Windows.Forms.Label()
        Me.txtD015withValue_x10 = New System.Windows.Forms.TextBox()
        Me.Label015_x11 = New System.Windows.Forms.Label()
        Me.cbo015DeletefromCode_x11 = New System.Windows.Forms.ComboBox()
        Me.Label015_x12 = New System.Windows.Forms.Label()
        Me.cbo015toCodeInclusive_x12 = New System.Windows.Forms.ComboBox()
        ' Suspending layout while 26 controls are added and resized avoids a layout pass after
        ' each individual change; it must be paired with the resume further down.
        Panel1.SuspendLayout()
        ' Controls are added row by row, label first and then its input, with the chainage rows
        ' also adding their pointer button; the 26 calls cover 12 labels, 4 text boxes, 8
        ' drop-down lists and 2 buttons.
        Panel1.Controls.Add(Me.Label015_x1)
        Panel1.Controls.Add(Me.txtD015StartChainage_x1)
        Panel1.Controls.Add(Me.cmd015StartChainage_x1)
        Panel1.Controls.Add(Me.Label015_x2)
        Panel1.Controls.Add(Me.txtD015EndChainage_x2)
        Panel1.Controls.Add(Me.cmd015EndChainage_x2)
        Panel1.Controls.Add(Me.Label015_x3)
        Panel1.Controls.Add(Me.cbo015CodeExistingtoTriggerVariation_x3)
        Panel1.Controls.Add(Me.Label015_x4)
        Panel1.Controls.Add(Me.cbo015DeleteifCode_x4)
        Panel1.Controls.Add(Me.Label015_x5)
        Panel1.Controls.Add(Me.cbo015hasCondition_x5)
        Panel1.Controls.Add(Me.Label015_x6)
        Panel1.Controls.Add(Me.txtD015withValue_x6)
        Panel1.Controls.Add(Me.Label015_x7)
        Panel1.Controls.Add(Me.cbo015AndOr_x7)
        Panel1.Controls.Add(Me.Label015_x8)
        Panel1.Controls.Add(Me.cbo015Code_x8)
        Panel1.Controls.Add(Me.Label015_x9)
        Panel1.Controls.Add(Me.cbo015hasCondition_x9)
        Panel1.Controls.Add(Me.Label015_x10)
        Panel1.Controls.Add(Me.txtD015withValue_x10)
        Panel1.Controls.Add(Me.Label015_x11)
        Panel1.Controls.Add(Me.cbo015DeletefromCode_x11)
        Panel1.Controls.Add(Me.Label015_x12)
        Panel1.Controls.Add(Me.cbo015toCodeInclusive_x12)
        ' The panel's 470 by 335 size contains every control: the widest row ends at x 358 (button
        ' at 336 plus width 22), and the last row ends at y 317 (combo at 296 plus height 21).
        Panel1.Location = New System.Drawing.Point(80, 87)
        ' The panel and each control are given the same 8.25 point Tahoma font explicitly, so
        ' their text keeps this size whatever font the host assigns elsewhere.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 335)
        ' This TabIndex orders the panel among its siblings in the caller's container; the indices
        ' set on the controls below order focus only within the panel.
        Panel1.TabIndex = 1
        '
        'Label015_x1
        '
        Me.Label015_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label015_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label015_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label015_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Every row uses three columns. Labels start at x 18 and are 152 wide, ending at 170.
        ' Inputs start at x 178, leaving an 8 pixel gap. On the two chainage rows the pointer
        ' button follows at x 336.
        Me.Label015_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label015_x1.Name = "Label015_x1"
        Me.Label015_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label015_x1.Size = New System.Drawing.Size(152, 24)
        ' Labels get tab indices from 15 upward, all above the inputs' range of 0 to 13, so they
        ' never fall between inputs in the focus order.
        Me.Label015_x1.TabIndex = 15
        ' Only the two chainage labels take their text from zdat.variableItems.returnString,
        ' called with a number and an English text; the other ten labels are assigned literal
        ' English strings.
        Me.Label015_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD015StartChainage_x1
        '
        Me.txtD015StartChainage_x1.AcceptsReturn = True
        Me.txtD015StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtD015StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD015StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD015StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD015StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' On a WinForms text box, MaxLength 0 sets no character limit of its own beyond what the
        ' system allows.
        Me.txtD015StartChainage_x1.MaxLength = 0
        Me.txtD015StartChainage_x1.Name = "txtD015StartChainage_x1"
        Me.txtD015StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD015StartChainage_x1.Size = New System.Drawing.Size(152, 21)
        ' Inputs are numbered 0 to 13 from top to bottom, with each pointer button taking the
        ' index right after its text box, so Tab moves start text, start button, end text, end
        ' button, then down through the remaining rows.
        Me.txtD015StartChainage_x1.TabIndex = 0
        '
        'cmd015StartChainage_x1
        '
        Me.cmd015StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        Me.cmd015StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd015StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd015StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' The button sits 6 pixels right of the text box, which ends at x 330, and at 22 by 22 it
        ' is only a little taller than the 21 pixel text box, so the two line up on the row.
        Me.cmd015StartChainage_x1.Location = New System.Drawing.Point(336, 11)
        Me.cmd015StartChainage_x1.Name = "cmd015StartChainage_x1"
        Me.cmd015StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd015StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        Me.cmd015StartChainage_x1.TabIndex = 1
        ' With visual styles off for the back colour, the Control colour set above is what shows
        ' behind the pointer image assigned at the end of the constructor.
        Me.cmd015StartChainage_x1.UseVisualStyleBackColor = False
        '
        'Label015_x2
        '
        Me.Label015_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label015_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label015_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label015_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows step down unevenly. The first three rows are 24 pixels apart (11, 35, 59). The next
        ' steps are 27 (86, 113, 140). After that the spacing alternates between 24 and 27. Any
        ' row moved must keep within the panel's 335 pixel height.
        Me.Label015_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label015_x2.Name = "Label015_x2"
        Me.Label015_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label015_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label015_x2.TabIndex = 20
        ' Like the start label, this text is looked up by number, with the English wording passed
        ' alongside.
        Me.Label015_x2.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD015EndChainage_x2
        '
        Me.txtD015EndChainage_x2.AcceptsReturn = True
        Me.txtD015EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD015EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD015EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD015EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD015EndChainage_x2.Location = New System.Drawing.Point(178, 35)
        Me.txtD015EndChainage_x2.MaxLength = 0
        Me.txtD015EndChainage_x2.Name = "txtD015EndChainage_x2"
        Me.txtD015EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD015EndChainage_x2.Size = New System.Drawing.Size(152, 21)
        Me.txtD015EndChainage_x2.TabIndex = 2
        '
        'cmd015EndChainage_x2
        '
        Me.cmd015EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd015EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd015EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd015EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd015EndChainage_x2.Location = New System.Drawing.Point(336, 35)
        Me.cmd015EndChainage_x2.Name = "cmd015EndChainage_x2"
        Me.cmd015EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd015EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd015EndChainage_x2.TabIndex = 3
        Me.cmd015EndChainage_x2.UseVisualStyleBackColor = False
        '
        'Label015_x3
        '
        Me.Label015_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label015_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label015_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label015_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label015_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label015_x3.Name = "Label015_x3"
        Me.Label015_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label015_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label015_x3.TabIndex = 24
        ' From this row down the labels are plain literals, so unlike the two chainage labels they
        ' are not fetched through the lookup.
        Me.Label015_x3.Text = "Code Existing to Trigger Variation"
        '
        'cbo015CodeExistingtoTriggerVariation_x3
        '
        Me.cbo015CodeExistingtoTriggerVariation_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo015CodeExistingtoTriggerVariation_x3.Location = New System.Drawing.Point(178, 59)
        Me.cbo015CodeExistingtoTriggerVariation_x3.Name = "cbo015CodeExistingtoTriggerVariation_x3"
        Me.cbo015CodeExistingtoTriggerVariation_x3.Size = New System.Drawing.Size(152, 21)
        Me.cbo015CodeExistingtoTriggerVariation_x3.TabIndex = 4
        '
        'Label015_x4
        '
        Me.Label015_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label015_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label015_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label015_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label015_x4.Location = New System.Drawing.Point(18, 86)
        Me.Label015_x4.Name = "Label015_x4"
        Me.Label015_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label015_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label015_x4.TabIndex = 26
        Me.Label015_x4.Text = "Delete if Code"
        '
        'cbo015DeleteifCode_x4
        '
        Me.cbo015DeleteifCode_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo015DeleteifCode_x4.Location = New System.Drawing.Point(178, 86)
        Me.cbo015DeleteifCode_x4.Name = "cbo015DeleteifCode_x4"
        Me.cbo015DeleteifCode_x4.Size = New System.Drawing.Size(152, 21)
        Me.cbo015DeleteifCode_x4.TabIndex = 5
        '
        'Label015_x5
        '
        Me.Label015_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label015_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label015_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label015_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label015_x5.Location = New System.Drawing.Point(18, 113)
        Me.Label015_x5.Name = "Label015_x5"
        Me.Label015_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label015_x5.Size = New System.Drawing.Size(152, 24)
        Me.Label015_x5.TabIndex = 28
        ' Rows five and six carry the same label texts as rows nine and ten, but each row has its
        ' own controls, so the two condition and value pairs are set independently.
        Me.Label015_x5.Text = "has Condition"
        '
        'cbo015hasCondition_x5
        '
        Me.cbo015hasCondition_x5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo015hasCondition_x5.Location = New System.Drawing.Point(178, 113)
        Me.cbo015hasCondition_x5.Name = "cbo015hasCondition_x5"
        Me.cbo015hasCondition_x5.Size = New System.Drawing.Size(152, 21)
        Me.cbo015hasCondition_x5.TabIndex = 6
        '
        'Label015_x6
        '
        Me.Label015_x6.BackColor = System.Drawing.SystemColors.Control
        Me.Label015_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label015_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label015_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label015_x6.Location = New System.Drawing.Point(18, 140)
        Me.Label015_x6.Name = "Label015_x6"
        Me.Label015_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label015_x6.Size = New System.Drawing.Size(152, 24)
        Me.Label015_x6.TabIndex = 30
        ' This value box, like the one on row ten, is a free-text field with no parsing or
        ' checking here; whatever is typed reaches listeners only as a dataEditE notification.
        Me.Label015_x6.Text = "with Value"
        '
        'txtD015withValue_x6
        '
        Me.txtD015withValue_x6.AcceptsReturn = True
        Me.txtD015withValue_x6.BackColor = System.Drawing.SystemColors.Window
        Me.txtD015withValue_x6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD015withValue_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD015withValue_x6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD015withValue_x6.Location = New System.Drawing.Point(178, 140)
        Me.txtD015withValue_x6.MaxLength = 0
        Me.txtD015withValue_x6.Name = "txtD015withValue_x6"
        Me.txtD015withValue_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD015withValue_x6.Size = New System.Drawing.Size(152, 21)
        Me.txtD015withValue_x6.TabIndex = 7
        '
        'Label015_x7
        '
        Me.Label015_x7.BackColor = System.Drawing.SystemColors.Control
        Me.Label015_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label015_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label015_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label015_x7.Location = New System.Drawing.Point(18, 164)
        Me.Label015_x7.Name = "Label015_x7"
        Me.Label015_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label015_x7.Size = New System.Drawing.Size(152, 24)
        Me.Label015_x7.TabIndex = 32
        ' The And/Or list is an empty drop-down like the others; any choices it offers must be
        ' added from outside the constructor.
        Me.Label015_x7.Text = "And/Or"
        '
        'cbo015AndOr_x7
        '
        Me.cbo015AndOr_x7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo015AndOr_x7.Location = New System.Drawing.Point(178, 164)
        Me.cbo015AndOr_x7.Name = "cbo015AndOr_x7"
        Me.cbo015AndOr_x7.Size = New System.Drawing.Size(152, 21)
        Me.cbo015AndOr_x7.TabIndex = 8
        '
        'Label015_x8
        '
        Me.Label015_x8.BackColor = System.Drawing.SystemColors.Control
        Me.Label015_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label015_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label015_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label015_x8.Location = New System.Drawing.Point(18, 191)
        Me.Label015_x8.Name = "Label015_x8"
        Me.Label015_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label015_x8.Size = New System.Drawing.Size(152, 24)
        Me.Label015_x8.TabIndex = 34
        Me.Label015_x8.Text = "Code"
        '
        'cbo015Code_x8
        '
        Me.cbo015Code_x8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo015Code_x8.Location = New System.Drawing.Point(178, 191)
        Me.cbo015Code_x8.Name = "cbo015Code_x8"
        Me.cbo015Code_x8.Size = New System.Drawing.Size(152, 21)
        Me.cbo015Code_x8.TabIndex = 9
        '
        'Label015_x9
        '
        Me.Label015_x9.BackColor = System.Drawing.SystemColors.Control
        Me.Label015_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label015_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label015_x9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label015_x9.Location = New System.Drawing.Point(18, 218)
        Me.Label015_x9.Name = "Label015_x9"
        Me.Label015_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label015_x9.Size = New System.Drawing.Size(152, 24)
        Me.Label015_x9.TabIndex = 36
        ' This is a separate ComboBox from the row-five one with the same label, so filling or
        ' reading one never affects the other.
        Me.Label015_x9.Text = "has Condition"
        '
        'cbo015hasCondition_x9
        '
        Me.cbo015hasCondition_x9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo015hasCondition_x9.Location = New System.Drawing.Point(178, 218)
        Me.cbo015hasCondition_x9.Name = "cbo015hasCondition_x9"
        Me.cbo015hasCondition_x9.Size = New System.Drawing.Size(152, 21)
        Me.cbo015hasCondition_x9.TabIndex = 10
        '
        'Label015_x10
        '
        Me.Label015_x10.BackColor = System.Drawing.SystemColors.Control
        Me.Label015_x10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label015_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label015_x10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label015_x10.Location = New System.Drawing.Point(18, 245)
        Me.Label015_x10.Name = "Label015_x10"
        Me.Label015_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label015_x10.Size = New System.Drawing.Size(152, 24)
        Me.Label015_x10.TabIndex = 38
        Me.Label015_x10.Text = "with Value"
        '
        'txtD015withValue_x10
        '
        Me.txtD015withValue_x10.AcceptsReturn = True
        Me.txtD015withValue_x10.BackColor = System.Drawing.SystemColors.Window
        Me.txtD015withValue_x10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD015withValue_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD015withValue_x10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD015withValue_x10.Location = New System.Drawing.Point(178, 245)
        Me.txtD015withValue_x10.MaxLength = 0
        Me.txtD015withValue_x10.Name = "txtD015withValue_x10"
        Me.txtD015withValue_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD015withValue_x10.Size = New System.Drawing.Size(152, 21)
        Me.txtD015withValue_x10.TabIndex = 11
        '
        'Label015_x11
        '
        Me.Label015_x11.BackColor = System.Drawing.SystemColors.Control
        Me.Label015_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label015_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label015_x11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label015_x11.Location = New System.Drawing.Point(18, 269)
        Me.Label015_x11.Name = "Label015_x11"
        Me.Label015_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label015_x11.Size = New System.Drawing.Size(152, 24)
        Me.Label015_x11.TabIndex = 39
        Me.Label015_x11.Text = "Delete from Code"
        '
        'cbo015DeletefromCode_x11
        '
        Me.cbo015DeletefromCode_x11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo015DeletefromCode_x11.Location = New System.Drawing.Point(178, 269)
        Me.cbo015DeletefromCode_x11.Name = "cbo015DeletefromCode_x11"
        Me.cbo015DeletefromCode_x11.Size = New System.Drawing.Size(152, 21)
        Me.cbo015DeletefromCode_x11.TabIndex = 12
        '
        'Label015_x12
        '
        Me.Label015_x12.BackColor = System.Drawing.SystemColors.Control
        Me.Label015_x12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label015_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label015_x12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label015_x12.Location = New System.Drawing.Point(18, 296)
        Me.Label015_x12.Name = "Label015_x12"
        Me.Label015_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label015_x12.Size = New System.Drawing.Size(152, 24)
        Me.Label015_x12.TabIndex = 40
        ' The last row ends at y 317, which leaves 18 pixels of the panel's height below it.
        Me.Label015_x12.Text = "to Code (Inclusive)"
        '
        'cbo015toCodeInclusive_x12
        '
        Me.cbo015toCodeInclusive_x12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo015toCodeInclusive_x12.Location = New System.Drawing.Point(178, 296)
        Me.cbo015toCodeInclusive_x12.Name = "cbo015toCodeInclusive_x12"
        Me.cbo015toCodeInclusive_x12.Size = New System.Drawing.Size(152, 21)
        Me.cbo015toCodeInclusive_x12.TabIndex = 13
        ' ResumeLayout(False) re-enables layout without running it, and the PerformLayout call
        ' right after forces a single pass that covers all the controls added above.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' The pointer images are assigned after layout is resumed; centring keeps the image in the
        ' middle of the 22 by 22 button instead of tiling it.
        Me.cmd015StartChainage_x1.BackgroundImage = My.Resources.pointer
        Me.cmd015StartChainage_x1.BackgroundImageLayout = ImageLayout.Center

        Me.cmd015EndChainage_x2.BackgroundImage = My.Resources.pointer
        Me.cmd015EndChainage_x2.BackgroundImageLayout = ImageLayout.Center

        ' Handlers are attached only after every control is configured, so building the form
        ' raises no dataEditE or buttonclick. Each handler is an inline lambda whose instance is
        ' not stored, so RemoveHandler cannot detach it; the subscriptions last as long as the
        ' controls.
        AddHandler Me.txtD015StartChainage_x1.TextChanged, Sub() dataEdit()
        ' A click on the start pointer button reaches listeners only through buttonStartclicked,
        ' as a buttonclick event carrying the start chainage text box.
        AddHandler Me.cmd015StartChainage_x1.Click, Sub() buttonStartclicked()
        ' TextChanged also fires when Text is set from code, so filling a text box
        ' programmatically raises dataEditE just as typing does. Typing "12.5" one character at a
        ' time raises it four times.
        AddHandler Me.txtD015EndChainage_x2.TextChanged, Sub() dataEdit()
        AddHandler Me.cmd015EndChainage_x2.Click, Sub() buttonEndclicked()
        ' SelectedIndexChanged also fires when the index is set from code, for example when a
        ' caller preselects an item after filling the list.
        AddHandler Me.cbo015CodeExistingtoTriggerVariation_x3.SelectedIndexChanged, Sub() dataEdit()
        AddHandler Me.cbo015DeleteifCode_x4.SelectedIndexChanged, Sub() dataEdit()
        AddHandler Me.cbo015hasCondition_x5.SelectedIndexChanged, Sub() dataEdit()
        AddHandler Me.txtD015withValue_x6.TextChanged, Sub() dataEdit()
        AddHandler Me.cbo015AndOr_x7.SelectedIndexChanged, Sub() dataEdit()
        AddHandler Me.cbo015Code_x8.SelectedIndexChanged, Sub() dataEdit()
        AddHandler Me.cbo015hasCondition_x9.SelectedIndexChanged, Sub() dataEdit()
        AddHandler Me.txtD015withValue_x10.TextChanged, Sub() dataEdit()
        AddHandler Me.cbo015DeletefromCode_x11.SelectedIndexChanged, Sub() dataEdit()
        AddHandler Me.cbo015toCodeInclusive_x12.SelectedIndexChanged, Sub() dataEdit()

    End Sub
    ''' <summary>
    ''' Inside the constructor the parameter of the same name shadows this field, so the setup code
    ''' there goes to the caller's panel, not to this field.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The controls are public WithEvents fields, so outside code can fill the drop-down lists, set
    ''' or read the text boxes and attach its own handlers; no Handles clause is used here.
    ''' </summary>
    Public WithEvents Label015_x1 As System.Windows.Forms.Label
    Public WithEvents txtD015StartChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd015StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents Label015_x2 As System.Windows.Forms.Label
    Public WithEvents txtD015EndChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd015EndChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label015_x3 As System.Windows.Forms.Label
    Public WithEvents cbo015CodeExistingtoTriggerVariation_x3 As System.Windows.Forms.ComboBox
    Public WithEvents Label015_x4 As System.Windows.Forms.Label
    Public WithEvents cbo015DeleteifCode_x4 As System.Windows.Forms.ComboBox
    Public WithEvents Label015_x5 As System.Windows.Forms.Label
    Public WithEvents cbo015hasCondition_x5 As System.Windows.Forms.ComboBox
    Public WithEvents Label015_x6 As System.Windows.Forms.Label
    Public WithEvents txtD015withValue_x6 As System.Windows.Forms.TextBox
    Public WithEvents Label015_x7 As System.Windows.Forms.Label
    Public WithEvents cbo015AndOr_x7 As System.Windows.Forms.ComboBox
    Public WithEvents Label015_x8 As System.Windows.Forms.Label
    Public WithEvents cbo015Code_x8 As System.Windows.Forms.ComboBox
    Public WithEvents Label015_x9 As System.Windows.Forms.Label
    Public WithEvents cbo015hasCondition_x9 As System.Windows.Forms.ComboBox
    Public WithEvents Label015_x10 As System.Windows.Forms.Label
    Public WithEvents txtD015withValue_x10 As System.Windows.Forms.TextBox
    Public WithEvents Label015_x11 As System.Windows.Forms.Label
    Public WithEvents cbo015DeletefromCode_x11 As System.Windows.Forms.ComboBox
    Public WithEvents Label015_x12 As System.Windows.Forms.Label
    Public WithEvents cbo015toCodeInclusive_x12 As System.Windows.Forms.ComboBox


    ''' <summary>
    ''' The function body is empty, so it returns 0, the default for Double.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Reads and writes the same backing field that the constructor fills from classID, so after
    ''' construction fid returns the classID that was passed in until it is reassigned.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            Return _fid
        End Get
        Set(value As String)
            _fid = value
        End Set
    End Property
#End If

End Class
