Public Class frmPlotItemEditList
    ''' <summary>
    ''' Edits the label styles of one kind (plottingtype) in editplotlist: adds and deletes styles and
    ''' opens the text, line and symbol editors on new and existing items of a style. OK saves the styles; Cancel
    ''' reloads them from their files. The item editors call updateFromChild from their Update
    ''' buttons.
    ''' </summary>
    Public specifiedStyle As String
    Public editplotlist As clsPlotTextItem3
    Public plottingtype As String
    Public xsectform As frmXsectPlotMain
    Private currentStyle As clsPlotDrawAllItems

    Private Sub frmPlotItemEditList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
        If editplotlist Is Nothing Then editplotlist = zdat.localPlotItems
        ' the item editors fill their symbol and arrow lists from it, as frmProfLevels sets it up
        zdat.symbolList = New clsSymbolsSelect
        editplotlist.addToCombo(cboStyle, plottingtype)
        cboStyle.Text = specifiedStyle
    End Sub

    Private Sub cboStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStyle.SelectedIndexChanged
        currentStyle = editplotlist.getstyle(cboStyle.Text)
        writeItems()
    End Sub

    Sub writeItems()
        lstItems.Items.Clear()
        If currentStyle Is Nothing Then Exit Sub
        Dim names As clsComboOptions = returnCurrentDrawing().comboDict.combos("17")
        For Each item As IPlotItems In currentStyle.FORMeNTRIES
            lstItems.Items.Add(item.makeFormString(names))
        Next
    End Sub

    Private Sub cmdAddStyle_Click(sender As Object, e As EventArgs) Handles cmdAddStyle.Click
        Dim name As String = Trim(txtNewStyle.Text)
        If name = "" Then Exit Sub
        If editplotlist.checkNameinList(plottingtype, name) Then
            MsgBox("A style with this name already exists", MsgBoxStyle.OkOnly, "Civil Site Design")
            Exit Sub
        End If
        editplotlist.addStyle(New clsGenericLabelStyleItem(name, plottingtype))
        editplotlist.addToCombo(cboStyle, plottingtype)
        txtNewStyle.Text = ""
        cboStyle.Text = name
    End Sub

    Private Sub cmdDeleteStyle_Click(sender As Object, e As EventArgs) Handles cmdDeleteStyle.Click
        If currentStyle Is Nothing Then Exit Sub
        If MsgBox("Delete style " & cboStyle.Text & "?", MsgBoxStyle.YesNo, "Civil Site Design") <> MsgBoxResult.Yes Then Exit Sub
        IO.File.Delete(editplotlist.returnFIleName(currentStyle.comboName))
        editplotlist.deleteentry(currentStyle.comboName)
        currentStyle = Nothing
        editplotlist.addToCombo(cboStyle, plottingtype)
        writeItems()
    End Sub

    ''' <summary>Opens the editor that fits the selected item.</summary>
    Private Sub cmdEditItem_Click(sender As Object, e As EventArgs) Handles cmdEditItem.Click
        If currentStyle Is Nothing OrElse lstItems.SelectedIndex < 0 Then Exit Sub
        editItem(currentStyle.FORMeNTRIES(lstItems.SelectedIndex))
        writeItems()
    End Sub

    ''' <summary>A new text, line or symbol item joins the style when its editor closes with OK.</summary>
    Private Sub addItem(item As IPlotItems)
        If currentStyle Is Nothing Then Exit Sub
        If Not editItem(item) Then Exit Sub
        currentStyle.FORMeNTRIES.Add(item)
        writeItems()
    End Sub
    Private Sub cmdAddText_Click(sender As Object, e As EventArgs) Handles cmdAddText.Click
        addItem(New clsPlotDrawTextItem1)
    End Sub
    Private Sub cmdAddLines_Click(sender As Object, e As EventArgs) Handles cmdAddLines.Click
        addItem(New clsPlotDrawLines4)
    End Sub
    Private Sub cmdAddSymbol_Click(sender As Object, e As EventArgs) Handles cmdAddSymbol.Click
        addItem(New clsPlotDrawBlock3)
    End Sub

    ''' <summary>Shows the item's editor; on OK the editor's entries are read into the item.</summary>
    Private Function editItem(item As IPlotItems) As Boolean
        Dim editor As Form
        If TypeOf item Is clsPlotDrawTextItem1 Then
            Dim textForm As New frmPlotItemEditListText
            textForm.passedinclass = item
            textForm.comboNamelist = returnCurrentDrawing().comboDict.combos("17")
            textForm.mainForm = Me
            editor = textForm
        ElseIf TypeOf item Is clsPlotDrawLines4 Then
            Dim lineForm As New frmPlotItemLines
            lineForm.passedInClass = item
            lineForm.comboNamelistX = New clsComboOptions
            lineForm.comboNamelistX.addTRX2("Left", "Left")
            lineForm.comboNamelistX.addTRX2("Right", "Right")
            lineForm.comboNamelistY = New clsComboOptions
            lineForm.comboNamelistY.addTRX2("Bottom", "Bottom")
            lineForm.comboNamelistY.addTRX2("Top", "Top")
            lineForm.plottingtype = plottingtype
            lineForm.mainform = Me
            editor = lineForm
        ElseIf TypeOf item Is clsPlotDrawBlock3 Then
            Dim symbolForm As New frmPlotItemSymbol
            symbolForm.passedinclass = item
            symbolForm.mainform = Me
            editor = symbolForm
        Else
            Return False
        End If
        If editor.ShowDialog(Me) <> DialogResult.OK Then Return False
        CallByName(editor, "readfromform", CallType.Method)
        Return True
    End Function

    Private Sub lstItems_DoubleClick(sender As Object, e As EventArgs) Handles lstItems.DoubleClick
        cmdEditItem.PerformClick()
    End Sub

    ''' <summary>Refreshes the item list and redraws the sections after an item editor's Update.</summary>
    Public Sub updateFromChild()
        writeItems()
        If xsectform IsNot Nothing Then xsectform.update("a")
    End Sub

    Private Sub cmdupdate_Click(sender As Object, e As EventArgs) Handles cmdupdate.Click
        updateFromChild()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        editplotlist.savefiles()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        editplotlist.loadfiles()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
