' Builds one editor page inside a panel supplied by the caller. The page has two chainage text
' boxes, each with a picker button, a code drop-down and two check boxes, and it reports user
' activity through the IEditor2 interface. The constructor creates the controls, adds them to the
' panel, and restyles and resizes the panel itself. It then routes every value change to dataEdit,
' which raises dataEditE. Each picker button raises buttonclick with the text box it belongs to.
' The fid property only reads and writes the identifier passed in as classID.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class clsEd2Tab6
    Implements IEditor2
    Private _Fid As String

    ''' <summary>
    ''' The caller keeps ownership of the panel, but its font, location, padding, size, name and
    ''' TabIndex are overwritten here. Any layout the caller gave it is therefore replaced. All
    ''' controls are created before any is configured, so they can be added to the panel in one
    ''' batch while layout is suspended.
    ''' </summary>
    Public Sub New(ByVal Panel1 As System.Windows.Forms.Panel, ByVal classID As String)

        ' Seeds the identifier that the fid property exposes. It can be replaced later through the
        ' property setter.
        _Fid = classID
        Me.Label004_x1 = New System.Windows.Forms.Label()
        Me.txtD004StartChainage_x1 = New System.Windows.Forms.TextBox()
        Me.cmd004StartChainage_x1 = New System.Windows.Forms.Button()
        Me.Label004_x2 = New System.Windows.Forms.Label()
        Me.txtD004EndChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd004EndChainage_x2 = New System.Windows.Forms.Button()
        Me.Label004_x3 = New System.Windows.Forms.Label()
        Me.cbo004Code_x3 = New System.Windows.Forms.ComboBox()
        Me.chk004CreateChainageatStart_x4 = New System.Windows.Forms.CheckBox()
        Me.chk004CreateChainageatEnd_x5 = New System.Windows.Forms.CheckBox()
        ' Suspending layout stops the panel from re-laying itself out after each of the ten Add
        ' calls. It is paired with ResumeLayout(False) and PerformLayout at the end of the
        ' constructor, so one layout pass happens after everything is in place.
        Panel1.SuspendLayout()
        '
        'Panel1
        '
        Panel1.Controls.Add(Me.Label004_x1)
        Panel1.Controls.Add(Me.txtD004StartChainage_x1)
        Panel1.Controls.Add(Me.cmd004StartChainage_x1)
        Panel1.Controls.Add(Me.Label004_x2)
        Panel1.Controls.Add(Me.txtD004EndChainage_x2)
        Panel1.Controls.Add(Me.cmd004EndChainage_x2)
        Panel1.Controls.Add(Me.Label004_x3)
        Panel1.Controls.Add(Me.cbo004Code_x3)
        Panel1.Controls.Add(Me.chk004CreateChainageatStart_x4)
        Panel1.Controls.Add(Me.chk004CreateChainageatEnd_x5)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' The panel's position and size are fixed in pixels. With 5 pixels of padding inside a 470
        ' by 403 area, the rightmost control, at x 336 and 22 wide, ends at 358 and fits
        ' comfortably.
        Panel1.Location = New System.Drawing.Point(27, 78)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 403)
        Panel1.TabIndex = 1
        '
        'Label004_x1
        '
        Me.Label004_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label004_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label004_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label004_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label004_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label004_x1.Name = "Label004_x1"
        Me.Label004_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label004_x1.Size = New System.Drawing.Size(152, 24)
        Me.Label004_x1.TabIndex = 6
        ' The label text is looked up through returnString with a numeric key and an English
        ' fallback. Label004_x3 and both check boxes use literal text instead, so they do not go
        ' through that lookup.
        Me.Label004_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD004StartChainage_x1
        '
        Me.txtD004StartChainage_x1.AcceptsReturn = True
        Me.txtD004StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtD004StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD004StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD004StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD004StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' A MaxLength of 0 removes the text box's own character cap, so the control itself does
        ' not limit how long a typed chainage can be.
        Me.txtD004StartChainage_x1.MaxLength = 0
        Me.txtD004StartChainage_x1.Name = "txtD004StartChainage_x1"
        Me.txtD004StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD004StartChainage_x1.Size = New System.Drawing.Size(152, 21)
        ' Tab order runs through the inputs first: start text 0, end text 1, code combo 2. It then
        ' reaches the picker buttons at 3 and 4 and the check boxes at 5 and 6. Label004_x1 also
        ' has 6, but a label cannot take focus, so the two do not compete.
        Me.txtD004StartChainage_x1.TabIndex = 0
        '
        'cmd004StartChainage_x1
        '
        Me.cmd004StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        Me.cmd004StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd004StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd004StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd004StartChainage_x1.Location = New System.Drawing.Point(336, 11)
        Me.cmd004StartChainage_x1.Name = "cmd004StartChainage_x1"
        Me.cmd004StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd004StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        Me.cmd004StartChainage_x1.TabIndex = 3
        Me.cmd004StartChainage_x1.UseVisualStyleBackColor = False
        '
        'Label004_x2
        '
        Me.Label004_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label004_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label004_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label004_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows are spaced 24 pixels apart: y values 11, 35, 59, 83 and 107 for the five rows, with
        ' each label in column x 18 and its input at x 178.
        Me.Label004_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label004_x2.Name = "Label004_x2"
        Me.Label004_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label004_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label004_x2.TabIndex = 11
        Me.Label004_x2.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD004EndChainage_x2
        '
        Me.txtD004EndChainage_x2.AcceptsReturn = True
        Me.txtD004EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD004EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD004EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD004EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD004EndChainage_x2.Location = New System.Drawing.Point(178, 35)
        Me.txtD004EndChainage_x2.MaxLength = 0
        Me.txtD004EndChainage_x2.Name = "txtD004EndChainage_x2"
        Me.txtD004EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD004EndChainage_x2.Size = New System.Drawing.Size(152, 21)
        Me.txtD004EndChainage_x2.TabIndex = 1
        '
        'cmd004EndChainage_x2
        '
        Me.cmd004EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd004EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd004EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd004EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' Each picker button sits just right of its text box, which spans x 178 to 330, leaving a
        ' 6 pixel gap before the button at 336.
        Me.cmd004EndChainage_x2.Location = New System.Drawing.Point(336, 35)
        Me.cmd004EndChainage_x2.Name = "cmd004EndChainage_x2"
        Me.cmd004EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd004EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd004EndChainage_x2.TabIndex = 4
        Me.cmd004EndChainage_x2.UseVisualStyleBackColor = False
        '
        'Label004_x3
        '
        Me.Label004_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label004_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label004_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label004_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label004_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label004_x3.Name = "Label004_x3"
        Me.Label004_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label004_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label004_x3.TabIndex = 15
        Me.Label004_x3.Text = "Code"
        '
        'cbo004Code_x3
        '
        Me.cbo004Code_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo004Code_x3.Location = New System.Drawing.Point(178, 59)
        Me.cbo004Code_x3.Name = "cbo004Code_x3"
        Me.cbo004Code_x3.Size = New System.Drawing.Size(152, 21)
        Me.cbo004Code_x3.TabIndex = 2
        '
        'chk004CreateChainageatStart_x4
        '
        Me.chk004CreateChainageatStart_x4.BackColor = System.Drawing.SystemColors.Control
        Me.chk004CreateChainageatStart_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk004CreateChainageatStart_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk004CreateChainageatStart_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk004CreateChainageatStart_x4.Location = New System.Drawing.Point(18, 83)
        Me.chk004CreateChainageatStart_x4.Name = "chk004CreateChainageatStart_x4"
        Me.chk004CreateChainageatStart_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk004CreateChainageatStart_x4.Size = New System.Drawing.Size(152, 24)
        Me.chk004CreateChainageatStart_x4.TabIndex = 5
        Me.chk004CreateChainageatStart_x4.Text = "Create Chainage at Start"
        Me.chk004CreateChainageatStart_x4.UseVisualStyleBackColor = False
        '
        'chk004CreateChainageatEnd_x5
        '
        Me.chk004CreateChainageatEnd_x5.BackColor = System.Drawing.SystemColors.Control
        Me.chk004CreateChainageatEnd_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk004CreateChainageatEnd_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk004CreateChainageatEnd_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk004CreateChainageatEnd_x5.Location = New System.Drawing.Point(18, 107)
        Me.chk004CreateChainageatEnd_x5.Name = "chk004CreateChainageatEnd_x5"
        Me.chk004CreateChainageatEnd_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk004CreateChainageatEnd_x5.Size = New System.Drawing.Size(152, 24)
        Me.chk004CreateChainageatEnd_x5.TabIndex = 6
        Me.chk004CreateChainageatEnd_x5.Text = "Create Chainage at End"
        Me.chk004CreateChainageatEnd_x5.UseVisualStyleBackColor = False
        ' Passing False skips an immediate layout on resume. PerformLayout then runs exactly one
        ' pass with all controls already added and sized.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' Both picker buttons show the same pointer image from the project resources, centred on
        ' the button. Their fixed 22 by 22 size keeps the image small.
        Me.cmd004StartChainage_x1.BackgroundImage = Global.torriRia.My.Resources.Resources.pointer
        Me.cmd004StartChainage_x1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd004EndChainage_x2.BackgroundImage = Global.torriRia.My.Resources.Resources.pointer
        Me.cmd004EndChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        ' The lambdas discard sender and event arguments, so all five value-change events funnel
        ' into the same dataEdit call. A listener on dataEditE learns that something changed but
        ' not which control. The handlers are attached only after every property is set, so the
        ' setup steps above raise no dataEditE.
        AddHandler txtD004StartChainage_x1.TextChanged, Sub() dataEdit()
        ' The picker buttons are kept off the dataEdit path. A click only asks a listener to fill
        ' a text box, and the resulting TextChanged then reports the edit through dataEdit.
        AddHandler cmd004StartChainage_x1.Click, Sub() buttonStartclicked()
        AddHandler txtD004EndChainage_x2.TextChanged, Sub() dataEdit()
        AddHandler cmd004EndChainage_x2.Click, Sub() buttonEndclicked()
        AddHandler cbo004Code_x3.SelectedIndexChanged, Sub() dataEdit()
        AddHandler chk004CreateChainageatStart_x4.CheckedChanged, Sub() dataEdit()
        AddHandler chk004CreateChainageatEnd_x5.CheckedChanged, Sub() dataEdit()

    End Sub
    ''' <summary>
    ''' Carries the text box that the listener should write a picked chainage into, so one handler
    ''' can serve both the start and end buttons.
    ''' </summary>
    Public Event buttonclick(textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' This is public and part of IEditor2, so a caller can trigger the start-chainage pick in
    ''' code, exactly as a click on cmd004StartChainage_x1 would.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD004StartChainage_x1)
    End Sub
    ''' <summary>
    ''' This mirrors buttonStartclicked for the end chainage, passing txtD004EndChainage_x2 so the
    ''' listener writes to the second field.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD004EndChainage_x2)
    End Sub

    ''' <summary>
    ''' Has no arguments, matching the lambdas that discard the source control. Every tracked change
    ''' looks the same to subscribers.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Public so a caller can also signal a change in code. Each call raises dataEditE once, with
    ''' no check on whether any value actually differs.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub


    Public WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' These fields are declared WithEvents, but this class wires its events with AddHandler in the
    ''' constructor rather than Handles clauses. The fields are public, so outside code can read or
    ''' restyle the controls directly.
    ''' </summary>
    Public WithEvents Label004_x1 As System.Windows.Forms.Label
    Public WithEvents txtD004StartChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd004StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents Label004_x2 As System.Windows.Forms.Label
    Public WithEvents txtD004EndChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd004EndChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label004_x3 As System.Windows.Forms.Label
    Public WithEvents cbo004Code_x3 As System.Windows.Forms.ComboBox
    Public WithEvents chk004CreateChainageatStart_x4 As System.Windows.Forms.CheckBox
    Public WithEvents chk004CreateChainageatEnd_x5 As System.Windows.Forms.CheckBox

    Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Returns or replaces the identifier first set from classID in the constructor. Changing it
    ''' does not touch any control on the page.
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
