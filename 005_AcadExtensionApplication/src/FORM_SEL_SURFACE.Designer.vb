<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FORM_SEL_SURFACE
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents LB_SURFACES As System.Windows.Forms.ListBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cb_accept As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FORM_SEL_SURFACE))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LB_SURFACES = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cb_accept = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox_surfacename = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'LB_SURFACES
        '
        Me.LB_SURFACES.BackColor = System.Drawing.SystemColors.Window
        Me.LB_SURFACES.Cursor = System.Windows.Forms.Cursors.Default
        Me.LB_SURFACES.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_SURFACES.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LB_SURFACES.ItemHeight = 18
        Me.LB_SURFACES.Location = New System.Drawing.Point(25, 81)
        Me.LB_SURFACES.Name = "LB_SURFACES"
        Me.LB_SURFACES.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_SURFACES.Size = New System.Drawing.Size(269, 202)
        Me.LB_SURFACES.Sorted = True
        Me.LB_SURFACES.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(21, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(273, 32)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "SELECT SURFACE "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cb_accept
        '
        Me.cb_accept.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cb_accept.BackColor = System.Drawing.SystemColors.Control
        Me.cb_accept.Cursor = System.Windows.Forms.Cursors.Default
        Me.cb_accept.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_accept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cb_accept.Location = New System.Drawing.Point(204, 311)
        Me.cb_accept.Name = "cb_accept"
        Me.cb_accept.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cb_accept.Size = New System.Drawing.Size(90, 37)
        Me.cb_accept.TabIndex = 3
        Me.cb_accept.Text = "OK"
        Me.cb_accept.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(25, 311)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(138, 37)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox_surfacename
        '
        Me.TextBox_surfacename.Location = New System.Drawing.Point(25, 48)
        Me.TextBox_surfacename.Name = "TextBox_surfacename"
        Me.TextBox_surfacename.Size = New System.Drawing.Size(269, 27)
        Me.TextBox_surfacename.TabIndex = 1
        '
        'FORM_SEL_SURFACE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(317, 360)
        Me.Controls.Add(Me.TextBox_surfacename)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LB_SURFACES)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cb_accept)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 15)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FORM_SEL_SURFACE"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox_surfacename As System.Windows.Forms.TextBox
#End Region
End Class
