' Builds a four-field editor inside a panel supplied by the caller, and reports every user change
' through a single event. The constructor creates three drop-down lists and one text box, each
' with a caption, and places them in the given panel. It then sets that panel's font, position and
' size, and wires each input's change event to dataEdit, which raises dataEditE. The identifier
' passed to the constructor is kept in _Fid and can be read or replaced through fid.
Imports System.Windows.Forms
Imports System.Drawing

Public Class clsEd2Tab48
    Implements IEditor2

    ''' <summary>
    ''' Holds the identifier received as classID; fid reads and replaces it.
    ''' </summary>
    Dim _Fid As String
    ''' <summary>
    ''' Declared to satisfy IEditor2, but nothing in this class raises it.
    ''' </summary>
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' The body is empty, so this editor takes no action when the start or end button is clicked.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked

    End Sub

    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked

    End Sub
    ''' <summary>
    ''' Raised once for each change in any of the four inputs, so a listener cannot tell which field
    ''' changed.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Serves as the handler for both SelectedIndexChanged and TextChanged even though it takes no
    ''' parameters, which VB's relaxed delegate conversion permits for these EventHandler events.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Panel1 here is the parameter, which hides the field of the same name, so the controls are
    ''' placed in the caller's panel. All controls are created first so they can be added in one
    ''' pass while layout is suspended.
    ''' </summary>
    Public Sub New(Panel1 As Panel, classID As String) ' Assign the feature Code(s)

        _Fid = classID
        Me.Label046_x1 = New System.Windows.Forms.Label
        Me.cbo046RoadName_x1 = New System.Windows.Forms.ComboBox
        Me.Label046_x2 = New System.Windows.Forms.Label
        Me.cbo046Code_x2 = New System.Windows.Forms.ComboBox
        Me.Label046_x3 = New System.Windows.Forms.Label
        Me.cbo046CopyfromChainage_x3 = New System.Windows.Forms.ComboBox
        Me.Label046_x4 = New System.Windows.Forms.Label
        Me.txtS046Spare3_x4 = New System.Windows.Forms.TextBox
        ' Layout stays suspended while controls are added and the panel is resized, so the panel
        ' lays itself out once at the end instead of after every change.
        Panel1.SuspendLayout()
        ' 
        ' Panel1
        ' 
        Panel1.Controls.Add(Me.Label046_x1)
        Panel1.Controls.Add(Me.cbo046RoadName_x1)
        Panel1.Controls.Add(Me.Label046_x2)
        Panel1.Controls.Add(Me.cbo046Code_x2)
        Panel1.Controls.Add(Me.Label046_x3)
        Panel1.Controls.Add(Me.cbo046CopyfromChainage_x3)
        Panel1.Controls.Add(Me.Label046_x4)
        Panel1.Controls.Add(Me.txtS046Spare3_x4)
        ' Overwrites the caller's panel settings, placing it at (43, 93) with a size of 470 by 231
        ' pixels and 5 pixels of padding.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(43, 93)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        Label046_x1.BackColor = System.Drawing.SystemColors.Control
        Label046_x1.Cursor = System.Windows.Forms.Cursors.Default
        Label046_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label046_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows are stacked 24 pixels apart (y = 11, 35, 59, 83), with captions at x = 18 and
        ' inputs at x = 178. A 152-pixel caption therefore ends 8 pixels before its input starts.
        Label046_x1.Location = New System.Drawing.Point(18, 11)
        Label046_x1.Name = "Label046_x1"
        Label046_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label046_x1.Size = New System.Drawing.Size(152, 24)
        Label046_x1.TabIndex = 5
        Label046_x1.Text = "Road Name"
        ' DropDownList only allows choosing listed items, and this class adds none, so the lists
        ' stay empty until they are filled elsewhere.
        cbo046RoadName_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo046RoadName_x1.Location = New System.Drawing.Point(178, 11)
        cbo046RoadName_x1.Name = "cbo046RoadName_x1"
        cbo046RoadName_x1.Size = New System.Drawing.Size(152, 21)
        ' Labels cannot take focus, so only the inputs' TabIndex values matter; they run 6, 7, 9
        ' and 11, so Tab moves down the rows in order.
        cbo046RoadName_x1.TabIndex = 6
        Label046_x2.BackColor = System.Drawing.SystemColors.Control
        Label046_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label046_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label046_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Label046_x2.Location = New System.Drawing.Point(18, 35)
        Label046_x2.Name = "Label046_x2"
        Label046_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label046_x2.Size = New System.Drawing.Size(152, 24)
        Label046_x2.TabIndex = 8
        Label046_x2.Text = "Code"
        cbo046Code_x2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo046Code_x2.Location = New System.Drawing.Point(178, 35)
        cbo046Code_x2.Name = "cbo046Code_x2"
        cbo046Code_x2.Size = New System.Drawing.Size(152, 21)
        cbo046Code_x2.TabIndex = 7
        Label046_x3.BackColor = System.Drawing.SystemColors.Control
        Label046_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label046_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label046_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Label046_x3.Location = New System.Drawing.Point(18, 59)
        Label046_x3.Name = "Label046_x3"
        Label046_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label046_x3.Size = New System.Drawing.Size(152, 24)
        Label046_x3.TabIndex = 10
        Label046_x3.Text = "Copy from Chainage"
        cbo046CopyfromChainage_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo046CopyfromChainage_x3.Location = New System.Drawing.Point(178, 59)
        cbo046CopyfromChainage_x3.Name = "cbo046CopyfromChainage_x3"
        cbo046CopyfromChainage_x3.Size = New System.Drawing.Size(152, 21)
        cbo046CopyfromChainage_x3.TabIndex = 9
        Label046_x4.BackColor = System.Drawing.SystemColors.Control
        Label046_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label046_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label046_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Label046_x4.Location = New System.Drawing.Point(18, 83)
        Label046_x4.Name = "Label046_x4"
        Label046_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label046_x4.Size = New System.Drawing.Size(152, 24)
        Label046_x4.TabIndex = 12
        Label046_x4.Text = "Spare3"
        txtS046Spare3_x4.AcceptsReturn = True
        txtS046Spare3_x4.BackColor = System.Drawing.SystemColors.Window
        txtS046Spare3_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS046Spare3_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS046Spare3_x4.ForeColor = System.Drawing.SystemColors.WindowText
        txtS046Spare3_x4.Location = New System.Drawing.Point(178, 83)
        ' A MaxLength of 0 removes the text box's own length limit, leaving only the control's
        ' built-in maximum.
        txtS046Spare3_x4.MaxLength = 0
        txtS046Spare3_x4.Name = "txtS046Spare3_x4"
        txtS046Spare3_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS046Spare3_x4.Size = New System.Drawing.Size(152, 21)
        txtS046Spare3_x4.TabIndex = 11
        Panel1.ResumeLayout(False)
        ' ResumeLayout(False) skips the pending layout pass, and PerformLayout then runs it once.
        ' The handlers attached after this step make every selection or text change in any input
        ' call dataEdit.
        Panel1.PerformLayout()
        ' 
        ' cbo046RoadName_x1
        ' 
        AddHandler cbo046RoadName_x1.SelectedIndexChanged, AddressOf dataEdit
        ' 
        ' cbo046Code_x2
        ' 
        AddHandler cbo046Code_x2.SelectedIndexChanged, AddressOf dataEdit
        ' 
        ' cbo046CopyfromChainage_x3
        ' 
        AddHandler cbo046CopyfromChainage_x3.SelectedIndexChanged, AddressOf dataEdit
        ' 
        ' txtS046Spare3_x4
        ' 
        AddHandler txtS046Spare3_x4.TextChanged, AddressOf dataEdit
    End Sub
    ''' <summary>
    ''' Nothing in this class assigns this field; inside the constructor the parameter with the same
    ''' name is used instead.
    ''' </summary>
    Public WithEvents Panel1 As Panel
    Public WithEvents Label046_x1 As System.Windows.Forms.Label
    Public WithEvents cbo046RoadName_x1 As System.Windows.Forms.ComboBox
    Public WithEvents Label046_x2 As System.Windows.Forms.Label
    Public WithEvents cbo046Code_x2 As System.Windows.Forms.ComboBox
    Public WithEvents Label046_x3 As System.Windows.Forms.Label
    Public WithEvents cbo046CopyfromChainage_x3 As System.Windows.Forms.ComboBox
    Public WithEvents Label046_x4 As System.Windows.Forms.Label
    Public WithEvents txtS046Spare3_x4 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Required by IEditor2; the body is empty, so it returns 0.
    ''' </summary>
    Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function
    ''' <summary>
    ''' Returns or replaces the identifier first passed as classID; a new value is stored without
    ''' any checks.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            _Fid = value
        End Set
    End Property


End Class
