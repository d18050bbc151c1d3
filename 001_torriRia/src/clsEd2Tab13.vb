''' <summary>
''' Builds a fixed set of labelled inputs inside a panel that the caller supplies, and reports user
''' activity through the events of the IEditor2 interface. The constructor creates fifteen controls,
''' adds them to the panel while layout is suspended, and sets their position and look. Only then
''' does it attach handlers. Every text, selection or check change goes through dataEdit and raises
''' dataEditE. The two pointer buttons raise buttonclick with the chainage text box that sits beside
''' each one. The class holds no input values of its own beyond the fid string, so callers read and
''' write the inputs through the public control fields.
''' </summary>
Public Class clsEd2Tab13
    Implements IEditor2

    ''' <summary>
    ''' dataEditE carries no arguments. A listener learns only that some input changed, not which
    ''' one, and must read the public control fields to find the new values.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' buttonclick hands the listener the text box that belongs to the clicked button, so one
    ''' handler can serve both pointer buttons. This class never writes into that box itself.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Fired by the button beside the surface chainage box. The listener tells the two buttons
    ''' apart by the text box it is given, not by the button.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD011ChainageatSurface_x1)
    End Sub
    ''' <summary>
    ''' Works the same as buttonStartclicked but passes the crossfall chainage box. The two pointer
    ''' buttons differ only in the target they hand out.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD011ChainageatCrossfall_x5)
    End Sub
    ''' <summary>
    ''' This is the single funnel for the seven change handlers wired at the end of the constructor.
    ''' Each TextChanged, SelectedIndexChanged or CheckedChanged lands here and raises dataEditE
    ''' once. Typing three characters into a text box therefore raises it three times.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Builds all controls into the given panel and restyles that panel. classID becomes the
    ''' starting value returned by fid.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        _Fid = classID

        ' All fifteen controls are created before any is added or styled: six labels, three text
        ' boxes, two buttons, three combo boxes and one check box.
        Me.Label011_x1 = New System.Windows.Forms.Label
        Me.txtD011ChainageatSurface_x1 = New System.Windows.Forms.TextBox
        Me.cmd011ChainageatSurface_x1 = New System.Windows.Forms.Button
        Me.Label011_x2 = New System.Windows.Forms.Label
        Me.cbo011CodetoWarp_x2 = New System.Windows.Forms.ComboBox
        Me.Label011_x3 = New System.Windows.Forms.Label
        Me.cbo011Surface_x3 = New System.Windows.Forms.ComboBox
        Me.Label011_x4 = New System.Windows.Forms.Label
        Me.cbo011Alignment_x4 = New System.Windows.Forms.ComboBox
        Me.Label011_x5 = New System.Windows.Forms.Label
        Me.txtD011ChainageatCrossfall_x5 = New System.Windows.Forms.TextBox
        Me.cmd011ChainageatCrossfall_x5 = New System.Windows.Forms.Button
        Me.Label011_x6 = New System.Windows.Forms.Label
        Me.txtS011Crossfall_x6 = New System.Windows.Forms.TextBox
        Me.chk011CreateChainageatEnd_x9 = New System.Windows.Forms.CheckBox
        ' Layout is suspended so that adding fifteen controls and setting their sizes and
        ' locations does not trigger a layout pass each time. It is resumed only after every
        ' property has been set.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Me.Label011_x1)
        Panel1.Controls.Add(Me.txtD011ChainageatSurface_x1)
        Panel1.Controls.Add(Me.cmd011ChainageatSurface_x1)
        Panel1.Controls.Add(Me.Label011_x2)
        Panel1.Controls.Add(Me.cbo011CodetoWarp_x2)
        Panel1.Controls.Add(Me.Label011_x3)
        Panel1.Controls.Add(Me.cbo011Surface_x3)
        Panel1.Controls.Add(Me.Label011_x4)
        Panel1.Controls.Add(Me.cbo011Alignment_x4)
        Panel1.Controls.Add(Me.Label011_x5)
        Panel1.Controls.Add(Me.txtD011ChainageatCrossfall_x5)
        Panel1.Controls.Add(Me.cmd011ChainageatCrossfall_x5)
        Panel1.Controls.Add(Me.Label011_x6)
        Panel1.Controls.Add(Me.txtS011Crossfall_x6)
        Panel1.Controls.Add(Me.chk011CreateChainageatEnd_x9)
        ' These assignments overwrite the location, font, name, padding, size and tab index the
        ' caller gave the panel. The caller's own layout of it does not survive construction, and
        ' the panel ends up 470 by 231 at (25, 104).
        Panel1.Location = New System.Drawing.Point(25, 104)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        '
        'Label011_x1
        '
        Me.Label011_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label011_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label011_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label011_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Layout grid: labels start at x 18 and are 152 wide, so they end at 170. Inputs start at
        ' x 178, which leaves an 8 pixel gap. The rows sit at y 11, 35, 62, 89, 116, 140 and 165.
        Me.Label011_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label011_x1.Name = "Label011_x1"
        Me.Label011_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label011_x1.Size = New System.Drawing.Size(152, 24)
        ' Labels take tab indices 9 and up. The inputs take 0 to 5, the two buttons 6 and 7, and
        ' the check box 8. Tab therefore walks the fields top to bottom and reaches the pointer
        ' buttons only after the crossfall percentage.
        Me.Label011_x1.TabIndex = 9
        Me.Label011_x1.Text = "Chainage at Surface"
        '
        'txtD011ChainageatSurface_x1
        '
        Me.txtD011ChainageatSurface_x1.AcceptsReturn = True
        Me.txtD011ChainageatSurface_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtD011ChainageatSurface_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD011ChainageatSurface_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD011ChainageatSurface_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD011ChainageatSurface_x1.Location = New System.Drawing.Point(178, 11)
        ' A MaxLength of 0 removes the text box's default length limit, so long entries are not
        ' cut off. The other two text boxes use the same setting.
        Me.txtD011ChainageatSurface_x1.MaxLength = 0
        Me.txtD011ChainageatSurface_x1.Name = "txtD011ChainageatSurface_x1"
        Me.txtD011ChainageatSurface_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' The text box runs from x 178 to 370. The pointer button at x 376 leaves a 6 pixel gap,
        ' and its right edge at 398 lines up with the wider combo boxes below (178 plus 220).
        Me.txtD011ChainageatSurface_x1.Size = New System.Drawing.Size(192, 21)
        Me.txtD011ChainageatSurface_x1.TabIndex = 0
        '
        'cmd011ChainageatSurface_x1
        '
        Me.cmd011ChainageatSurface_x1.BackColor = System.Drawing.SystemColors.Control
        Me.cmd011ChainageatSurface_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd011ChainageatSurface_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd011ChainageatSurface_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' At y 9 and 22 pixels high, the button spans y 9 to 31, roughly centred on the text box
        ' beside it at y 11.
        Me.cmd011ChainageatSurface_x1.Location = New System.Drawing.Point(376, 9)
        Me.cmd011ChainageatSurface_x1.Name = "cmd011ChainageatSurface_x1"
        Me.cmd011ChainageatSurface_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd011ChainageatSurface_x1.Size = New System.Drawing.Size(22, 22)
        Me.cmd011ChainageatSurface_x1.TabIndex = 6
        ' UseVisualStyleBackColor is False, so the Control back colour set above is what shows
        ' around the pointer image that is applied after layout resumes.
        Me.cmd011ChainageatSurface_x1.UseVisualStyleBackColor = False
        '
        'Label011_x2
        '
        Me.Label011_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label011_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label011_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label011_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label011_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label011_x2.Name = "Label011_x2"
        Me.Label011_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label011_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label011_x2.TabIndex = 14
        Me.Label011_x2.Text = "Code to Warp"
        '
        'cbo011CodetoWarp_x2
        '
        Me.cbo011CodetoWarp_x2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo011CodetoWarp_x2.Location = New System.Drawing.Point(178, 35)
        Me.cbo011CodetoWarp_x2.Name = "cbo011CodetoWarp_x2"
        Me.cbo011CodetoWarp_x2.Size = New System.Drawing.Size(192, 21)
        Me.cbo011CodetoWarp_x2.TabIndex = 1
        '
        'Label011_x3
        '
        Me.Label011_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label011_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label011_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label011_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label011_x3.Location = New System.Drawing.Point(18, 62)
        Me.Label011_x3.Name = "Label011_x3"
        Me.Label011_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label011_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label011_x3.TabIndex = 16
        Me.Label011_x3.Text = "Surface"
        '
        'cbo011Surface_x3
        '
        Me.cbo011Surface_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The open list is 290 wide, 70 pixels wider than the 220 pixel box, so longer entries can
        ' be read when it drops down.
        Me.cbo011Surface_x3.DropDownWidth = 290
        Me.cbo011Surface_x3.Location = New System.Drawing.Point(178, 62)
        Me.cbo011Surface_x3.Name = "cbo011Surface_x3"
        Me.cbo011Surface_x3.Size = New System.Drawing.Size(220, 21)
        Me.cbo011Surface_x3.TabIndex = 2
        '
        'Label011_x4
        '
        Me.Label011_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label011_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label011_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label011_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label011_x4.Location = New System.Drawing.Point(18, 89)
        Me.Label011_x4.Name = "Label011_x4"
        Me.Label011_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label011_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label011_x4.TabIndex = 18
        Me.Label011_x4.Text = "Alignment"
        '
        'cbo011Alignment_x4
        '
        Me.cbo011Alignment_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' Same sizing as the surface list: the box is 220 wide and its open list 290, so both
        ' combo boxes end at x 398 in line with the buttons.
        Me.cbo011Alignment_x4.DropDownWidth = 290
        Me.cbo011Alignment_x4.Location = New System.Drawing.Point(178, 89)
        Me.cbo011Alignment_x4.Name = "cbo011Alignment_x4"
        Me.cbo011Alignment_x4.Size = New System.Drawing.Size(220, 21)
        Me.cbo011Alignment_x4.TabIndex = 3
        '
        'Label011_x5
        '
        Me.Label011_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label011_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label011_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label011_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label011_x5.Location = New System.Drawing.Point(18, 116)
        Me.Label011_x5.Name = "Label011_x5"
        Me.Label011_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label011_x5.Size = New System.Drawing.Size(152, 24)
        Me.Label011_x5.TabIndex = 20
        Me.Label011_x5.Text = "Chainage at Crossfall"
        '
        'txtD011ChainageatCrossfall_x5
        '
        Me.txtD011ChainageatCrossfall_x5.AcceptsReturn = True
        Me.txtD011ChainageatCrossfall_x5.BackColor = System.Drawing.SystemColors.Window
        Me.txtD011ChainageatCrossfall_x5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD011ChainageatCrossfall_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD011ChainageatCrossfall_x5.ForeColor = System.Drawing.SystemColors.WindowText
        ' This row sits at y 116, and its pointer button at y 115 follows the same
        ' one-pixel-higher placement as the first row's button.
        Me.txtD011ChainageatCrossfall_x5.Location = New System.Drawing.Point(178, 116)
        Me.txtD011ChainageatCrossfall_x5.MaxLength = 0
        Me.txtD011ChainageatCrossfall_x5.Name = "txtD011ChainageatCrossfall_x5"
        Me.txtD011ChainageatCrossfall_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD011ChainageatCrossfall_x5.Size = New System.Drawing.Size(192, 21)
        Me.txtD011ChainageatCrossfall_x5.TabIndex = 4
        '
        'cmd011ChainageatCrossfall_x5
        '
        Me.cmd011ChainageatCrossfall_x5.BackColor = System.Drawing.SystemColors.Control
        Me.cmd011ChainageatCrossfall_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd011ChainageatCrossfall_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd011ChainageatCrossfall_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd011ChainageatCrossfall_x5.Location = New System.Drawing.Point(376, 115)
        Me.cmd011ChainageatCrossfall_x5.Name = "cmd011ChainageatCrossfall_x5"
        Me.cmd011ChainageatCrossfall_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd011ChainageatCrossfall_x5.Size = New System.Drawing.Size(22, 22)
        Me.cmd011ChainageatCrossfall_x5.TabIndex = 7
        Me.cmd011ChainageatCrossfall_x5.UseVisualStyleBackColor = False
        '
        'Label011_x6
        '
        Me.Label011_x6.BackColor = System.Drawing.SystemColors.Control
        Me.Label011_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label011_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label011_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label011_x6.Location = New System.Drawing.Point(18, 140)
        Me.Label011_x6.Name = "Label011_x6"
        Me.Label011_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label011_x6.Size = New System.Drawing.Size(152, 24)
        Me.Label011_x6.TabIndex = 22
        Me.Label011_x6.Text = "Crossfall (%)"
        '
        'txtS011Crossfall_x6
        '
        Me.txtS011Crossfall_x6.AcceptsReturn = True
        Me.txtS011Crossfall_x6.BackColor = System.Drawing.SystemColors.Window
        Me.txtS011Crossfall_x6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS011Crossfall_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS011Crossfall_x6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS011Crossfall_x6.Location = New System.Drawing.Point(178, 140)
        Me.txtS011Crossfall_x6.MaxLength = 0
        Me.txtS011Crossfall_x6.Name = "txtS011Crossfall_x6"
        Me.txtS011Crossfall_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS011Crossfall_x6.Size = New System.Drawing.Size(192, 21)
        ' Crossfall is the last typed input in tab order. The text box is 192 wide like the other
        ' two, but no pointer button sits beside it, so buttonclick never targets it.
        Me.txtS011Crossfall_x6.TabIndex = 5
        '
        'chk011CreateChainageatEnd_x9
        '
        Me.chk011CreateChainageatEnd_x9.BackColor = System.Drawing.SystemColors.Control
        Me.chk011CreateChainageatEnd_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk011CreateChainageatEnd_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk011CreateChainageatEnd_x9.ForeColor = System.Drawing.SystemColors.ControlText
        ' AutoSize is on and no Size is set, so the check box takes its width from its text.
        Me.chk011CreateChainageatEnd_x9.AutoSize = True
        Me.chk011CreateChainageatEnd_x9.Location = New System.Drawing.Point(18, 165)
        Me.chk011CreateChainageatEnd_x9.Name = "chk011CreateChainageatEnd_x9"
        Me.chk011CreateChainageatEnd_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk011CreateChainageatEnd_x9.TabIndex = 8
        Me.chk011CreateChainageatEnd_x9.Text = "Use Design Level for initial XFall"
        Me.chk011CreateChainageatEnd_x9.UseVisualStyleBackColor = False
        ' ResumeLayout(False) skips the immediate layout pass. PerformLayout then runs a single
        ' pass with all fifteen controls in place.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        '
        'cmd011ChainageatSurface_x1
        '
        cmd011ChainageatSurface_x1.BackgroundImage = My.Resources.Resources.pointer
        cmd011ChainageatSurface_x1.BackgroundImageLayout = ImageLayout.Center
        cmd011ChainageatCrossfall_x5.BackgroundImage = My.Resources.Resources.pointer
        cmd011ChainageatCrossfall_x5.BackgroundImageLayout = ImageLayout.Center
        ' Handlers are attached last, so nothing set earlier in this constructor raises dataEditE.
        ' Values a caller writes into these controls after construction, such as filling a text
        ' box or selecting a combo item, do raise it. The lambdas discard sender and event
        ' arguments and are not stored, so RemoveHandler cannot detach them.
        AddHandler txtD011ChainageatSurface_x1.TextChanged, Sub() dataEdit()
        ' Button clicks go to the button methods rather than to dataEdit, so pressing a pointer
        ' button on its own never raises dataEditE.
        AddHandler cmd011ChainageatSurface_x1.Click, Sub() buttonStartclicked()
        AddHandler cbo011CodetoWarp_x2.SelectedIndexChanged, Sub() dataEdit()
        AddHandler cbo011Surface_x3.SelectedIndexChanged, Sub() dataEdit()
        AddHandler cbo011Alignment_x4.SelectedIndexChanged, Sub() dataEdit()
        AddHandler txtD011ChainageatCrossfall_x5.TextChanged, Sub() dataEdit()
        AddHandler cmd011ChainageatCrossfall_x5.Click, Sub() buttonEndclicked()
        AddHandler txtS011Crossfall_x6.TextChanged, Sub() dataEdit()
        ' The check box joins the same change funnel, so toggling it once raises dataEditE once.
        AddHandler chk011CreateChainageatEnd_x9.CheckedChanged, Sub() dataEdit()
    End Sub
    ''' <summary>
    ''' The public WithEvents fields expose each control so that outside code can read and set
    ''' values. No Handles clauses use them here, because all event wiring is done with AddHandler
    ''' in the constructor.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label011_x1 As System.Windows.Forms.Label
    ''' <summary>
    ''' This box and the crossfall chainage box are the only two targets that buttonclick ever hands
    ''' out.
    ''' </summary>
    Public WithEvents txtD011ChainageatSurface_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd011ChainageatSurface_x1 As System.Windows.Forms.Button
    Public WithEvents Label011_x2 As System.Windows.Forms.Label
    Public WithEvents cbo011CodetoWarp_x2 As System.Windows.Forms.ComboBox
    Public WithEvents Label011_x3 As System.Windows.Forms.Label
    Public WithEvents cbo011Surface_x3 As System.Windows.Forms.ComboBox
    Public WithEvents Label011_x4 As System.Windows.Forms.Label
    Public WithEvents cbo011Alignment_x4 As System.Windows.Forms.ComboBox
    Public WithEvents Label011_x5 As System.Windows.Forms.Label
    Public WithEvents txtD011ChainageatCrossfall_x5 As System.Windows.Forms.TextBox
    Public WithEvents cmd011ChainageatCrossfall_x5 As System.Windows.Forms.Button
    Public WithEvents Label011_x6 As System.Windows.Forms.Label
    Public WithEvents txtS011Crossfall_x6 As System.Windows.Forms.TextBox
    Public WithEvents chk011CreateChainageatEnd_x9 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Backing value for fid, first set from classID in the constructor.
    ''' </summary>
    Private _Fid As String

    ''' <summary>
    ''' Returning Nothing from a function typed Double yields 0, so this always returns 0.0 whatever
    ''' state the editor is in.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
        Return Nothing
    End Function

    ''' <summary>
    ''' A plain get and set over _Fid with no checks. A set replaces the value passed to the
    ''' constructor, and any string, including Nothing, is stored as given.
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
