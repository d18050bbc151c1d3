<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXSectLayoutName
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboDigits = New System.Windows.Forms.ComboBox()
        Me.txtsSuffix = New System.Windows.Forms.TextBox()
        Me.txtsPrefix = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkAddRoadName = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboUpdate = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtIStartSheetNo = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkUseLayoutNameForFIleName = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtsoutputfolder = New System.Windows.Forms.TextBox()
        Me.cmdpickoutputfolder = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtIStartSheetNo)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cboDigits)
        Me.GroupBox1.Controls.Add(Me.txtsSuffix)
        Me.GroupBox1.Controls.Add(Me.txtsPrefix)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.chkAddRoadName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(681, 89)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Plot to Layout - Name Controls"
        '
        'cboDigits
        '
        Me.cboDigits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDigits.FormattingEnabled = True
        Me.cboDigits.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6"})
        Me.cboDigits.Location = New System.Drawing.Point(616, 24)
        Me.cboDigits.Name = "cboDigits"
        Me.cboDigits.Size = New System.Drawing.Size(54, 21)
        Me.cboDigits.TabIndex = 7
        '
        'txtsSuffix
        '
        Me.txtsSuffix.Location = New System.Drawing.Point(344, 23)
        Me.txtsSuffix.Name = "txtsSuffix"
        Me.txtsSuffix.Size = New System.Drawing.Size(112, 20)
        Me.txtsSuffix.TabIndex = 6
        '
        'txtsPrefix
        '
        Me.txtsPrefix.Location = New System.Drawing.Point(45, 23)
        Me.txtsPrefix.Name = "txtsPrefix"
        Me.txtsPrefix.Size = New System.Drawing.Size(112, 20)
        Me.txtsPrefix.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(471, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(139, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "No. Digits for Sheet Number"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(305, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Suffix"
        '
        'chkAddRoadName
        '
        Me.chkAddRoadName.AutoSize = True
        Me.chkAddRoadName.Checked = True
        Me.chkAddRoadName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddRoadName.Location = New System.Drawing.Point(178, 25)
        Me.chkAddRoadName.Name = "chkAddRoadName"
        Me.chkAddRoadName.Size = New System.Drawing.Size(105, 17)
        Me.chkAddRoadName.TabIndex = 1
        Me.chkAddRoadName.Text = "Add Road Name"
        Me.chkAddRoadName.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Prefix"
        '
        'cboUpdate
        '
        Me.cboUpdate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUpdate.FormattingEnabled = True
        Me.cboUpdate.Location = New System.Drawing.Point(166, 209)
        Me.cboUpdate.Name = "cboUpdate"
        Me.cboUpdate.Size = New System.Drawing.Size(167, 21)
        Me.cboUpdate.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 213)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Layout Name Setting"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(551, 205)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(68, 28)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(625, 205)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(68, 28)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(223, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Start Number for Sheet"
        '
        'txtIStartSheetNo
        '
        Me.txtIStartSheetNo.Location = New System.Drawing.Point(344, 51)
        Me.txtIStartSheetNo.Name = "txtIStartSheetNo"
        Me.txtIStartSheetNo.Size = New System.Drawing.Size(112, 20)
        Me.txtIStartSheetNo.TabIndex = 9
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdpickoutputfolder)
        Me.GroupBox2.Controls.Add(Me.txtsoutputfolder)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.chkUseLayoutNameForFIleName)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 101)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(681, 92)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "File Output"
        '
        'chkUseLayoutNameForFIleName
        '
        Me.chkUseLayoutNameForFIleName.AutoSize = True
        Me.chkUseLayoutNameForFIleName.Checked = True
        Me.chkUseLayoutNameForFIleName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseLayoutNameForFIleName.Location = New System.Drawing.Point(19, 29)
        Me.chkUseLayoutNameForFIleName.Name = "chkUseLayoutNameForFIleName"
        Me.chkUseLayoutNameForFIleName.Size = New System.Drawing.Size(151, 17)
        Me.chkUseLayoutNameForFIleName.TabIndex = 10
        Me.chkUseLayoutNameForFIleName.Text = "Use Layout Name for FIles"
        Me.chkUseLayoutNameForFIleName.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 63)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Folder for Files"
        '
        'txtsoutputfolder
        '
        Me.txtsoutputfolder.Location = New System.Drawing.Point(100, 59)
        Me.txtsoutputfolder.Name = "txtsoutputfolder"
        Me.txtsoutputfolder.Size = New System.Drawing.Size(496, 20)
        Me.txtsoutputfolder.TabIndex = 12
        '
        'cmdpickoutputfolder
        '
        Me.cmdpickoutputfolder.Location = New System.Drawing.Point(602, 57)
        Me.cmdpickoutputfolder.Name = "cmdpickoutputfolder"
        Me.cmdpickoutputfolder.Size = New System.Drawing.Size(68, 24)
        Me.cmdpickoutputfolder.TabIndex = 10
        Me.cmdpickoutputfolder.Text = "Pick"
        Me.cmdpickoutputfolder.UseVisualStyleBackColor = True
        '
        'frmXSectLayoutName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(700, 246)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cboUpdate)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmXSectLayoutName"
        Me.Text = "Layout Name"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtsSuffix As System.Windows.Forms.TextBox
    Friend WithEvents txtsPrefix As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkAddRoadName As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboUpdate As System.Windows.Forms.ComboBox
    Friend WithEvents cboDigits As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtIStartSheetNo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdpickoutputfolder As System.Windows.Forms.Button
    Friend WithEvents txtsoutputfolder As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkUseLayoutNameForFIleName As System.Windows.Forms.CheckBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
