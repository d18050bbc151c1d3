' Dialog that edits one symbol block item held in passedinclass; the caller must set it and
' mainform before showing the form. On load it fills the symbol and layer lists, then copies the
' item's values into the controls. Update validates, writes the controls back into the item and
' asks the parent list to refresh. OK only validates and closes with an OK result; it does not
' call readfromform.
Option Compare Text
Public Class frmPlotItemSymbol
    Public passedinclass As clsPlotDrawBlock3
    Public mainform As frmPlotItemEditList

    Private Sub frmPlotItemSymbol_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both lists are filled before writetoform, so the lists are populated by the time their
        ' text is set.
        fillComboWithLayers(Me.cboSymbolLayer)
        zdat.symbolList.fillCombo(Me.cboSymbol)
        writetoform()
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Sub readfromform()
        With Me.passedinclass
            .chkIncludeInBorder = readCheckBox01(Me.chkIncludeInBorder)
            .chkInsertMarker = readCheckBox01(Me.chkInsertMarker)
            .chkInsertForTesting = readCheckBox01(Me.chkInsertForTesting)

            .cboSymbol = Me.cboSymbol.Text

            .cboSymbolLayer = Me.cboSymbolLayer.Text
            ' Val turns text that does not start with a number into 0 and reads only the leading
            ' number, so "2.5x" gives 2.5.
            .txtdrotate = Val(Me.txtdrotate.Text)

            .txtdyscale = Val(Me.txtdyscale.Text)
            .txtdxscale = Val(Me.txtdxscale.Text)

            .txtdy = Val(Me.txtdy.Text)
            .txtdx = Val(Me.txtdx.Text)
            .chkCannotMove = readCheckBox01(Me.chkCannotMove)
            .chkAnchor = readCheckBox01(Me.chkAnchor)
            .chkApplyDrawingScaleInLayout = readCheckBox01(Me.chkApplyDrawingScaleInLayout)
        End With
    End Sub
    Sub writetoform()
        With Me.passedinclass
            SetCheckBox01(.chkIncludeInBorder, Me.chkIncludeInBorder)
            SetCheckBox01(.chkInsertMarker, Me.chkInsertMarker)
            SetCheckBox01(.chkInsertForTesting, Me.chkInsertForTesting)

            Me.cboSymbol.Text = .cboSymbol

            Me.cboSymbolLayer.Text = .cboSymbolLayer
            ' The value shows with at most three decimals, so 1.23456 appears as "1.235".
            Me.txtdrotate.Text = Trim(Format(.txtdrotate, "#####0.###"))

            Me.txtdyscale.Text = Trim(Format(.txtdyscale, "#####0.###"))
            Me.txtdxscale.Text = (.txtdxscale)

            Me.txtdy.Text = Trim(Format(.txtdy, "#####0.###"))
            Me.txtdx.Text = Trim(Format(.txtdx, "#####0.###"))

            SetCheckBox01(.chkCannotMove, Me.chkCannotMove)
            SetCheckBox01(.chkAnchor, Me.chkAnchor)
            SetCheckBox01(.chkApplyDrawingScaleInLayout, Me.chkApplyDrawingScaleInLayout)
        End With
    End Sub


    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' A blank or space-only symbol keeps the dialog open.
        If checkData() = False Then Exit Sub
        Me.DialogResult = DialogResult.OK
    End Sub

    Function checkData() As Boolean
        If Trim(Me.cboSymbol.Text) = "" Then
            MsgBox(GETTEXT(-9999, "Error. Please specify a symbol"), , "Civil Site Design")
            Return False
        End If
        Return True
    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles txtdyscale.TextChanged

    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        If checkData() = False Then Exit Sub
        ' Validation runs first, so a blank symbol never reaches the item or the parent refresh.
        readfromform()
        Me.mainform.updateFromChild()
    End Sub
End Class
