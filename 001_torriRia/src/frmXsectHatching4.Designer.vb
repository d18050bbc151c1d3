<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXsectHatching4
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
        Me.lblCboSurface1 = New System.Windows.Forms.Label()
        Me.cboSurface1 = New System.Windows.Forms.ComboBox()
        Me.lblCboSurface2 = New System.Windows.Forms.Label()
        Me.cboSurface2 = New System.Windows.Forms.ComboBox()
        Me.lblCboFillPattern = New System.Windows.Forms.Label()
        Me.cboFillPattern = New System.Windows.Forms.ComboBox()
        Me.lblTxtDFillScale = New System.Windows.Forms.Label()
        Me.txtDFillScale = New System.Windows.Forms.TextBox()
        Me.lblCboFillLayer = New System.Windows.Forms.Label()
        Me.cboFillLayer = New System.Windows.Forms.ComboBox()
        Me.lblCboCutPattern = New System.Windows.Forms.Label()
        Me.cboCutPattern = New System.Windows.Forms.ComboBox()
        Me.lblTxtDCutScale = New System.Windows.Forms.Label()
        Me.txtDCutScale = New System.Windows.Forms.TextBox()
        Me.lblCboCutLayer = New System.Windows.Forms.Label()
        Me.cboCutLayer = New System.Windows.Forms.ComboBox()
        Me.lblTxtDStartStation = New System.Windows.Forms.Label()
        Me.txtDStartStation = New System.Windows.Forms.TextBox()
        Me.lblTxtDEndStation = New System.Windows.Forms.Label()
        Me.txtDEndStation = New System.Windows.Forms.TextBox()
        Me.lblTxtIDrawingID = New System.Windows.Forms.Label()
        Me.txtIDrawingID = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lblCboSurface1
        Me.lblCboSurface1.AutoSize = True
        Me.lblCboSurface1.Location = New System.Drawing.Point(12, 15)
        Me.lblCboSurface1.Name = "lblCboSurface1"
        Me.lblCboSurface1.TabIndex = 0
        Me.lblCboSurface1.Text = "Surface 1"
        'cboSurface1
        Me.cboSurface1.Location = New System.Drawing.Point(172, 12)
        Me.cboSurface1.Name = "cboSurface1"
        Me.cboSurface1.Size = New System.Drawing.Size(190, 21)
        Me.cboSurface1.TabIndex = 1
        Me.cboSurface1.FormattingEnabled = True
        'lblCboSurface2
        Me.lblCboSurface2.AutoSize = True
        Me.lblCboSurface2.Location = New System.Drawing.Point(12, 42)
        Me.lblCboSurface2.Name = "lblCboSurface2"
        Me.lblCboSurface2.TabIndex = 2
        Me.lblCboSurface2.Text = "Surface 2"
        'cboSurface2
        Me.cboSurface2.Location = New System.Drawing.Point(172, 39)
        Me.cboSurface2.Name = "cboSurface2"
        Me.cboSurface2.Size = New System.Drawing.Size(190, 21)
        Me.cboSurface2.TabIndex = 3
        Me.cboSurface2.FormattingEnabled = True
        'lblCboFillPattern
        Me.lblCboFillPattern.AutoSize = True
        Me.lblCboFillPattern.Location = New System.Drawing.Point(12, 69)
        Me.lblCboFillPattern.Name = "lblCboFillPattern"
        Me.lblCboFillPattern.TabIndex = 4
        Me.lblCboFillPattern.Text = "Fill pattern"
        'cboFillPattern
        Me.cboFillPattern.Location = New System.Drawing.Point(172, 66)
        Me.cboFillPattern.Name = "cboFillPattern"
        Me.cboFillPattern.Size = New System.Drawing.Size(190, 21)
        Me.cboFillPattern.TabIndex = 5
        Me.cboFillPattern.FormattingEnabled = True
        'lblTxtDFillScale
        Me.lblTxtDFillScale.AutoSize = True
        Me.lblTxtDFillScale.Location = New System.Drawing.Point(12, 96)
        Me.lblTxtDFillScale.Name = "lblTxtDFillScale"
        Me.lblTxtDFillScale.TabIndex = 6
        Me.lblTxtDFillScale.Text = "Fill pattern scale"
        'txtDFillScale
        Me.txtDFillScale.Location = New System.Drawing.Point(172, 93)
        Me.txtDFillScale.Name = "txtDFillScale"
        Me.txtDFillScale.Size = New System.Drawing.Size(190, 21)
        Me.txtDFillScale.TabIndex = 7
        'lblCboFillLayer
        Me.lblCboFillLayer.AutoSize = True
        Me.lblCboFillLayer.Location = New System.Drawing.Point(12, 123)
        Me.lblCboFillLayer.Name = "lblCboFillLayer"
        Me.lblCboFillLayer.TabIndex = 8
        Me.lblCboFillLayer.Text = "Fill layer"
        'cboFillLayer
        Me.cboFillLayer.Location = New System.Drawing.Point(172, 120)
        Me.cboFillLayer.Name = "cboFillLayer"
        Me.cboFillLayer.Size = New System.Drawing.Size(190, 21)
        Me.cboFillLayer.TabIndex = 9
        Me.cboFillLayer.FormattingEnabled = True
        'lblCboCutPattern
        Me.lblCboCutPattern.AutoSize = True
        Me.lblCboCutPattern.Location = New System.Drawing.Point(12, 150)
        Me.lblCboCutPattern.Name = "lblCboCutPattern"
        Me.lblCboCutPattern.TabIndex = 10
        Me.lblCboCutPattern.Text = "Cut pattern"
        'cboCutPattern
        Me.cboCutPattern.Location = New System.Drawing.Point(172, 147)
        Me.cboCutPattern.Name = "cboCutPattern"
        Me.cboCutPattern.Size = New System.Drawing.Size(190, 21)
        Me.cboCutPattern.TabIndex = 11
        Me.cboCutPattern.FormattingEnabled = True
        'lblTxtDCutScale
        Me.lblTxtDCutScale.AutoSize = True
        Me.lblTxtDCutScale.Location = New System.Drawing.Point(12, 177)
        Me.lblTxtDCutScale.Name = "lblTxtDCutScale"
        Me.lblTxtDCutScale.TabIndex = 12
        Me.lblTxtDCutScale.Text = "Cut pattern scale"
        'txtDCutScale
        Me.txtDCutScale.Location = New System.Drawing.Point(172, 174)
        Me.txtDCutScale.Name = "txtDCutScale"
        Me.txtDCutScale.Size = New System.Drawing.Size(190, 21)
        Me.txtDCutScale.TabIndex = 13
        'lblCboCutLayer
        Me.lblCboCutLayer.AutoSize = True
        Me.lblCboCutLayer.Location = New System.Drawing.Point(12, 204)
        Me.lblCboCutLayer.Name = "lblCboCutLayer"
        Me.lblCboCutLayer.TabIndex = 14
        Me.lblCboCutLayer.Text = "Cut layer"
        'cboCutLayer
        Me.cboCutLayer.Location = New System.Drawing.Point(172, 201)
        Me.cboCutLayer.Name = "cboCutLayer"
        Me.cboCutLayer.Size = New System.Drawing.Size(190, 21)
        Me.cboCutLayer.TabIndex = 15
        Me.cboCutLayer.FormattingEnabled = True
        'lblTxtDStartStation
        Me.lblTxtDStartStation.AutoSize = True
        Me.lblTxtDStartStation.Location = New System.Drawing.Point(12, 231)
        Me.lblTxtDStartStation.Name = "lblTxtDStartStation"
        Me.lblTxtDStartStation.TabIndex = 16
        Me.lblTxtDStartStation.Text = "Start chainage"
        'txtDStartStation
        Me.txtDStartStation.Location = New System.Drawing.Point(172, 228)
        Me.txtDStartStation.Name = "txtDStartStation"
        Me.txtDStartStation.Size = New System.Drawing.Size(190, 21)
        Me.txtDStartStation.TabIndex = 17
        'lblTxtDEndStation
        Me.lblTxtDEndStation.AutoSize = True
        Me.lblTxtDEndStation.Location = New System.Drawing.Point(12, 258)
        Me.lblTxtDEndStation.Name = "lblTxtDEndStation"
        Me.lblTxtDEndStation.TabIndex = 18
        Me.lblTxtDEndStation.Text = "End chainage"
        'txtDEndStation
        Me.txtDEndStation.Location = New System.Drawing.Point(172, 255)
        Me.txtDEndStation.Name = "txtDEndStation"
        Me.txtDEndStation.Size = New System.Drawing.Size(190, 21)
        Me.txtDEndStation.TabIndex = 19
        'lblTxtIDrawingID
        Me.lblTxtIDrawingID.AutoSize = True
        Me.lblTxtIDrawingID.Location = New System.Drawing.Point(12, 285)
        Me.lblTxtIDrawingID.Name = "lblTxtIDrawingID"
        Me.lblTxtIDrawingID.TabIndex = 20
        Me.lblTxtIDrawingID.Text = "Drawing ID"
        'txtIDrawingID
        Me.txtIDrawingID.Location = New System.Drawing.Point(172, 282)
        Me.txtIDrawingID.Name = "txtIDrawingID"
        Me.txtIDrawingID.Size = New System.Drawing.Size(190, 21)
        Me.txtIDrawingID.TabIndex = 21
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(287, 315)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 22
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(204, 315)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 23
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmXsectHatching4
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(374, 350)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtIDrawingID)
        Me.Controls.Add(Me.lblTxtIDrawingID)
        Me.Controls.Add(Me.txtDEndStation)
        Me.Controls.Add(Me.lblTxtDEndStation)
        Me.Controls.Add(Me.txtDStartStation)
        Me.Controls.Add(Me.lblTxtDStartStation)
        Me.Controls.Add(Me.cboCutLayer)
        Me.Controls.Add(Me.lblCboCutLayer)
        Me.Controls.Add(Me.txtDCutScale)
        Me.Controls.Add(Me.lblTxtDCutScale)
        Me.Controls.Add(Me.cboCutPattern)
        Me.Controls.Add(Me.lblCboCutPattern)
        Me.Controls.Add(Me.cboFillLayer)
        Me.Controls.Add(Me.lblCboFillLayer)
        Me.Controls.Add(Me.txtDFillScale)
        Me.Controls.Add(Me.lblTxtDFillScale)
        Me.Controls.Add(Me.cboFillPattern)
        Me.Controls.Add(Me.lblCboFillPattern)
        Me.Controls.Add(Me.cboSurface2)
        Me.Controls.Add(Me.lblCboSurface2)
        Me.Controls.Add(Me.cboSurface1)
        Me.Controls.Add(Me.lblCboSurface1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmXsectHatching4"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cross Section Hatching"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblCboSurface1 As System.Windows.Forms.Label
    Friend WithEvents cboSurface1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboSurface2 As System.Windows.Forms.Label
    Friend WithEvents cboSurface2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboFillPattern As System.Windows.Forms.Label
    Friend WithEvents cboFillPattern As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDFillScale As System.Windows.Forms.Label
    Friend WithEvents txtDFillScale As System.Windows.Forms.TextBox
    Friend WithEvents lblCboFillLayer As System.Windows.Forms.Label
    Friend WithEvents cboFillLayer As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboCutPattern As System.Windows.Forms.Label
    Friend WithEvents cboCutPattern As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDCutScale As System.Windows.Forms.Label
    Friend WithEvents txtDCutScale As System.Windows.Forms.TextBox
    Friend WithEvents lblCboCutLayer As System.Windows.Forms.Label
    Friend WithEvents cboCutLayer As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDStartStation As System.Windows.Forms.Label
    Friend WithEvents txtDStartStation As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDEndStation As System.Windows.Forms.Label
    Friend WithEvents txtDEndStation As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtIDrawingID As System.Windows.Forms.Label
    Friend WithEvents txtIDrawingID As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class
