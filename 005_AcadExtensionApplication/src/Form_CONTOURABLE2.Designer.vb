<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_CONTOURABLE2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_CONTOURABLE2))
        Me.PictureBoxZoomOut = New System.Windows.Forms.PictureBox()
        Me.PictureBoxZoomIn = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lab_heading = New System.Windows.Forms.Label()
        Me.breaklines = New System.Windows.Forms.TreeView()
        Me.Contourable_pts_list = New System.Windows.Forms.TreeView()
        Me.NonContourable_pts_list = New System.Windows.Forms.TreeView()
        CType(Me.PictureBoxZoomOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxZoomIn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBoxZoomOut
        '
        Me.PictureBoxZoomOut.Image = CType(resources.GetObject("PictureBoxZoomOut.Image"), System.Drawing.Image)
        Me.PictureBoxZoomOut.Location = New System.Drawing.Point(376, 31)
        Me.PictureBoxZoomOut.Name = "PictureBoxZoomOut"
        Me.PictureBoxZoomOut.Size = New System.Drawing.Size(19, 18)
        Me.PictureBoxZoomOut.TabIndex = 16
        Me.PictureBoxZoomOut.TabStop = False
        '
        'PictureBoxZoomIn
        '
        Me.PictureBoxZoomIn.Image = CType(resources.GetObject("PictureBoxZoomIn.Image"), System.Drawing.Image)
        Me.PictureBoxZoomIn.Location = New System.Drawing.Point(376, 9)
        Me.PictureBoxZoomIn.Name = "PictureBoxZoomIn"
        Me.PictureBoxZoomIn.Size = New System.Drawing.Size(19, 18)
        Me.PictureBoxZoomIn.TabIndex = 15
        Me.PictureBoxZoomIn.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(279, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Breakline Codes"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(144, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Contourable"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Non-Contourable"
        '
        'lab_heading
        '
        Me.lab_heading.BackColor = System.Drawing.SystemColors.Control
        Me.lab_heading.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab_heading.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_heading.Location = New System.Drawing.Point(3, 9)
        Me.lab_heading.Name = "lab_heading"
        Me.lab_heading.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab_heading.Size = New System.Drawing.Size(240, 29)
        Me.lab_heading.TabIndex = 11
        Me.lab_heading.Text = "DTM Information"
        '
        'breaklines
        '
        Me.breaklines.Location = New System.Drawing.Point(282, 54)
        Me.breaklines.Name = "breaklines"
        Me.breaklines.Size = New System.Drawing.Size(116, 376)
        Me.breaklines.TabIndex = 19
        '
        'Contourable_pts_list
        '
        Me.Contourable_pts_list.Location = New System.Drawing.Point(147, 54)
        Me.Contourable_pts_list.Name = "Contourable_pts_list"
        Me.Contourable_pts_list.Size = New System.Drawing.Size(107, 376)
        Me.Contourable_pts_list.TabIndex = 18
        '
        'NonContourable_pts_list
        '
        Me.NonContourable_pts_list.Location = New System.Drawing.Point(10, 54)
        Me.NonContourable_pts_list.Name = "NonContourable_pts_list"
        Me.NonContourable_pts_list.Size = New System.Drawing.Size(107, 376)
        Me.NonContourable_pts_list.TabIndex = 17
        '
        'Form_CONTOURABLE2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(408, 434)
        Me.Controls.Add(Me.breaklines)
        Me.Controls.Add(Me.Contourable_pts_list)
        Me.Controls.Add(Me.NonContourable_pts_list)
        Me.Controls.Add(Me.PictureBoxZoomOut)
        Me.Controls.Add(Me.PictureBoxZoomIn)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lab_heading)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_CONTOURABLE2"
        Me.Text = "STRINGER SURVEY"
        CType(Me.PictureBoxZoomOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxZoomIn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBoxZoomOut As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxZoomIn As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lab_heading As System.Windows.Forms.Label
    Friend WithEvents breaklines As System.Windows.Forms.TreeView
    Friend WithEvents Contourable_pts_list As System.Windows.Forms.TreeView
    Friend WithEvents NonContourable_pts_list As System.Windows.Forms.TreeView
End Class
