''' <summary>
''' Builds a one-field comment editor inside the panel passed to the constructor, where a label and
''' a text box are created, added, sized and positioned, and the panel itself is restyled. Each
''' change to the text box calls dataEdit, which raises dataEditE, so a host subscribed to that
''' event is told of every edit. The identifier passed in is kept and exposed through fid.
''' </summary>
Public Class clsEd2Tab56
    Implements IEditor2
    Private _Fid As String
    Sub New(ByVal Panel1 As Panel, ByVal classID As String)

        _Fid = classID
        Me.txt054Comment01 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        ' Layout is suspended while controls are added and sized, so the panel is laid out once at
        ' ResumeLayout and PerformLayout rather than after every change.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Me.txt054Comment01)
        Panel1.Controls.Add(Me.Label13)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(8, 87)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(497, 231)
        Panel1.TabIndex = 1

        'txt054Comment01
        Me.txt054Comment01.Location = New System.Drawing.Point(32, 50)
        Me.txt054Comment01.Name = "txt054Comment01"
        Me.txt054Comment01.Size = New System.Drawing.Size(444, 20)
        Me.txt054Comment01.TabIndex = 1

        'Label13
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(35, 21)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Comment"
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' TextChanged fires on any change to the text, including changes made from code, so
        ' setting the comment programmatically also raises dataEditE.
        AddHandler txt054Comment01.TextChanged, AddressOf Me.dataEdit


    End Sub


    Public Event dataEditE() Implements IEditor2.dataEditE

    Public Event buttonclick(ByVal textbox As System.Windows.Forms.TextBox) Implements iEditor2.buttonclick

    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    Public Sub buttonStartclicked() Implements IEditor2.ButtonStartclicked

    End Sub
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked

    End Sub
    Public Function Editor2Dummy() As Double Implements IEditor2.editor2Dummy
    End Function
    Public Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal value As String)
            _Fid = value
        End Set
    End Property

    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents txt054Comment01 As System.Windows.Forms.TextBox
    Public WithEvents Label13 As System.Windows.Forms.Label
End Class
