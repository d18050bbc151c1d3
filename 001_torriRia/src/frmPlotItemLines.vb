''' <summary>
''' Edits one line-drawing plot item in a dialog. On load it fills the layer and arrow combos and
''' the grid's two name combo columns, copies passedInClass into the controls through writetoform,
''' and only then clears ignoreevents so that column-visibility handling can run. readfromform
''' copies the controls and grid rows back into passedInClass. Update does that and then asks
''' mainform to refresh, while OK only validates through checkOK before closing. comboNamelistX and
''' comboNamelistY must be assigned before the form loads, because loading and both transfer methods
''' use them.
''' </summary>
Public Class frmPlotItemLines
  Public ignoreevents As Boolean = True
  Public passedInClass As clsPlotDrawLines4
  Public comboNamelistX As clsComboOptions
  Public comboNamelistY As clsComboOptions
  Public plottingtype As String
  Public mainform As frmPlotItemEditList
  Private Sub chkUseForExtents_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseForExtents.CheckedChanged
    setrowsinvisible()
  End Sub
  Public Sub setrowsinvisible()
    ' Setting the checkbox during writetoform raises CheckedChanged, so this guard turns those
    ' early calls into no-ops until loading has finished.
    If ignoreevents = True Then Exit Sub
    ' When the line counts toward extents, the X and Y name columns are hidden; otherwise they are
    ' shown.
    If chkUseForExtents.Checked = True Then
      flexLines.Columns(0).Visible = False
      flexLines.Columns(2).Visible = False
    Else
      flexLines.Columns(0).Visible = True
      flexLines.Columns(2).Visible = True
    End If
  End Sub
  Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
    If checkOK() = False Then Exit Sub

    DialogResult = DialogResult.OK
  End Sub

  Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
  End Sub

  Public Function checkOK() As Boolean

    ' The grid is parsed into a scratch object, so passedInClass stays unchanged when duplicate
    ' coordinates are found.
    Dim tempClass As New clsPlotDrawLines4
    tempClass.readfromflex(flexLines, comboNamelistX, comboNamelistY)
    If tempClass.duplicateCoords = True Then
      Dim wholemess As String
      wholemess = "Error. There are duplicate coordinates in the line list"
      MsgBox(wholemess, vbOKOnly, "Civil Site Design")
      Return False
    End If
    Return True
  End Function
  Public Sub readfromform()
    With passedInClass
      .chkUseForExtents = readCheckBox01(Me.chkUseForExtents)
      .cboLineLayer = Me.cboLineLayer.Text
      .cboEndArrow = Me.cboEndArrow.Text
      .cboStartArrow = Me.cboStartArrow.Text
      .chkInsertMarker = readCheckBox01(Me.chkInsertMarker)
      .chkCannotMove = readCheckBox01(Me.chkCannotMove)

    End With
    ' Grid rows are read with the same name lists that writetoflex used to fill them.
    passedInClass.readfromflex(Me.flexLines, comboNamelistX, comboNamelistY)

  End Sub

  Public Sub writetoform()

    With passedInClass
      SetCheckBox01(.chkUseForExtents, Me.chkUseForExtents)
      Me.cboLineLayer.Text = .cboLineLayer
      Me.cboEndArrow.Text = .cboEndArrow
      Me.cboStartArrow.Text = .cboStartArrow
      SetCheckBox01(.chkInsertMarker, Me.chkInsertMarker)
      SetCheckBox01(.chkCannotMove, Me.chkCannotMove)


    End With
    passedInClass.writetoflex(Me.flexLines, comboNamelistX, comboNamelistY)
  End Sub
  Private Sub frmPlotItemLines_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    fillComboWithLayers(Me.cboLineLayer)
    zdat.symbolList.fillComboArrow(Me.cboStartArrow)
    zdat.symbolList.fillComboArrow(Me.cboEndArrow)

    Dim tempList As List(Of String)
    tempList = comboNamelistX.returnDisplayList(True)
    ' The blank entry at index 0 lets a cell have no name selected.
    tempList.Insert(0, "")
    colComboList(flexLines.Columns(0), tempList)

    tempList = comboNamelistY.returnDisplayList(True)
    tempList.Insert(0, "")
    colComboList(flexLines.Columns(2), tempList)
    ' This runs while ignoreevents is still True, so the column visibility is applied by the
    ' explicit setrowsinvisible call that follows.
    writetoform()
    Me.ignoreevents = False
    setrowsinvisible()
    belvetecTrans.evaluateForm(Me, True)
  End Sub

  Private Sub flexLines_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexLines.CellContentClick

  End Sub

  Private Sub flexLines_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexLines.DataError

    ' This stops the grid from raising an exception when a cell value fails, for example a stored
    ' name missing from a combo column's list.
    e.ThrowException = False
  End Sub

  Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
    Dim rowIndex As Integer
    If Me.flexLines.CurrentCell Is Nothing Then Exit Sub
    rowIndex = Me.flexLines.CurrentCell.RowIndex

    ' The placeholder new row cannot be removed, so this does nothing when it is selected.
    If rowIndex >= 0 AndAlso Not Me.flexLines.Rows(rowIndex).IsNewRow Then
      Me.flexLines.Rows.RemoveAt(rowIndex)
    End If
  End Sub

  Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
    ' Edits are applied to passedInClass without checkOK and without closing the dialog.
    readfromform()
    mainform.updateFromChild()
  End Sub
End Class
