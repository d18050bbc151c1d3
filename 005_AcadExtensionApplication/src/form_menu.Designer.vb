<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_menu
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
        Me.MultiPage1 = New System.Windows.Forms.TabControl()
        Me.TabPage_points = New System.Windows.Forms.TabPage()
        Me.Button_mpts = New System.Windows.Forms.Button()
        Me.Button_str_create_point = New System.Windows.Forms.Button()
        Me.Button_PTLIST = New System.Windows.Forms.Button()
        Me.Button_EDP = New System.Windows.Forms.Button()
        Me.TabPage_strings = New System.Windows.Forms.TabPage()
        Me.Button_jac = New System.Windows.Forms.Button()
        Me.Button_jbc = New System.Windows.Forms.Button()
        Me.Button_js = New System.Windows.Forms.Button()
        Me.Button_strnum = New System.Windows.Forms.Button()
        Me.TabPage_data = New System.Windows.Forms.TabPage()
        Me.Button_STRC = New System.Windows.Forms.Button()
        Me.Button_COORDIN = New System.Windows.Forms.Button()
        Me.Button_str_import_survey_xml = New System.Windows.Forms.Button()
        Me.Button_XDTM = New System.Windows.Forms.Button()
        Me.MultiPage1.SuspendLayout()
        Me.TabPage_points.SuspendLayout()
        Me.TabPage_strings.SuspendLayout()
        Me.TabPage_data.SuspendLayout()
        Me.SuspendLayout()
        '
        'MultiPage1
        '
        Me.MultiPage1.Controls.Add(Me.TabPage_points)
        Me.MultiPage1.Controls.Add(Me.TabPage_strings)
        Me.MultiPage1.Controls.Add(Me.TabPage_data)
        Me.MultiPage1.Location = New System.Drawing.Point(12, 12)
        Me.MultiPage1.Name = "MultiPage1"
        Me.MultiPage1.Size = New System.Drawing.Size(296, 170)
        Me.MultiPage1.TabIndex = 0
        '
        'TabPage_points
        '
        Me.TabPage_points.Controls.Add(Me.Button_mpts)
        Me.TabPage_points.Controls.Add(Me.Button_str_create_point)
        Me.TabPage_points.Controls.Add(Me.Button_PTLIST)
        Me.TabPage_points.Controls.Add(Me.Button_EDP)
        Me.TabPage_points.UseVisualStyleBackColor = True
        Me.TabPage_points.Name = "TabPage_points"
        Me.TabPage_points.Size = New System.Drawing.Size(288, 144)
        Me.TabPage_points.TabIndex = 0
        Me.TabPage_points.Text = "Points"
        '
        'Button_mpts
        '
        Me.Button_mpts.Tag = "mpts"
        Me.Button_mpts.Location = New System.Drawing.Point(10, 12)
        Me.Button_mpts.Name = "Button_mpts"
        Me.Button_mpts.Size = New System.Drawing.Size(130, 30)
        Me.Button_mpts.TabIndex = 0
        Me.Button_mpts.Text = "Make Points"
        Me.Button_mpts.UseVisualStyleBackColor = True
        '
        'Button_str_create_point
        '
        Me.Button_str_create_point.Tag = "str_create_point"
        Me.Button_str_create_point.Location = New System.Drawing.Point(150, 12)
        Me.Button_str_create_point.Name = "Button_str_create_point"
        Me.Button_str_create_point.Size = New System.Drawing.Size(130, 30)
        Me.Button_str_create_point.TabIndex = 1
        Me.Button_str_create_point.Text = "Create Points"
        Me.Button_str_create_point.UseVisualStyleBackColor = True
        '
        'Button_PTLIST
        '
        Me.Button_PTLIST.Tag = "PTLIST"
        Me.Button_PTLIST.Location = New System.Drawing.Point(10, 52)
        Me.Button_PTLIST.Name = "Button_PTLIST"
        Me.Button_PTLIST.Size = New System.Drawing.Size(130, 30)
        Me.Button_PTLIST.TabIndex = 2
        Me.Button_PTLIST.Text = "Points List"
        Me.Button_PTLIST.UseVisualStyleBackColor = True
        '
        'Button_EDP
        '
        Me.Button_EDP.Tag = "EDP"
        Me.Button_EDP.Location = New System.Drawing.Point(150, 52)
        Me.Button_EDP.Name = "Button_EDP"
        Me.Button_EDP.Size = New System.Drawing.Size(130, 30)
        Me.Button_EDP.TabIndex = 3
        Me.Button_EDP.Text = "Edit Point"
        Me.Button_EDP.UseVisualStyleBackColor = True
        '
        'TabPage_strings
        '
        Me.TabPage_strings.Controls.Add(Me.Button_jac)
        Me.TabPage_strings.Controls.Add(Me.Button_jbc)
        Me.TabPage_strings.Controls.Add(Me.Button_js)
        Me.TabPage_strings.Controls.Add(Me.Button_strnum)
        Me.TabPage_strings.UseVisualStyleBackColor = True
        Me.TabPage_strings.Name = "TabPage_strings"
        Me.TabPage_strings.Size = New System.Drawing.Size(288, 144)
        Me.TabPage_strings.TabIndex = 1
        Me.TabPage_strings.Text = "Strings"
        '
        'Button_jac
        '
        Me.Button_jac.Tag = "jac"
        Me.Button_jac.Location = New System.Drawing.Point(10, 12)
        Me.Button_jac.Name = "Button_jac"
        Me.Button_jac.Size = New System.Drawing.Size(130, 30)
        Me.Button_jac.TabIndex = 0
        Me.Button_jac.Text = "Join All"
        Me.Button_jac.UseVisualStyleBackColor = True
        '
        'Button_jbc
        '
        Me.Button_jbc.Tag = "jbc"
        Me.Button_jbc.Location = New System.Drawing.Point(150, 12)
        Me.Button_jbc.Name = "Button_jbc"
        Me.Button_jbc.Size = New System.Drawing.Size(130, 30)
        Me.Button_jbc.TabIndex = 1
        Me.Button_jbc.Text = "Join by Code"
        Me.Button_jbc.UseVisualStyleBackColor = True
        '
        'Button_js
        '
        Me.Button_js.Tag = "js"
        Me.Button_js.Location = New System.Drawing.Point(10, 52)
        Me.Button_js.Name = "Button_js"
        Me.Button_js.Size = New System.Drawing.Size(130, 30)
        Me.Button_js.TabIndex = 2
        Me.Button_js.Text = "Join Selected"
        Me.Button_js.UseVisualStyleBackColor = True
        '
        'Button_strnum
        '
        Me.Button_strnum.Tag = "strnum"
        Me.Button_strnum.Location = New System.Drawing.Point(150, 52)
        Me.Button_strnum.Name = "Button_strnum"
        Me.Button_strnum.Size = New System.Drawing.Size(130, 30)
        Me.Button_strnum.TabIndex = 3
        Me.Button_strnum.Text = "Renumber Strings"
        Me.Button_strnum.UseVisualStyleBackColor = True
        '
        'TabPage_data
        '
        Me.TabPage_data.Controls.Add(Me.Button_STRC)
        Me.TabPage_data.Controls.Add(Me.Button_COORDIN)
        Me.TabPage_data.Controls.Add(Me.Button_str_import_survey_xml)
        Me.TabPage_data.Controls.Add(Me.Button_XDTM)
        Me.TabPage_data.UseVisualStyleBackColor = True
        Me.TabPage_data.Name = "TabPage_data"
        Me.TabPage_data.Size = New System.Drawing.Size(288, 144)
        Me.TabPage_data.TabIndex = 2
        Me.TabPage_data.Text = "Data"
        '
        'Button_STRC
        '
        Me.Button_STRC.Tag = "STRC"
        Me.Button_STRC.Location = New System.Drawing.Point(10, 12)
        Me.Button_STRC.Name = "Button_STRC"
        Me.Button_STRC.Size = New System.Drawing.Size(130, 30)
        Me.Button_STRC.TabIndex = 0
        Me.Button_STRC.Text = "Field File"
        Me.Button_STRC.UseVisualStyleBackColor = True
        '
        'Button_COORDIN
        '
        Me.Button_COORDIN.Tag = "COORDIN"
        Me.Button_COORDIN.Location = New System.Drawing.Point(150, 12)
        Me.Button_COORDIN.Name = "Button_COORDIN"
        Me.Button_COORDIN.Size = New System.Drawing.Size(130, 30)
        Me.Button_COORDIN.TabIndex = 1
        Me.Button_COORDIN.Text = "Points File"
        Me.Button_COORDIN.UseVisualStyleBackColor = True
        '
        'Button_str_import_survey_xml
        '
        Me.Button_str_import_survey_xml.Tag = "str_import_survey_xml"
        Me.Button_str_import_survey_xml.Location = New System.Drawing.Point(10, 52)
        Me.Button_str_import_survey_xml.Name = "Button_str_import_survey_xml"
        Me.Button_str_import_survey_xml.Size = New System.Drawing.Size(130, 30)
        Me.Button_str_import_survey_xml.TabIndex = 2
        Me.Button_str_import_survey_xml.Text = "Survey XML"
        Me.Button_str_import_survey_xml.UseVisualStyleBackColor = True
        '
        'Button_XDTM
        '
        Me.Button_XDTM.Tag = "XDTM"
        Me.Button_XDTM.Location = New System.Drawing.Point(150, 52)
        Me.Button_XDTM.Name = "Button_XDTM"
        Me.Button_XDTM.Size = New System.Drawing.Size(130, 30)
        Me.Button_XDTM.TabIndex = 3
        Me.Button_XDTM.Text = "Export Surface"
        Me.Button_XDTM.UseVisualStyleBackColor = True
        '
        'form_menu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 194)
        Me.Controls.Add(Me.MultiPage1)
        Me.Name = "form_menu"
        Me.Text = "Stringer"
        Me.TabPage_data.ResumeLayout(False)
        Me.TabPage_data.PerformLayout()
        Me.TabPage_strings.ResumeLayout(False)
        Me.TabPage_strings.PerformLayout()
        Me.TabPage_points.ResumeLayout(False)
        Me.TabPage_points.PerformLayout()
        Me.MultiPage1.ResumeLayout(False)
        Me.MultiPage1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MultiPage1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage_points As System.Windows.Forms.TabPage
    Friend WithEvents Button_mpts As System.Windows.Forms.Button
    Friend WithEvents Button_str_create_point As System.Windows.Forms.Button
    Friend WithEvents Button_PTLIST As System.Windows.Forms.Button
    Friend WithEvents Button_EDP As System.Windows.Forms.Button
    Friend WithEvents TabPage_strings As System.Windows.Forms.TabPage
    Friend WithEvents Button_jac As System.Windows.Forms.Button
    Friend WithEvents Button_jbc As System.Windows.Forms.Button
    Friend WithEvents Button_js As System.Windows.Forms.Button
    Friend WithEvents Button_strnum As System.Windows.Forms.Button
    Friend WithEvents TabPage_data As System.Windows.Forms.TabPage
    Friend WithEvents Button_STRC As System.Windows.Forms.Button
    Friend WithEvents Button_COORDIN As System.Windows.Forms.Button
    Friend WithEvents Button_str_import_survey_xml As System.Windows.Forms.Button
    Friend WithEvents Button_XDTM As System.Windows.Forms.Button
End Class
