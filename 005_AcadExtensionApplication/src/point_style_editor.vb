Option Compare Text

''' <summary>
''' Edits the attribute definitions of the survey point style blocks (surveypoint*): whether each
''' is shown and its default text. The name of every style changed is kept in
''' arrayofchangedblocknames, and PSEDITOR then re-inserts the points of those styles.
''' </summary>
Public Class point_style_editor

    ''' <summary>
    ''' Load empties arrayofchangedblocknames, so each opening of the editor starts with no changed
    ''' styles, and adds the columns in the order Button_apply reads them: Invisible at index 2,
    ''' Default at index 3. Option Compare Text makes the "surveypoint" test ignore case. Setting
    ''' SelectedIndex to 0 raises SelectedIndexChanged, which fills the grid for the first style.
    ''' </summary>
    Private Sub point_style_editor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        arrayofchangedblocknames = New ArrayList
        With DataGridView_attributes.Columns
            .Add(New DataGridViewTextBoxColumn With {.HeaderText = "Tag", .ReadOnly = True})
            .Add(New DataGridViewTextBoxColumn With {.HeaderText = "Prompt", .ReadOnly = True})
            .Add(New DataGridViewCheckBoxColumn With {.HeaderText = "Invisible"})
            .Add(New DataGridViewTextBoxColumn With {.HeaderText = "Default"})
        End With
        For Each block As BricscadDb.AcadBlock In App.ActiveDocument.Blocks
            If Microsoft.VisualBasic.Left(block.Name, 11) = "surveypoint" Then ComboBox_styles.Items.Add(block.Name)
        Next
        If ComboBox_styles.Items.Count > 0 Then ComboBox_styles.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Both the grid fill and Apply call this on the same block, so the Nth definition found lines
    ''' up with grid row N.
    ''' </summary>
    Private Function attribute_definitions() As List(Of BricscadDb.AcadAttribute)
        Dim found As New List(Of BricscadDb.AcadAttribute)
        For Each entity As Object In App.ActiveDocument.Blocks.Item(ComboBox_styles.Text)
            ' Entities are late-bound Objects. Under Option Compare Text this name test ignores
            ' case.
            If entity.ObjectName = "AcDbAttributeDefinition" Then found.Add(entity)
        Next
        Return found
    End Function

    Private Sub ComboBox_styles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox_styles.SelectedIndexChanged
        DataGridView_attributes.Rows.Clear()
        For Each attribute As BricscadDb.AcadAttribute In attribute_definitions()
            DataGridView_attributes.Rows.Add(attribute.TagString, attribute.PromptString, attribute.Invisible, attribute.TextString)
        Next
    End Sub

    ''' <summary>
    ''' Writes back by position: grid row N goes to the Nth attribute definition of the style shown
    ''' in the combo.
    ''' </summary>
    Private Sub Button_apply_Click(sender As Object, e As EventArgs) Handles Button_apply.Click
        Dim row As Integer = 0
        For Each attribute As BricscadDb.AcadAttribute In attribute_definitions()
            attribute.Invisible = CBool(DataGridView_attributes(2, row).Value)
            attribute.TextString = CStr(DataGridView_attributes(3, row).Value)
            row += 1
        Next
        ' A style applied several times is listed only once.
        If Not arrayofchangedblocknames.Contains(ComboBox_styles.Text) Then arrayofchangedblocknames.Add(ComboBox_styles.Text)
    End Sub

End Class
