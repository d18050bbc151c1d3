<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDecCalcBatter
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
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboSurface = New System.Windows.Forms.ComboBox()
        Me.txtdStrip = New System.Windows.Forms.TextBox()
        Me.txtdOffset = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboGoTo = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSComment = New System.Windows.Forms.TextBox()
        Me.txtSCode = New System.Windows.Forms.TextBox()
        Me.txtdSlope = New System.Windows.Forms.TextBox()
        Me.txtDHeight = New System.Windows.Forms.TextBox()
        Me.txtDWidth = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkDecBatPlotFlag = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(218, 332)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 25)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(136, 332)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(76, 25)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.cboSurface)
        Me.GroupBox1.Controls.Add(Me.txtdStrip)
        Me.GroupBox1.Controls.Add(Me.txtdOffset)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 95)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(404, 83)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Surface"
        'cboSurface
        Me.cboSurface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSurface.DropDownWidth = 152
        Me.cboSurface.FormattingEnabled = True
        Me.cboSurface.Items.AddRange(New Object() {"", "Default", "Surface1", "Surface2", "Surface3", "Surface4", "Surface5"})
        Me.cboSurface.Location = New System.Drawing.Point(124, 21)
        Me.cboSurface.Name = "cboSurface"
        Me.cboSurface.Size = New System.Drawing.Size(152, 21)
        Me.cboSurface.TabIndex = 0
        Me.cboSurface.Tag = ""
        Me.ToolTip1.SetToolTip(Me.cboSurface, "Leave blank or select Default to use the Sampled Surface when applied.  Other sur" &
        "faces can be assigned when the template is applied to a string")
        'txtdStrip
        Me.txtdStrip.Location = New System.Drawing.Point(124, 48)
        Me.txtdStrip.Name = "txtdStrip"
        Me.txtdStrip.Size = New System.Drawing.Size(92, 20)
        Me.txtdStrip.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtdStrip, "+ve is up and -ve is down from the calculated surface elevation")
        'txtdOffset
        Me.txtdOffset.Location = New System.Drawing.Point(338, 21)
        Me.txtdOffset.Name = "txtdOffset"
        Me.txtdOffset.Size = New System.Drawing.Size(57, 20)
        Me.txtdOffset.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtdOffset, "Calculate surface elevation at this offset from the current location")
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(282, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "at offset"
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 51)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(106, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Elevation Adjustment"
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Surface"
        'cboGoTo
        Me.cboGoTo.FormattingEnabled = True
        Me.cboGoTo.Location = New System.Drawing.Point(124, 19)
        Me.cboGoTo.Name = "cboGoTo"
        Me.cboGoTo.Size = New System.Drawing.Size(271, 21)
        Me.cboGoTo.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.cboGoTo, "If conditions are met, select position in the list.  Can go to a Label, next line" &
        ", or end completely.")
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(8, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Go to"
        'txtSComment
        Me.txtSComment.Location = New System.Drawing.Point(136, 300)
        Me.txtSComment.Name = "txtSComment"
        Me.txtSComment.Size = New System.Drawing.Size(260, 20)
        Me.txtSComment.TabIndex = 8
        'txtSCode
        Me.txtSCode.Location = New System.Drawing.Point(124, 44)
        Me.txtSCode.Name = "txtSCode"
        Me.txtSCode.Size = New System.Drawing.Size(92, 20)
        Me.txtSCode.TabIndex = 6
        'txtdSlope
        Me.txtdSlope.Location = New System.Drawing.Point(124, 45)
        Me.txtdSlope.Name = "txtdSlope"
        Me.txtdSlope.Size = New System.Drawing.Size(92, 20)
        Me.txtdSlope.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtdSlope, "Slope")
        'txtDHeight
        Me.txtDHeight.Location = New System.Drawing.Point(303, 46)
        Me.txtDHeight.Name = "txtDHeight"
        Me.txtDHeight.Size = New System.Drawing.Size(92, 20)
        Me.txtDHeight.TabIndex = 4
        'txtDWidth
        Me.txtDWidth.Location = New System.Drawing.Point(124, 19)
        Me.txtDWidth.Name = "txtDWidth"
        Me.txtDWidth.Size = New System.Drawing.Size(92, 20)
        Me.txtDWidth.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtDWidth, "Width for intercept.  If intercept does not occur within the Width specified, sect" &
        "ion is NOT created")
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 304)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Comment"
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Code"
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Slope (1:)"
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(247, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "or Height"
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Width"
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.txtDWidth)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtdSlope)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtDHeight)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(404, 77)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Intercept Parameters"
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.chkDecBatPlotFlag)
        Me.GroupBox3.Controls.Add(Me.cboGoTo)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtSCode)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 184)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(404, 107)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "If Intercept"
        'chkDecBatPlotFlag
        Me.chkDecBatPlotFlag.AutoSize = True
        Me.chkDecBatPlotFlag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDecBatPlotFlag.Location = New System.Drawing.Point(8, 74)
        Me.chkDecBatPlotFlag.Name = "chkDecBatPlotFlag"
        Me.chkDecBatPlotFlag.Size = New System.Drawing.Size(67, 17)
        Me.chkDecBatPlotFlag.TabIndex = 17
        Me.chkDecBatPlotFlag.Text = "Plot Flag"
        Me.chkDecBatPlotFlag.UseVisualStyleBackColor = True
        'frmDecCalcBatter
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(423, 367)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtSComment)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmDecCalcBatter"
        Me.Text = "Compute Batter"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdOK As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cboGoTo As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents cboSurface As ComboBox
    Friend WithEvents txtdStrip As TextBox
    Friend WithEvents txtdOffset As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtSComment As TextBox
    Friend WithEvents txtSCode As TextBox
    Friend WithEvents txtdSlope As TextBox
    Friend WithEvents txtDHeight As TextBox
    Friend WithEvents txtDWidth As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkDecBatPlotFlag As CheckBox
End Class
