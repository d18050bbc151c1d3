<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPolyLotFromPlate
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
        Me.framePlate = New System.Windows.Forms.GroupBox()
        Me.lblCboPlateName = New System.Windows.Forms.Label()
        Me.cboPlateName = New System.Windows.Forms.ComboBox()
        Me.lblCboPlatePoint = New System.Windows.Forms.Label()
        Me.cboPlatePoint = New System.Windows.Forms.ComboBox()
        Me.lblTxtPlateDeltaz = New System.Windows.Forms.Label()
        Me.txtPlateDeltaz = New System.Windows.Forms.TextBox()
        Me.lblTxtPlateSlope = New System.Windows.Forms.Label()
        Me.txtPlateSlope = New System.Windows.Forms.TextBox()
        Me.chkOmit = New System.Windows.Forms.CheckBox()
        Me.framePlate.SuspendLayout()
        Me.SuspendLayout()
        'framePlate
        Me.framePlate.Location = New System.Drawing.Point(12, 12)
        Me.framePlate.Name = "framePlate"
        Me.framePlate.Size = New System.Drawing.Size(350, 160)
        Me.framePlate.TabIndex = 0
        Me.framePlate.Text = "From Plate"
        Me.framePlate.TabStop = False
        Me.framePlate.Controls.Add(Me.lblCboPlateName)
        Me.framePlate.Controls.Add(Me.cboPlateName)
        Me.framePlate.Controls.Add(Me.lblCboPlatePoint)
        Me.framePlate.Controls.Add(Me.cboPlatePoint)
        Me.framePlate.Controls.Add(Me.lblTxtPlateDeltaz)
        Me.framePlate.Controls.Add(Me.txtPlateDeltaz)
        Me.framePlate.Controls.Add(Me.lblTxtPlateSlope)
        Me.framePlate.Controls.Add(Me.txtPlateSlope)
        Me.framePlate.Controls.Add(Me.chkOmit)
        'lblCboPlateName
        Me.lblCboPlateName.AutoSize = True
        Me.lblCboPlateName.Location = New System.Drawing.Point(10, 23)
        Me.lblCboPlateName.Name = "lblCboPlateName"
        Me.lblCboPlateName.TabIndex = 1
        Me.lblCboPlateName.Text = "Plate"
        'cboPlateName
        Me.cboPlateName.Location = New System.Drawing.Point(170, 20)
        Me.cboPlateName.Name = "cboPlateName"
        Me.cboPlateName.Size = New System.Drawing.Size(170, 21)
        Me.cboPlateName.TabIndex = 2
        Me.cboPlateName.FormattingEnabled = True
        'lblCboPlatePoint
        Me.lblCboPlatePoint.AutoSize = True
        Me.lblCboPlatePoint.Location = New System.Drawing.Point(10, 50)
        Me.lblCboPlatePoint.Name = "lblCboPlatePoint"
        Me.lblCboPlatePoint.TabIndex = 3
        Me.lblCboPlatePoint.Text = "Plate point"
        'cboPlatePoint
        Me.cboPlatePoint.Location = New System.Drawing.Point(170, 47)
        Me.cboPlatePoint.Name = "cboPlatePoint"
        Me.cboPlatePoint.Size = New System.Drawing.Size(170, 21)
        Me.cboPlatePoint.TabIndex = 4
        Me.cboPlatePoint.FormattingEnabled = True
        'lblTxtPlateDeltaz
        Me.lblTxtPlateDeltaz.AutoSize = True
        Me.lblTxtPlateDeltaz.Location = New System.Drawing.Point(10, 77)
        Me.lblTxtPlateDeltaz.Name = "lblTxtPlateDeltaz"
        Me.lblTxtPlateDeltaz.TabIndex = 5
        Me.lblTxtPlateDeltaz.Text = "Height difference"
        'txtPlateDeltaz
        Me.txtPlateDeltaz.Location = New System.Drawing.Point(170, 74)
        Me.txtPlateDeltaz.Name = "txtPlateDeltaz"
        Me.txtPlateDeltaz.Size = New System.Drawing.Size(170, 21)
        Me.txtPlateDeltaz.TabIndex = 6
        'lblTxtPlateSlope
        Me.lblTxtPlateSlope.AutoSize = True
        Me.lblTxtPlateSlope.Location = New System.Drawing.Point(10, 104)
        Me.lblTxtPlateSlope.Name = "lblTxtPlateSlope"
        Me.lblTxtPlateSlope.TabIndex = 7
        Me.lblTxtPlateSlope.Text = "Slope"
        'txtPlateSlope
        Me.txtPlateSlope.Location = New System.Drawing.Point(170, 101)
        Me.txtPlateSlope.Name = "txtPlateSlope"
        Me.txtPlateSlope.Size = New System.Drawing.Size(170, 21)
        Me.txtPlateSlope.TabIndex = 8
        'chkOmit
        Me.chkOmit.AutoSize = True
        Me.chkOmit.Location = New System.Drawing.Point(10, 128)
        Me.chkOmit.Name = "chkOmit"
        Me.chkOmit.TabIndex = 9
        Me.chkOmit.Text = "Omit"
        Me.chkOmit.UseVisualStyleBackColor = True
        'frmPolyLotFromPlate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 184)
        Me.Controls.Add(Me.framePlate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPolyLotFromPlate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "From Plate"
        Me.framePlate.ResumeLayout(False)
        Me.framePlate.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents framePlate As System.Windows.Forms.GroupBox
    Friend WithEvents lblCboPlateName As System.Windows.Forms.Label
    Friend WithEvents cboPlateName As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboPlatePoint As System.Windows.Forms.Label
    Friend WithEvents cboPlatePoint As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtPlateDeltaz As System.Windows.Forms.Label
    Friend WithEvents txtPlateDeltaz As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtPlateSlope As System.Windows.Forms.Label
    Friend WithEvents txtPlateSlope As System.Windows.Forms.TextBox
    Friend WithEvents chkOmit As System.Windows.Forms.CheckBox
End Class
