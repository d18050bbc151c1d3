' Builds an editor tab inside a panel the caller supplies. It holds a three-column grid (start
' chainage, end chainage and an ignore checkbox) and two checkboxes for creating chainage at the
' start and at the end. It implements IEditor2: toggling either checkbox calls dataEdit, which
' raises dataEditE so listeners learn that the tab's data changed. The class id passed to the
' constructor is kept as the fid property.
Imports System
Imports System.Collections.Generic
Public Class clsEd2Tab65
    Implements IEditor2
    Private _Fid As String
    ''' <summary>
    ''' Setting ThrowException to False stops the grid throwing its default exception when a cell
    ''' value fails to parse or format.
    ''' </summary>
    Private Sub flex53Drains_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs)
        e.ThrowException = False
    End Sub
    ''' <summary>
    ''' Raised only through dataEdit, so any change notification from this tab arrives through this
    ''' one event.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' The start and end button notifications are required by IEditor2, but this tab does nothing
    ''' in response.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
    End Sub

    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
    End Sub
    ''' <summary>
    ''' Both checkbox handlers route here, so a toggle of either one produces the same single
    ''' dataEditE notification.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    Public Sub New(ByVal Panel1 As System.Windows.Forms.Panel, ByVal classID As String)
        ' The class id is stored first, as the backing value of fid.
        _Fid = classID

        flex066 = New DataGridView()
        colum1 = New DataGridViewTextBoxColumn
        Column1 = New DataGridViewTextBoxColumn

        Column3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()

        chk057CreateChainageatStart_x5 = New CheckBox()
        chk057CreateChainageatEnd_x6 = New CheckBox()
        Label1 = New Label()
        Label2 = New Label()

        ' SuspendLayout and BeginInit are paired with ResumeLayout and EndInit at the end, so the
        ' panel and grid skip relayout while their properties are set in bulk.
        Panel1.SuspendLayout()

        CType(flex066, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Panel1
        '
        Panel1.AutoScroll = True
        Panel1.BackColor = System.Drawing.SystemColors.Control
        Panel1.Controls.Add(Me.flex066)

        Panel1.Controls.Add(Me.chk057CreateChainageatStart_x5)
        Panel1.Controls.Add(Me.chk057CreateChainageatEnd_x6)
        ' Tahoma at 8.25 points, measured in points, with GDI character set 0.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(153, 151)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(456, 387)
        Panel1.TabIndex = 7
        '
        'flex066
        '
        flex066.AllowUserToDeleteRows = False
        flex066.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ' This order fixes the cell indices: 0 is start chainage, 1 is end chainage and 2 is the
        ' ignore checkbox. Code that reads rows by index depends on it.
        flex066.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colum1, Me.Column1, Me.Column3})
        ' EditOnEnter starts editing as soon as a cell gets focus, so typing goes straight into
        ' the cell.
        flex066.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        flex066.Location = New System.Drawing.Point(8, 8)
        flex066.Name = "flex066"
        flex066.RowHeadersVisible = False
        flex066.Size = New System.Drawing.Size(263, 166)
        flex066.TabIndex = 26
        '
        'colum1
        '
        colum1.FillWeight = 102.1898!
        ' The header text is looked up through returnString with a numeric id and an English
        ' caption.
        colum1.HeaderText = zdat.variableItems.returnString(85, "Start Chainage")
        colum1.Name = "colum1"
        '
        'Column1
        '
        Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Column1.FillWeight = 97.81022!
        Column1.HeaderText = zdat.variableItems.returnString(97, "End Chainage")
        Column1.Name = "Column1"

        ' Unlike the two chainage headers, this caption is a literal and is not looked up.
        Column3.HeaderText = "Ignore"
        Column3.Name = "Column3"
        Column3.Width = 60

        '
        'chk057CreateChainageatStart_x5
        '
        chk057CreateChainageatStart_x5.BackColor = System.Drawing.SystemColors.Control
        chk057CreateChainageatStart_x5.Cursor = System.Windows.Forms.Cursors.Default
        chk057CreateChainageatStart_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chk057CreateChainageatStart_x5.ForeColor = System.Drawing.SystemColors.ControlText
        ' Both checkboxes sit on the row at y 271, at x 8 and x 170, below the grid, which ends at
        ' y 174 (8 plus 166).
        chk057CreateChainageatStart_x5.Location = New System.Drawing.Point(8, 271)
        chk057CreateChainageatStart_x5.Name = "chk057CreateChainageatStart_x5"
        chk057CreateChainageatStart_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk057CreateChainageatStart_x5.Size = New System.Drawing.Size(152, 24)
        chk057CreateChainageatStart_x5.TabIndex = 6
        chk057CreateChainageatStart_x5.Text = "Create Chainage at Start"
        ' Turning visual-style colouring off lets the Control back colour set above take effect.
        chk057CreateChainageatStart_x5.UseVisualStyleBackColor = False
        '
        'chk057CreateChainageatEnd_x6
        '
        chk057CreateChainageatEnd_x6.BackColor = System.Drawing.SystemColors.Control
        chk057CreateChainageatEnd_x6.Cursor = System.Windows.Forms.Cursors.Default
        chk057CreateChainageatEnd_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chk057CreateChainageatEnd_x6.ForeColor = System.Drawing.SystemColors.ControlText
        chk057CreateChainageatEnd_x6.Location = New System.Drawing.Point(170, 271)
        chk057CreateChainageatEnd_x6.Name = "chk057CreateChainageatEnd_x6"
        chk057CreateChainageatEnd_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk057CreateChainageatEnd_x6.Size = New System.Drawing.Size(152, 24)
        chk057CreateChainageatEnd_x6.TabIndex = 7
        chk057CreateChainageatEnd_x6.Text = "Create Chainage at End"
        chk057CreateChainageatEnd_x6.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(320, 22)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(53, 13)
        Label1.TabIndex = 8
        Label1.Text = "CL Hiding"
        ' ResumeLayout(False) resumes without forcing an immediate layout pass; EndInit then lets
        ' the grid finish its deferred initialisation.
        Panel1.ResumeLayout(False)
        CType(flex066, System.ComponentModel.ISupportInitialize).EndInit()
        ' The lambdas ignore sender and args. CheckedChanged also fires when Checked is set in
        ' code, so loading values that way raises dataEditE too.
        AddHandler chk057CreateChainageatStart_x5.CheckedChanged, Sub(sender, e) Call dataEdit()
        AddHandler chk057CreateChainageatEnd_x6.CheckedChanged, Sub(sender, e) Call dataEdit()

    End Sub

    Public WithEvents Panel1 As Windows.Forms.Panel

    Public WithEvents flex066 As System.Windows.Forms.DataGridView
    Public WithEvents chk057CreateChainageatStart_x5 As System.Windows.Forms.CheckBox
    Public WithEvents chk057CreateChainageatEnd_x6 As System.Windows.Forms.CheckBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents colum1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Column3 As System.Windows.Forms.DataGridViewCheckBoxColumn

    ''' <summary>
    ''' A member required by the interface that always returns 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

        Return 0

    End Function
    Public Overloads Sub fillcombos(ByVal data As String())

        Dim surfaceList As New List(Of String)

        ' AddRange throws ArgumentNullException if data is Nothing.
        surfaceList.AddRange(data) ' adds the property names 

    End Sub
    ''' <summary>
    ''' Returns the class id given to the constructor; the setter replaces it without any check.
    ''' </summary>
    Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            _Fid = value
        End Set
    End Property
End Class
