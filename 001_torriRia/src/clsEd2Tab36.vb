Imports System.Windows.Forms
''' <summary>
''' Builds a fixed set of chainage and strip-depth input controls inside a panel supplied by the
''' caller and reports activity to its host only through the two IEditor2 events. There are two
''' chainage rows, each with a picker button, and two strip-depth rows. The host learns which
''' textbox a picker button is for, and that some value changed, but reads the values itself through
''' the public control fields.
''' </summary>
Public Class clsEd2Tab36
    Implements IEditor2
    ''' <summary>
    ''' Identifier handed in at construction and exposed through fid; the class never reads it for
    ''' anything else.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' Raised by either picker button with the textbox that button belongs to, so one host handler
    ''' can fill whichever chainage field was clicked.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Carries no arguments: the host is told that some field changed, not which one.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE

    ''' <summary>
    ''' Click handler for the start picker button; it routes the start chainage textbox, not the
    ''' button, to the host.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD034StartChainage_x1)
    End Sub
    ''' <summary>
    ''' Same pattern for the end row, passing the end chainage textbox.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD034EndChainage_x2)
    End Sub
    ''' <summary>
    ''' Attached to TextChanged on all four textboxes. VB relaxed delegate conversion lets this
    ''' parameterless Sub stand in for an EventHandler.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' Inside New, every Panel1 reference means the parameter, which shadows the field of the same
    ''' name, so the controls land in the caller's panel. All controls are created first, then
    ''' added, then configured, and handlers are attached last.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)
        MyBase.New()
        _Fid = classID
        Me.Label034_x1 = New Label
        Me.txtD034StartChainage_x1 = New TextBox
        Me.cmd034StartChainage_x1 = New Button
        Me.Label034_x2 = New Label
        Me.txtD034EndChainage_x2 = New TextBox
        Me.cmd034EndChainage_x2 = New Button
        Me.Label034_x3 = New Label
        Me.txtS034StripDepthatStart_x3 = New TextBox
        Me.Label034_x4 = New Label
        Me.txtS034StripDepthatEnd_x4 = New TextBox
        ' Suspends layout so the many size and location changes below are applied together; it is
        ' paired with ResumeLayout and PerformLayout at the end.
        Panel1.SuspendLayout()
        ' 
        ' Panel1
        ' 
        Panel1.Controls.Add(Me.Label034_x1)
        Panel1.Controls.Add(Me.txtD034StartChainage_x1)
        Panel1.Controls.Add(Me.cmd034StartChainage_x1)
        Panel1.Controls.Add(Me.Label034_x2)
        Panel1.Controls.Add(Me.txtD034EndChainage_x2)
        Panel1.Controls.Add(Me.cmd034EndChainage_x2)
        Panel1.Controls.Add(Me.Label034_x3)
        Panel1.Controls.Add(Me.txtS034StripDepthatStart_x3)
        Panel1.Controls.Add(Me.Label034_x4)
        Panel1.Controls.Add(Me.txtS034StripDepthatEnd_x4)
        ' Restyles and repositions the caller's panel itself, overwriting whatever font, location
        ' and size it had before.
        Panel1.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New Point(112, 149)
        Panel1.Name = "Panel1"
        Panel1.Padding = New Padding(5)
        Panel1.Size = New Size(470, 231)
        Panel1.TabIndex = 1
        ' 
        ' Label034_x1
        ' 
        Me.Label034_x1.BackColor = SystemColors.Control
        Me.Label034_x1.Cursor = Cursors.Default
        Me.Label034_x1.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label034_x1.ForeColor = SystemColors.ControlText
        ' Rows are 24 pixels apart at y = 11, 35, 59, 83. Labels span x 18 to 170, textboxes 178
        ' to 330 and picker buttons 336 to 358.
        Me.Label034_x1.Location = New Point(18, 11)
        Me.Label034_x1.Name = "Label034_x1"
        Me.Label034_x1.RightToLeft = RightToLeft.No
        Me.Label034_x1.Size = New Size(152, 24)
        ' Labels take TabIndex 7, 12, 15 and 16, above the 0 to 5 used by inputs, so tabbing
        ' visits the inputs first.
        Me.Label034_x1.TabIndex = 7
        ' The caption comes from zdat.variableItems.returnString with a numeric key and a default
        ' English text. The two strip-depth labels below use fixed literals instead.
        Me.Label034_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
        ' 
        ' txtD034StartChainage_x1
        ' 
        Me.txtD034StartChainage_x1.AcceptsReturn = True
        Me.txtD034StartChainage_x1.BackColor = SystemColors.Window
        Me.txtD034StartChainage_x1.Cursor = Cursors.IBeam
        Me.txtD034StartChainage_x1.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.txtD034StartChainage_x1.ForeColor = SystemColors.WindowText
        Me.txtD034StartChainage_x1.Location = New Point(178, 11)
        ' For a TextBox, a MaxLength of 0 removes the application cap and leaves only the system
        ' maximum.
        Me.txtD034StartChainage_x1.MaxLength = 0
        Me.txtD034StartChainage_x1.Name = "txtD034StartChainage_x1"
        Me.txtD034StartChainage_x1.RightToLeft = RightToLeft.No
        Me.txtD034StartChainage_x1.Size = New Size(152, 21)
        ' The tab order runs start text 0, start button 1, end text 2, end button 3, strip start
        ' 4, strip end 5, so each picker follows its own field.
        Me.txtD034StartChainage_x1.TabIndex = 0
        ' 
        ' cmd034StartChainage_x1
        ' 
        Me.cmd034StartChainage_x1.BackColor = SystemColors.Control
        Me.cmd034StartChainage_x1.Cursor = Cursors.Default
        Me.cmd034StartChainage_x1.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmd034StartChainage_x1.ForeColor = SystemColors.ControlText
        Me.cmd034StartChainage_x1.Location = New Point(336, 11)
        Me.cmd034StartChainage_x1.Name = "cmd034StartChainage_x1"
        Me.cmd034StartChainage_x1.RightToLeft = RightToLeft.No
        ' The 22 by 22 square holds only the centred pointer image set after layout; the button
        ' has no text.
        Me.cmd034StartChainage_x1.Size = New Size(22, 22)
        Me.cmd034StartChainage_x1.TabIndex = 1
        ' UseVisualStyleBackColor is False so the Control system colour set above is used instead
        ' of the visual-style background.
        Me.cmd034StartChainage_x1.UseVisualStyleBackColor = False
        ' 
        ' Label034_x2
        ' 
        Me.Label034_x2.BackColor = SystemColors.Control
        Me.Label034_x2.Cursor = Cursors.Default
        Me.Label034_x2.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label034_x2.ForeColor = SystemColors.ControlText
        Me.Label034_x2.Location = New Point(18, 35)
        Me.Label034_x2.Name = "Label034_x2"
        Me.Label034_x2.RightToLeft = RightToLeft.No
        Me.Label034_x2.Size = New Size(152, 24)
        Me.Label034_x2.TabIndex = 12
        Me.Label034_x2.Text = zdat.variableItems.returnString(97, "End Chainage")
        ' 
        ' txtD034EndChainage_x2
        ' 
        Me.txtD034EndChainage_x2.AcceptsReturn = True
        Me.txtD034EndChainage_x2.BackColor = SystemColors.Window
        Me.txtD034EndChainage_x2.Cursor = Cursors.IBeam
        Me.txtD034EndChainage_x2.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.txtD034EndChainage_x2.ForeColor = SystemColors.WindowText
        Me.txtD034EndChainage_x2.Location = New Point(178, 35)
        Me.txtD034EndChainage_x2.MaxLength = 0
        Me.txtD034EndChainage_x2.Name = "txtD034EndChainage_x2"
        Me.txtD034EndChainage_x2.RightToLeft = RightToLeft.No
        Me.txtD034EndChainage_x2.Size = New Size(152, 21)
        Me.txtD034EndChainage_x2.TabIndex = 2
        ' 
        ' cmd034EndChainage_x2
        ' 
        Me.cmd034EndChainage_x2.BackColor = SystemColors.Control
        Me.cmd034EndChainage_x2.Cursor = Cursors.Default
        Me.cmd034EndChainage_x2.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmd034EndChainage_x2.ForeColor = SystemColors.ControlText
        Me.cmd034EndChainage_x2.Location = New Point(336, 35)
        Me.cmd034EndChainage_x2.Name = "cmd034EndChainage_x2"
        Me.cmd034EndChainage_x2.RightToLeft = RightToLeft.No
        Me.cmd034EndChainage_x2.Size = New Size(22, 22)
        Me.cmd034EndChainage_x2.TabIndex = 3
        Me.cmd034EndChainage_x2.UseVisualStyleBackColor = False
        ' 
        ' Label034_x3
        ' 
        Me.Label034_x3.BackColor = SystemColors.Control
        Me.Label034_x3.Cursor = Cursors.Default
        Me.Label034_x3.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label034_x3.ForeColor = SystemColors.ControlText
        Me.Label034_x3.Location = New Point(18, 59)
        Me.Label034_x3.Name = "Label034_x3"
        Me.Label034_x3.RightToLeft = RightToLeft.No
        Me.Label034_x3.Size = New Size(152, 24)
        Me.Label034_x3.TabIndex = 15
        ' Unlike the chainage labels, this caption is not looked up and stays the same whatever
        ' returnString would supply.
        Me.Label034_x3.Text = "Strip Depth at Start"
        ' 
        ' txtS034StripDepthatStart_x3
        ' 
        Me.txtS034StripDepthatStart_x3.AcceptsReturn = True
        Me.txtS034StripDepthatStart_x3.BackColor = SystemColors.Window
        Me.txtS034StripDepthatStart_x3.Cursor = Cursors.IBeam
        Me.txtS034StripDepthatStart_x3.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.txtS034StripDepthatStart_x3.ForeColor = SystemColors.WindowText
        Me.txtS034StripDepthatStart_x3.Location = New Point(178, 59)
        Me.txtS034StripDepthatStart_x3.MaxLength = 0
        Me.txtS034StripDepthatStart_x3.Name = "txtS034StripDepthatStart_x3"
        Me.txtS034StripDepthatStart_x3.RightToLeft = RightToLeft.No
        Me.txtS034StripDepthatStart_x3.Size = New Size(152, 21)
        Me.txtS034StripDepthatStart_x3.TabIndex = 4
        ' 
        ' Label034_x4
        ' 
        Me.Label034_x4.BackColor = SystemColors.Control
        Me.Label034_x4.Cursor = Cursors.Default
        Me.Label034_x4.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label034_x4.ForeColor = SystemColors.ControlText
        Me.Label034_x4.Location = New Point(18, 83)
        Me.Label034_x4.Name = "Label034_x4"
        Me.Label034_x4.RightToLeft = RightToLeft.No
        Me.Label034_x4.Size = New Size(152, 24)
        Me.Label034_x4.TabIndex = 16
        Me.Label034_x4.Text = "Strip Depth at End"
        ' 
        ' txtS034StripDepthatEnd_x4
        ' 
        Me.txtS034StripDepthatEnd_x4.AcceptsReturn = True
        Me.txtS034StripDepthatEnd_x4.BackColor = SystemColors.Window
        Me.txtS034StripDepthatEnd_x4.Cursor = Cursors.IBeam
        Me.txtS034StripDepthatEnd_x4.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.txtS034StripDepthatEnd_x4.ForeColor = SystemColors.WindowText
        Me.txtS034StripDepthatEnd_x4.Location = New Point(178, 83)
        Me.txtS034StripDepthatEnd_x4.MaxLength = 0
        Me.txtS034StripDepthatEnd_x4.Name = "txtS034StripDepthatEnd_x4"
        Me.txtS034StripDepthatEnd_x4.RightToLeft = RightToLeft.No
        Me.txtS034StripDepthatEnd_x4.Size = New Size(152, 21)
        Me.txtS034StripDepthatEnd_x4.TabIndex = 5
        ' Resumes without an immediate layout pass, then PerformLayout forces one pass covering
        ' all the changes above.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' Both picker buttons share the same pointer resource image, centred and not stretched.
        Me.cmd034StartChainage_x1.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd034StartChainage_x1.BackgroundImageLayout = ImageLayout.Center
        Me.cmd034EndChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd034EndChainage_x2.BackgroundImageLayout = ImageLayout.Center
        ' Handlers are attached only after all properties are set, so nothing done during
        ' construction raises dataEditE or buttonclick.
        AddHandler Me.txtD034StartChainage_x1.TextChanged, AddressOf dataEdit
        AddHandler Me.cmd034StartChainage_x1.Click, AddressOf buttonStartclicked
        AddHandler Me.txtD034EndChainage_x2.TextChanged, AddressOf dataEdit
        AddHandler Me.cmd034EndChainage_x2.Click, AddressOf buttonEndclicked
        AddHandler Me.txtS034StripDepthatStart_x3.TextChanged, AddressOf dataEdit
        ' The strip-depth fields have no picker buttons, so they only report edits.
        AddHandler Me.txtS034StripDepthatEnd_x4.TextChanged, AddressOf dataEdit
    End Sub

    ''' <summary>
    ''' WithEvents field, separate from the constructor parameter of the same name; the constructor
    ''' never assigns it.
    ''' </summary>
    Public WithEvents Panel1 As Panel

    Public WithEvents Label034_x1 As Label

    ''' <summary>
    ''' Public so the host can read and write the start chainage directly, including the textbox
    ''' handed over by buttonclick.
    ''' </summary>
    Public WithEvents txtD034StartChainage_x1 As TextBox

    Public WithEvents cmd034StartChainage_x1 As Button

    Public WithEvents Label034_x2 As Label

    Public WithEvents txtD034EndChainage_x2 As TextBox

    Public WithEvents cmd034EndChainage_x2 As Button

    Public WithEvents Label034_x3 As Label

    ''' <summary>
    ''' The txtS prefix marks both strip-depth fields, while the chainage fields use txtD. The code
    ''' itself treats the two groups the same apart from the picker buttons.
    ''' </summary>
    Public WithEvents txtS034StripDepthatStart_x3 As TextBox

    Public WithEvents Label034_x4 As Label

    Public WithEvents txtS034StripDepthatEnd_x4 As TextBox

    ''' <summary>
    ''' No statements, so by VB function rules it returns the Double default of 0.0 to satisfy
    ''' IEditor2.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function
    ''' <summary>
    ''' Plain read and write access to the identifier given to New. Changing it has no effect on the
    ''' controls.
    ''' </summary>
    Property fid() As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal value As String)
            _Fid = value
        End Set
    End Property
End Class
