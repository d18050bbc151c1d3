<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPolyLotSurfaceXY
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
        Me.frameSurfaceXY = New System.Windows.Forms.GroupBox()
        Me.lblCboSurfaceXY = New System.Windows.Forms.Label()
        Me.cboSurfaceXY = New System.Windows.Forms.ComboBox()
        Me.lblTxtDSurfacex = New System.Windows.Forms.Label()
        Me.txtDSurfacex = New System.Windows.Forms.TextBox()
        Me.lblTxtdSurfacey = New System.Windows.Forms.Label()
        Me.txtdSurfacey = New System.Windows.Forms.TextBox()
        Me.lblTxtsurfacexydeltaz = New System.Windows.Forms.Label()
        Me.txtsurfacexydeltaz = New System.Windows.Forms.TextBox()
        Me.lblTxtsurfacexySlope = New System.Windows.Forms.Label()
        Me.txtsurfacexySlope = New System.Windows.Forms.TextBox()
        Me.chkOmit = New System.Windows.Forms.CheckBox()
        Me.frameSurfaceXY.SuspendLayout()
        Me.SuspendLayout()
        'frameSurfaceXY
        Me.frameSurfaceXY.Location = New System.Drawing.Point(12, 12)
        Me.frameSurfaceXY.Name = "frameSurfaceXY"
        Me.frameSurfaceXY.Size = New System.Drawing.Size(350, 187)
        Me.frameSurfaceXY.TabIndex = 0
        Me.frameSurfaceXY.Text = "From Surface at a Point"
        Me.frameSurfaceXY.TabStop = False
        Me.frameSurfaceXY.Controls.Add(Me.lblCboSurfaceXY)
        Me.frameSurfaceXY.Controls.Add(Me.cboSurfaceXY)
        Me.frameSurfaceXY.Controls.Add(Me.lblTxtDSurfacex)
        Me.frameSurfaceXY.Controls.Add(Me.txtDSurfacex)
        Me.frameSurfaceXY.Controls.Add(Me.lblTxtdSurfacey)
        Me.frameSurfaceXY.Controls.Add(Me.txtdSurfacey)
        Me.frameSurfaceXY.Controls.Add(Me.lblTxtsurfacexydeltaz)
        Me.frameSurfaceXY.Controls.Add(Me.txtsurfacexydeltaz)
        Me.frameSurfaceXY.Controls.Add(Me.lblTxtsurfacexySlope)
        Me.frameSurfaceXY.Controls.Add(Me.txtsurfacexySlope)
        Me.frameSurfaceXY.Controls.Add(Me.chkOmit)
        'lblCboSurfaceXY
        Me.lblCboSurfaceXY.AutoSize = True
        Me.lblCboSurfaceXY.Location = New System.Drawing.Point(10, 23)
        Me.lblCboSurfaceXY.Name = "lblCboSurfaceXY"
        Me.lblCboSurfaceXY.TabIndex = 1
        Me.lblCboSurfaceXY.Text = "Surface"
        'cboSurfaceXY
        Me.cboSurfaceXY.Location = New System.Drawing.Point(170, 20)
        Me.cboSurfaceXY.Name = "cboSurfaceXY"
        Me.cboSurfaceXY.Size = New System.Drawing.Size(170, 21)
        Me.cboSurfaceXY.TabIndex = 2
        Me.cboSurfaceXY.FormattingEnabled = True
        'lblTxtDSurfacex
        Me.lblTxtDSurfacex.AutoSize = True
        Me.lblTxtDSurfacex.Location = New System.Drawing.Point(10, 50)
        Me.lblTxtDSurfacex.Name = "lblTxtDSurfacex"
        Me.lblTxtDSurfacex.TabIndex = 3
        Me.lblTxtDSurfacex.Text = "X"
        'txtDSurfacex
        Me.txtDSurfacex.Location = New System.Drawing.Point(170, 47)
        Me.txtDSurfacex.Name = "txtDSurfacex"
        Me.txtDSurfacex.Size = New System.Drawing.Size(170, 21)
        Me.txtDSurfacex.TabIndex = 4
        'lblTxtdSurfacey
        Me.lblTxtdSurfacey.AutoSize = True
        Me.lblTxtdSurfacey.Location = New System.Drawing.Point(10, 77)
        Me.lblTxtdSurfacey.Name = "lblTxtdSurfacey"
        Me.lblTxtdSurfacey.TabIndex = 5
        Me.lblTxtdSurfacey.Text = "Y"
        'txtdSurfacey
        Me.txtdSurfacey.Location = New System.Drawing.Point(170, 74)
        Me.txtdSurfacey.Name = "txtdSurfacey"
        Me.txtdSurfacey.Size = New System.Drawing.Size(170, 21)
        Me.txtdSurfacey.TabIndex = 6
        'lblTxtsurfacexydeltaz
        Me.lblTxtsurfacexydeltaz.AutoSize = True
        Me.lblTxtsurfacexydeltaz.Location = New System.Drawing.Point(10, 104)
        Me.lblTxtsurfacexydeltaz.Name = "lblTxtsurfacexydeltaz"
        Me.lblTxtsurfacexydeltaz.TabIndex = 7
        Me.lblTxtsurfacexydeltaz.Text = "Height above surface"
        'txtsurfacexydeltaz
        Me.txtsurfacexydeltaz.Location = New System.Drawing.Point(170, 101)
        Me.txtsurfacexydeltaz.Name = "txtsurfacexydeltaz"
        Me.txtsurfacexydeltaz.Size = New System.Drawing.Size(170, 21)
        Me.txtsurfacexydeltaz.TabIndex = 8
        'lblTxtsurfacexySlope
        Me.lblTxtsurfacexySlope.AutoSize = True
        Me.lblTxtsurfacexySlope.Location = New System.Drawing.Point(10, 131)
        Me.lblTxtsurfacexySlope.Name = "lblTxtsurfacexySlope"
        Me.lblTxtsurfacexySlope.TabIndex = 9
        Me.lblTxtsurfacexySlope.Text = "Slope"
        'txtsurfacexySlope
        Me.txtsurfacexySlope.Location = New System.Drawing.Point(170, 128)
        Me.txtsurfacexySlope.Name = "txtsurfacexySlope"
        Me.txtsurfacexySlope.Size = New System.Drawing.Size(170, 21)
        Me.txtsurfacexySlope.TabIndex = 10
        'chkOmit
        Me.chkOmit.AutoSize = True
        Me.chkOmit.Location = New System.Drawing.Point(10, 155)
        Me.chkOmit.Name = "chkOmit"
        Me.chkOmit.TabIndex = 11
        Me.chkOmit.Text = "Omit"
        Me.chkOmit.UseVisualStyleBackColor = True
        'frmPolyLotSurfaceXY
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 211)
        Me.Controls.Add(Me.frameSurfaceXY)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPolyLotSurfaceXY"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "From Surface at a Point"
        Me.frameSurfaceXY.ResumeLayout(False)
        Me.frameSurfaceXY.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents frameSurfaceXY As System.Windows.Forms.GroupBox
    Friend WithEvents lblCboSurfaceXY As System.Windows.Forms.Label
    Friend WithEvents cboSurfaceXY As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDSurfacex As System.Windows.Forms.Label
    Friend WithEvents txtDSurfacex As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtdSurfacey As System.Windows.Forms.Label
    Friend WithEvents txtdSurfacey As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtsurfacexydeltaz As System.Windows.Forms.Label
    Friend WithEvents txtsurfacexydeltaz As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtsurfacexySlope As System.Windows.Forms.Label
    Friend WithEvents txtsurfacexySlope As System.Windows.Forms.TextBox
    Friend WithEvents chkOmit As System.Windows.Forms.CheckBox
End Class
