<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class fm_adjustment
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(fm_adjustment))
        components = New ComponentModel.Container()
        ToolTip1 = New ToolTip(components)
        SuspendLayout()
        '
        'ToolTip1
        '
        ToolTip1.Active = True
        '
        'fm_adjustment
        '
        FormBorderStyle = FormBorderStyle.FixedSingle
        ClientSize = New Size(746, 258)
        Location = New Point(3, 22)
        Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        AutoScaleMode = AutoScaleMode.Font
        BackColor = SystemColors.Control
        ControlBox = True
        Enabled = True
        KeyPreview = False
        Cursor = Cursors.Default
        RightToLeft = RightToLeft.No
        ShowInTaskbar = True
        HelpButton = False
        WindowState = FormWindowState.Normal
        Name = "fm_adjustment"
        ResumeLayout(False)
        PerformLayout()

    End Sub

End Class
