''' <summary>
''' Edits one set of cross-section plot symbol settings held in passedInClass.data: a symbol layer,
''' a drawing ID and a list of symbol rows shown in the grid flexSymbols. UserForm_Initialize builds
''' the layer list and the grid's columns, with the code column filled from the codes of roadname,
''' so roadname must be set before it runs. writeToForm then copies the data into the controls, and
''' readFromForm copies the controls back into the same data. The OK and Cancel buttons only set
''' DialogResult.
''' </summary>
Public Class frmxsectplotsymbols17
    Public passedInClass As clsfrmxsectplotsymbols17
    Public roadname As String

    Private Sub frmxsectplotsymbols17_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>Fills the lists; the caller runs it before writeToForm so a saved value finds its item.</summary>
    Public Sub UserForm_Initialize()
        fillComboWithLayers(cboSymbolLayer)
        ' Columns follow the fields of one symbol row.
        flexSymbols.Columns.Clear()
        flexSymbols.Columns.Add("startChain", "Start chainage")
        flexSymbols.Columns.Add("endChain", "End chainage")
        Dim codeColumn As New DataGridViewComboBoxColumn With {.Name = "code", .HeaderText = "Code"}
        Dim codes As New List(Of String)
        ' codeListForARoad fills codes for the current roadname, so an unset road name gives the
        ' code column the wrong list.
        roadBridge.codeListForARoad(roadname, codes)
        ' The blank first entry lets a row carry no code. readFromForm trims it back to an empty
        ' string.
        codes.Insert(0, " ")
        colComboList(codeColumn, codes)
        flexSymbols.Columns.Add(codeColumn)
        Dim symbolColumn As New DataGridViewComboBoxColumn With {.Name = "Symbol", .HeaderText = "Symbol"}
        zdat.symbolList.fillCombo(symbolColumn, True)
        flexSymbols.Columns.Add(symbolColumn)
        flexSymbols.Columns.Add("scalebyX", "X scale")
        flexSymbols.Columns.Add("scalebyY", "Y scale")
        flexSymbols.Columns.Add("xoffset", "X offset")
        flexSymbols.Columns.Add("yoffset", "Y offset")
        flexSymbols.Columns.Add("labelStyle", "Label style")
    End Sub

    Public Sub writeToForm()
        With passedInClass.data
            Me.cboSymbolLayer.Text = .cboSymbolLayer
            ' Str puts a leading space before a positive number, which Trim removes: 12 gives "
            ' 12", then "12".
            Me.txtIDrawingID.Text = Trim(Str(.txtIDrawingID))
        End With
        ' Rows are held from index 1, as makeString and breakString keep them.
        flexSymbols.Rows.Clear()
        If passedInClass.data.SYmbols Is Nothing Then Exit Sub
        ' Slot 0 is never shown. An array sized to 0 holds only that slot, so the loop adds no
        ' rows.
        For i As Integer = 1 To UBound(passedInClass.data.SYmbols)
            With passedInClass.data.SYmbols(i)
                ' Cells go in column order, and readFromForm reads them back by index 0 to 8.
                ' Adding or moving a column means changing both places.
                flexSymbols.Rows.Add(.startChain, .endChain, .code, .Symbol, .scalebyX, .scalebyY, .xoffset, .yoffset, .labelStyle)
            End With
        Next
    End Sub

    Public Sub readFromForm()
        With passedInClass.data
            .cboSymbolLayer = Me.cboSymbolLayer.Text
            ' Val reads only the leading number and gives 0 when the text does not start with one:
            ' "12a" gives 12.
            .txtIDrawingID = Val(Me.txtIDrawingID.Text)
        End With
        Dim rows As New List(Of SymbolListTYPE)
        For Each row As DataGridViewRow In flexSymbols.Rows
            ' The grid's placeholder row for new entries is skipped so it does not become an empty
            ' symbol.
            If row.IsNewRow Then Continue For
            Dim item As SymbolListTYPE
            item.startChain = Val(CStr(row.Cells(0).Value))
            item.endChain = Val(CStr(row.Cells(1).Value))
            item.code = Trim(CStr(row.Cells(2).Value))
            item.Symbol = Trim(CStr(row.Cells(3).Value))
            item.scalebyX = Val(CStr(row.Cells(4).Value))
            item.scalebyY = Val(CStr(row.Cells(5).Value))
            item.xoffset = Val(CStr(row.Cells(6).Value))
            item.yoffset = Val(CStr(row.Cells(7).Value))
            item.labelStyle = Trim(CStr(row.Cells(8).Value))
            rows.Add(item)
        Next
        ' Sizing to rows.Count leaves slot 0 spare and puts rows at 1 and up: three rows give
        ' indices 0 to 3.
        ReDim passedInClass.data.SYmbols(rows.Count)
        For i As Integer = 1 To rows.Count
            passedInClass.data.SYmbols(i) = rows(i - 1)
        Next
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub flexSymbols_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexSymbols.DataError
        ' Setting ThrowException to False stops the grid from throwing when a cell value cannot be
        ' shown, for example a combo value that is not in its list.
        e.ThrowException = False
    End Sub
End Class
