' Builds a fixed editing form on a panel the caller supplies, with a start and end chainage, a
' side, a code and a super selection, and reports user activity through the IEditor2 events. The
' constructor creates twelve controls and adds them to the panel. It lays them out in five
' label-and-input rows, then wires control events to three small relay methods. Any text or
' selection change raises dataEditE with no payload. Each pointer button raises buttonclick
' carrying the text box beside it, so a listener knows which chainage to fill. The classID given
' at construction is kept and exposed through the fid property.
Imports torriRia.modPublics

Public Class clsEd2Tab18
    Implements IEditor2

    ''' <summary>
    ''' Holds the identifier passed to the constructor; it is read and replaced only through the fid
    ''' property.
    ''' </summary>
    Private _Fid As String

    ''' <summary>
    ''' Raised with no arguments whenever any of the five input controls changes, by way of
    ''' dataEdit.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Raised by the two pointer buttons; the argument is the text box on the same row, so one
    ''' listener can serve both chainages.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' Relays a click on the start button as buttonclick with the start chainage text box; the
    ''' listener, not this class, decides what to write into it.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD016StartChainage_x1)
    End Sub
    ''' <summary>
    ''' Same relay for the end row; it passes txtD016EndChainage_x2, so swapping the two targets
    ''' would send picks to the wrong field.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD016EndChainage_x2)
    End Sub
    ''' <summary>
    ''' Single funnel for every change notification; it takes no parameters, which VB accepts as a
    ''' handler for TextChanged and SelectedIndexChanged through relaxed delegate conversion.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Panel1 here is the caller's panel, not the field of the same name; its location, font,
    ''' padding, size and tab index are overwritten below, and classID becomes fid.
    ''' </summary>
    Public Sub New(Panel1 As Panel, classID As String)
        _Fid = classID

        Label016_x1 = New System.Windows.Forms.Label
        txtD016StartChainage_x1 = New System.Windows.Forms.TextBox
        cmd016StartChainage_x1 = New System.Windows.Forms.Button
        Label016_x2 = New System.Windows.Forms.Label
        txtD016EndChainage_x2 = New System.Windows.Forms.TextBox
        cmd016EndChainage_x2 = New System.Windows.Forms.Button
        Label016_x3 = New System.Windows.Forms.Label
        cbo016Side_x3 = New System.Windows.Forms.ComboBox
        Label016_x4 = New System.Windows.Forms.Label
        cbo016Code_x4 = New System.Windows.Forms.ComboBox
        Label016_x5 = New System.Windows.Forms.Label
        cbo016SuperSelection_x5 = New System.Windows.Forms.ComboBox

        ' Layout is suspended while the controls are added and positioned, so the panel arranges
        ' itself once at ResumeLayout and PerformLayout below rather than after each change.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Label016_x1)
        Panel1.Controls.Add(txtD016StartChainage_x1)
        Panel1.Controls.Add(cmd016StartChainage_x1)
        Panel1.Controls.Add(Label016_x2)
        Panel1.Controls.Add(txtD016EndChainage_x2)
        Panel1.Controls.Add(cmd016EndChainage_x2)
        Panel1.Controls.Add(Label016_x3)
        Panel1.Controls.Add(cbo016Side_x3)
        Panel1.Controls.Add(Label016_x4)
        Panel1.Controls.Add(cbo016Code_x4)
        Panel1.Controls.Add(Label016_x5)
        Panel1.Controls.Add(cbo016SuperSelection_x5)

        Panel1.Location = New System.Drawing.Point(29, 99)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        ' A width of 470 leaves room for the widest row: label from 18 to 170, input from 178 to
        ' 370, button from 376 to 398.
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1

        'Start Chainage
        Label016_x1.BackColor = System.Drawing.SystemColors.Control
        Label016_x1.Cursor = System.Windows.Forms.Cursors.Default
        Label016_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label016_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Label016_x1.Location = New System.Drawing.Point(18, 11)
        Label016_x1.Name = "Label016_x1"
        Label016_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label016_x1.Size = New System.Drawing.Size(152, 24)
        Label016_x1.TabIndex = 8
        ' Caption comes from zdat.variableItems.returnString given a number and an English string;
        ' the other three labels use fixed English text.
        Label016_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")

        'Start Chainage
        txtD016StartChainage_x1.AcceptsReturn = True
        txtD016StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        txtD016StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD016StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD016StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        txtD016StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' 0 removes the fixed character limit on what can be typed.
        txtD016StartChainage_x1.MaxLength = 0
        txtD016StartChainage_x1.Name = "txtD016StartChainage_x1"
        txtD016StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD016StartChainage_x1.Size = New System.Drawing.Size(192, 21)
        ' Tab indices interleave across rows: start text 9, end text 10, start button 11, side 12,
        ' code 14, end button 15, super selection 16, so Tab moves through both text boxes before
        ' reaching either button; labels take the remaining numbers but never receive focus.
        txtD016StartChainage_x1.TabIndex = 9

        'button
        cmd016StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        cmd016StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        cmd016StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd016StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        cmd016StartChainage_x1.Location = New System.Drawing.Point(376, 11)
        cmd016StartChainage_x1.Name = "cmd016StartChainage_x1"
        cmd016StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd016StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        cmd016StartChainage_x1.TabIndex = 11
        cmd016StartChainage_x1.UseVisualStyleBackColor = False

        'End chainage
        Label016_x2.BackColor = System.Drawing.SystemColors.Control
        Label016_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label016_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label016_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows sit 24 pixels apart for the chainage rows (11, 35, 59) and 27 apart for the combo
        ' rows (59, 86, 113).
        Label016_x2.Location = New System.Drawing.Point(18, 35)
        Label016_x2.Name = "Label016_x2"
        Label016_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label016_x2.Size = New System.Drawing.Size(152, 24)
        Label016_x2.TabIndex = 13
        Label016_x2.Text = zdat.variableItems.returnString(97, "End Chainage")

        'End chainage
        txtD016EndChainage_x2.AcceptsReturn = True
        txtD016EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        txtD016EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD016EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD016EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        txtD016EndChainage_x2.Location = New System.Drawing.Point(178, 35)
        txtD016EndChainage_x2.MaxLength = 0
        txtD016EndChainage_x2.Name = "txtD016EndChainage_x2"
        txtD016EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD016EndChainage_x2.Size = New System.Drawing.Size(192, 21)
        txtD016EndChainage_x2.TabIndex = 10

        'button
        cmd016EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        cmd016EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        cmd016EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd016EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        cmd016EndChainage_x2.Location = New System.Drawing.Point(376, 35)
        cmd016EndChainage_x2.Name = "cmd016EndChainage_x2"
        cmd016EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd016EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        cmd016EndChainage_x2.TabIndex = 15
        cmd016EndChainage_x2.UseVisualStyleBackColor = False

        'side
        Label016_x3.BackColor = System.Drawing.SystemColors.Control
        Label016_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label016_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label016_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Label016_x3.Location = New System.Drawing.Point(18, 59)
        Label016_x3.Name = "Label016_x3"
        Label016_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label016_x3.Size = New System.Drawing.Size(152, 24)
        Label016_x3.TabIndex = 17
        Label016_x3.Text = "Side"

        'side
        cbo016Side_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo016Side_x3.Location = New System.Drawing.Point(178, 59)
        cbo016Side_x3.Name = "cbo016Side_x3"
        cbo016Side_x3.Size = New System.Drawing.Size(192, 21)
        cbo016Side_x3.TabIndex = 12

        'code
        Label016_x4.BackColor = System.Drawing.SystemColors.Control
        Label016_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label016_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label016_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Label016_x4.Location = New System.Drawing.Point(18, 86)
        Label016_x4.Name = "Label016_x4"
        Label016_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label016_x4.Size = New System.Drawing.Size(152, 24)
        Label016_x4.TabIndex = 18
        Label016_x4.Text = "Code"

        'code
        cbo016Code_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo016Code_x4.Location = New System.Drawing.Point(178, 86)
        cbo016Code_x4.Name = "cbo016Code_x4"
        cbo016Code_x4.Size = New System.Drawing.Size(192, 21)
        cbo016Code_x4.TabIndex = 14

        'SuperSelection
        Label016_x5.BackColor = System.Drawing.SystemColors.Control
        Label016_x5.Cursor = System.Windows.Forms.Cursors.Default
        Label016_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label016_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Label016_x5.Location = New System.Drawing.Point(18, 113)
        Label016_x5.Name = "Label016_x5"
        Label016_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label016_x5.Size = New System.Drawing.Size(152, 24)
        Label016_x5.TabIndex = 19
        Label016_x5.Text = "Super Selection"

        'SuperSelection
        cbo016SuperSelection_x5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo016SuperSelection_x5.Location = New System.Drawing.Point(178, 113)
        cbo016SuperSelection_x5.Name = "cbo016SuperSelection_x5"
        cbo016SuperSelection_x5.Size = New System.Drawing.Size(192, 21)
        cbo016SuperSelection_x5.TabIndex = 16

        ' False skips an immediate layout pass; the explicit PerformLayout that follows then lays
        ' out the panel once, with every control in place.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        'CHANGES
        cmd016StartChainage_x1.BackgroundImage = My.Resources.pointer
        cmd016StartChainage_x1.BackgroundImageLayout = ImageLayout.Center

        cmd016EndChainage_x2.BackgroundImage = My.Resources.pointer
        cmd016EndChainage_x2.BackgroundImageLayout = ImageLayout.Center

        ' Handlers are attached last, so nothing done earlier in the constructor raises dataEditE
        ' or buttonclick.
        AddHandler txtD016StartChainage_x1.TextChanged, AddressOf dataEdit
        AddHandler cmd016StartChainage_x1.Click, AddressOf buttonStartclicked

        AddHandler txtD016EndChainage_x2.TextChanged, AddressOf dataEdit
        AddHandler cmd016EndChainage_x2.Click, AddressOf buttonEndclicked

        ' Combos report through SelectedIndexChanged, so picking the item that is already selected
        ' raises nothing.
        AddHandler cbo016Side_x3.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo016Code_x4.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo016SuperSelection_x5.SelectedIndexChanged, AddressOf dataEdit

    End Sub

    Public WithEvents Panel1 As Panel
    Public WithEvents Label016_x1 As Label
    Public WithEvents txtD016StartChainage_x1 As TextBox
    Public WithEvents cmd016StartChainage_x1 As Button
    Public WithEvents Label016_x2 As Label
    Public WithEvents txtD016EndChainage_x2 As TextBox
    Public WithEvents cmd016EndChainage_x2 As Button
    Public WithEvents Label016_x3 As Label
    Public WithEvents cbo016Side_x3 As ComboBox
    Public WithEvents Label016_x4 As Label
    Public WithEvents cbo016Code_x4 As ComboBox
    Public WithEvents Label016_x5 As Label
    Public WithEvents cbo016SuperSelection_x5 As ComboBox

    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
    End Function
    ''' <summary>
    ''' Exposes the constructor's classID; setting it only replaces the stored string and raises no
    ''' event.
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
