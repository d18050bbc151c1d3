<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXsectVerticalLine3
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtDTop As System.Windows.Forms.TextBox
    Public WithEvents txtDBottom As System.Windows.Forms.TextBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents lblFormNumber As System.Windows.Forms.Label
    Public WithEvents cboLayer As System.Windows.Forms.ComboBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents CommandButton3 As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDTop = New System.Windows.Forms.TextBox()
        Me.txtDBottom = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblFormNumber = New System.Windows.Forms.Label()
        Me.cboLayer = New System.Windows.Forms.ComboBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CommandButton3 = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(231, 114)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(96, 27)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(10, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(128, 24)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Layer"
        '
        'txtDTop
        '
        Me.txtDTop.AcceptsReturn = True
        Me.txtDTop.BackColor = System.Drawing.SystemColors.Window
        Me.txtDTop.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDTop.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDTop.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDTop.Location = New System.Drawing.Point(157, 13)
        Me.txtDTop.MaxLength = 0
        Me.txtDTop.Name = "txtDTop"
        Me.txtDTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDTop.Size = New System.Drawing.Size(118, 20)
        Me.txtDTop.TabIndex = 3
        '
        'txtDBottom
        '
        Me.txtDBottom.AcceptsReturn = True
        Me.txtDBottom.BackColor = System.Drawing.SystemColors.Window
        Me.txtDBottom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDBottom.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDBottom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDBottom.Location = New System.Drawing.Point(157, 37)
        Me.txtDBottom.MaxLength = 0
        Me.txtDBottom.Name = "txtDBottom"
        Me.txtDBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDBottom.Size = New System.Drawing.Size(118, 20)
        Me.txtDBottom.TabIndex = 4
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(135, 114)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(96, 27)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'lblFormNumber
        '
        Me.lblFormNumber.BackColor = System.Drawing.SystemColors.Control
        Me.lblFormNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFormNumber.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFormNumber.Location = New System.Drawing.Point(370, 138)
        Me.lblFormNumber.Name = "lblFormNumber"
        Me.lblFormNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFormNumber.Size = New System.Drawing.Size(30, 16)
        Me.lblFormNumber.TabIndex = 8
        Me.lblFormNumber.Text = "(293)"
        Me.lblFormNumber.Visible = False
        '
        'cboLayer
        '
        Me.cboLayer.BackColor = System.Drawing.SystemColors.Window
        Me.cboLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLayer.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLayer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLayer.Location = New System.Drawing.Point(157, 61)
        Me.cboLayer.Name = "cboLayer"
        Me.cboLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboLayer.Size = New System.Drawing.Size(222, 22)
        Me.cboLayer.TabIndex = 5
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.txtDTop)
        Me.Frame1.Controls.Add(Me.txtDBottom)
        Me.Frame1.Controls.Add(Me.cboLayer)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 12)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(382, 96)
        Me.Frame1.TabIndex = 5
        Me.Frame1.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(10, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(142, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Top Distance From Frame"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(10, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(146, 24)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Bottom Distance From Frame"
        '
        'CommandButton3
        '
        Me.CommandButton3.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton3.Location = New System.Drawing.Point(367, 112)
        Me.CommandButton3.Name = "CommandButton3"
        Me.CommandButton3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton3.Size = New System.Drawing.Size(27, 27)
        Me.CommandButton3.TabIndex = 9
        Me.CommandButton3.UseVisualStyleBackColor = False
        '
        'frmXsectVerticalLine3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(408, 148)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblFormNumber)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.CommandButton3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmXsectVerticalLine3"
        Me.Text = "Vertical Line"
        Me.TopMost = True
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
