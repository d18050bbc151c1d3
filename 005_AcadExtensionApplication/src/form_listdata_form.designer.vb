<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_listdata_form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_listdata_form))
        Me.lab_heading = New System.Windows.Forms.Label()
        Me.CommandButton1 = New System.Windows.Forms.Button()
        Me.CommandButton2 = New System.Windows.Forms.Button()
        Me.Listbox1 = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'lab_heading
        '
        Me.lab_heading.BackColor = System.Drawing.SystemColors.Control
        Me.lab_heading.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab_heading.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_heading.Location = New System.Drawing.Point(0, -1)
        Me.lab_heading.Name = "lab_heading"
        Me.lab_heading.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab_heading.Size = New System.Drawing.Size(380, 31)
        Me.lab_heading.TabIndex = 4
        Me.lab_heading.Text = "Label1"
        '
        'CommandButton1
        '
        Me.CommandButton1.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton1.Location = New System.Drawing.Point(284, 312)
        Me.CommandButton1.Name = "CommandButton1"
        Me.CommandButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton1.Size = New System.Drawing.Size(96, 24)
        Me.CommandButton1.TabIndex = 5
        Me.CommandButton1.Text = "OK"
        Me.CommandButton1.UseVisualStyleBackColor = False
        '
        'CommandButton2
        '
        Me.CommandButton2.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton2.Location = New System.Drawing.Point(188, 312)
        Me.CommandButton2.Name = "CommandButton2"
        Me.CommandButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton2.Size = New System.Drawing.Size(80, 24)
        Me.CommandButton2.TabIndex = 6
        Me.CommandButton2.Text = "Print"
        Me.CommandButton2.UseVisualStyleBackColor = False
        '
        'Listbox1
        '
        Me.Listbox1.Location = New System.Drawing.Point(4, 44)
        Me.Listbox1.Name = "Listbox1"
        Me.Listbox1.Size = New System.Drawing.Size(376, 262)
        Me.Listbox1.TabIndex = 7
        Me.Listbox1.UseCompatibleStateImageBehavior = False
        '
        'form_listdata_form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(387, 343)
        Me.Controls.Add(Me.Listbox1)
        Me.Controls.Add(Me.lab_heading)
        Me.Controls.Add(Me.CommandButton1)
        Me.Controls.Add(Me.CommandButton2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "form_listdata_form"
        Me.Text = "form_listdata"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents lab_heading As System.Windows.Forms.Label
    Public WithEvents CommandButton1 As System.Windows.Forms.Button
    Public WithEvents CommandButton2 As System.Windows.Forms.Button
    Friend WithEvents Listbox1 As System.Windows.Forms.ListView
End Class
