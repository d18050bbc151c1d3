<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPitToRoadData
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
        Me.cmdAutoFill = New System.Windows.Forms.Button()
        Me.cmdEdit1 = New System.Windows.Forms.Button()
        Me.cmdEdit2 = New System.Windows.Forms.Button()
        Me.cmdEdit3 = New System.Windows.Forms.Button()
        Me.cmdEdit4 = New System.Windows.Forms.Button()
        Me.cmdEdit5 = New System.Windows.Forms.Button()
        Me.cmdedit6 = New System.Windows.Forms.Button()
        Me.chkAutoZoom = New System.Windows.Forms.CheckBox()
        Me.lblTxtDWindowSize = New System.Windows.Forms.Label()
        Me.txtDWindowSize = New System.Windows.Forms.TextBox()
        Me.cmdZoomPt = New System.Windows.Forms.Button()
        Me.cmdZoomPan = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.colPitNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRoad1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLevel1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRoad2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLevel2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRoad3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLevel3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRoad4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLevel4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRoad5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLevel5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRoad6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLevel6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.chkApplyOther = New System.Windows.Forms.CheckBox()
        Me.cboOtherOptions = New System.Windows.Forms.ComboBox()
        Me.txtOther = New System.Windows.Forms.TextBox()
        Me.chkApplyCurb = New System.Windows.Forms.CheckBox()
        Me.cboKerbReturnOptions = New System.Windows.Forms.ComboBox()
        Me.txtCurbReturn = New System.Windows.Forms.TextBox()
        Me.chkApplyRoadKerb = New System.Windows.Forms.CheckBox()
        Me.cboRoadKerbOptions = New System.Windows.Forms.ComboBox()
        Me.txtRoadCurb = New System.Windows.Forms.TextBox()
        Me.chkApplyRoadCL = New System.Windows.Forms.CheckBox()
        Me.cboRoadCLOptions = New System.Windows.Forms.ComboBox()
        Me.txtRoadCL = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        'cmdAutoFill
        Me.cmdAutoFill.Location = New System.Drawing.Point(12, 12)
        Me.cmdAutoFill.Name = "cmdAutoFill"
        Me.cmdAutoFill.Size = New System.Drawing.Size(110, 23)
        Me.cmdAutoFill.TabIndex = 0
        Me.cmdAutoFill.Text = "Auto fill"
        Me.cmdAutoFill.UseVisualStyleBackColor = True
        'cmdEdit1
        Me.cmdEdit1.Location = New System.Drawing.Point(12, 41)
        Me.cmdEdit1.Name = "cmdEdit1"
        Me.cmdEdit1.Size = New System.Drawing.Size(110, 23)
        Me.cmdEdit1.TabIndex = 1
        Me.cmdEdit1.Text = "Road 1"
        Me.cmdEdit1.UseVisualStyleBackColor = True
        'cmdEdit2
        Me.cmdEdit2.Location = New System.Drawing.Point(12, 70)
        Me.cmdEdit2.Name = "cmdEdit2"
        Me.cmdEdit2.Size = New System.Drawing.Size(110, 23)
        Me.cmdEdit2.TabIndex = 2
        Me.cmdEdit2.Text = "Road 2"
        Me.cmdEdit2.UseVisualStyleBackColor = True
        'cmdEdit3
        Me.cmdEdit3.Location = New System.Drawing.Point(12, 99)
        Me.cmdEdit3.Name = "cmdEdit3"
        Me.cmdEdit3.Size = New System.Drawing.Size(110, 23)
        Me.cmdEdit3.TabIndex = 3
        Me.cmdEdit3.Text = "Road 3"
        Me.cmdEdit3.UseVisualStyleBackColor = True
        'cmdEdit4
        Me.cmdEdit4.Location = New System.Drawing.Point(12, 128)
        Me.cmdEdit4.Name = "cmdEdit4"
        Me.cmdEdit4.Size = New System.Drawing.Size(110, 23)
        Me.cmdEdit4.TabIndex = 4
        Me.cmdEdit4.Text = "Road 4"
        Me.cmdEdit4.UseVisualStyleBackColor = True
        'cmdEdit5
        Me.cmdEdit5.Location = New System.Drawing.Point(12, 157)
        Me.cmdEdit5.Name = "cmdEdit5"
        Me.cmdEdit5.Size = New System.Drawing.Size(110, 23)
        Me.cmdEdit5.TabIndex = 5
        Me.cmdEdit5.Text = "Road 5"
        Me.cmdEdit5.UseVisualStyleBackColor = True
        'cmdedit6
        Me.cmdedit6.Location = New System.Drawing.Point(12, 186)
        Me.cmdedit6.Name = "cmdedit6"
        Me.cmdedit6.Size = New System.Drawing.Size(110, 23)
        Me.cmdedit6.TabIndex = 6
        Me.cmdedit6.Text = "Road 6"
        Me.cmdedit6.UseVisualStyleBackColor = True
        'chkAutoZoom
        Me.chkAutoZoom.AutoSize = True
        Me.chkAutoZoom.Location = New System.Drawing.Point(12, 215)
        Me.chkAutoZoom.Name = "chkAutoZoom"
        Me.chkAutoZoom.TabIndex = 7
        Me.chkAutoZoom.Text = "Auto zoom"
        Me.chkAutoZoom.UseVisualStyleBackColor = True
        'lblTxtDWindowSize
        Me.lblTxtDWindowSize.AutoSize = True
        Me.lblTxtDWindowSize.Location = New System.Drawing.Point(12, 244)
        Me.lblTxtDWindowSize.Name = "lblTxtDWindowSize"
        Me.lblTxtDWindowSize.TabIndex = 8
        Me.lblTxtDWindowSize.Text = "Zoom window size"
        'txtDWindowSize
        Me.txtDWindowSize.Location = New System.Drawing.Point(172, 241)
        Me.txtDWindowSize.Name = "txtDWindowSize"
        Me.txtDWindowSize.Size = New System.Drawing.Size(420, 21)
        Me.txtDWindowSize.TabIndex = 9
        'cmdZoomPt
        Me.cmdZoomPt.Location = New System.Drawing.Point(616, 12)
        Me.cmdZoomPt.Name = "cmdZoomPt"
        Me.cmdZoomPt.Size = New System.Drawing.Size(110, 23)
        Me.cmdZoomPt.TabIndex = 10
        Me.cmdZoomPt.Text = "Zoom to structure"
        Me.cmdZoomPt.UseVisualStyleBackColor = True
        'cmdZoomPan
        Me.cmdZoomPan.Location = New System.Drawing.Point(616, 41)
        Me.cmdZoomPan.Name = "cmdZoomPan"
        Me.cmdZoomPan.Size = New System.Drawing.Size(110, 23)
        Me.cmdZoomPan.TabIndex = 11
        Me.cmdZoomPan.Text = "Zoom and pan"
        Me.cmdZoomPan.UseVisualStyleBackColor = True
        'DataGridView1
        Me.DataGridView1.Location = New System.Drawing.Point(616, 70)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(580, 180)
        Me.DataGridView1.TabIndex = 12
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPitNo, Me.colItem, Me.colRoad1, Me.colLevel1, Me.colRoad2, Me.colLevel2, Me.colRoad3, Me.colLevel3, Me.colRoad4, Me.colLevel4, Me.colRoad5, Me.colLevel5, Me.colRoad6, Me.colLevel6})
        'colPitNo
        Me.colPitNo.HeaderText = "Structure"
        Me.colPitNo.Name = "colPitNo"
        'colItem
        Me.colItem.HeaderText = "Item"
        Me.colItem.Name = "colItem"
        'colRoad1
        Me.colRoad1.HeaderText = "Road 1"
        Me.colRoad1.Name = "colRoad1"
        'colLevel1
        Me.colLevel1.HeaderText = "Levels 1"
        Me.colLevel1.Name = "colLevel1"
        'colRoad2
        Me.colRoad2.HeaderText = "Road 2"
        Me.colRoad2.Name = "colRoad2"
        'colLevel2
        Me.colLevel2.HeaderText = "Levels 2"
        Me.colLevel2.Name = "colLevel2"
        'colRoad3
        Me.colRoad3.HeaderText = "Road 3"
        Me.colRoad3.Name = "colRoad3"
        'colLevel3
        Me.colLevel3.HeaderText = "Levels 3"
        Me.colLevel3.Name = "colLevel3"
        'colRoad4
        Me.colRoad4.HeaderText = "Road 4"
        Me.colRoad4.Name = "colRoad4"
        'colLevel4
        Me.colLevel4.HeaderText = "Levels 4"
        Me.colLevel4.Name = "colLevel4"
        'colRoad5
        Me.colRoad5.HeaderText = "Road 5"
        Me.colRoad5.Name = "colRoad5"
        'colLevel5
        Me.colLevel5.HeaderText = "Levels 5"
        Me.colLevel5.Name = "colLevel5"
        'colRoad6
        Me.colRoad6.HeaderText = "Road 6"
        Me.colRoad6.Name = "colRoad6"
        'colLevel6
        Me.colLevel6.HeaderText = "Levels 6"
        Me.colLevel6.Name = "colLevel6"
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(1121, 274)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(1038, 274)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 14
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmPitToRoadData
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        'chkApplyOther
        Me.chkApplyOther.Location = New System.Drawing.Point(140, 41)
        Me.chkApplyOther.Name = "chkApplyOther"
        Me.chkApplyOther.Size = New System.Drawing.Size(130, 23)
        Me.chkApplyOther.TabIndex = 20
        Me.chkApplyOther.Text = "Other pits"
        Me.cboOtherOptions.Location = New System.Drawing.Point(280, 41)
        Me.cboOtherOptions.Name = "cboOtherOptions"
        Me.cboOtherOptions.Size = New System.Drawing.Size(180, 21)
        Me.cboOtherOptions.TabIndex = 21
        Me.txtOther.Location = New System.Drawing.Point(470, 41)
        Me.txtOther.Name = "txtOther"
        Me.txtOther.Size = New System.Drawing.Size(80, 20)
        Me.txtOther.TabIndex = 22
        'chkApplyCurb
        Me.chkApplyCurb.Location = New System.Drawing.Point(140, 70)
        Me.chkApplyCurb.Name = "chkApplyCurb"
        Me.chkApplyCurb.Size = New System.Drawing.Size(130, 23)
        Me.chkApplyCurb.TabIndex = 23
        Me.chkApplyCurb.Text = "Kerb returns"
        Me.cboKerbReturnOptions.Location = New System.Drawing.Point(280, 70)
        Me.cboKerbReturnOptions.Name = "cboKerbReturnOptions"
        Me.cboKerbReturnOptions.Size = New System.Drawing.Size(180, 21)
        Me.cboKerbReturnOptions.TabIndex = 24
        Me.txtCurbReturn.Location = New System.Drawing.Point(470, 70)
        Me.txtCurbReturn.Name = "txtCurbReturn"
        Me.txtCurbReturn.Size = New System.Drawing.Size(80, 20)
        Me.txtCurbReturn.TabIndex = 25
        'chkApplyRoadKerb
        Me.chkApplyRoadKerb.Location = New System.Drawing.Point(140, 99)
        Me.chkApplyRoadKerb.Name = "chkApplyRoadKerb"
        Me.chkApplyRoadKerb.Size = New System.Drawing.Size(130, 23)
        Me.chkApplyRoadKerb.TabIndex = 26
        Me.chkApplyRoadKerb.Text = "Road kerb"
        Me.cboRoadKerbOptions.Location = New System.Drawing.Point(280, 99)
        Me.cboRoadKerbOptions.Name = "cboRoadKerbOptions"
        Me.cboRoadKerbOptions.Size = New System.Drawing.Size(180, 21)
        Me.cboRoadKerbOptions.TabIndex = 27
        Me.txtRoadCurb.Location = New System.Drawing.Point(470, 99)
        Me.txtRoadCurb.Name = "txtRoadCurb"
        Me.txtRoadCurb.Size = New System.Drawing.Size(80, 20)
        Me.txtRoadCurb.TabIndex = 28
        'chkApplyRoadCL
        Me.chkApplyRoadCL.Location = New System.Drawing.Point(140, 128)
        Me.chkApplyRoadCL.Name = "chkApplyRoadCL"
        Me.chkApplyRoadCL.Size = New System.Drawing.Size(130, 23)
        Me.chkApplyRoadCL.TabIndex = 29
        Me.chkApplyRoadCL.Text = "Road centreline"
        Me.cboRoadCLOptions.Location = New System.Drawing.Point(280, 128)
        Me.cboRoadCLOptions.Name = "cboRoadCLOptions"
        Me.cboRoadCLOptions.Size = New System.Drawing.Size(180, 21)
        Me.cboRoadCLOptions.TabIndex = 30
        Me.txtRoadCL.Location = New System.Drawing.Point(470, 128)
        Me.txtRoadCL.Name = "txtRoadCL"
        Me.txtRoadCL.Size = New System.Drawing.Size(80, 20)
        Me.txtRoadCL.TabIndex = 31
        Me.ClientSize = New System.Drawing.Size(1208, 309)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.chkApplyOther)
        Me.Controls.Add(Me.cboOtherOptions)
        Me.Controls.Add(Me.txtOther)
        Me.Controls.Add(Me.chkApplyCurb)
        Me.Controls.Add(Me.cboKerbReturnOptions)
        Me.Controls.Add(Me.txtCurbReturn)
        Me.Controls.Add(Me.chkApplyRoadKerb)
        Me.Controls.Add(Me.cboRoadKerbOptions)
        Me.Controls.Add(Me.txtRoadCurb)
        Me.Controls.Add(Me.chkApplyRoadCL)
        Me.Controls.Add(Me.cboRoadCLOptions)
        Me.Controls.Add(Me.txtRoadCL)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.cmdZoomPan)
        Me.Controls.Add(Me.cmdZoomPt)
        Me.Controls.Add(Me.txtDWindowSize)
        Me.Controls.Add(Me.lblTxtDWindowSize)
        Me.Controls.Add(Me.chkAutoZoom)
        Me.Controls.Add(Me.cmdedit6)
        Me.Controls.Add(Me.cmdEdit5)
        Me.Controls.Add(Me.cmdEdit4)
        Me.Controls.Add(Me.cmdEdit3)
        Me.Controls.Add(Me.cmdEdit2)
        Me.Controls.Add(Me.cmdEdit1)
        Me.Controls.Add(Me.cmdAutoFill)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPitToRoadData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Structures to Roads"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents cmdAutoFill As System.Windows.Forms.Button
    Friend WithEvents cmdEdit1 As System.Windows.Forms.Button
    Friend WithEvents cmdEdit2 As System.Windows.Forms.Button
    Friend WithEvents cmdEdit3 As System.Windows.Forms.Button
    Friend WithEvents cmdEdit4 As System.Windows.Forms.Button
    Friend WithEvents cmdEdit5 As System.Windows.Forms.Button
    Friend WithEvents cmdedit6 As System.Windows.Forms.Button
    Friend WithEvents chkAutoZoom As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtDWindowSize As System.Windows.Forms.Label
    Friend WithEvents txtDWindowSize As System.Windows.Forms.TextBox
    Friend WithEvents cmdZoomPt As System.Windows.Forms.Button
    Friend WithEvents cmdZoomPan As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents colPitNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colItem As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRoad1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLevel1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRoad2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLevel2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRoad3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLevel3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRoad4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLevel4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRoad5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLevel5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRoad6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLevel6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents chkApplyOther As System.Windows.Forms.CheckBox
    Friend WithEvents cboOtherOptions As System.Windows.Forms.ComboBox
    Friend WithEvents txtOther As System.Windows.Forms.TextBox
    Friend WithEvents chkApplyCurb As System.Windows.Forms.CheckBox
    Friend WithEvents cboKerbReturnOptions As System.Windows.Forms.ComboBox
    Friend WithEvents txtCurbReturn As System.Windows.Forms.TextBox
    Friend WithEvents chkApplyRoadKerb As System.Windows.Forms.CheckBox
    Friend WithEvents cboRoadKerbOptions As System.Windows.Forms.ComboBox
    Friend WithEvents txtRoadCurb As System.Windows.Forms.TextBox
    Friend WithEvents chkApplyRoadCL As System.Windows.Forms.CheckBox
    Friend WithEvents cboRoadCLOptions As System.Windows.Forms.ComboBox
    Friend WithEvents txtRoadCL As System.Windows.Forms.TextBox
End Class
