Imports System.Drawing

Public Class clsEd2Tab41

    Implements IEditor2

    Private _Fid As String

    Public Event dataEditE() Implements IEditor2.dataEditE 'Signal raised when data edited 

    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick

    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD039StartChainage_x2)
    End Sub
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD039EndChainage_x3)
    End Sub

    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()

    End Sub


    Public Sub New(ByVal Panel1 As Windows.Forms.Panel, classID As String)

        _Fid = classID

        Me.Label039_x2 = New System.Windows.Forms.Label()
        Me.txtD039StartChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd039StartChainage_x2 = New System.Windows.Forms.Button()
        Me.Label039_x3 = New System.Windows.Forms.Label()
        Me.txtD039EndChainage_x3 = New System.Windows.Forms.TextBox()
        Me.cmd039EndChainage_x3 = New System.Windows.Forms.Button()
        Me.Label039_x4 = New System.Windows.Forms.Label()
        Me.cbo039Template_x4 = New System.Windows.Forms.ComboBox()


        Panel1.SuspendLayout()

        'Panel1
        '
        Panel1.Controls.Add(Me.Label039_x2)
        Panel1.Controls.Add(Me.txtD039StartChainage_x2)
        Panel1.Controls.Add(Me.cmd039StartChainage_x2)
        Panel1.Controls.Add(Me.Label039_x3)
        Panel1.Controls.Add(Me.txtD039EndChainage_x3)
        Panel1.Controls.Add(Me.cmd039EndChainage_x3)
        Panel1.Controls.Add(Me.Label039_x4)
        Panel1.Controls.Add(Me.cbo039Template_x4)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(35, 121)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1

        'Label039_x2
        '
        Me.Label039_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label039_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label039_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label039_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label039_x2.Location = New System.Drawing.Point(18, 11)
        Me.Label039_x2.Name = "Label039_x2"
        Me.Label039_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label039_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label039_x2.TabIndex = 10
        Me.Label039_x2.Text = zdat.variableItems.returnString(85, "Start Chainage") ' "Start Chainage"
        '
        'txtD039StartChainage_x2
        '
        Me.txtD039StartChainage_x2.AcceptsReturn = True
        Me.txtD039StartChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD039StartChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD039StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD039StartChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD039StartChainage_x2.Location = New System.Drawing.Point(178, 11)
        Me.txtD039StartChainage_x2.MaxLength = 0
        Me.txtD039StartChainage_x2.Name = "txtD039StartChainage_x2"
        Me.txtD039StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD039StartChainage_x2.Size = New System.Drawing.Size(152, 21)
        Me.txtD039StartChainage_x2.TabIndex = 9
        '
        'cmd039StartChainage_x2
        '
        Me.cmd039StartChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd039StartChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd039StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd039StartChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd039StartChainage_x2.Location = New System.Drawing.Point(336, 11)
        Me.cmd039StartChainage_x2.Name = "cmd039StartChainage_x2"
        Me.cmd039StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd039StartChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd039StartChainage_x2.TabIndex = 12
        Me.cmd039StartChainage_x2.UseVisualStyleBackColor = False
        '
        'Label039_x3
        '
        Me.Label039_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label039_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label039_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label039_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label039_x3.Location = New System.Drawing.Point(18, 35)
        Me.Label039_x3.Name = "Label039_x3"
        Me.Label039_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label039_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label039_x3.TabIndex = 14
        Me.Label039_x3.Text = zdat.variableItems.returnString(97, "End Chainage") ' "End Chainage"

        'txtD039EndChainage_x3
        '
        Me.txtD039EndChainage_x3.AcceptsReturn = True
        Me.txtD039EndChainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD039EndChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD039EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD039EndChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD039EndChainage_x3.Location = New System.Drawing.Point(178, 35)
        Me.txtD039EndChainage_x3.MaxLength = 0
        Me.txtD039EndChainage_x3.Name = "txtD039EndChainage_x3"
        Me.txtD039EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD039EndChainage_x3.Size = New System.Drawing.Size(152, 21)
        Me.txtD039EndChainage_x3.TabIndex = 11
        '
        'cmd039EndChainage_x3
        '
        Me.cmd039EndChainage_x3.BackColor = System.Drawing.SystemColors.Control
        Me.cmd039EndChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd039EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd039EndChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd039EndChainage_x3.Location = New System.Drawing.Point(336, 35)
        Me.cmd039EndChainage_x3.Name = "cmd039EndChainage_x3"
        Me.cmd039EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd039EndChainage_x3.Size = New System.Drawing.Size(22, 22)
        Me.cmd039EndChainage_x3.TabIndex = 15
        Me.cmd039EndChainage_x3.UseVisualStyleBackColor = False
        '
        'Label039_x4
        '
        Me.Label039_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label039_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label039_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label039_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label039_x4.Location = New System.Drawing.Point(18, 59)
        Me.Label039_x4.Name = "Label039_x4"
        Me.Label039_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label039_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label039_x4.TabIndex = 16
        Me.Label039_x4.Text = "Template"
        '
        'cbo039Template_x4
        '
        Me.cbo039Template_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo039Template_x4.Location = New System.Drawing.Point(178, 59)
        Me.cbo039Template_x4.Name = "cbo039Template_x4"
        Me.cbo039Template_x4.Size = New System.Drawing.Size(180, 21)
        Me.cbo039Template_x4.TabIndex = 13

        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        Me.cmd039StartChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd039StartChainage_x2.BackgroundImageLayout = Windows.Forms.ImageLayout.Center
        Me.cmd039EndChainage_x3.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd039EndChainage_x3.BackgroundImageLayout = Windows.Forms.ImageLayout.Center


        AddHandler txtD039StartChainage_x2.TextChanged, AddressOf dataEdit
        AddHandler cmd039StartChainage_x2.Click, AddressOf buttonStartclicked
        AddHandler txtD039EndChainage_x3.TextChanged, AddressOf dataEdit
        AddHandler cmd039EndChainage_x3.Click, AddressOf buttonEndclicked
        AddHandler cbo039Template_x4.SelectedIndexChanged, AddressOf dataEdit


    End Sub

    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label039_x2 As System.Windows.Forms.Label
    Public WithEvents txtD039StartChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd039StartChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label039_x3 As System.Windows.Forms.Label
    Public WithEvents txtD039EndChainage_x3 As System.Windows.Forms.TextBox
    Public WithEvents cmd039EndChainage_x3 As System.Windows.Forms.Button
    Public WithEvents Label039_x4 As System.Windows.Forms.Label
    Public WithEvents cbo039Template_x4 As System.Windows.Forms.ComboBox

    'Property to satisfy interface

    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
        Return Nothing
    End Function

    ''' <summary>
    ''' The Identifying ID for this Class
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
