Imports BricscadApp
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_dtxt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_dtxt))
        Me.fr_textsettings = New System.Windows.Forms.GroupBox()
        Me.co_text = New System.Windows.Forms.ComboBox()
        Me.lbt1 = New System.Windows.Forms.Label()
        Me.lbt2 = New System.Windows.Forms.Label()
        Me.lbt3 = New System.Windows.Forms.Label()
        Me.Lbtl4 = New System.Windows.Forms.Label()
        Me.Lbtl5 = New System.Windows.Forms.Label()
        Me.lbt6 = New System.Windows.Forms.Label()
        Me.Lbt7 = New System.Windows.Forms.Label()
        Me.LBTT1 = New System.Windows.Forms.Label()
        Me.LBTT5 = New System.Windows.Forms.Label()
        Me.LBTT2 = New System.Windows.Forms.Label()
        Me.LBTT4 = New System.Windows.Forms.Label()
        Me.LBTT3 = New System.Windows.Forms.Label()
        Me.LBTT6 = New System.Windows.Forms.Label()
        Me.LBTT7 = New System.Windows.Forms.Label()
        Me.cm_textsave = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Labelsample = New System.Windows.Forms.Label()
        Me.fr_textsettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'fr_textsettings
        '
        Me.fr_textsettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.fr_textsettings.BackColor = System.Drawing.SystemColors.Control
        Me.fr_textsettings.Controls.Add(Me.Labelsample)
        Me.fr_textsettings.Controls.Add(Me.co_text)
        Me.fr_textsettings.Controls.Add(Me.lbt1)
        Me.fr_textsettings.Controls.Add(Me.lbt2)
        Me.fr_textsettings.Controls.Add(Me.lbt3)
        Me.fr_textsettings.Controls.Add(Me.Lbtl4)
        Me.fr_textsettings.Controls.Add(Me.Lbtl5)
        Me.fr_textsettings.Controls.Add(Me.lbt6)
        Me.fr_textsettings.Controls.Add(Me.Lbt7)
        Me.fr_textsettings.Controls.Add(Me.LBTT1)
        Me.fr_textsettings.Controls.Add(Me.LBTT5)
        Me.fr_textsettings.Controls.Add(Me.LBTT2)
        Me.fr_textsettings.Controls.Add(Me.LBTT4)
        Me.fr_textsettings.Controls.Add(Me.LBTT3)
        Me.fr_textsettings.Controls.Add(Me.LBTT6)
        Me.fr_textsettings.Controls.Add(Me.LBTT7)
        Me.fr_textsettings.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fr_textsettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fr_textsettings.Location = New System.Drawing.Point(12, 12)
        Me.fr_textsettings.Name = "fr_textsettings"
        Me.fr_textsettings.Padding = New System.Windows.Forms.Padding(0)
        Me.fr_textsettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fr_textsettings.Size = New System.Drawing.Size(765, 149)
        Me.fr_textsettings.TabIndex = 8
        Me.fr_textsettings.TabStop = False
        Me.fr_textsettings.Text = "Text Style Settings"
        '
        'co_text
        '
        Me.co_text.BackColor = System.Drawing.SystemColors.Window
        Me.co_text.Cursor = System.Windows.Forms.Cursors.Default
        Me.co_text.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.co_text.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.co_text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.co_text.Location = New System.Drawing.Point(10, 24)
        Me.co_text.Name = "co_text"
        Me.co_text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.co_text.Size = New System.Drawing.Size(199, 24)
        Me.co_text.TabIndex = 0
        '
        'lbt1
        '
        Me.lbt1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbt1.BackColor = System.Drawing.SystemColors.Control
        Me.lbt1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbt1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbt1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbt1.Location = New System.Drawing.Point(479, 16)
        Me.lbt1.Name = "lbt1"
        Me.lbt1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbt1.Size = New System.Drawing.Size(68, 16)
        Me.lbt1.TabIndex = 1
        Me.lbt1.Text = "Text Style"
        Me.lbt1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbt2
        '
        Me.lbt2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lbt2.BackColor = System.Drawing.SystemColors.Control
        Me.lbt2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbt2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbt2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbt2.Location = New System.Drawing.Point(439, 80)
        Me.lbt2.Name = "lbt2"
        Me.lbt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbt2.Size = New System.Drawing.Size(108, 16)
        Me.lbt2.TabIndex = 2
        Me.lbt2.Text = "Layer"
        Me.lbt2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbt3
        '
        Me.lbt3.BackColor = System.Drawing.SystemColors.Control
        Me.lbt3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbt3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbt3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbt3.Location = New System.Drawing.Point(17, 59)
        Me.lbt3.Name = "lbt3"
        Me.lbt3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbt3.Size = New System.Drawing.Size(56, 16)
        Me.lbt3.TabIndex = 3
        Me.lbt3.Text = "Height"
        Me.lbt3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbtl4
        '
        Me.Lbtl4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Lbtl4.BackColor = System.Drawing.SystemColors.Control
        Me.Lbtl4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbtl4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbtl4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbtl4.Location = New System.Drawing.Point(436, 113)
        Me.Lbtl4.Name = "Lbtl4"
        Me.Lbtl4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbtl4.Size = New System.Drawing.Size(111, 16)
        Me.Lbtl4.TabIndex = 4
        Me.Lbtl4.Text = "Colour"
        Me.Lbtl4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbtl5
        '
        Me.Lbtl5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Lbtl5.BackColor = System.Drawing.SystemColors.Control
        Me.Lbtl5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbtl5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbtl5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbtl5.Location = New System.Drawing.Point(507, 48)
        Me.Lbtl5.Name = "Lbtl5"
        Me.Lbtl5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbtl5.Size = New System.Drawing.Size(40, 16)
        Me.Lbtl5.TabIndex = 7
        Me.Lbtl5.Text = "Font"
        Me.Lbtl5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbt6
        '
        Me.lbt6.BackColor = System.Drawing.SystemColors.Control
        Me.lbt6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbt6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbt6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbt6.Location = New System.Drawing.Point(12, 83)
        Me.lbt6.Name = "lbt6"
        Me.lbt6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbt6.Size = New System.Drawing.Size(61, 16)
        Me.lbt6.TabIndex = 5
        Me.lbt6.Text = "Oblique"
        Me.lbt6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbt7
        '
        Me.Lbt7.BackColor = System.Drawing.SystemColors.Control
        Me.Lbt7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbt7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbt7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbt7.Location = New System.Drawing.Point(22, 110)
        Me.Lbt7.Name = "Lbt7"
        Me.Lbt7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbt7.Size = New System.Drawing.Size(51, 16)
        Me.Lbt7.TabIndex = 6
        Me.Lbt7.Text = "Width"
        Me.Lbt7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBTT1
        '
        Me.LBTT1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LBTT1.BackColor = System.Drawing.SystemColors.Control
        Me.LBTT1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBTT1.Font = New System.Drawing.Font("Arial", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTT1.Location = New System.Drawing.Point(611, 17)
        Me.LBTT1.Name = "LBTT1"
        Me.LBTT1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBTT1.Size = New System.Drawing.Size(136, 24)
        Me.LBTT1.TabIndex = 11
        Me.LBTT1.Text = "Label1"
        Me.LBTT1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBTT5
        '
        Me.LBTT5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LBTT5.BackColor = System.Drawing.SystemColors.Control
        Me.LBTT5.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBTT5.Font = New System.Drawing.Font("Arial", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTT5.Location = New System.Drawing.Point(611, 49)
        Me.LBTT5.Name = "LBTT5"
        Me.LBTT5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBTT5.Size = New System.Drawing.Size(136, 24)
        Me.LBTT5.TabIndex = 12
        Me.LBTT5.Text = "Label1"
        Me.LBTT5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBTT2
        '
        Me.LBTT2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LBTT2.BackColor = System.Drawing.SystemColors.Control
        Me.LBTT2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBTT2.Font = New System.Drawing.Font("Arial", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTT2.Location = New System.Drawing.Point(611, 81)
        Me.LBTT2.Name = "LBTT2"
        Me.LBTT2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBTT2.Size = New System.Drawing.Size(136, 24)
        Me.LBTT2.TabIndex = 13
        Me.LBTT2.Text = "Label1"
        Me.LBTT2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBTT4
        '
        Me.LBTT4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LBTT4.BackColor = System.Drawing.SystemColors.Control
        Me.LBTT4.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBTT4.Font = New System.Drawing.Font("Arial", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTT4.Location = New System.Drawing.Point(611, 113)
        Me.LBTT4.Name = "LBTT4"
        Me.LBTT4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBTT4.Size = New System.Drawing.Size(136, 24)
        Me.LBTT4.TabIndex = 14
        Me.LBTT4.Text = "Label1"
        Me.LBTT4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBTT3
        '
        Me.LBTT3.BackColor = System.Drawing.SystemColors.Control
        Me.LBTT3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBTT3.Font = New System.Drawing.Font("Arial", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTT3.Location = New System.Drawing.Point(108, 59)
        Me.LBTT3.Name = "LBTT3"
        Me.LBTT3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBTT3.Size = New System.Drawing.Size(101, 24)
        Me.LBTT3.TabIndex = 15
        Me.LBTT3.Text = "Label1"
        Me.LBTT3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBTT6
        '
        Me.LBTT6.BackColor = System.Drawing.SystemColors.Control
        Me.LBTT6.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBTT6.Font = New System.Drawing.Font("Arial", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTT6.Location = New System.Drawing.Point(108, 83)
        Me.LBTT6.Name = "LBTT6"
        Me.LBTT6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBTT6.Size = New System.Drawing.Size(101, 24)
        Me.LBTT6.TabIndex = 16
        Me.LBTT6.Text = "Label1"
        Me.LBTT6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBTT7
        '
        Me.LBTT7.BackColor = System.Drawing.SystemColors.Control
        Me.LBTT7.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBTT7.Font = New System.Drawing.Font("Arial", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBTT7.Location = New System.Drawing.Point(106, 110)
        Me.LBTT7.Name = "LBTT7"
        Me.LBTT7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBTT7.Size = New System.Drawing.Size(103, 24)
        Me.LBTT7.TabIndex = 17
        Me.LBTT7.Text = "Label1"
        Me.LBTT7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cm_textsave
        '
        Me.cm_textsave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cm_textsave.BackColor = System.Drawing.SystemColors.Control
        Me.cm_textsave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cm_textsave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cm_textsave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cm_textsave.Location = New System.Drawing.Point(12, 167)
        Me.cm_textsave.Name = "cm_textsave"
        Me.cm_textsave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cm_textsave.Size = New System.Drawing.Size(150, 32)
        Me.cm_textsave.TabIndex = 10
        Me.cm_textsave.Text = "Save Changes"
        Me.cm_textsave.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(627, 167)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(150, 32)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Use Current"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Location = New System.Drawing.Point(471, 167)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(150, 32)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Labelsample
        '
        Me.Labelsample.AutoSize = True
        Me.Labelsample.Font = New System.Drawing.Font("Arial", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelsample.Location = New System.Drawing.Point(248, 24)
        Me.Labelsample.Name = "Labelsample"
        Me.Labelsample.Size = New System.Drawing.Size(107, 27)
        Me.Labelsample.TabIndex = 19
        Me.Labelsample.Text = "SAMPLE"
        '
        'Form_dtxt
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(795, 209)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.fr_textsettings)
        Me.Controls.Add(Me.cm_textsave)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_dtxt"
        Me.Text = "DTXT by Northwind Mapping"
        Me.fr_textsettings.ResumeLayout(False)
        Me.fr_textsettings.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents fr_textsettings As System.Windows.Forms.GroupBox
    Public WithEvents co_text As System.Windows.Forms.ComboBox
    Public WithEvents lbt1 As System.Windows.Forms.Label
    Public WithEvents lbt2 As System.Windows.Forms.Label
    Public WithEvents lbt3 As System.Windows.Forms.Label
    Public WithEvents Lbtl4 As System.Windows.Forms.Label
    Public WithEvents Lbtl5 As System.Windows.Forms.Label
    Public WithEvents lbt6 As System.Windows.Forms.Label
    Public WithEvents Lbt7 As System.Windows.Forms.Label
    Public WithEvents cm_textsave As System.Windows.Forms.Button
    Public WithEvents LBTT1 As System.Windows.Forms.Label
    Public WithEvents LBTT5 As System.Windows.Forms.Label
    Public WithEvents LBTT2 As System.Windows.Forms.Label
    Public WithEvents LBTT4 As System.Windows.Forms.Label
    Public WithEvents LBTT3 As System.Windows.Forms.Label
    Public WithEvents LBTT6 As System.Windows.Forms.Label
    Public WithEvents LBTT7 As System.Windows.Forms.Label
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Labelsample As System.Windows.Forms.Label
End Class
