<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPlotItemSymbol
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkApplyDrawingScaleInLayout = New System.Windows.Forms.CheckBox()
        Me.chkAnchor = New System.Windows.Forms.CheckBox()
        Me.chkCannotMove = New System.Windows.Forms.CheckBox()
        Me.chkInsertForTesting = New System.Windows.Forms.CheckBox()
        Me.chkInsertMarker = New System.Windows.Forms.CheckBox()
        Me.chkIncludeInBorder = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtdrotate = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtdxscale = New System.Windows.Forms.TextBox()
        Me.txtdyscale = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtdx = New System.Windows.Forms.TextBox()
        Me.txtdy = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboSymbolLayer = New System.Windows.Forms.ComboBox()
        Me.cboSymbol = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(374, 287)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(78, 29)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(290, 287)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(78, 29)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.cboSymbolLayer)
        Me.GroupBox1.Controls.Add(Me.cboSymbol)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(440, 269)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkApplyDrawingScaleInLayout)
        Me.GroupBox5.Controls.Add(Me.chkAnchor)
        Me.GroupBox5.Controls.Add(Me.chkCannotMove)
        Me.GroupBox5.Controls.Add(Me.chkInsertForTesting)
        Me.GroupBox5.Controls.Add(Me.chkInsertMarker)
        Me.GroupBox5.Controls.Add(Me.chkIncludeInBorder)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 68)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(424, 93)
        Me.GroupBox5.TabIndex = 28
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Behaviour"
        '
        'chkApplyDrawingScaleInLayout
        '
        Me.chkApplyDrawingScaleInLayout.AutoSize = True
        Me.chkApplyDrawingScaleInLayout.Location = New System.Drawing.Point(197, 62)
        Me.chkApplyDrawingScaleInLayout.Name = "chkApplyDrawingScaleInLayout"
        Me.chkApplyDrawingScaleInLayout.Size = New System.Drawing.Size(170, 17)
        Me.chkApplyDrawingScaleInLayout.TabIndex = 40
        Me.chkApplyDrawingScaleInLayout.Text = "Apply Drawing Scale in Layout"
        Me.chkApplyDrawingScaleInLayout.UseVisualStyleBackColor = True
        Me.chkApplyDrawingScaleInLayout.Visible = False
        '
        'chkAnchor
        '
        Me.chkAnchor.AutoSize = True
        Me.chkAnchor.Location = New System.Drawing.Point(10, 62)
        Me.chkAnchor.Name = "chkAnchor"
        Me.chkAnchor.Size = New System.Drawing.Size(99, 17)
        Me.chkAnchor.TabIndex = 39
        Me.chkAnchor.Text = "Anchor for Text"
        Me.chkAnchor.UseVisualStyleBackColor = True
        '
        'chkCannotMove
        '
        Me.chkCannotMove.AutoSize = True
        Me.chkCannotMove.Location = New System.Drawing.Point(197, 19)
        Me.chkCannotMove.Name = "chkCannotMove"
        Me.chkCannotMove.Size = New System.Drawing.Size(90, 17)
        Me.chkCannotMove.TabIndex = 38
        Me.chkCannotMove.Text = "Cannot Move"
        Me.chkCannotMove.UseVisualStyleBackColor = True
        '
        'chkInsertForTesting
        '
        Me.chkInsertForTesting.AutoSize = True
        Me.chkInsertForTesting.Location = New System.Drawing.Point(197, 39)
        Me.chkInsertForTesting.Name = "chkInsertForTesting"
        Me.chkInsertForTesting.Size = New System.Drawing.Size(153, 17)
        Me.chkInsertForTesting.TabIndex = 37
        Me.chkInsertForTesting.Text = "Preview Mode Only display"
        Me.chkInsertForTesting.UseVisualStyleBackColor = True
        '
        'chkInsertMarker
        '
        Me.chkInsertMarker.AutoSize = True
        Me.chkInsertMarker.Checked = True
        Me.chkInsertMarker.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInsertMarker.Location = New System.Drawing.Point(10, 19)
        Me.chkInsertMarker.Name = "chkInsertMarker"
        Me.chkInsertMarker.Size = New System.Drawing.Size(171, 17)
        Me.chkInsertMarker.TabIndex = 36
        Me.chkInsertMarker.Text = "Use for Label Position (Marker)"
        Me.chkInsertMarker.UseVisualStyleBackColor = True
        '
        'chkIncludeInBorder
        '
        Me.chkIncludeInBorder.AutoSize = True
        Me.chkIncludeInBorder.Location = New System.Drawing.Point(10, 39)
        Me.chkIncludeInBorder.Name = "chkIncludeInBorder"
        Me.chkIncludeInBorder.Size = New System.Drawing.Size(142, 17)
        Me.chkIncludeInBorder.TabIndex = 33
        Me.chkIncludeInBorder.Text = "Include in Overall Border"
        Me.chkIncludeInBorder.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.txtdrotate)
        Me.GroupBox4.Location = New System.Drawing.Point(274, 161)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(134, 98)
        Me.GroupBox4.TabIndex = 27
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Rotation"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 13)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "Angle"
        '
        'txtdrotate
        '
        Me.txtdrotate.Location = New System.Drawing.Point(46, 16)
        Me.txtdrotate.Name = "txtdrotate"
        Me.txtdrotate.Size = New System.Drawing.Size(82, 20)
        Me.txtdrotate.TabIndex = 35
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtdxscale)
        Me.GroupBox3.Controls.Add(Me.txtdyscale)
        Me.GroupBox3.Location = New System.Drawing.Point(140, 161)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(134, 99)
        Me.GroupBox3.TabIndex = 26
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Scale"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 13)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "X:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 13)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "Y:"
        '
        'txtdxscale
        '
        Me.txtdxscale.Location = New System.Drawing.Point(29, 17)
        Me.txtdxscale.Name = "txtdxscale"
        Me.txtdxscale.Size = New System.Drawing.Size(99, 20)
        Me.txtdxscale.TabIndex = 31
        Me.txtdxscale.Text = "1.0"
        '
        'txtdyscale
        '
        Me.txtdyscale.Location = New System.Drawing.Point(29, 43)
        Me.txtdyscale.Name = "txtdyscale"
        Me.txtdyscale.Size = New System.Drawing.Size(99, 20)
        Me.txtdyscale.TabIndex = 32
        Me.txtdyscale.Text = "1.0"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtdx)
        Me.GroupBox2.Controls.Add(Me.txtdy)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 161)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(134, 98)
        Me.GroupBox2.TabIndex = 25
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Insertion Point Offset"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "X:"
        '
        'txtdx
        '
        Me.txtdx.Location = New System.Drawing.Point(29, 16)
        Me.txtdx.Name = "txtdx"
        Me.txtdx.Size = New System.Drawing.Size(99, 20)
        Me.txtdx.TabIndex = 27
        '
        'txtdy
        '
        Me.txtdy.Location = New System.Drawing.Point(29, 42)
        Me.txtdy.Name = "txtdy"
        Me.txtdy.Size = New System.Drawing.Size(99, 20)
        Me.txtdy.TabIndex = 28
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 13)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Y:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Layer"
        '
        'cboSymbolLayer
        '
        Me.cboSymbolLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSymbolLayer.FormattingEnabled = True
        Me.cboSymbolLayer.Location = New System.Drawing.Point(73, 41)
        Me.cboSymbolLayer.Name = "cboSymbolLayer"
        Me.cboSymbolLayer.Size = New System.Drawing.Size(358, 21)
        Me.cboSymbolLayer.TabIndex = 22
        '
        'cboSymbol
        '
        Me.cboSymbol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSymbol.FormattingEnabled = True
        Me.cboSymbol.Location = New System.Drawing.Point(73, 13)
        Me.cboSymbol.Name = "cboSymbol"
        Me.cboSymbol.Size = New System.Drawing.Size(358, 21)
        Me.cboSymbol.TabIndex = 24
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Symbol"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(12, 287)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(78, 29)
        Me.cmdUpdate.TabIndex = 9
        Me.cmdUpdate.Text = "Update"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        Me.cmdUpdate.Visible = False
        '
        'frmPlotItemSymbol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(466, 323)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmPlotItemSymbol"
        Me.Text = "Include Symbol"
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

    End Sub

    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdOK As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtdyscale As TextBox
    Friend WithEvents txtdxscale As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtdy As TextBox
    Friend WithEvents txtdx As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cboSymbol As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cboSymbolLayer As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents chkIncludeInBorder As CheckBox
    Friend WithEvents txtdrotate As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents chkInsertMarker As CheckBox
    Friend WithEvents chkInsertForTesting As CheckBox
    Friend WithEvents chkCannotMove As CheckBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chkAnchor As CheckBox
    Friend WithEvents chkApplyDrawingScaleInLayout As CheckBox
    Friend WithEvents cmdUpdate As Button
End Class
