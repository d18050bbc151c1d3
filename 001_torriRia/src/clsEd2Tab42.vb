' Builds a small editing form (two text boxes, each with a pointer button beside it, and two
' drop-down lists, each with a label) inside a panel the caller passes in, and reports user
' activity through the IEditor2 events. Every text change or selection change goes through
' dataEdit, which raises dataEditE. Each button raises buttonclick and passes the text box beside
' it, so a listener can write a value into that box. The controls are public fields, so outside
' code reads them and fills the lists; the class itself keeps only an id string.
Option Explicit On
Option Strict On

Imports System.Drawing
Imports System.Windows.Forms
Imports torriRia.modPublics

Public Class clsEd2Tab42
    Implements IEditor2
    ''' <summary>
    ''' Set from the constructor's classID and read or replaced through the fid property, with no
    ''' checks on the value.
    ''' </summary>
    Private _Fid As String
    ' code begins
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label040_x1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Paired with cmd040StartChainage_x1: clicking that button raises buttonclick carrying this
    ''' box.
    ''' </summary>
    Public WithEvents txtD040StartChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd040StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents Label040_x2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Paired with cmd040ReverseChainage_x2 in the same way as the start box and button.
    ''' </summary>
    Public WithEvents txtD040ReverseChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd040ReverseChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label040_x3 As System.Windows.Forms.Label
    Public WithEvents cbo040TableName_x3 As System.Windows.Forms.ComboBox
    Public WithEvents Label040_x4 As System.Windows.Forms.Label
    Public WithEvents cbo040Side_x4 As System.Windows.Forms.ComboBox

    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' The TextBox argument tells the listener which box the clicked button belongs to, so one
    ''' handler can serve both buttons.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' Run by the start button's Click handler, it forwards the start chainage text box rather than
    ''' the button.
    ''' </summary>
    Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(Me.txtD040StartChainage_x1)
    End Sub

    ''' <summary>
    ''' Run by the reverse button's Click handler, it forwards the reverse chainage text box.
    ''' </summary>
    Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(Me.txtD040ReverseChainage_x2)
    End Sub
    ''' <summary>
    ''' All four edit notifications arrive here with no argument, so a dataEditE listener cannot
    ''' tell which control changed and must re-read all of them.
    ''' </summary>
    Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Order matters: controls are created, added to the panel and positioned while layout is
    ''' suspended, then images are set, and the handlers are attached last so that nothing done
    ''' during setup raises dataEditE or buttonclick.
    ''' </summary>
    Public Sub New(ByVal Panel1 As System.Windows.Forms.Panel, ByVal classID As String)
        MyBase.New()
        _Fid = classID
        Me.Label040_x1 = New System.Windows.Forms.Label
        Me.txtD040StartChainage_x1 = New System.Windows.Forms.TextBox
        Me.cmd040StartChainage_x1 = New System.Windows.Forms.Button
        Me.Label040_x2 = New System.Windows.Forms.Label
        Me.txtD040ReverseChainage_x2 = New System.Windows.Forms.TextBox
        Me.cmd040ReverseChainage_x2 = New System.Windows.Forms.Button
        Me.Label040_x3 = New System.Windows.Forms.Label
        Me.cbo040TableName_x3 = New System.Windows.Forms.ComboBox
        Me.Label040_x4 = New System.Windows.Forms.Label
        Me.cbo040Side_x4 = New System.Windows.Forms.ComboBox

        ' Suspending layout lets the ten controls be added and sized without a layout pass after
        ' each change.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Me.Label040_x1)
        Panel1.Controls.Add(Me.txtD040StartChainage_x1)
        Panel1.Controls.Add(Me.cmd040StartChainage_x1)
        Panel1.Controls.Add(Me.Label040_x2)
        Panel1.Controls.Add(Me.txtD040ReverseChainage_x2)
        Panel1.Controls.Add(Me.cmd040ReverseChainage_x2)
        Panel1.Controls.Add(Me.Label040_x3)
        Panel1.Controls.Add(Me.cbo040TableName_x3)
        Panel1.Controls.Add(Me.Label040_x4)
        Panel1.Controls.Add(Me.cbo040Side_x4)
        ' The constructor overwrites the caller's panel font, position, name, padding, size and
        ' tab index, so settings made on the panel before New are lost.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(52, 127)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1

        Label040_x1.BackColor = System.Drawing.SystemColors.Control
        Label040_x1.Cursor = System.Windows.Forms.Cursors.Default
        Label040_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label040_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Labels sit in a column at x=18, width 152; inputs start at x=178, and the pointer
        ' buttons at x=440, width 22, end at 462, the same right edge as the table combo
        ' (178+284).
        Label040_x1.Location = New System.Drawing.Point(18, 11)
        Label040_x1.Name = "Label040_x1"
        Label040_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label040_x1.Size = New System.Drawing.Size(152, 24)
        ' Inputs take tab order 0 to 5 (start box, start button, reverse box, reverse button,
        ' table list, side list); the labels get higher indexes.
        Label040_x1.TabIndex = 7
        ' Only this label takes its text from returnString; the other three labels use literal
        ' text.
        Label040_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")

        txtD040StartChainage_x1.AcceptsReturn = True
        txtD040StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        txtD040StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD040StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD040StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        txtD040StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' A MaxLength of 0 sets no application limit on the entry's length.
        txtD040StartChainage_x1.MaxLength = 0
        txtD040StartChainage_x1.Name = "txtD040StartChainage_x1"
        txtD040StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD040StartChainage_x1.Size = New System.Drawing.Size(256, 21)
        txtD040StartChainage_x1.TabIndex = 0

        cmd040StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        cmd040StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        cmd040StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd040StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        cmd040StartChainage_x1.Location = New System.Drawing.Point(440, 10)
        cmd040StartChainage_x1.Name = "cmd040StartChainage_x1"
        cmd040StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd040StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        cmd040StartChainage_x1.TabIndex = 1
        cmd040StartChainage_x1.UseVisualStyleBackColor = False

        Label040_x2.BackColor = System.Drawing.SystemColors.Control
        Label040_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label040_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label040_x2.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows are 24 pixels apart (y=11, 35, 59); the Side row at y=86 is 27 below the Table row.
        Label040_x2.Location = New System.Drawing.Point(18, 35)
        Label040_x2.Name = "Label040_x2"
        Label040_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label040_x2.Size = New System.Drawing.Size(152, 24)
        Label040_x2.TabIndex = 12
        Label040_x2.Text = "Reverse Chainage "

        txtD040ReverseChainage_x2.AcceptsReturn = True
        txtD040ReverseChainage_x2.BackColor = System.Drawing.SystemColors.Window
        txtD040ReverseChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD040ReverseChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD040ReverseChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        txtD040ReverseChainage_x2.Location = New System.Drawing.Point(178, 35)
        txtD040ReverseChainage_x2.MaxLength = 0
        txtD040ReverseChainage_x2.Name = "txtD040ReverseChainage_x2"
        txtD040ReverseChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD040ReverseChainage_x2.Size = New System.Drawing.Size(256, 21)
        txtD040ReverseChainage_x2.TabIndex = 2

        cmd040ReverseChainage_x2.BackColor = System.Drawing.SystemColors.Control
        cmd040ReverseChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        cmd040ReverseChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd040ReverseChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        cmd040ReverseChainage_x2.Location = New System.Drawing.Point(440, 34)
        cmd040ReverseChainage_x2.Name = "cmd040ReverseChainage_x2"
        cmd040ReverseChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd040ReverseChainage_x2.Size = New System.Drawing.Size(22, 22)
        cmd040ReverseChainage_x2.TabIndex = 3
        cmd040ReverseChainage_x2.UseVisualStyleBackColor = False

        Label040_x3.BackColor = System.Drawing.SystemColors.Control
        Label040_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label040_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label040_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Label040_x3.Location = New System.Drawing.Point(18, 59)
        Label040_x3.Name = "Label040_x3"
        Label040_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label040_x3.Size = New System.Drawing.Size(152, 24)
        Label040_x3.TabIndex = 15
        Label040_x3.Text = "Table Name"

        ' DropDownList lets the user pick only existing items, and New adds none, so this list
        ' stays empty and raises SelectedIndexChanged only after outside code fills it.
        cbo040TableName_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo040TableName_x3.Location = New System.Drawing.Point(178, 59)
        cbo040TableName_x3.Name = "cbo040TableName_x3"
        cbo040TableName_x3.Size = New System.Drawing.Size(284, 21)
        cbo040TableName_x3.TabIndex = 4

        Label040_x4.BackColor = System.Drawing.SystemColors.Control
        Label040_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label040_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label040_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Label040_x4.Location = New System.Drawing.Point(18, 86)
        Label040_x4.Name = "Label040_x4"
        Label040_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label040_x4.Size = New System.Drawing.Size(152, 24)
        Label040_x4.TabIndex = 16
        Label040_x4.Text = "Side"

        ' Same rule as the table list: items must be supplied from outside before any selection
        ' can fire dataEdit.
        cbo040Side_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo040Side_x4.Location = New System.Drawing.Point(178, 86)
        cbo040Side_x4.Name = "cbo040Side_x4"
        cbo040Side_x4.Size = New System.Drawing.Size(256, 21)
        cbo040Side_x4.TabIndex = 5

        ' ResumeLayout(False) skips the pending layout, and PerformLayout then runs a single pass
        ' over all the newly placed controls.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' Both buttons share the pointer resource image, centred rather than stretched inside the
        ' 22x22 button.
        cmd040StartChainage_x1.BackgroundImage = My.Resources.pointer
        cmd040StartChainage_x1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        cmd040ReverseChainage_x2.BackgroundImage = My.Resources.pointer
        cmd040ReverseChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        ' Each lambda ignores its sender and event arguments and calls one of the three IEditor2
        ' methods, so editing goes through the same methods an outside caller could invoke.
        AddHandler txtD040StartChainage_x1.TextChanged, Sub(ByVal Sender As System.Object, ByVal e As System.EventArgs) dataEdit()
        AddHandler cmd040StartChainage_x1.Click, Sub(ByVal Sender As System.Object, ByVal e As System.EventArgs) buttonStartclicked()
        AddHandler txtD040ReverseChainage_x2.TextChanged, Sub(ByVal Sender As System.Object, ByVal e As System.EventArgs) dataEdit()
        AddHandler cmd040ReverseChainage_x2.Click, Sub(ByVal Sender As System.Object, ByVal e As System.EventArgs) buttonEndclicked()
        ' SelectedIndexChanged also fires when code changes the selection, so filling or setting
        ' the lists from outside raises dataEditE too.
        AddHandler cbo040TableName_x3.SelectedIndexChanged, Sub(ByVal Sender As System.Object, ByVal e As System.EventArgs) dataEdit()
        AddHandler cbo040Side_x4.SelectedIndexChanged, Sub(ByVal Sender As System.Object, ByVal e As System.EventArgs) dataEdit()

    End Sub

    ''' <summary>
    ''' With no Return statement the function gives the Double default, 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
        ' Do nothing dummy procedure jump start to run ide
    End Function
    ''' <summary>
    ''' Exposes the id given to New; setting it replaces that id for any later reader.
    ''' </summary>
    Public Property fid() As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            _Fid = value
        End Set
    End Property
End Class
