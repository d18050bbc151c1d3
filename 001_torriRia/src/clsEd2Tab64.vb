''' <summary>
''' Builds a chainage-override editor inside a panel that the host passes in. The editor has a code
''' dropdown, a five-column grid of start and end chainage, elevation and end condition, and a
''' Delete button. Selection changes in the dropdown and clicks on Delete both go through dataEdit,
''' which raises dataEditE so the host hears of every edit through the IEditor2 contract. The
''' classID given to the constructor is kept and exposed as fid. The start and end button callbacks
''' and Editor2Dummy have empty bodies, so calls to them have no effect.
''' </summary>
Public Class clsEd2Tab64
    Implements IEditor2
    ''' <summary>
    ''' Backing store for fid. It is set first by the constructor and can be replaced later through
    ''' the property setter.
    ''' </summary>
    Dim _Fid As String

    ''' <summary>
    ''' Raised only by dataEdit, so hosts listening here are told of both dropdown changes and
    ''' Delete clicks.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE

    ''' <summary>
    ''' Declared to satisfy IEditor2; nothing in this class raises it, so handlers attached to it
    ''' never run from here.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick

    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked

    End Sub
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked

    End Sub

    ''' <summary>
    ''' Attached in the constructor to two control events whose sender and argument parameters it
    ''' drops, which Visual Basic's relaxed delegate conversion allows. Hosts can also call it
    ''' directly to raise dataEditE.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' The panel argument is restyled, resized and moved, and the new controls are placed on it.
    ''' Event wiring is left until after layout and initialisation are complete.
    ''' </summary>
    Public Sub New(ByVal Panel1 As System.Windows.Forms.Panel, ByVal classID As String)
        _Fid = classID

        cmd058Delete = New Button
        flex060 = New DataGridView
        Column2 = New DataGridViewTextBoxColumn
        DataGridViewComboBoxColumn1 = New DataGridViewTextBoxColumn
        Column6 = New DataGridViewTextBoxColumn
        Column1 = New DataGridViewComboBoxColumn
        Column8 = New DataGridViewTextBoxColumn
        Label004_x3 = New Label
        cbo004Code_x3 = New ComboBox
        Label3 = New Label
        Label4 = New Label

        ' Paired with ResumeLayout and EndInit at the end, so the panel and grid take all these
        ' property changes as one batch instead of reacting to each setter.
        Panel1.SuspendLayout()
        CType(flex060, System.ComponentModel.ISupportInitialize).BeginInit()
        ' 
        ' Panel1
        ' 
        Panel1.AutoScroll = True
        Panel1.BackColor = System.Drawing.SystemColors.Control
        ' Only these four controls go onto the panel; Label3 and Label4 are configured below but
        ' are not added to its Controls.
        Panel1.Controls.Add(cmd058Delete)
        Panel1.Controls.Add(flex060)
        Panel1.Controls.Add(Label004_x3)
        Panel1.Controls.Add(cbo004Code_x3)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Panel1.Location = New System.Drawing.Point(78, 73)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(482, 447)
        Panel1.TabIndex = 8
        ' 
        ' cmd058Delete
        ' 
        cmd058Delete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        cmd058Delete.Location = New System.Drawing.Point(392, 249)
        cmd058Delete.Name = "cmd058Delete"
        cmd058Delete.Size = New System.Drawing.Size(69, 21)
        cmd058Delete.TabIndex = 54
        cmd058Delete.Text = "Delete"
        cmd058Delete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        cmd058Delete.UseVisualStyleBackColor = True
        ' 
        ' flex060
        ' 
        flex060.AllowUserToDeleteRows = False
        flex060.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ' The order here fixes the cell indexes: 0 is start chainage, 1 end chainage, 2 start
        ' elevation, 3 end condition, 4 end value.
        flex060.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Column2, DataGridViewComboBoxColumn1, Column6, Column1, Column8})
        ' With EditOnEnter, a cell enters edit mode as soon as it gets focus, so the end-condition
        ' dropdown opens without an extra click.
        flex060.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        flex060.Location = New System.Drawing.Point(26, 41)
        flex060.Name = "flex060"
        flex060.RowHeadersVisible = False
        flex060.Size = New System.Drawing.Size(435, 197)
        flex060.TabIndex = 27
        ' 
        ' Column2
        ' 
        Column2.HeaderText = modPublics.zdat.variableItems.returnString(85, "Start Chainage")
        Column2.Name = "Column2"
        ' Users cannot type into start chainage; its cells can only be filled by code.
        Column2.ReadOnly = True
        Column2.Resizable = DataGridViewTriState.[True]
        Column2.Width = 60
        ' 
        ' DataGridViewComboBoxColumn1
        ' 
        DataGridViewComboBoxColumn1.HeaderText = modPublics.zdat.variableItems.returnString(97, "End Chainage")
        DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        DataGridViewComboBoxColumn1.Resizable = DataGridViewTriState.[True]
        DataGridViewComboBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        DataGridViewComboBoxColumn1.Width = 60
        ' 
        ' Column6
        ' 
        Column6.HeaderText = "Start Elevation"
        Column6.Name = "Column6"
        Column6.Width = 60
        ' 
        ' Column1
        ' 
        Column1.HeaderText = "End Condition"
        ' Cells in this column can only show these four strings; a value outside them makes the
        ' grid raise DataError, which flex53Drains_DataError handles.
        Column1.Items.AddRange(New Object() {"Elevation", "Elevation Change", "Slope 1: Longitudinal", "Grade % Longitudinal"})
        Column1.Name = "Column1"
        ' 
        ' Column8
        ' 
        Column8.HeaderText = "End Value"
        Column8.Name = "Column8"
        Column8.Width = 60
        ' 
        ' Label004_x3
        ' 
        Label004_x3.BackColor = System.Drawing.SystemColors.Control
        Label004_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label004_x3.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label004_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Label004_x3.Location = New System.Drawing.Point(23, 13)
        Label004_x3.Name = "Label004_x3"
        Label004_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label004_x3.Size = New System.Drawing.Size(152, 24)
        Label004_x3.TabIndex = 32
        Label004_x3.Text = "Code"
        ' 
        ' cbo004Code_x3
        ' 
        cbo004Code_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo004Code_x3.Location = New System.Drawing.Point(181, 8)
        cbo004Code_x3.Name = "cbo004Code_x3"
        cbo004Code_x3.Size = New System.Drawing.Size(152, 21)
        cbo004Code_x3.TabIndex = 31
        ' 
        ' Label3
        ' 
        Label3.Location = New System.Drawing.Point(598, 133)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(330, 70)
        Label3.TabIndex = 9
        Label3.Text = "Offset type would include numeric value, alignment,polyline.  This would sort of act as a quick profile" & vbCrLf & "[Do you mean the Override Method?]" & vbCrLf & "What is Layer Selection Method for??]"
        ' 
        ' Label4
        ' 
        Label4.Location = New System.Drawing.Point(598, 223)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(330, 88)
        Label4.TabIndex = 10
        Label4.Text = "In the simplest form, you just type ch and elevation top override the levels" & vbCrLf & vbCrLf & vbCrLf & "ORIGINAL INTENTION WAS TO OVERRIDE OFFSET AND ELEVATION AT A PARTICULAR CHAINAGE" & vbCrLf
        ' Passing False resumes layout without forcing an immediate layout pass.
        Panel1.ResumeLayout(False)
        CType(flex060, System.ComponentModel.ISupportInitialize).EndInit()

        ' Attached only after setup, so the property assignments above cannot raise dataEditE.
        AddHandler cbo004Code_x3.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cmd058Delete.Click, AddressOf dataEdit
    End Sub

    Private Sub flex53Drains_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flex060.DataError
        ' Setting ThrowException to False stops the grid from throwing on bad cell values, such as
        ' a combo value not in Column1's items; the cell error is simply dropped.
        e.ThrowException = False
    End Sub

    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label004_x3 As System.Windows.Forms.Label
    Public WithEvents cbo004Code_x3 As System.Windows.Forms.ComboBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents flex060 As System.Windows.Forms.DataGridView
    Public WithEvents cmd058Delete As System.Windows.Forms.Button
    Public WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents DataGridViewComboBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Column1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Public WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' The body is empty, so the function returns the default Double, 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    Public Sub fillcombos(data() As String)
        ' If data is Nothing, AddRange throws ArgumentNullException.
        Dim x As New List(Of String)
        x.AddRange(data)

    End Sub
    ''' <summary>
    ''' Read/write access to the identifier the constructor stores; the setter accepts any string,
    ''' including Nothing.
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
