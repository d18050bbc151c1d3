''' <summary>
''' Builds an editing section inside a panel handed in by the caller: a method drop-down, start and
''' end chainage text boxes each paired with a pick button, and a spare text box. Any change to the
''' drop-down or to one of the text boxes goes through dataEdit, which raises dataEditE so a host
''' listening on the IEditor2 events learns the data changed. The two pick buttons raise buttonclick
''' carrying their own text box, so the host can write a value straight into it. The constructor
''' must run first, because it creates the controls and wires every handler. The id passed at
''' construction is kept and exposed through fid.
''' </summary>
Public Class clsEd2Tab50
    Implements IEditor2

#Region "Class Level Variables"
    ''' <summary>
    ''' Holds the id given to the constructor; fid reads and replaces it with no checks, so Nothing
    ''' is accepted.
    ''' </summary>
    Private _Fid As String
#End Region


#Region "Events"

    ''' <summary>
    ''' Raised with no arguments, so a listener cannot tell which control changed and has to reread
    ''' the controls itself.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Passing the text box lets one host handler serve both pick buttons and fill the matching
    ''' box.
    ''' </summary>
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick


    ''' <summary>
    ''' Hooked to the start button's Click in the constructor; relaxed delegate conversion drops the
    ''' sender and EventArgs, since this Sub takes no parameters.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD048StartChainage_x2)
    End Sub

    ''' <summary>
    ''' Same wiring as the start button, but hands over the end text box.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD048EndChainage_x3)
    End Sub

    ''' <summary>
    ''' Shared by SelectedIndexChanged and the three TextChanged events. TextChanged also fires when
    ''' code sets Text, so a host that fills a box after buttonclick also triggers dataEditE.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub


#End Region

