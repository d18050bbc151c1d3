' Copies lists of item records into DataGridView grids and quiets data errors raised by the form's
' grids. writeVCItems and writeStandardItems walk their list in order, growing the grid as needed,
' and fill one row per item with fixed column positions. The formLoading flag is shared with the
' combo box handler, which skips its button refresh while the flag is still True.
Option Compare Text

Partial Public Class frmProfLevels
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts True, so cboRoadToUse changes are ignored until code elsewhere sets it to False.
    ''' </summary>
    Private formLoading As Boolean = True

    ''' <summary>
    ''' Fills columns 0 to 7 as item number, prefix, suffix, decimals, override layer, text height,
    ''' active flag and merge flag.
    ''' </summary>
    Public Sub writeVCItems(ByVal items As List(Of clsFrmProfLevelsVC0), flex As DataGridView)

        Dim row As Integer = 0

        ' The grid is cleared before writing, so the rows that remain hold only this list's items.
        clearFlex(flex, False)

        For Each item As clsFrmProfLevelsVC0 In items
            ' A row is added whenever fewer than row + 2 rows exist. For example, with 1 row and
            ' row 0, 2 > 1 adds a row, so one row always stays beyond the last one written.
            If row + 2 > flex.Rows.Count Then
                flex.Rows.Add()
            End If

            flex.Rows(row).Cells(0).Value = item.itemNo
            flex.Rows(row).Cells(1).Value = item.prefix
            flex.Rows(row).Cells(2).Value = item.suffix
            flex.Rows(row).Cells(3).Value = item.decimals.ToString()
            flex.Rows(row).Cells(4).Value = item.overRideLayer
            ' Text height goes through myUtility.fPbFormat with 10 and 3, and the padding is
            ' trimmed before display.
            flex.Rows(row).Cells(5).Value = Trim(myUtility.fPbFormat(item.textHt, 10, 3))

            Try
                ' The checkbox is ticked only when the flag is exactly "1". Any other value clears
                ' it, and an exception leaves the cell as it was.
                If item.chkActive = "1" Then
                    flex.Rows(row).Cells(6).Value = True
                Else
                    flex.Rows(row).Cells(6).Value = False
                End If
            Catch ex As Exception
                'Skip setting
            End Try

            Try
                If item.chkMerge = "1" Then
                    flex.Rows(row).Cells(7).Value = True
                Else
                    flex.Rows(row).Cells(7).Value = False
                End If
            Catch ex As Exception
                'Skip setting
            End Try

            row += 1
        Next

    End Sub

    ''' <summary>
    ''' Writes columns 0 to 7 as item, prefix, suffix, decimals, layer, style, text height and show
    ''' flag. Unlike writeVCItems it does not call clearFlex, so existing rows are overwritten from
    ''' the top.
    ''' </summary>
    Public Sub writeStandardItems(listOfItems As List(Of clsFrmProflevelsItemSelect), flex As DataGridView)

        Dim item As clsFrmProflevelsItemSelect
        Dim row As Integer = 0

        For Each item In listOfItems
            ' Uses the same row + 2 test as writeVCItems to keep one spare row after the last
            ' item.
            If row + 2 > flex.Rows.Count Then
                flex.Rows.Add()
            End If

            flex.Rows(row).Cells(0).Value = item.item
            flex.Rows(row).Cells(1).Value = item.Prefix
            flex.Rows(row).Cells(2).Value = item.suffix
            flex.Rows(row).Cells(3).Value = item.decimals.ToString()
            flex.Rows(row).Cells(4).Value = item.Layer
            flex.Rows(row).Cells(5).Value = item.Style
            flex.Rows(row).Cells(6).Value = Trim(myUtility.fPbFormat(item.textHt, 10, 3))
            Try
                ' Only "1" ticks the show checkbox. A failure while setting it is ignored and the
                ' loop moves on.
                If item.show = "1" Then
                    flex.Rows(row).Cells(7).Value = True
                Else
                    flex.Rows(row).Cells(7).Value = False
                End If
            Catch ex As Exception
                'Skip setting
            End Try

            row += 1
        Next
    End Sub

    Private Sub flexSimpleVC_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub flexSimpleVC_DataError(sender As Object, e As DataGridViewDataErrorEventArgs)
        e.ThrowException = False
    End Sub

    Private Sub cboRoadToUse_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRoadToUse.SelectedIndexChanged
        ' Skipping during load avoids calling displayButtons while the form is still being set up.
        If formLoading Then Exit Sub
        displayButtons()
    End Sub

    Private Sub flexLengthText_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexLengthText.CellContentClick

    End Sub

    Private Sub flexLengthText_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexLengthText.DataError
        ' Setting ThrowException to False stops the grid from raising the exception for a bad cell
        ' value. The same is done for each wired grid below.
        e.ThrowException = False
    End Sub

    Private Sub flexGradesText_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexGradesText.CellContentClick

    End Sub

    Private Sub flexGradesText_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexGradesText.DataError
        e.ThrowException = False
    End Sub

    Private Sub FlexSimpleVC_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub FlexSimpleVC_DataError1(sender As Object, e As DataGridViewDataErrorEventArgs)
        e.ThrowException = False
    End Sub

    Private Sub FlexSimpleVC_CellContentClick_2(sender As Object, e As DataGridViewCellEventArgs) Handles FlexSimpleVC.CellContentClick

    End Sub

    Private Sub FlexSimpleVC_DataError2(sender As Object, e As DataGridViewDataErrorEventArgs) Handles FlexSimpleVC.DataError
        ' This is the DataError handler wired to FlexSimpleVC through its Handles clause.
        e.ThrowException = False
    End Sub

    Private Sub flexvcstartend_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexvcstartend.CellContentClick

    End Sub

    Private Sub flexvcstartend_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexvcstartend.DataError
        e.ThrowException = False
    End Sub

    Private Sub flexVCTangents_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexVCTangents.CellContentClick

    End Sub

    Private Sub flexVCTangents_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexVCTangents.DataError
        e.ThrowException = False
    End Sub

    Private Sub flexHighLow_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexHighLow.CellContentClick

    End Sub

    Private Sub flexHighLow_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexHighLow.DataError
        e.ThrowException = False
    End Sub

    Private Sub flexAlignStartEnd_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexAlignStartEnd.CellContentClick

    End Sub

    Private Sub flexAlignStartEnd_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexAlignStartEnd.DataError
        ' The last grid handler, which quiets data errors on flexAlignStartEnd.
        e.ThrowException = False
    End Sub

End Class
