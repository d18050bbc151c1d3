' Builds a fixed editing form of four labelled inputs inside a panel supplied by the caller, and
' reports user activity through the IEditor2 events instead of handling it itself. The constructor
' creates the controls, adds them to the panel, lays them out, and then attaches handlers. Any
' edit to either text box or either drop-down list funnels through dataEdit into dataEditE. Each
' small button raises buttonclick with the text box on its own row, so a listener can fill that
' box. The identifier passed at construction is held in _Fid and exposed through fid.
Imports System.Windows.Forms

Public Class clsEd2Tab43
    Implements torriRia.IEditor2


    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label041_x1 As System.Windows.Forms.Label
    Public WithEvents txtD041StartChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd041StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents Label041_x2 As System.Windows.Forms.Label
    Public WithEvents txtD041ReverseChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd041ReverseChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label041_x3 As System.Windows.Forms.Label
    Public WithEvents cbo041TableName_x3 As System.Windows.Forms.ComboBox
    Public WithEvents Label041_x4 As System.Windows.Forms.Label
    Public WithEvents cbo041Side_x4 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Set from the classID constructor argument and replaceable later through fid; nothing else in
    ''' this class reads it.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' Raised with no arguments, so a listener learns that something changed but not which control
    ''' or what value.
    ''' </summary>
    Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Carries the target text box rather than the button, so one handler can serve both rows by
    ''' writing into whichever box it receives.
    ''' </summary>
    Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' Pairs the first button with the start text box; swapping the argument here or in
    ''' buttonEndclicked would make a listener fill the wrong row.
    ''' </summary>
    Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD041StartChainage_x1)
    End Sub
    Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD041ReverseChainage_x2)
    End Sub
    ''' <summary>
    ''' Shared relay for all four inputs. Text boxes raise TextChanged on every keystroke and when
    ''' Text is set from code, and the drop-down lists raise SelectedIndexChanged on code-driven
    ''' selection too, so filling the form from code also raises dataEditE.
    ''' </summary>
    Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' The body assigns nothing, so every call returns 0, the default for Double.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements torriRia.IEditor2.Editor2Dummy
    End Function

    ''' <summary>
    ''' Inside this constructor, Panel1 means the parameter, which shadows the field of the same
    ''' name. The panel's own position, size and font are therefore set on the caller's panel.
    ''' </summary>
    Public Sub New(ByVal Panel1 As System.Windows.Forms.Panel, ByVal classID As String)
        MyBase.New()
        _Fid = classID

        Me.Label041_x1 = New System.Windows.Forms.Label
        Me.txtD041StartChainage_x1 = New System.Windows.Forms.TextBox
        Me.cmd041StartChainage_x1 = New System.Windows.Forms.Button
        Me.Label041_x2 = New System.Windows.Forms.Label
        Me.txtD041ReverseChainage_x2 = New System.Windows.Forms.TextBox
        Me.cmd041ReverseChainage_x2 = New System.Windows.Forms.Button
        Me.Label041_x3 = New System.Windows.Forms.Label
        Me.cbo041TableName_x3 = New System.Windows.Forms.ComboBox
        Me.Label041_x4 = New System.Windows.Forms.Label
        Me.cbo041Side_x4 = New System.Windows.Forms.ComboBox
        ' Layout is suspended while controls are added and sized. ResumeLayout(False) then skips
        ' the pending pass, and PerformLayout forces a single pass once everything is in place.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Label041_x1)
        Panel1.Controls.Add(txtD041StartChainage_x1)
        Panel1.Controls.Add(cmd041StartChainage_x1)
        Panel1.Controls.Add(Label041_x2)
        Panel1.Controls.Add(txtD041ReverseChainage_x2)
        Panel1.Controls.Add(cmd041ReverseChainage_x2)
        Panel1.Controls.Add(Label041_x3)
        Panel1.Controls.Add(cbo041TableName_x3)
        Panel1.Controls.Add(Label041_x4)
        Panel1.Controls.Add(cbo041Side_x4)
        ' 
        'generateControlsTab4_3
        ' 
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' The panel is 470 wide with 5 of padding. The widest row ends at 462 (178 + 284 for the
        ' drop-down lists), which leaves 8 to the right edge.
        Panel1.Location = New System.Drawing.Point(11, 75)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        ' 
        'Label041_x1
        ' 
        Label041_x1.BackColor = System.Drawing.SystemColors.Control
        Label041_x1.Cursor = System.Windows.Forms.Cursors.Default
        Label041_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label041_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows sit at y = 11, 35, 59 and 83, a step of 24 that equals the label height, so labels
        ' stack without gaps. Labels span x 18 to 170, and inputs start at 178.
        Label041_x1.Location = New System.Drawing.Point(18, 11)
        Label041_x1.Name = "Label041_x1"
        Label041_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label041_x1.Size = New System.Drawing.Size(152, 24)
        Label041_x1.TabIndex = 7
        ' Only this label takes its text from a call. The other three labels use fixed English
        ' text.
        Label041_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
        ' 
        'txtD041StartChainage_x1
        ' 
        txtD041StartChainage_x1.AcceptsReturn = True
        txtD041StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        txtD041StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD041StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD041StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        ' Text boxes span 178 to 434 (178 + 256), and the buttons start at 440. The 6-pixel gap
        ' leaves room for each button beside its box on the same row.
        txtD041StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        txtD041StartChainage_x1.MaxLength = 0
        txtD041StartChainage_x1.Name = "txtD041StartChainage_x1"
        txtD041StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD041StartChainage_x1.Size = New System.Drawing.Size(256, 21)
        ' Tab order among focusable controls is start text 8, reverse text 9, start button 10,
        ' table list 11, side list 13, reverse button 14. Focus therefore moves through both text
        ' boxes before either button, and leaves the reverse button for last.
        txtD041StartChainage_x1.TabIndex = 8
        ' 
        'cmd041StartChainage_x1
        ' 
        cmd041StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        cmd041StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        cmd041StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd041StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' A 22 by 22 button at x 440 ends at 462, the same right edge as the drop-down lists
        ' below.
        cmd041StartChainage_x1.Location = New System.Drawing.Point(440, 11)
        cmd041StartChainage_x1.Name = "cmd041StartChainage_x1"
        cmd041StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd041StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        cmd041StartChainage_x1.TabIndex = 10
        cmd041StartChainage_x1.UseVisualStyleBackColor = False
        ' 
        'Label041_x2
        ' 
        Label041_x2.BackColor = System.Drawing.SystemColors.Control
        Label041_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label041_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label041_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Label041_x2.Location = New System.Drawing.Point(18, 35)
        Label041_x2.Name = "Label041_x2"
        Label041_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label041_x2.Size = New System.Drawing.Size(152, 24)
        Label041_x2.TabIndex = 12
        Label041_x2.Text = "Reverse Chainage"
        ' 
        'txtD041ReverseChainage_x2
        ' 
        txtD041ReverseChainage_x2.AcceptsReturn = True
        txtD041ReverseChainage_x2.BackColor = System.Drawing.SystemColors.Window
        txtD041ReverseChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD041ReverseChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD041ReverseChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        txtD041ReverseChainage_x2.Location = New System.Drawing.Point(178, 35)
        txtD041ReverseChainage_x2.MaxLength = 0
        txtD041ReverseChainage_x2.Name = "txtD041ReverseChainage_x2"
        txtD041ReverseChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD041ReverseChainage_x2.Size = New System.Drawing.Size(256, 21)
        txtD041ReverseChainage_x2.TabIndex = 9
        ' 
        'cmd041ReverseChainage_x2
        ' 
        cmd041ReverseChainage_x2.BackColor = System.Drawing.SystemColors.Control
        cmd041ReverseChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        cmd041ReverseChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd041ReverseChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        cmd041ReverseChainage_x2.Location = New System.Drawing.Point(440, 35)
        cmd041ReverseChainage_x2.Name = "cmd041ReverseChainage_x2"
        cmd041ReverseChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd041ReverseChainage_x2.Size = New System.Drawing.Size(22, 22)
        cmd041ReverseChainage_x2.TabIndex = 14
        cmd041ReverseChainage_x2.UseVisualStyleBackColor = False
        ' 
        'Label041_x3
        ' 
        Label041_x3.BackColor = System.Drawing.SystemColors.Control
        Label041_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label041_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label041_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Label041_x3.Location = New System.Drawing.Point(18, 59)
        Label041_x3.Name = "Label041_x3"
        Label041_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label041_x3.Size = New System.Drawing.Size(152, 24)
        Label041_x3.TabIndex = 15
        Label041_x3.Text = "Table Name"
        ' 
        'cbo041TableName_x3
        ' 
        cbo041TableName_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo041TableName_x3.Location = New System.Drawing.Point(178, 59)
        cbo041TableName_x3.Name = "cbo041TableName_x3"
        cbo041TableName_x3.Size = New System.Drawing.Size(284, 21)
        cbo041TableName_x3.TabIndex = 11
        ' 
        'Label041_x4
        ' 
        Label041_x4.BackColor = System.Drawing.SystemColors.Control
        Label041_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label041_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label041_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Label041_x4.Location = New System.Drawing.Point(18, 83)
        Label041_x4.Name = "Label041_x4"
        Label041_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label041_x4.Size = New System.Drawing.Size(152, 24)
        Label041_x4.TabIndex = 16
        Label041_x4.Text = "Side"
        ' 
        'cbo041Side_x4
        ' 
        cbo041Side_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo041Side_x4.Location = New System.Drawing.Point(178, 83)
        cbo041Side_x4.Name = "cbo041Side_x4"
        cbo041Side_x4.Size = New System.Drawing.Size(284, 21)
        cbo041Side_x4.TabIndex = 13
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' Both buttons show the same resource image. Center places it at its own size within the
        ' 22-pixel button without stretching it.
        cmd041StartChainage_x1.BackgroundImage = My.Resources.pointer
        cmd041StartChainage_x1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        cmd041ReverseChainage_x2.BackgroundImage = My.Resources.pointer
        cmd041ReverseChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center


        ' Handlers are attached only after all properties are set. Setting properties earlier
        ' cannot fire dataEdit during construction. Each handler is an anonymous lambda, so
        ' RemoveHandler with a new lambda will not detach it.
        AddHandler txtD041StartChainage_x1.TextChanged, Sub() dataEdit()
        ' Button clicks go through buttonStartclicked and buttonEndclicked rather than raising
        ' buttonclick directly, so the box-to-button pairing lives in one place.
        AddHandler cmd041StartChainage_x1.Click, Sub() buttonStartclicked()
        AddHandler txtD041ReverseChainage_x2.TextChanged, Sub() dataEdit()
        AddHandler cmd041ReverseChainage_x2.Click, Sub() buttonEndclicked()

        ' Both drop-down lists report through the same dataEdit path as the text boxes, so
        ' listeners cannot tell a selection change from a typed edit.
        AddHandler cbo041TableName_x3.SelectedIndexChanged, Sub() dataEdit()
        AddHandler cbo041Side_x4.SelectedIndexChanged, Sub() dataEdit()

    End Sub

    ''' <summary>
    ''' Reads and writes the same _Fid set by the constructor. Assigning it does not raise dataEditE
    ''' or touch any control.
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
