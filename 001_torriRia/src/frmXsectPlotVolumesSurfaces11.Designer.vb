<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXsectPlotVolumesSurfaces11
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
        Me.chkPavementDesign = New System.Windows.Forms.CheckBox()
        Me.lblCboPavementDesign = New System.Windows.Forms.Label()
        Me.cboPavementDesign = New System.Windows.Forms.ComboBox()
        Me.chkPavementDatum = New System.Windows.Forms.CheckBox()
        Me.lblCboPavementdatum = New System.Windows.Forms.Label()
        Me.cboPavementdatum = New System.Windows.Forms.ComboBox()
        Me.chkBulkDesignAndDatum = New System.Windows.Forms.CheckBox()
        Me.lblCboBulkDesignDatum = New System.Windows.Forms.Label()
        Me.cboBulkDesignDatum = New System.Windows.Forms.ComboBox()
        Me.chkBulkStripped = New System.Windows.Forms.CheckBox()
        Me.lblCboBulkStripping = New System.Windows.Forms.Label()
        Me.cboBulkStripping = New System.Windows.Forms.ComboBox()
        Me.lblTxtIDrawingID = New System.Windows.Forms.Label()
        Me.txtIDrawingID = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'chkPavementDesign
        Me.chkPavementDesign.AutoSize = True
        Me.chkPavementDesign.Location = New System.Drawing.Point(12, 12)
        Me.chkPavementDesign.Name = "chkPavementDesign"
        Me.chkPavementDesign.TabIndex = 0
        Me.chkPavementDesign.Text = "Pavement volumes: design surface"
        Me.chkPavementDesign.UseVisualStyleBackColor = True
        'lblCboPavementDesign
        Me.lblCboPavementDesign.AutoSize = True
        Me.lblCboPavementDesign.Location = New System.Drawing.Point(12, 41)
        Me.lblCboPavementDesign.Name = "lblCboPavementDesign"
        Me.lblCboPavementDesign.TabIndex = 1
        Me.lblCboPavementDesign.Text = "Pavement design surface"
        'cboPavementDesign
        Me.cboPavementDesign.Location = New System.Drawing.Point(172, 38)
        Me.cboPavementDesign.Name = "cboPavementDesign"
        Me.cboPavementDesign.Size = New System.Drawing.Size(190, 21)
        Me.cboPavementDesign.TabIndex = 2
        Me.cboPavementDesign.FormattingEnabled = True
        'chkPavementDatum
        Me.chkPavementDatum.AutoSize = True
        Me.chkPavementDatum.Location = New System.Drawing.Point(12, 65)
        Me.chkPavementDatum.Name = "chkPavementDatum"
        Me.chkPavementDatum.TabIndex = 3
        Me.chkPavementDatum.Text = "Pavement volumes: datum surface"
        Me.chkPavementDatum.UseVisualStyleBackColor = True
        'lblCboPavementdatum
        Me.lblCboPavementdatum.AutoSize = True
        Me.lblCboPavementdatum.Location = New System.Drawing.Point(12, 94)
        Me.lblCboPavementdatum.Name = "lblCboPavementdatum"
        Me.lblCboPavementdatum.TabIndex = 4
        Me.lblCboPavementdatum.Text = "Pavement datum surface"
        'cboPavementdatum
        Me.cboPavementdatum.Location = New System.Drawing.Point(172, 91)
        Me.cboPavementdatum.Name = "cboPavementdatum"
        Me.cboPavementdatum.Size = New System.Drawing.Size(190, 21)
        Me.cboPavementdatum.TabIndex = 5
        Me.cboPavementdatum.FormattingEnabled = True
        'chkBulkDesignAndDatum
        Me.chkBulkDesignAndDatum.AutoSize = True
        Me.chkBulkDesignAndDatum.Location = New System.Drawing.Point(12, 118)
        Me.chkBulkDesignAndDatum.Name = "chkBulkDesignAndDatum"
        Me.chkBulkDesignAndDatum.TabIndex = 6
        Me.chkBulkDesignAndDatum.Text = "Bulk volumes: design and datum"
        Me.chkBulkDesignAndDatum.UseVisualStyleBackColor = True
        'lblCboBulkDesignDatum
        Me.lblCboBulkDesignDatum.AutoSize = True
        Me.lblCboBulkDesignDatum.Location = New System.Drawing.Point(12, 147)
        Me.lblCboBulkDesignDatum.Name = "lblCboBulkDesignDatum"
        Me.lblCboBulkDesignDatum.TabIndex = 7
        Me.lblCboBulkDesignDatum.Text = "Bulk design/datum surface"
        'cboBulkDesignDatum
        Me.cboBulkDesignDatum.Location = New System.Drawing.Point(172, 144)
        Me.cboBulkDesignDatum.Name = "cboBulkDesignDatum"
        Me.cboBulkDesignDatum.Size = New System.Drawing.Size(190, 21)
        Me.cboBulkDesignDatum.TabIndex = 8
        Me.cboBulkDesignDatum.FormattingEnabled = True
        'chkBulkStripped
        Me.chkBulkStripped.AutoSize = True
        Me.chkBulkStripped.Location = New System.Drawing.Point(12, 171)
        Me.chkBulkStripped.Name = "chkBulkStripped"
        Me.chkBulkStripped.TabIndex = 9
        Me.chkBulkStripped.Text = "Bulk volumes: stripped surface"
        Me.chkBulkStripped.UseVisualStyleBackColor = True
        'lblCboBulkStripping
        Me.lblCboBulkStripping.AutoSize = True
        Me.lblCboBulkStripping.Location = New System.Drawing.Point(12, 200)
        Me.lblCboBulkStripping.Name = "lblCboBulkStripping"
        Me.lblCboBulkStripping.TabIndex = 10
        Me.lblCboBulkStripping.Text = "Bulk stripping surface"
        'cboBulkStripping
        Me.cboBulkStripping.Location = New System.Drawing.Point(172, 197)
        Me.cboBulkStripping.Name = "cboBulkStripping"
        Me.cboBulkStripping.Size = New System.Drawing.Size(190, 21)
        Me.cboBulkStripping.TabIndex = 11
        Me.cboBulkStripping.FormattingEnabled = True
        'lblTxtIDrawingID
        Me.lblTxtIDrawingID.AutoSize = True
        Me.lblTxtIDrawingID.Location = New System.Drawing.Point(12, 227)
        Me.lblTxtIDrawingID.Name = "lblTxtIDrawingID"
        Me.lblTxtIDrawingID.TabIndex = 12
        Me.lblTxtIDrawingID.Text = "Drawing ID"
        'txtIDrawingID
        Me.txtIDrawingID.Location = New System.Drawing.Point(172, 224)
        Me.txtIDrawingID.Name = "txtIDrawingID"
        Me.txtIDrawingID.Size = New System.Drawing.Size(190, 21)
        Me.txtIDrawingID.TabIndex = 13
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(287, 257)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(204, 257)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 15
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmXsectPlotVolumesSurfaces11
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(374, 292)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtIDrawingID)
        Me.Controls.Add(Me.lblTxtIDrawingID)
        Me.Controls.Add(Me.cboBulkStripping)
        Me.Controls.Add(Me.lblCboBulkStripping)
        Me.Controls.Add(Me.chkBulkStripped)
        Me.Controls.Add(Me.cboBulkDesignDatum)
        Me.Controls.Add(Me.lblCboBulkDesignDatum)
        Me.Controls.Add(Me.chkBulkDesignAndDatum)
        Me.Controls.Add(Me.cboPavementdatum)
        Me.Controls.Add(Me.lblCboPavementdatum)
        Me.Controls.Add(Me.chkPavementDatum)
        Me.Controls.Add(Me.cboPavementDesign)
        Me.Controls.Add(Me.lblCboPavementDesign)
        Me.Controls.Add(Me.chkPavementDesign)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmXsectPlotVolumesSurfaces11"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cross Section Volumes Surfaces"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents chkPavementDesign As System.Windows.Forms.CheckBox
    Friend WithEvents lblCboPavementDesign As System.Windows.Forms.Label
    Friend WithEvents cboPavementDesign As System.Windows.Forms.ComboBox
    Friend WithEvents chkPavementDatum As System.Windows.Forms.CheckBox
    Friend WithEvents lblCboPavementdatum As System.Windows.Forms.Label
    Friend WithEvents cboPavementdatum As System.Windows.Forms.ComboBox
    Friend WithEvents chkBulkDesignAndDatum As System.Windows.Forms.CheckBox
    Friend WithEvents lblCboBulkDesignDatum As System.Windows.Forms.Label
    Friend WithEvents cboBulkDesignDatum As System.Windows.Forms.ComboBox
    Friend WithEvents chkBulkStripped As System.Windows.Forms.CheckBox
    Friend WithEvents lblCboBulkStripping As System.Windows.Forms.Label
    Friend WithEvents cboBulkStripping As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtIDrawingID As System.Windows.Forms.Label
    Friend WithEvents txtIDrawingID As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class
