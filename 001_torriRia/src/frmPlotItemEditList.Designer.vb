<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlotItemEditList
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCboStyle = New System.Windows.Forms.Label()
        Me.cboStyle = New System.Windows.Forms.ComboBox()
        Me.lblTxtNewStyle = New System.Windows.Forms.Label()
        Me.txtNewStyle = New System.Windows.Forms.TextBox()
        Me.cmdAddStyle = New System.Windows.Forms.Button()
        Me.cmdDeleteStyle = New System.Windows.Forms.Button()
        Me.lblLstItems = New System.Windows.Forms.Label()
        Me.lstItems = New System.Windows.Forms.ListBox()
        Me.cmdEditItem = New System.Windows.Forms.Button()
        Me.cmdAddText = New System.Windows.Forms.Button()
        Me.cmdAddLines = New System.Windows.Forms.Button()
        Me.cmdAddSymbol = New System.Windows.Forms.Button()
        Me.cmdupdate = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label styles"
        'lblCboStyle
        Me.lblCboStyle.AutoSize = True
        Me.lblCboStyle.Location = New System.Drawing.Point(12, 41)
        Me.lblCboStyle.Name = "lblCboStyle"
        Me.lblCboStyle.TabIndex = 1
        Me.lblCboStyle.Text = "Style"
        'cboStyle
        Me.cboStyle.Location = New System.Drawing.Point(172, 38)
        Me.cboStyle.Name = "cboStyle"
        Me.cboStyle.Size = New System.Drawing.Size(300, 21)
        Me.cboStyle.TabIndex = 2
        Me.cboStyle.FormattingEnabled = True
        Me.cboStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblTxtNewStyle
        Me.lblTxtNewStyle.AutoSize = True
        Me.lblTxtNewStyle.Location = New System.Drawing.Point(12, 68)
        Me.lblTxtNewStyle.Name = "lblTxtNewStyle"
        Me.lblTxtNewStyle.TabIndex = 3
        Me.lblTxtNewStyle.Text = "New style name"
        'txtNewStyle
        Me.txtNewStyle.Location = New System.Drawing.Point(172, 65)
        Me.txtNewStyle.Name = "txtNewStyle"
        Me.txtNewStyle.Size = New System.Drawing.Size(300, 21)
        Me.txtNewStyle.TabIndex = 4
        'cmdAddStyle
        Me.cmdAddStyle.Location = New System.Drawing.Point(12, 92)
        Me.cmdAddStyle.Name = "cmdAddStyle"
        Me.cmdAddStyle.Size = New System.Drawing.Size(110, 23)
        Me.cmdAddStyle.TabIndex = 5
        Me.cmdAddStyle.Text = "Add style"
        Me.cmdAddStyle.UseVisualStyleBackColor = True
        'cmdDeleteStyle
        Me.cmdDeleteStyle.Location = New System.Drawing.Point(12, 121)
        Me.cmdDeleteStyle.Name = "cmdDeleteStyle"
        Me.cmdDeleteStyle.Size = New System.Drawing.Size(110, 23)
        Me.cmdDeleteStyle.TabIndex = 6
        Me.cmdDeleteStyle.Text = "Delete style"
        Me.cmdDeleteStyle.UseVisualStyleBackColor = True
        'lblLstItems
        Me.lblLstItems.AutoSize = True
        Me.lblLstItems.Location = New System.Drawing.Point(12, 153)
        Me.lblLstItems.Name = "lblLstItems"
        Me.lblLstItems.TabIndex = 7
        Me.lblLstItems.Text = "Items of the style"
        'lstItems
        Me.lstItems.Location = New System.Drawing.Point(172, 150)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(300, 130)
        Me.lstItems.TabIndex = 8
        Me.lstItems.FormattingEnabled = True
        'cmdAddText
        Me.cmdAddText.Location = New System.Drawing.Point(12, 176)
        Me.cmdAddText.Name = "cmdAddText"
        Me.cmdAddText.Size = New System.Drawing.Size(110, 23)
        Me.cmdAddText.TabIndex = 13
        Me.cmdAddText.Text = "Add text"
        Me.cmdAddText.UseVisualStyleBackColor = True
        'cmdAddLines
        Me.cmdAddLines.Location = New System.Drawing.Point(12, 205)
        Me.cmdAddLines.Name = "cmdAddLines"
        Me.cmdAddLines.Size = New System.Drawing.Size(110, 23)
        Me.cmdAddLines.TabIndex = 14
        Me.cmdAddLines.Text = "Add lines"
        Me.cmdAddLines.UseVisualStyleBackColor = True
        'cmdAddSymbol
        Me.cmdAddSymbol.Location = New System.Drawing.Point(12, 234)
        Me.cmdAddSymbol.Name = "cmdAddSymbol"
        Me.cmdAddSymbol.Size = New System.Drawing.Size(110, 23)
        Me.cmdAddSymbol.TabIndex = 15
        Me.cmdAddSymbol.Text = "Add symbol"
        Me.cmdAddSymbol.UseVisualStyleBackColor = True
        'cmdEditItem
        Me.cmdEditItem.Location = New System.Drawing.Point(12, 286)
        Me.cmdEditItem.Name = "cmdEditItem"
        Me.cmdEditItem.Size = New System.Drawing.Size(110, 23)
        Me.cmdEditItem.TabIndex = 9
        Me.cmdEditItem.Text = "Edit item"
        Me.cmdEditItem.UseVisualStyleBackColor = True
        'cmdupdate
        Me.cmdupdate.Location = New System.Drawing.Point(12, 315)
        Me.cmdupdate.Name = "cmdupdate"
        Me.cmdupdate.Size = New System.Drawing.Size(110, 23)
        Me.cmdupdate.TabIndex = 10
        Me.cmdupdate.Text = "Update drawing"
        Me.cmdupdate.UseVisualStyleBackColor = True
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(397, 350)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(314, 350)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 12
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmPlotItemEditList
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(484, 385)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdupdate)
        Me.Controls.Add(Me.cmdEditItem)
        Me.Controls.Add(Me.cmdAddText)
        Me.Controls.Add(Me.cmdAddLines)
        Me.Controls.Add(Me.cmdAddSymbol)
        Me.Controls.Add(Me.lstItems)
        Me.Controls.Add(Me.lblLstItems)
        Me.Controls.Add(Me.cmdDeleteStyle)
        Me.Controls.Add(Me.cmdAddStyle)
        Me.Controls.Add(Me.txtNewStyle)
        Me.Controls.Add(Me.lblTxtNewStyle)
        Me.Controls.Add(Me.cboStyle)
        Me.Controls.Add(Me.lblCboStyle)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPlotItemEditList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Label Styles"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCboStyle As System.Windows.Forms.Label
    Friend WithEvents cboStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtNewStyle As System.Windows.Forms.Label
    Friend WithEvents txtNewStyle As System.Windows.Forms.TextBox
    Friend WithEvents cmdAddStyle As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteStyle As System.Windows.Forms.Button
    Friend WithEvents lblLstItems As System.Windows.Forms.Label
    Friend WithEvents lstItems As System.Windows.Forms.ListBox
    Friend WithEvents cmdEditItem As System.Windows.Forms.Button
    Friend WithEvents cmdAddText As System.Windows.Forms.Button
    Friend WithEvents cmdAddLines As System.Windows.Forms.Button
    Friend WithEvents cmdAddSymbol As System.Windows.Forms.Button
    Friend WithEvents cmdupdate As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class
