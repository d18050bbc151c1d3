' Builds a four-row input editor (start chainage, end chainage, table name, string prefix) inside
' a panel supplied by the caller, and exposes it through IEditor2. The constructor creates the
' controls, adds them to that panel, fixes their layout and then wires them up. Every edit goes
' through dataEdit, which raises dataEditE. Each pointer button goes through buttonStartclicked or
' buttonEndclicked, which raise buttonclick with the text box beside it. The class itself never
' reads, checks or stores the entered values; listeners read them from the public control fields,
' while fid carries the id given at construction.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class clsEd2Tab39

    Implements IEditor2

    ''' <summary>
    ''' Backing store for fid, first set from the constructor's classID with no check for null or
    ''' empty values, and replaceable later through the property setter.
    ''' </summary>
    Private _Fid As String

    ''' <summary>
    ''' Inside this constructor the parameter Panel1 shadows the field of the same name, so every
    ''' Controls.Add and layout setting below acts on the caller's panel.
    ''' </summary>
    Public Sub New(Panel1 As Panel, classID As String)

            _Fid = classID


        ' Controls are created before anything is added or laid out; the _x1.._x4 suffix groups
        ' each label with the input (and button) on the same row.
        Label037_x1 = New System.Windows.Forms.Label()
        txtD037StartChainage_x1 = New System.Windows.Forms.TextBox()
        cmd037StartChainage_x1 = New System.Windows.Forms.Button()
        Label037_x2 = New System.Windows.Forms.Label()
        txtD037EndChainage_x2 = New System.Windows.Forms.TextBox()
        cmd037EndChainage_x2 = New System.Windows.Forms.Button()
        Label037_x3 = New System.Windows.Forms.Label()
        cbo037TableName_x3 = New System.Windows.Forms.ComboBox()
        Label037_x4 = New System.Windows.Forms.Label()
        txtS037StringPrefix_x4 = New System.Windows.Forms.TextBox()

        ' SuspendLayout batches all the property changes below into one layout pass, ended by
        ' ResumeLayout(False) and PerformLayout after the last control is configured.
        Panel1.SuspendLayout()
        '
        'Panel1
        '
        Panel1.Controls.Add(Label037_x1)
        Panel1.Controls.Add(txtD037StartChainage_x1)
        Panel1.Controls.Add(cmd037StartChainage_x1)
        Panel1.Controls.Add(Label037_x2)
        Panel1.Controls.Add(txtD037EndChainage_x2)
        Panel1.Controls.Add(cmd037EndChainage_x2)
        Panel1.Controls.Add(Label037_x3)
        Panel1.Controls.Add(cbo037TableName_x3)
        Panel1.Controls.Add(Label037_x4)
        Panel1.Controls.Add(txtS037StringPrefix_x4)
        ' The caller's own panel is moved to (48, 121), resized to 470x231 and given this font,
        ' padding and tab index, overriding whatever it had.
        Panel1.Location = New System.Drawing.Point(48, 121)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        '
        'Label037_x1
        '
        Label037_x1.BackColor = System.Drawing.SystemColors.Control
        Label037_x1.Cursor = System.Windows.Forms.Cursors.Default
        Label037_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label037_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows sit at y = 11, 35, 59, 83, a 24-pixel step equal to the label height; columns start
        ' at x = 18 (label, 152 wide), 178 (input, 152 wide, ending at 330) and 336 (button),
        ' leaving a 6-pixel gap.
        Label037_x1.Location = New System.Drawing.Point(18, 11)
        Label037_x1.Name = "Label037_x1"
        Label037_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label037_x1.Size = New System.Drawing.Size(152, 24)
        Label037_x1.TabIndex = 7
        ' The first two captions come from zdat.variableItems.returnString, called with a number
        ' and English text; the last two rows use fixed text instead.
        Label037_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD037StartChainage_x1
        '
        txtD037StartChainage_x1.AcceptsReturn = True
        txtD037StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        txtD037StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD037StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD037StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        txtD037StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' A MaxLength of 0 places no practical limit on how much text the box accepts, so any
        ' length of chainage text can reach listeners.
        txtD037StartChainage_x1.MaxLength = 0
        txtD037StartChainage_x1.Name = "txtD037StartChainage_x1"
        txtD037StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD037StartChainage_x1.Size = New System.Drawing.Size(152, 21)
        ' Among focusable controls, tab order runs start text (8), end text (9), start button
        ' (10), combo (11), prefix text (13), end button (14), which is not the visual row order;
        ' renumber these together if rows change.
        txtD037StartChainage_x1.TabIndex = 8
        '
        'cmd037StartChainage_x1
        '
        cmd037StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        cmd037StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        cmd037StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd037StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        cmd037StartChainage_x1.Location = New System.Drawing.Point(336, 11)
        cmd037StartChainage_x1.Name = "cmd037StartChainage_x1"
        cmd037StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' The button is a 22x22 square with no text; its pointer picture is assigned after layout
        ' resumes.
        cmd037StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        cmd037StartChainage_x1.TabIndex = 10
        cmd037StartChainage_x1.UseVisualStyleBackColor = False
        '
        'Label037_x2
        '
        Label037_x2.BackColor = System.Drawing.SystemColors.Control
        Label037_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label037_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label037_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Label037_x2.Location = New System.Drawing.Point(18, 35)
        Label037_x2.Name = "Label037_x2"
        Label037_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label037_x2.Size = New System.Drawing.Size(152, 24)
        Label037_x2.TabIndex = 12
        Label037_x2.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD037EndChainage_x2
        '
        txtD037EndChainage_x2.AcceptsReturn = True
        txtD037EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        txtD037EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD037EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD037EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        txtD037EndChainage_x2.Location = New System.Drawing.Point(178, 35)
        txtD037EndChainage_x2.MaxLength = 0
        txtD037EndChainage_x2.Name = "txtD037EndChainage_x2"
        txtD037EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD037EndChainage_x2.Size = New System.Drawing.Size(152, 21)
        txtD037EndChainage_x2.TabIndex = 9
        '
        'cmd037EndChainage_x2
        '
        cmd037EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        cmd037EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        cmd037EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd037EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        cmd037EndChainage_x2.Location = New System.Drawing.Point(336, 35)
        cmd037EndChainage_x2.Name = "cmd037EndChainage_x2"
        cmd037EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd037EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        cmd037EndChainage_x2.TabIndex = 14
        cmd037EndChainage_x2.UseVisualStyleBackColor = False
        '
        'Label037_x3
        '
        Label037_x3.BackColor = System.Drawing.SystemColors.Control
        Label037_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label037_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label037_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Label037_x3.Location = New System.Drawing.Point(18, 59)
        Label037_x3.Name = "Label037_x3"
        Label037_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label037_x3.Size = New System.Drawing.Size(152, 24)
        Label037_x3.TabIndex = 15
        Label037_x3.Text = "Table Name"
        '
        'cbo037TableName_x3
        '
        cbo037TableName_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo037TableName_x3.Location = New System.Drawing.Point(178, 59)
        cbo037TableName_x3.Name = "cbo037TableName_x3"
        cbo037TableName_x3.Size = New System.Drawing.Size(152, 21)
        cbo037TableName_x3.TabIndex = 11
        '
        'Label037_x4
        '
        Label037_x4.BackColor = System.Drawing.SystemColors.Control
        Label037_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label037_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label037_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Label037_x4.Location = New System.Drawing.Point(18, 83)
        Label037_x4.Name = "Label037_x4"
        Label037_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label037_x4.Size = New System.Drawing.Size(152, 24)
        Label037_x4.TabIndex = 16
        Label037_x4.Text = "String Prefix"
        '
        'txtS037StringPrefix_x4
        '
        txtS037StringPrefix_x4.AcceptsReturn = True
        txtS037StringPrefix_x4.BackColor = System.Drawing.SystemColors.Window
        txtS037StringPrefix_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS037StringPrefix_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS037StringPrefix_x4.ForeColor = System.Drawing.SystemColors.WindowText
        txtS037StringPrefix_x4.Location = New System.Drawing.Point(178, 83)
        txtS037StringPrefix_x4.MaxLength = 0
        txtS037StringPrefix_x4.Name = "txtS037StringPrefix_x4"
        txtS037StringPrefix_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS037StringPrefix_x4.Size = New System.Drawing.Size(152, 21)
        txtS037StringPrefix_x4.TabIndex = 13
        ' ResumeLayout(False) skips an immediate pass, then PerformLayout runs exactly one layout
        ' over all the controls added above.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' Both buttons show the same resource picture, centred because the button is smaller than
        ' a typical image would need to fill.
        cmd037StartChainage_x1.BackgroundImage = My.Resources.Resources.pointer
        cmd037StartChainage_x1.BackgroundImageLayout = ImageLayout.Center

        cmd037EndChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        cmd037EndChainage_x2.BackgroundImageLayout = ImageLayout.Center

        ' The lambdas drop sender and event args. TextChanged fires on every keystroke and also
        ' when code assigns Text, so filling the fields programmatically raises dataEditE once per
        ' field as well.
        AddHandler txtD037StartChainage_x1.TextChanged, Sub() dataEdit()
        ' The click is routed through the interface method rather than raising the event here, so
        ' calling buttonStartclicked directly behaves exactly like a user click.
        AddHandler cmd037StartChainage_x1.Click, Sub() buttonStartclicked()
        AddHandler txtD037EndChainage_x2.TextChanged, Sub() dataEdit()
        AddHandler cmd037EndChainage_x2.Click, Sub() buttonEndclicked()
        ' SelectedIndexChanged also fires when the index is set from code or the list is refilled,
        ' again raising dataEditE.
        AddHandler cbo037TableName_x3.SelectedIndexChanged, Sub() dataEdit()
        AddHandler txtS037StringPrefix_x4.TextChanged, Sub() dataEdit()

    End Sub

    ''' <summary>
    ''' Returning Nothing from a Double function yields 0.0, so this interface member always returns
    ''' zero.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
        Return Nothing
    End Function
    ''' <summary>
    ''' Plain get/set over _Fid with no event raised, so changing fid does not notify dataEditE
    ''' listeners.
    ''' </summary>
    Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            _Fid = value
        End Set
    End Property

    ''' <summary>
    ''' Carries no arguments; a listener must read the current values itself from the public control
    ''' fields.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Passes the text box paired with the pressed button, so a handler can write a picked value
    ''' straight into that row; for example, clicking the end button passes txtD037EndChainage_x2.
    ''' </summary>
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick


    ''' <summary>
    ''' Only the start and end chainage rows have buttons; the table name and prefix rows never
    ''' raise buttonclick.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD037StartChainage_x1)
    End Sub
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD037EndChainage_x2)
    End Sub
    ''' <summary>
    ''' Single raise point for dataEditE, shared by all four inputs' change handlers wired in the
    ''' constructor.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

#Region "Windows Form Designer generated code "
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label037_x1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Controls are public WithEvents fields, so outside code can read and set their values
    ''' directly; setting Text or the selection this way still triggers the change handlers above.
    ''' </summary>
    Public WithEvents txtD037StartChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd037StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents Label037_x2 As System.Windows.Forms.Label
    Public WithEvents txtD037EndChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd037EndChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label037_x3 As System.Windows.Forms.Label
    Public WithEvents cbo037TableName_x3 As System.Windows.Forms.ComboBox
    Public WithEvents Label037_x4 As System.Windows.Forms.Label
    Public WithEvents txtS037StringPrefix_x4 As System.Windows.Forms.TextBox
#End Region
End Class
