<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXsectPlotCrossfalls15
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkRB = New System.Windows.Forms.CheckBox()
        Me.chkRM = New System.Windows.Forms.CheckBox()
        Me.chkRT = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkMB = New System.Windows.Forms.CheckBox()
        Me.chkMM = New System.Windows.Forms.CheckBox()
        Me.chkMT = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkLB = New System.Windows.Forms.CheckBox()
        Me.chkLM = New System.Windows.Forms.CheckBox()
        Me.chkLT = New System.Windows.Forms.CheckBox()
        Me.chkall = New System.Windows.Forms.CheckBox()
        Me.cboXFALLSetting = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtIDrawingID = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.chkall)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(337, 248)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.GroupBox4)
        Me.GroupBox5.Controls.Add(Me.GroupBox3)
        Me.GroupBox5.Controls.Add(Me.GroupBox2)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 50)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(315, 179)
        Me.GroupBox5.TabIndex = 26
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Position Settings for Columns"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Middle Rows"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 133)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Bottom Row"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Top Row"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkRB)
        Me.GroupBox4.Controls.Add(Me.chkRM)
        Me.GroupBox4.Controls.Add(Me.chkRT)
        Me.GroupBox4.Location = New System.Drawing.Point(231, 34)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(70, 128)
        Me.GroupBox4.TabIndex = 25
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Rightmost"
        '
        'chkRB
        '
        Me.chkRB.AutoSize = True
        Me.chkRB.Location = New System.Drawing.Point(26, 99)
        Me.chkRB.Name = "chkRB"
        Me.chkRB.Size = New System.Drawing.Size(15, 14)
        Me.chkRB.TabIndex = 10
        Me.chkRB.UseVisualStyleBackColor = True
        '
        'chkRM
        '
        Me.chkRM.AutoSize = True
        Me.chkRM.Location = New System.Drawing.Point(26, 63)
        Me.chkRM.Name = "chkRM"
        Me.chkRM.Size = New System.Drawing.Size(15, 14)
        Me.chkRM.TabIndex = 9
        Me.chkRM.UseVisualStyleBackColor = True
        '
        'chkRT
        '
        Me.chkRT.AutoSize = True
        Me.chkRT.Location = New System.Drawing.Point(26, 28)
        Me.chkRT.Name = "chkRT"
        Me.chkRT.Size = New System.Drawing.Size(15, 14)
        Me.chkRT.TabIndex = 8
        Me.chkRT.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkMB)
        Me.GroupBox3.Controls.Add(Me.chkMM)
        Me.GroupBox3.Controls.Add(Me.chkMT)
        Me.GroupBox3.Location = New System.Drawing.Point(165, 34)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(66, 128)
        Me.GroupBox3.TabIndex = 25
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Middles"
        '
        'chkMB
        '
        Me.chkMB.AutoSize = True
        Me.chkMB.Location = New System.Drawing.Point(23, 99)
        Me.chkMB.Name = "chkMB"
        Me.chkMB.Size = New System.Drawing.Size(15, 14)
        Me.chkMB.TabIndex = 6
        Me.chkMB.UseVisualStyleBackColor = True
        '
        'chkMM
        '
        Me.chkMM.AutoSize = True
        Me.chkMM.Location = New System.Drawing.Point(23, 63)
        Me.chkMM.Name = "chkMM"
        Me.chkMM.Size = New System.Drawing.Size(15, 14)
        Me.chkMM.TabIndex = 5
        Me.chkMM.UseVisualStyleBackColor = True
        '
        'chkMT
        '
        Me.chkMT.AutoSize = True
        Me.chkMT.Location = New System.Drawing.Point(23, 28)
        Me.chkMT.Name = "chkMT"
        Me.chkMT.Size = New System.Drawing.Size(15, 14)
        Me.chkMT.TabIndex = 4
        Me.chkMT.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkLB)
        Me.GroupBox2.Controls.Add(Me.chkLM)
        Me.GroupBox2.Controls.Add(Me.chkLT)
        Me.GroupBox2.Location = New System.Drawing.Point(99, 34)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(66, 128)
        Me.GroupBox2.TabIndex = 24
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Leftmost"
        '
        'chkLB
        '
        Me.chkLB.AutoSize = True
        Me.chkLB.Location = New System.Drawing.Point(24, 99)
        Me.chkLB.Name = "chkLB"
        Me.chkLB.Size = New System.Drawing.Size(15, 14)
        Me.chkLB.TabIndex = 2
        Me.chkLB.UseVisualStyleBackColor = True
        '
        'chkLM
        '
        Me.chkLM.AutoSize = True
        Me.chkLM.Location = New System.Drawing.Point(24, 63)
        Me.chkLM.Name = "chkLM"
        Me.chkLM.Size = New System.Drawing.Size(15, 14)
        Me.chkLM.TabIndex = 1
        Me.chkLM.UseVisualStyleBackColor = True
        '
        'chkLT
        '
        Me.chkLT.AutoSize = True
        Me.chkLT.Location = New System.Drawing.Point(24, 28)
        Me.chkLT.Name = "chkLT"
        Me.chkLT.Size = New System.Drawing.Size(15, 14)
        Me.chkLT.TabIndex = 0
        Me.chkLT.UseVisualStyleBackColor = True
        '
        'chkall
        '
        Me.chkall.AutoSize = True
        Me.chkall.Location = New System.Drawing.Point(7, 22)
        Me.chkall.Name = "chkall"
        Me.chkall.Size = New System.Drawing.Size(134, 17)
        Me.chkall.TabIndex = 25
        Me.chkall.Text = "Show on every section"
        Me.chkall.UseVisualStyleBackColor = True
        '
        'cboXFALLSetting
        '
        Me.cboXFALLSetting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboXFALLSetting.FormattingEnabled = True
        Me.cboXFALLSetting.Location = New System.Drawing.Point(546, 131)
        Me.cboXFALLSetting.Name = "cboXFALLSetting"
        Me.cboXFALLSetting.Size = New System.Drawing.Size(125, 21)
        Me.cboXFALLSetting.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(431, 135)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Crossfall Setting"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(195, 275)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(74, 26)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(275, 275)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(74, 26)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'txtIDrawingID
        '
        Me.txtIDrawingID.Location = New System.Drawing.Point(12, 453)
        Me.txtIDrawingID.Name = "txtIDrawingID"
        Me.txtIDrawingID.Size = New System.Drawing.Size(101, 20)
        Me.txtIDrawingID.TabIndex = 31
        Me.txtIDrawingID.Visible = False
        '
        'frmXsectPlotCrossfalls15
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(358, 312)
        Me.Controls.Add(Me.txtIDrawingID)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cboXFALLSetting)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmXsectPlotCrossfalls15"
        Me.Text = "Cross Falls"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboXFALLSetting As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkall As System.Windows.Forms.CheckBox
    Friend WithEvents txtIDrawingID As System.Windows.Forms.TextBox
    Friend WithEvents chkRB As System.Windows.Forms.CheckBox
    Friend WithEvents chkRM As System.Windows.Forms.CheckBox
    Friend WithEvents chkRT As System.Windows.Forms.CheckBox
    Friend WithEvents chkMB As System.Windows.Forms.CheckBox
    Friend WithEvents chkMM As System.Windows.Forms.CheckBox
    Friend WithEvents chkMT As System.Windows.Forms.CheckBox
    Friend WithEvents chkLB As System.Windows.Forms.CheckBox
    Friend WithEvents chkLM As System.Windows.Forms.CheckBox
    Friend WithEvents chkLT As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
