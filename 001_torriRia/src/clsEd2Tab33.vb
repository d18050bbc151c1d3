''' <summary>
''' Places a labelled "Use Resheet" drop-down list on a panel the caller supplies and stores an
''' identifier that is exposed through fid. Any change of selection in the list calls dataEdit,
''' which raises dataEditE so a listener can react to the edit.
''' </summary>
Public Class clsEd2Tab33
    Implements IEditor2


    ''' <summary>
    ''' Set from the classID constructor argument, then read and replaced only through the fid
    ''' property.
    ''' </summary>
    Private _Fid As String

    Public Event dataEditE() Implements IEditor2.dataEditE
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick

    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked

    End Sub

    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked

    End Sub

    ''' <summary>
    ''' Reached from the combo box's SelectedIndexChanged handler as well as through IEditor2, so
    ''' both user edits and external calls reach dataEditE listeners.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()

    End Sub

    Public Sub buttonLowerColour()


    End Sub

    Public Sub buttonUpperColour()


    End Sub

    Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        _Fid = classID

        Me.Label031_x1 = New System.Windows.Forms.Label()
        Me.cbo031UseResheet_x1 = New System.Windows.Forms.ComboBox()
        ' The SuspendLayout and ResumeLayout(False) pair keeps the panel from relaying out after
        ' each change. False skips an immediate layout pass when it resumes.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Me.Label031_x1)
        Panel1.Controls.Add(Me.cbo031UseResheet_x1)
        ' These assignments overwrite the caller's own font, position (58,144), size (470x231),
        ' padding and tab order on the passed panel.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(58, 144)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        'Label031
        Me.Label031_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label031_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label031_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label031_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label031_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label031_x1.Name = "Label031_x1"
        Me.Label031_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label031_x1.Size = New System.Drawing.Size(152, 24)
        Me.Label031_x1.TabIndex = 2
        Me.Label031_x1.Text = "Use Resheet"
        'cbo031UseResheet
        Me.cbo031UseResheet_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The left edge of 178 is the label's 18 plus its width of 152, leaving an 8-pixel gap.
        Me.cbo031UseResheet_x1.Location = New System.Drawing.Point(178, 11)
        Me.cbo031UseResheet_x1.Name = "cbo031UseResheet_x1"
        Me.cbo031UseResheet_x1.Size = New System.Drawing.Size(152, 21)
        Me.cbo031UseResheet_x1.TabIndex = 3
        Panel1.ResumeLayout(False)
        ' The lambda discards the sender and event arguments and only forwards the change to
        ' dataEdit.
        AddHandler cbo031UseResheet_x1.SelectedIndexChanged, Sub() dataEdit()
    End Sub


    Public WithEvents Panel1 As System.Windows.Forms.Panel

    Public WithEvents Label031_x1 As System.Windows.Forms.Label

    Public WithEvents cbo031UseResheet_x1 As System.Windows.Forms.ComboBox

    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function



    Public Property fid() As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal value As String)
            _Fid = value
        End Set
    End Property
End Class
