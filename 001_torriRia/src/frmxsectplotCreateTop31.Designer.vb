<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmxsectplotCreateTop31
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
        Me.lblCboHeadingBlockFirst = New System.Windows.Forms.Label()
        Me.cboHeadingBlockFirst = New System.Windows.Forms.ComboBox()
        Me.lblCboHeadingBlockRest = New System.Windows.Forms.Label()
        Me.cboHeadingBlockRest = New System.Windows.Forms.ComboBox()
        Me.lblCboHeadingLayer = New System.Windows.Forms.Label()
        Me.cboHeadingLayer = New System.Windows.Forms.ComboBox()
        Me.grpOptFixed = New System.Windows.Forms.GroupBox()
        Me.optFixed1 = New System.Windows.Forms.RadioButton()
        Me.optFixed2 = New System.Windows.Forms.RadioButton()
        Me.lblTxtdSpacing = New System.Windows.Forms.Label()
        Me.txtdSpacing = New System.Windows.Forms.TextBox()
        Me.chkDrawDownLeaders = New System.Windows.Forms.CheckBox()
        Me.lblTxtIDrawingID = New System.Windows.Forms.Label()
        Me.txtIDrawingID = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.grpOptFixed.SuspendLayout()
        Me.SuspendLayout()
        'lblCboHeadingBlockFirst
        Me.lblCboHeadingBlockFirst.AutoSize = True
        Me.lblCboHeadingBlockFirst.Location = New System.Drawing.Point(12, 15)
        Me.lblCboHeadingBlockFirst.Name = "lblCboHeadingBlockFirst"
        Me.lblCboHeadingBlockFirst.TabIndex = 0
        Me.lblCboHeadingBlockFirst.Text = "Heading block (first section)"
        'cboHeadingBlockFirst
        Me.cboHeadingBlockFirst.Location = New System.Drawing.Point(172, 12)
        Me.cboHeadingBlockFirst.Name = "cboHeadingBlockFirst"
        Me.cboHeadingBlockFirst.Size = New System.Drawing.Size(190, 21)
        Me.cboHeadingBlockFirst.TabIndex = 1
        Me.cboHeadingBlockFirst.FormattingEnabled = True
        'lblCboHeadingBlockRest
        Me.lblCboHeadingBlockRest.AutoSize = True
        Me.lblCboHeadingBlockRest.Location = New System.Drawing.Point(12, 42)
        Me.lblCboHeadingBlockRest.Name = "lblCboHeadingBlockRest"
        Me.lblCboHeadingBlockRest.TabIndex = 2
        Me.lblCboHeadingBlockRest.Text = "Heading block (other sections)"
        'cboHeadingBlockRest
        Me.cboHeadingBlockRest.Location = New System.Drawing.Point(172, 39)
        Me.cboHeadingBlockRest.Name = "cboHeadingBlockRest"
        Me.cboHeadingBlockRest.Size = New System.Drawing.Size(190, 21)
        Me.cboHeadingBlockRest.TabIndex = 3
        Me.cboHeadingBlockRest.FormattingEnabled = True
        'lblCboHeadingLayer
        Me.lblCboHeadingLayer.AutoSize = True
        Me.lblCboHeadingLayer.Location = New System.Drawing.Point(12, 69)
        Me.lblCboHeadingLayer.Name = "lblCboHeadingLayer"
        Me.lblCboHeadingLayer.TabIndex = 4
        Me.lblCboHeadingLayer.Text = "Heading layer"
        'cboHeadingLayer
        Me.cboHeadingLayer.Location = New System.Drawing.Point(172, 66)
        Me.cboHeadingLayer.Name = "cboHeadingLayer"
        Me.cboHeadingLayer.Size = New System.Drawing.Size(190, 21)
        Me.cboHeadingLayer.TabIndex = 5
        Me.cboHeadingLayer.FormattingEnabled = True
        'grpOptFixed
        Me.grpOptFixed.Location = New System.Drawing.Point(12, 93)
        Me.grpOptFixed.Name = "grpOptFixed"
        Me.grpOptFixed.Size = New System.Drawing.Size(350, 66)
        Me.grpOptFixed.TabIndex = 6
        Me.grpOptFixed.Text = "Spacing"
        Me.grpOptFixed.TabStop = False
        Me.grpOptFixed.Controls.Add(Me.optFixed1)
        Me.grpOptFixed.Controls.Add(Me.optFixed2)
        'optFixed1
        Me.optFixed1.AutoSize = True
        Me.optFixed1.Location = New System.Drawing.Point(10, 18)
        Me.optFixed1.Name = "optFixed1"
        Me.optFixed1.TabIndex = 7
        Me.optFixed1.Text = "Fixed spacing"
        Me.optFixed1.UseVisualStyleBackColor = True
        'optFixed2
        Me.optFixed2.AutoSize = True
        Me.optFixed2.Location = New System.Drawing.Point(10, 41)
        Me.optFixed2.Name = "optFixed2"
        Me.optFixed2.TabIndex = 8
        Me.optFixed2.Text = "Spaced by the sections"
        Me.optFixed2.UseVisualStyleBackColor = True
        'lblTxtdSpacing
        Me.lblTxtdSpacing.AutoSize = True
        Me.lblTxtdSpacing.Location = New System.Drawing.Point(12, 168)
        Me.lblTxtdSpacing.Name = "lblTxtdSpacing"
        Me.lblTxtdSpacing.TabIndex = 9
        Me.lblTxtdSpacing.Text = "Spacing"
        'txtdSpacing
        Me.txtdSpacing.Location = New System.Drawing.Point(172, 165)
        Me.txtdSpacing.Name = "txtdSpacing"
        Me.txtdSpacing.Size = New System.Drawing.Size(190, 21)
        Me.txtdSpacing.TabIndex = 10
        'chkDrawDownLeaders
        Me.chkDrawDownLeaders.AutoSize = True
        Me.chkDrawDownLeaders.Location = New System.Drawing.Point(12, 192)
        Me.chkDrawDownLeaders.Name = "chkDrawDownLeaders"
        Me.chkDrawDownLeaders.TabIndex = 11
        Me.chkDrawDownLeaders.Text = "Draw down leaders"
        Me.chkDrawDownLeaders.UseVisualStyleBackColor = True
        'lblTxtIDrawingID
        Me.lblTxtIDrawingID.AutoSize = True
        Me.lblTxtIDrawingID.Location = New System.Drawing.Point(12, 221)
        Me.lblTxtIDrawingID.Name = "lblTxtIDrawingID"
        Me.lblTxtIDrawingID.TabIndex = 12
        Me.lblTxtIDrawingID.Text = "Drawing ID"
        'txtIDrawingID
        Me.txtIDrawingID.Location = New System.Drawing.Point(172, 218)
        Me.txtIDrawingID.Name = "txtIDrawingID"
        Me.txtIDrawingID.Size = New System.Drawing.Size(190, 21)
        Me.txtIDrawingID.TabIndex = 13
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(287, 251)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(204, 251)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 15
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmxsectplotCreateTop31
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(374, 286)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtIDrawingID)
        Me.Controls.Add(Me.lblTxtIDrawingID)
        Me.Controls.Add(Me.chkDrawDownLeaders)
        Me.Controls.Add(Me.txtdSpacing)
        Me.Controls.Add(Me.lblTxtdSpacing)
        Me.Controls.Add(Me.grpOptFixed)
        Me.Controls.Add(Me.cboHeadingLayer)
        Me.Controls.Add(Me.lblCboHeadingLayer)
        Me.Controls.Add(Me.cboHeadingBlockRest)
        Me.Controls.Add(Me.lblCboHeadingBlockRest)
        Me.Controls.Add(Me.cboHeadingBlockFirst)
        Me.Controls.Add(Me.lblCboHeadingBlockFirst)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmxsectplotCreateTop31"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cross Section Top Band"
        Me.grpOptFixed.ResumeLayout(False)
        Me.grpOptFixed.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblCboHeadingBlockFirst As System.Windows.Forms.Label
    Friend WithEvents cboHeadingBlockFirst As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboHeadingBlockRest As System.Windows.Forms.Label
    Friend WithEvents cboHeadingBlockRest As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboHeadingLayer As System.Windows.Forms.Label
    Friend WithEvents cboHeadingLayer As System.Windows.Forms.ComboBox
    Friend WithEvents grpOptFixed As System.Windows.Forms.GroupBox
    Friend WithEvents optFixed1 As System.Windows.Forms.RadioButton
    Friend WithEvents optFixed2 As System.Windows.Forms.RadioButton
    Friend WithEvents lblTxtdSpacing As System.Windows.Forms.Label
    Friend WithEvents txtdSpacing As System.Windows.Forms.TextBox
    Friend WithEvents chkDrawDownLeaders As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtIDrawingID As System.Windows.Forms.Label
    Friend WithEvents txtIDrawingID As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class
