''' <summary>
''' Builds a fixed editing form inside a panel supplied by the caller: four rows, each a label
''' beside an input, with two pick-only drop-down lists (Road Name, Code) and two free-text boxes
''' (Spare2, Spare3). The constructor creates the controls, adds them to the panel, positions and
''' styles the panel and each control, and then subscribes to every input's change event. Any
''' selection or text change calls dataEdit, which raises dataEditE so a host holding this object
''' through IEditor2 learns the data was modified. The classID passed in is kept as the fid value.
''' </summary>
Public Class clsEd2Tab45
    Implements IEditor2
    ''' <summary>
    ''' Backing store for fid. It is set from classID in the constructor and can later be replaced
    ''' through the property setter.
    ''' </summary>
    Private _Fid As String

    Public Event dataEditE() Implements IEditor2.dataEditE
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
    End Sub
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
    End Sub
    ''' <summary>
    ''' Shared by all four change handlers, so one dataEditE subscription covers every input on the
    ''' panel.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Inside this constructor, Panel1 means the parameter, not the field of the same name. All
    ''' sizing, naming and child controls go to the panel the caller passes in.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        _Fid = classID
        Label043_x1 = New Label()
        cbo043RoadName_x1 = New ComboBox()
        Label043_x2 = New Label()
        cbo043Code_x2 = New ComboBox()
        Label043_x3 = New Label()
        txtS043Spare2_x3 = New TextBox()
        Label043_x4 = New Label()
        txtS043Spare3_x4 = New TextBox()
        ' Layout is suspended while the eight controls are added and configured, so the panel lays
        ' out once at the end instead of after each change.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Label043_x1)
        Panel1.Controls.Add(cbo043RoadName_x1)
        Panel1.Controls.Add(Label043_x2)
        Panel1.Controls.Add(cbo043Code_x2)
        Panel1.Controls.Add(Label043_x3)
        Panel1.Controls.Add(txtS043Spare2_x3)
        Panel1.Controls.Add(Label043_x4)
        Panel1.Controls.Add(txtS043Spare3_x4)
        ' The panel is placed at (41,102) and sized 470x231. The rows below use only about the top
        ' 107 pixels of that height.
        Panel1.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New Point(41, 102)
        Panel1.Name = "Panel1"
        Panel1.Padding = New Padding(5)
        Panel1.Size = New Size(470, 231)
        Panel1.TabIndex = 1

        Label043_x1.BackColor = SystemColors.Control
        Label043_x1.Cursor = Cursors.Default
        Label043_x1.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label043_x1.ForeColor = SystemColors.ControlText
        ' Rows are 24 pixels apart (y = 11, 35, 59, 83). Labels start at x = 18 and are 152 wide,
        ' and inputs start at x = 178, which leaves an 8-pixel gap.
        Label043_x1.Location = New Point(18, 11)
        Label043_x1.Name = "Label043_x1"
        Label043_x1.RightToLeft = RightToLeft.No
        Label043_x1.Size = New Size(152, 24)
        Label043_x1.TabIndex = 5
        Label043_x1.Text = "Road Name"
        ' DropDownList lets the user pick only from existing items. The constructor adds no items,
        ' so both lists start empty until they are filled elsewhere.
        cbo043RoadName_x1.DropDownStyle = ComboBoxStyle.DropDownList
        cbo043RoadName_x1.Location = New Point(178, 11)
        cbo043RoadName_x1.Name = "cbo043RoadName_x1"
        cbo043RoadName_x1.Size = New Size(152, 21)
        ' Tab order runs down the input column: 6 Road Name, 7 Code, 9 Spare2, 11 Spare3. The
        ' labels hold the numbers in between.
        cbo043RoadName_x1.TabIndex = 6
        Label043_x2.BackColor = SystemColors.Control
        Label043_x2.Cursor = Cursors.Default
        Label043_x2.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label043_x2.ForeColor = SystemColors.ControlText
        Label043_x2.Location = New Point(18, 35)
        Label043_x2.Name = "Label043_x2"
        Label043_x2.RightToLeft = RightToLeft.No
        Label043_x2.Size = New Size(152, 24)
        Label043_x2.TabIndex = 8
        Label043_x2.Text = "Code"
        cbo043Code_x2.DropDownStyle = ComboBoxStyle.DropDownList
        cbo043Code_x2.Location = New Point(178, 35)
        cbo043Code_x2.Name = "cbo043Code_x2"
        cbo043Code_x2.Size = New Size(152, 21)
        cbo043Code_x2.TabIndex = 7
        Label043_x3.BackColor = SystemColors.Control
        Label043_x3.Cursor = Cursors.Default
        Label043_x3.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label043_x3.ForeColor = SystemColors.ControlText
        Label043_x3.Location = New Point(18, 59)
        Label043_x3.Name = "Label043_x3"
        Label043_x3.RightToLeft = RightToLeft.No
        Label043_x3.Size = New Size(152, 24)
        Label043_x3.TabIndex = 10
        Label043_x3.Text = "Spare2"
        txtS043Spare2_x3.AcceptsReturn = True
        txtS043Spare2_x3.BackColor = SystemColors.Window
        txtS043Spare2_x3.Cursor = Cursors.IBeam
        txtS043Spare2_x3.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txtS043Spare2_x3.ForeColor = SystemColors.WindowText
        txtS043Spare2_x3.Location = New Point(178, 59)
        ' A MaxLength of 0 leaves the text length bounded only by the TextBox control's own
        ' maximum, not by a limit set here.
        txtS043Spare2_x3.MaxLength = 0
        txtS043Spare2_x3.Name = "txtS043Spare2_x3"
        txtS043Spare2_x3.RightToLeft = RightToLeft.No
        txtS043Spare2_x3.Size = New Size(152, 21)
        txtS043Spare2_x3.TabIndex = 9
        Label043_x4.BackColor = SystemColors.Control
        Label043_x4.Cursor = Cursors.Default
        Label043_x4.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Label043_x4.ForeColor = SystemColors.ControlText
        Label043_x4.Location = New Point(18, 83)
        Label043_x4.Name = "Label043_x4"
        Label043_x4.RightToLeft = RightToLeft.No
        Label043_x4.Size = New Size(152, 24)
        Label043_x4.TabIndex = 12
        Label043_x4.Text = "Spare3"
        txtS043Spare3_x4.AcceptsReturn = True
        txtS043Spare3_x4.BackColor = SystemColors.Window
        txtS043Spare3_x4.Cursor = Cursors.IBeam
        txtS043Spare3_x4.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txtS043Spare3_x4.ForeColor = SystemColors.WindowText
        txtS043Spare3_x4.Location = New Point(178, 83)
        txtS043Spare3_x4.MaxLength = 0
        txtS043Spare3_x4.Name = "txtS043Spare3_x4"
        txtS043Spare3_x4.RightToLeft = RightToLeft.No
        txtS043Spare3_x4.Size = New Size(152, 21)
        txtS043Spare3_x4.TabIndex = 11
        ' ResumeLayout(False) re-enables layout without running it, and PerformLayout then does
        ' the single pending pass.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' The handlers are anonymous lambdas with no stored reference, so they stay attached for
        ' the life of the controls. Changes made by code also fire these events. For example,
        ' filling all four inputs from code raises dataEditE up to four times.
        AddHandler cbo043RoadName_x1.SelectedIndexChanged, Sub(a, b) dataEdit()
        AddHandler cbo043Code_x2.SelectedIndexChanged, Sub(a, b) dataEdit()
        AddHandler txtS043Spare2_x3.TextChanged, Sub(a, b) dataEdit()
        AddHandler txtS043Spare3_x4.TextChanged, Sub(a, b) dataEdit()
    End Sub
    Public WithEvents Panel1 As Panel

    Public WithEvents Label043_x1 As Label

    Public WithEvents cbo043RoadName_x1 As ComboBox

    Public WithEvents Label043_x2 As Label

    Public WithEvents cbo043Code_x2 As ComboBox

    Public WithEvents Label043_x3 As Label

    Public WithEvents txtS043Spare2_x3 As TextBox

    Public WithEvents Label043_x4 As Label

    Public WithEvents txtS043Spare3_x4 As TextBox

    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Implements IEditor2.fid by reading and writing _Fid directly, with no validation.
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
