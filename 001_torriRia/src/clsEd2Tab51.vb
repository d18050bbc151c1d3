' Builds a fixed data-entry editor inside a panel that the caller supplies, and reports user
' activity to the host through the IEditor2 events. The constructor creates four labels, two
' drop-down lists, two text boxes and a picker button, adds them to the panel and lays them out on
' a two-column grid. Changes in either list or either text box are routed through dataEdit, which
' raises dataEditE. The picker button, and both buttonStartclicked and buttonEndclicked, raise
' buttonclick with the Final Chainage text box as its argument. The controls exist only after the
' constructor runs, so the event methods depend on construction having finished.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Public Class clsEd2Tab51
    Implements IEditor2

    ''' <summary>
    ''' Set from classID in the constructor and exposed for reading and replacing through fid.
    ''' </summary>
    Dim _Fid As String  'the table which is handled by this class
    ''' <summary>
    ''' Raised with no arguments, so a handler cannot tell which of the four wired controls changed.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' The argument is always txtD049FinalChainage_x3, because the two methods below are the only
    ''' places this event is raised.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick
    Public Property fid() As String Implements IEditor2.fid
        Get
            fid = _Fid
        End Get
        Set(ByVal Value As String)
            _Fid = Value
        End Set
    End Property
    ''' <summary>
    ''' This editor has a single chainage box, so the start and end requests pass the same argument
    ''' and a handler cannot tell them apart by it.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD049FinalChainage_x3)
    End Sub
    ''' <summary>
    ''' Wired to the picker button's Click in the constructor. VB relaxed delegate conversion lets
    ''' this parameterless Sub take Click's sender and e arguments.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD049FinalChainage_x3)
    End Sub
    ''' <summary>
    ''' The same relaxed conversion lets this parameterless Sub handle SelectedIndexChanged and
    ''' TextChanged. Each keystroke in a wired text box therefore raises dataEditE once.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub
    Public WithEvents Panel1 As Panel
    Public WithEvents Label049_x1 As Label
    Public WithEvents cbo049FromRoad_x1 As ComboBox
    Public WithEvents Label049_x2 As Label
    Public WithEvents cbo049Code_x2 As ComboBox
    Public WithEvents Label049_x3 As Label
    Public WithEvents txtD049FinalChainage_x3 As TextBox
    Public WithEvents cmd049FinalChainage_x3 As Button
    Public WithEvents Label049_x4 As Label
    Public WithEvents txtS049Spare3_x4 As TextBox
    ''' <summary>
    ''' Returns the constant 0.0 and reads no state. It exists only to fulfil the interface member.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
        Return 0.0
    End Function
    ''' <summary>
    ''' The passed panel receives the controls, and its font, location, padding, size and tab index
    ''' are overwritten. Whatever layout the caller gave it is replaced.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Panel, classID As String)

        _Fid = classID
        Me.Label049_x1 = New System.Windows.Forms.Label
        Me.cbo049FromRoad_x1 = New System.Windows.Forms.ComboBox
        Me.Label049_x2 = New System.Windows.Forms.Label
        Me.cbo049Code_x2 = New System.Windows.Forms.ComboBox
        Me.Label049_x3 = New System.Windows.Forms.Label
        Me.txtD049FinalChainage_x3 = New System.Windows.Forms.TextBox
        Me.cmd049FinalChainage_x3 = New System.Windows.Forms.Button
        Me.Label049_x4 = New System.Windows.Forms.Label
        Me.txtS049Spare3_x4 = New System.Windows.Forms.TextBox
        ' Layout is suspended during the adds and property changes, so the panel recalculates once
        ' at ResumeLayout and PerformLayout instead of after every change.
        Panel1.SuspendLayout()
        '
        'Panel1
        '
        Panel1.Controls.Add(Me.Label049_x1)
        Panel1.Controls.Add(Me.cbo049FromRoad_x1)
        Panel1.Controls.Add(Me.Label049_x2)
        Panel1.Controls.Add(Me.cbo049Code_x2)
        Panel1.Controls.Add(Me.Label049_x3)
        Panel1.Controls.Add(Me.txtD049FinalChainage_x3)
        Panel1.Controls.Add(Me.cmd049FinalChainage_x3)
        Panel1.Controls.Add(Me.Label049_x4)
        Panel1.Controls.Add(Me.txtS049Spare3_x4)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' The panel sits at (56, 116) and is 470 by 231 pixels. That leaves room below the last
        ' row, which ends at y = 83 + 21 = 104.
        Panel1.Location = New System.Drawing.Point(56, 116)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        '
        'Label049_x1
        '
        Me.Label049_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label049_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label049_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label049_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows start at y = 11 and step by 24: 11, 35, 59, 83. Labels sit at x = 18 and are 152
        ' wide, ending at 170, which leaves an 8-pixel gap before the input column at x = 178.
        Me.Label049_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label049_x1.Name = "Label049_x1"
        Me.Label049_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label049_x1.Size = New System.Drawing.Size(152, 24)
        Me.Label049_x1.TabIndex = 6
        Me.Label049_x1.Text = "From Road"
        '
        'cbo049FromRoad_x1
        '
        Me.cbo049FromRoad_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo049FromRoad_x1.Location = New System.Drawing.Point(178, 11)
        Me.cbo049FromRoad_x1.Name = "cbo049FromRoad_x1"
        Me.cbo049FromRoad_x1.Size = New System.Drawing.Size(152, 21)
        Me.cbo049FromRoad_x1.TabIndex = 7
        '
        'Label049_x2
        '
        Me.Label049_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label049_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label049_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label049_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label049_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label049_x2.Name = "Label049_x2"
        Me.Label049_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label049_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label049_x2.TabIndex = 9
        Me.Label049_x2.Text = "Code"
        '
        'cbo049Code_x2
        '
        Me.cbo049Code_x2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo049Code_x2.Location = New System.Drawing.Point(178, 35)
        Me.cbo049Code_x2.Name = "cbo049Code_x2"
        Me.cbo049Code_x2.Size = New System.Drawing.Size(152, 21)
        ' Among the focusable controls, tab order runs FromRoad 7, Code 8, Final Chainage 10,
        ' Spare3 12, then the button 13. Focus therefore reaches the button only after Spare3, not
        ' right after its own row.
        Me.cbo049Code_x2.TabIndex = 8
        '
        'Label049_x3
        '
        Me.Label049_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label049_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label049_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label049_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label049_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label049_x3.Name = "Label049_x3"
        Me.Label049_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label049_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label049_x3.TabIndex = 11
        Me.Label049_x3.Text = "Final Chainage"
        '
        'txtD049FinalChainage_x3
        '
        Me.txtD049FinalChainage_x3.AcceptsReturn = True
        Me.txtD049FinalChainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD049FinalChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD049FinalChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD049FinalChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD049FinalChainage_x3.Location = New System.Drawing.Point(178, 59)
        ' A MaxLength of 0 removes the character limit; it does not forbid input.
        Me.txtD049FinalChainage_x3.MaxLength = 0
        Me.txtD049FinalChainage_x3.Name = "txtD049FinalChainage_x3"
        Me.txtD049FinalChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD049FinalChainage_x3.Size = New System.Drawing.Size(152, 21)
        Me.txtD049FinalChainage_x3.TabIndex = 10
        '
        'cmd049FinalChainage_x3
        '
        Me.cmd049FinalChainage_x3.BackColor = System.Drawing.SystemColors.Control
        Me.cmd049FinalChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd049FinalChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd049FinalChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        ' The input column ends at 178 + 152 = 330, so the button starts 6 pixels to its right.
        ' Its 22-by-22 size is about the height of the row's text box.
        Me.cmd049FinalChainage_x3.Location = New System.Drawing.Point(336, 59)
        Me.cmd049FinalChainage_x3.Name = "cmd049FinalChainage_x3"
        Me.cmd049FinalChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd049FinalChainage_x3.Size = New System.Drawing.Size(22, 22)
        Me.cmd049FinalChainage_x3.TabIndex = 13
        Me.cmd049FinalChainage_x3.UseVisualStyleBackColor = False
        '
        'Label049_x4
        '
        Me.Label049_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label049_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label049_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label049_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label049_x4.Location = New System.Drawing.Point(18, 83)
        Me.Label049_x4.Name = "Label049_x4"
        Me.Label049_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label049_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label049_x4.TabIndex = 14
        Me.Label049_x4.Text = "Spare3"
        '
        'txtS049Spare3_x4
        '
        Me.txtS049Spare3_x4.AcceptsReturn = True
        Me.txtS049Spare3_x4.BackColor = System.Drawing.SystemColors.Window
        Me.txtS049Spare3_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS049Spare3_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS049Spare3_x4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS049Spare3_x4.Location = New System.Drawing.Point(178, 83)
        Me.txtS049Spare3_x4.MaxLength = 0
        Me.txtS049Spare3_x4.Name = "txtS049Spare3_x4"
        Me.txtS049Spare3_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS049Spare3_x4.Size = New System.Drawing.Size(152, 21)
        Me.txtS049Spare3_x4.TabIndex = 12
        ' Pending layout is not forced by ResumeLayout(False). PerformLayout then applies it once,
        ' with all children in place.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' The button has no text, so this centred resource image is its only visible cue.
        cmd049FinalChainage_x3.BackgroundImage = My.Resources.pointer
        cmd049FinalChainage_x3.BackgroundImageLayout = ImageLayout.Center
        ' The handlers are attached after every property is set, so building the controls raises
        ' no dataEditE. Any later assignment to these controls, including the host loading values,
        ' does raise it.
        AddHandler cbo049FromRoad_x1.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo049Code_x2.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtD049FinalChainage_x3.TextChanged, AddressOf dataEdit
        ' Only the end handler is wired to the button. buttonStartclicked is reachable only
        ' through a call on the interface.
        AddHandler cmd049FinalChainage_x3.Click, AddressOf buttonEndclicked
        AddHandler txtS049Spare3_x4.TextChanged, AddressOf dataEdit
    End Sub

End Class