#Region "Class constructors"


    ''' <summary>
    ''' The Panel1 parameter hides the field of the same name inside New, so all panel settings here
    ''' apply to the caller's panel. Its name, font, padding, tab index, location (31,120) and size
    ''' (470x231) are overwritten.
    ''' </summary>
    Public Sub New(Panel1 As Panel, classID As String)
        Me._Fid = classID

        Me.Label048_x1 = New System.Windows.Forms.Label()
        Me.cbo048Method_x1 = New System.Windows.Forms.ComboBox()
        Me.Label048_x2 = New System.Windows.Forms.Label()
        Me.txtD048StartChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd048StartChainage_x2 = New System.Windows.Forms.Button()
        Me.Label048_x3 = New System.Windows.Forms.Label()
        Me.txtD048EndChainage_x3 = New System.Windows.Forms.TextBox()
        Me.cmd048EndChainage_x3 = New System.Windows.Forms.Button()
        Me.Label048_x4 = New System.Windows.Forms.Label()
        Me.txtS048Spare3_x4 = New System.Windows.Forms.TextBox()

        ' Layout stays suspended while ten controls are added and styled, then ResumeLayout(False)
        ' and PerformLayout run one layout pass at the end.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Me.Label048_x1)
        Panel1.Controls.Add(Me.cbo048Method_x1)
        Panel1.Controls.Add(Me.Label048_x2)
        Panel1.Controls.Add(Me.txtD048StartChainage_x2)
        Panel1.Controls.Add(Me.cmd048StartChainage_x2)
        Panel1.Controls.Add(Me.Label048_x3)
        Panel1.Controls.Add(Me.txtD048EndChainage_x3)
        Panel1.Controls.Add(Me.cmd048EndChainage_x3)
        Panel1.Controls.Add(Me.Label048_x4)
        Panel1.Controls.Add(Me.txtS048Spare3_x4)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(31, 120)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        '
        'Label048_x1
        '
        Me.Label048_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label048_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label048_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label048_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' The grid used throughout puts labels at x 18, inputs at x 178 and buttons at x 336, with
        ' rows at y 11, 35, 59 and 83, which are 24 pixels apart.
        Me.Label048_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label048_x1.Name = "Label048_x1"
        Me.Label048_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label048_x1.Size = New System.Drawing.Size(152, 24)
        ' TabIndex values do not follow screen order. Tab moves combo 8, start box 9, end box 11,
        ' start button 12, spare box 13, end button 15, so keyboard focus reaches the end box
        ' before the start button.
        Me.Label048_x1.TabIndex = 7
        Me.Label048_x1.Text = "Method"
        '
        'cbo048Method_x1
        '
        Me.cbo048Method_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo048Method_x1.Location = New System.Drawing.Point(178, 11)
        Me.cbo048Method_x1.Name = "cbo048Method_x1"
        Me.cbo048Method_x1.Size = New System.Drawing.Size(152, 21)
        Me.cbo048Method_x1.TabIndex = 8
        '
        'Label048_x2
        '
        Me.Label048_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label048_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label048_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label048_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label048_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label048_x2.Name = "Label048_x2"
        Me.Label048_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label048_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label048_x2.TabIndex = 10
        ' The label text comes from modPublics.zdat.variableItems.returnString, called with a
        ' number and an English string. The Method and Spare3 labels use fixed text.
        Me.Label048_x2.Text = modPublics.zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD048StartChainage_x2
        '
        Me.txtD048StartChainage_x2.AcceptsReturn = True
        Me.txtD048StartChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD048StartChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD048StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD048StartChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD048StartChainage_x2.Location = New System.Drawing.Point(178, 35)
        ' A MaxLength of 0 sets no explicit character cap on the box.
        Me.txtD048StartChainage_x2.MaxLength = 0
        Me.txtD048StartChainage_x2.Name = "txtD048StartChainage_x2"
        Me.txtD048StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD048StartChainage_x2.Size = New System.Drawing.Size(152, 21)
        Me.txtD048StartChainage_x2.TabIndex = 9
        '
        'cmd048StartChainage_x2
        '
        Me.cmd048StartChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd048StartChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd048StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd048StartChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd048StartChainage_x2.Location = New System.Drawing.Point(336, 35)
        Me.cmd048StartChainage_x2.Name = "cmd048StartChainage_x2"
        Me.cmd048StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' The buttons are 22x22 and have no text; the pointer image set after layout is their only
        ' visible content.
        Me.cmd048StartChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd048StartChainage_x2.TabIndex = 12
        Me.cmd048StartChainage_x2.UseVisualStyleBackColor = False
        '
        'Label048_x3
        '
        Me.Label048_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label048_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label048_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label048_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label048_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label048_x3.Name = "Label048_x3"
        Me.Label048_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label048_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label048_x3.TabIndex = 14
        ' Uses the same returnString lookup as the start label, with its own number and default
        ' text.
        Me.Label048_x3.Text = modPublics.zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD048EndChainage_x3
        '
        Me.txtD048EndChainage_x3.AcceptsReturn = True
        Me.txtD048EndChainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD048EndChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD048EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD048EndChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD048EndChainage_x3.Location = New System.Drawing.Point(178, 59)
        Me.txtD048EndChainage_x3.MaxLength = 0
        Me.txtD048EndChainage_x3.Name = "txtD048EndChainage_x3"
        Me.txtD048EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD048EndChainage_x3.Size = New System.Drawing.Size(152, 21)
        Me.txtD048EndChainage_x3.TabIndex = 11
        '
        'cmd048EndChainage_x3
        '
        Me.cmd048EndChainage_x3.BackColor = System.Drawing.SystemColors.Control
        Me.cmd048EndChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd048EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd048EndChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd048EndChainage_x3.Location = New System.Drawing.Point(336, 59)
        Me.cmd048EndChainage_x3.Name = "cmd048EndChainage_x3"
        Me.cmd048EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd048EndChainage_x3.Size = New System.Drawing.Size(22, 22)
        Me.cmd048EndChainage_x3.TabIndex = 15
        Me.cmd048EndChainage_x3.UseVisualStyleBackColor = False
        '
        'Label048_x4
        '
        Me.Label048_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label048_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label048_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label048_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label048_x4.Location = New System.Drawing.Point(18, 83)
        Me.Label048_x4.Name = "Label048_x4"
        Me.Label048_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label048_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label048_x4.TabIndex = 16
        Me.Label048_x4.Text = "Spare3"
        '
        'txtS048Spare3_x4
        '
        Me.txtS048Spare3_x4.AcceptsReturn = True
        Me.txtS048Spare3_x4.BackColor = System.Drawing.SystemColors.Window
        Me.txtS048Spare3_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS048Spare3_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS048Spare3_x4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS048Spare3_x4.Location = New System.Drawing.Point(178, 83)
        Me.txtS048Spare3_x4.MaxLength = 0
        Me.txtS048Spare3_x4.Name = "txtS048Spare3_x4"
        Me.txtS048Spare3_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS048Spare3_x4.Size = New System.Drawing.Size(152, 21)
        ' The spare box has TabIndex 13, which places it between the start button and the end
        ' button in tab order.
        Me.txtS048Spare3_x4.TabIndex = 13
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' Both pick buttons show the same pointer resource, centred and not stretched.
        cmd048StartChainage_x2.BackgroundImage = My.Resources.pointer
        cmd048StartChainage_x2.BackgroundImageLayout = ImageLayout.Center
        cmd048EndChainage_x3.BackgroundImage = My.Resources.pointer
        cmd048EndChainage_x3.BackgroundImageLayout = ImageLayout.Center

        ' Handlers are attached only after every property is set, so building the controls does
        ' not raise dataEditE during construction.
        AddHandler cbo048Method_x1.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtD048StartChainage_x2.TextChanged, AddressOf dataEdit
        ' Button clicks go to separate Subs so each one can send its own text box with
        ' buttonclick.
        AddHandler cmd048StartChainage_x2.Click, AddressOf buttonStartclicked
        AddHandler txtD048EndChainage_x3.TextChanged, AddressOf dataEdit
        AddHandler cmd048EndChainage_x3.Click, AddressOf buttonEndclicked
        AddHandler txtS048Spare3_x4.TextChanged, AddressOf dataEdit
    End Sub


#End Region

    Public WithEvents Panel1 As System.Windows.Forms.Panel

    Public WithEvents Label048_x1 As System.Windows.Forms.Label

    Public WithEvents cbo048Method_x1 As System.Windows.Forms.ComboBox

    Public WithEvents Label048_x2 As System.Windows.Forms.Label

    ''' <summary>
    ''' Public so the host can read and write the value directly; this same instance is what
    ''' buttonclick delivers for the start button.
    ''' </summary>
    Public WithEvents txtD048StartChainage_x2 As System.Windows.Forms.TextBox

    Public WithEvents cmd048StartChainage_x2 As System.Windows.Forms.Button

    Public WithEvents Label048_x3 As System.Windows.Forms.Label

    ''' <summary>
    ''' The end box is the instance buttonclick delivers when the end button is pressed.
    ''' </summary>
    Public WithEvents txtD048EndChainage_x3 As TextBox

    Public WithEvents cmd048EndChainage_x3 As Button

    Public WithEvents Label048_x4 As Label

    Public WithEvents txtS048Spare3_x4 As TextBox

    ''' <summary>
    ''' The body is empty, so it returns 0, the default for Double.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Reads and replaces the id stored at construction; setting it changes no control.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            Return Me._Fid
        End Get
        Set(value As String)
            Me._Fid = value
        End Set
    End Property

End Class
