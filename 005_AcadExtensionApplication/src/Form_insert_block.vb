Option Compare Text

''' <summary>
''' Inserts blocks at picked points at the drawing scale, from the blocks of the drawing or the
''' drawings of the symbol folder. The lists are kept in all_blocks, keyed by their source.
''' </summary>
Public Class Form_insert_block

    ''' <summary>
    ''' A block to insert: its name and, for one from the symbol folder, the drawing it comes from.
    ''' </summary>
    Public Class block_info
        Public name As String
        Public filename As String
        Public Sub New(ByVal name As String, ByVal filename As String)
            Me.name = name
            Me.filename = filename
        End Sub
    End Class

    Private Sub Form_insert_block_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        all_blocks = New Dictionary(Of String, List(Of block_info))
        Dim drawing As New List(Of block_info)
        For Each block As BricscadDb.AcadBlock In App.ActiveDocument.Blocks
            ' Anonymous, xref and point style blocks are left out, as drawingfilelist does.
            If InStr(block.Name, "*") = 0 And InStr(block.Name, "|") = 0 And InStr(block.Name, "_ZZ") = 0 And Not block.IsXRef And InStr(block.Name, "surveypoint") <> 1 Then
                drawing.Add(New block_info(block.Name, ""))
            End If
        Next
        all_blocks.Add("Drawing", drawing)
        Dim folder As New List(Of block_info)
        If Len(blockdirectory) > 0 Then
            Dim folderpath As String = blockdirectory & If(Microsoft.VisualBasic.Right(blockdirectory, 1) = "\", "", "\")
            Dim filename As String = Dir(folderpath & "*.DWG")
            Do While filename <> ""
                folder.Add(New block_info(Microsoft.VisualBasic.Left(filename, Len(filename) - 4), folderpath & filename))
                filename = Dir()
            Loop
        End If
        all_blocks.Add("Symbol Folder", folder)
        ComboBox_source.Items.AddRange(all_blocks.Keys.ToArray())
        ComboBox_source.SelectedIndex = 0
    End Sub

    Private Sub ComboBox_source_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox_source.SelectedIndexChanged
        ListBox_blocks.Items.Clear()
        For Each info As block_info In all_blocks(ComboBox_source.Text)
            ListBox_blocks.Items.Add(info.name)
        Next
    End Sub

    ''' <summary>
    ''' Points are picked until the pick is cancelled.
    ''' </summary>
    Private Sub Button_insert_Click(sender As Object, e As EventArgs) Handles Button_insert.Click
        If ListBox_blocks.SelectedItem Is Nothing Then Exit Sub
        Dim info As block_info = all_blocks(ComboBox_source.Text).Find(Function(b) b.name = CStr(ListBox_blocks.SelectedItem))
        Dim source As String = If(info.filename = "", info.name, info.filename)
        Dim scale As Double = currentscale
        Do
            Dim insertionpoint As Object
            Try
                insertionpoint = App.ActiveDocument.Utility.GetPoint(, "Select Insertion Point for " & info.name & " : ")
            Catch
                Exit Do
            End Try
            App.ActiveDocument.ModelSpace.InsertBlock(insertionpoint, source, scale, scale, scale, 0)
        Loop
    End Sub

    Private Sub Button_close_Click(sender As Object, e As EventArgs) Handles Button_close.Click
        Me.Close()
    End Sub

End Class
