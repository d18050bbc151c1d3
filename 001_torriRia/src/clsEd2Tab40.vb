' Builds an editor with a start and an end chainage text box, each with a pointer button beside
' it, plus a template drop-down list, all placed on a panel the caller supplies and exposed
' through IEditor2. The constructor creates the controls, adds them to that panel, sets their
' layout and only then wires their events. Any edit in the drop-down or either text box goes
' through dataEdit, which raises dataEditE. A click on either pointer button raises buttonclick
' with the text box on the same row, so a single listener can serve both rows. The class
' identifier passed in is held in _Fid and read or replaced through fid.
Imports System.Windows.Forms


Public Class clsEd2Tab40
    Implements IEditor2

    ''' <summary>
    ''' Backing value for fid. It is set from classID in the constructor and replaced whenever the
    ''' fid setter runs.
    ''' </summary>
    Private _Fid As String
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Carries the text box that belongs to the clicked pointer button, so the listener knows which
    ''' row it should act on.
    ''' </summary>
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' If a buttonclick listener writes into the start text box, its TextChanged handler calls
    ''' dataEdit, so such a write also raises dataEditE.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD038StartChainage_x1)
    End Sub
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD038EndChainage_x2)
    End Sub
    ''' <summary>
    ''' Shared target for the drop-down and both text boxes. It takes no sender or event arguments,
    ''' and VB's relaxed delegate conversion lets AddHandler bind it to those events anyway.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' The Panel1 parameter shadows the field of the same name, so every Panel1 reference in this
    ''' constructor acts on the panel passed in.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        _Fid = classID
        Me.cbo038TableName_x3 = New System.Windows.Forms.ComboBox()
        Me.Label038_x1 = New System.Windows.Forms.Label()
        Me.txtD038StartChainage_x1 = New System.Windows.Forms.TextBox()
        Me.cmd038StartChainage_x1 = New System.Windows.Forms.Button()
        Me.Label038_x2 = New System.Windows.Forms.Label()
        Me.txtD038EndChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd038EndChainage_x2 = New System.Windows.Forms.Button()
        Me.Label038_x3 = New System.Windows.Forms.Label()
        ' Layout is suspended while the eight controls are added and sized, so the panel does not
        ' recompute its layout after each change.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Me.cbo038TableName_x3)
        Panel1.Controls.Add(Me.Label038_x1)
        Panel1.Controls.Add(Me.txtD038StartChainage_x1)
        Panel1.Controls.Add(Me.cmd038StartChainage_x1)
        Panel1.Controls.Add(Me.Label038_x2)
        Panel1.Controls.Add(Me.txtD038EndChainage_x2)
        Panel1.Controls.Add(Me.cmd038EndChainage_x2)
        Panel1.Controls.Add(Me.Label038_x3)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

        ' These settings override the caller's panel, placing it at (26, 125) with a size of 470
        ' by 231 and a padding of 5.
        Panel1.Location = New System.Drawing.Point(26, 125)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        '
        'cbo038TableName_x3
        '
        Me.cbo038TableName_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' At x 212 with width 180, its right edge is at 392, which lines up with the right edge of
        ' the pointer buttons (370 + 22).
        Me.cbo038TableName_x3.Location = New System.Drawing.Point(212, 59)
        Me.cbo038TableName_x3.Name = "cbo038TableName_x3"
        Me.cbo038TableName_x3.Size = New System.Drawing.Size(180, 21)
        Me.cbo038TableName_x3.TabIndex = 14
        '
        'Label038_x1
        '
        Me.Label038_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label038_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label038_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label038_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows are spaced 24 pixels apart, at y 11, 35 and 59, which matches the 24-pixel label
        ' height.
        Me.Label038_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label038_x1.Name = "Label038_x1"
        Me.Label038_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label038_x1.Size = New System.Drawing.Size(152, 24)
        Me.Label038_x1.TabIndex = 7
        Me.Label038_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD038StartChainage_x1
        '
        Me.txtD038StartChainage_x1.AcceptsReturn = True
        Me.txtD038StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtD038StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD038StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD038StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD038StartChainage_x1.Location = New System.Drawing.Point(212, 11)
        ' With MaxLength at 0, this code sets no character limit of its own on the box.
        Me.txtD038StartChainage_x1.MaxLength = 0
        Me.txtD038StartChainage_x1.Name = "txtD038StartChainage_x1"
        Me.txtD038StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD038StartChainage_x1.Size = New System.Drawing.Size(152, 21)
        ' The tab indexes are 8 for the start box, 9 for the end box, 10 and 12 for the buttons
        ' and 14 for the drop-down. Tab therefore moves from the start box straight to the end box
        ' and skips the buttons between them.
        Me.txtD038StartChainage_x1.TabIndex = 8
        '
        'cmd038StartChainage_x1
        '
        Me.cmd038StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        Me.cmd038StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd038StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd038StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Placed 6 pixels right of the text box, which ends at 212 + 152 = 364.
        Me.cmd038StartChainage_x1.Location = New System.Drawing.Point(370, 11)
        Me.cmd038StartChainage_x1.Name = "cmd038StartChainage_x1"
        Me.cmd038StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd038StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        Me.cmd038StartChainage_x1.TabIndex = 10
        Me.cmd038StartChainage_x1.UseVisualStyleBackColor = False
        '
        'Label038_x2
        '
        Me.Label038_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label038_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label038_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label038_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label038_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label038_x2.Name = "Label038_x2"
        Me.Label038_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label038_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label038_x2.TabIndex = 11
        Me.Label038_x2.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD038EndChainage_x2
        '
        Me.txtD038EndChainage_x2.AcceptsReturn = True
        Me.txtD038EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD038EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD038EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD038EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD038EndChainage_x2.Location = New System.Drawing.Point(212, 35)
        Me.txtD038EndChainage_x2.MaxLength = 0
        Me.txtD038EndChainage_x2.Name = "txtD038EndChainage_x2"
        Me.txtD038EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD038EndChainage_x2.Size = New System.Drawing.Size(152, 21)
        Me.txtD038EndChainage_x2.TabIndex = 9
        '
        'cmd038EndChainage_x2
        '
        Me.cmd038EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd038EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd038EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd038EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd038EndChainage_x2.Location = New System.Drawing.Point(370, 35)
        Me.cmd038EndChainage_x2.Name = "cmd038EndChainage_x2"
        Me.cmd038EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd038EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd038EndChainage_x2.TabIndex = 12
        Me.cmd038EndChainage_x2.UseVisualStyleBackColor = False
        '
        'Label038_x3
        '
        Me.Label038_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label038_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label038_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label038_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label038_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label038_x3.Name = "Label038_x3"
        Me.Label038_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' This label is taller than the others, at 41 pixels, so its longer caption can wrap onto
        ' two lines beside the drop-down.
        Me.Label038_x3.Size = New System.Drawing.Size(188, 41)
        Me.Label038_x3.TabIndex = 13
        Me.Label038_x3.Text = "'Subgrade and  Datums' Template"


        ' ResumeLayout(False) ends the suspension without a layout pass, and PerformLayout then
        ' runs one pass over all the added controls.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' Both buttons show the same pointer image centred at its own size within their 22 by 22
        ' face.
        Me.cmd038StartChainage_x1.BackgroundImage = Global.torriRia.My.Resources.Resources.pointer
        Me.cmd038StartChainage_x1.BackgroundImageLayout = ImageLayout.Center
        Me.cmd038EndChainage_x2.BackgroundImage = Global.torriRia.My.Resources.Resources.pointer
        Me.cmd038EndChainage_x2.BackgroundImageLayout = ImageLayout.Center

        ' Events are wired only after every property is set, so the setup above cannot raise
        ' dataEditE or buttonclick while the editor is being built.
        AddHandler cbo038TableName_x3.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtD038StartChainage_x1.TextChanged, AddressOf Me.dataEdit
        AddHandler cmd038StartChainage_x1.Click, AddressOf buttonStartclicked
        AddHandler txtD038EndChainage_x2.TextChanged, AddressOf Me.dataEdit
        AddHandler cmd038EndChainage_x2.Click, AddressOf buttonEndclicked

    End Sub
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents cbo038TableName_x3 As System.Windows.Forms.ComboBox
    Public WithEvents Label038_x1 As System.Windows.Forms.Label
    Public WithEvents txtD038StartChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd038StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents Label038_x2 As System.Windows.Forms.Label
    Public WithEvents txtD038EndChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd038EndChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label038_x3 As System.Windows.Forms.Label
    ''' <summary>
    ''' Returning Nothing from a Double function yields 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
        Return Nothing
    End Function
    ''' <summary>
    ''' Exposes the identifier held in _Fid. The setter replaces it, and nothing else in the class
    ''' changes when it does.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal value As String)
            _Fid = value
        End Set
    End Property
End Class
