' A dialog that edits one clsPlotDrawTextItem1 held in passedinclass. On load it builds the combo
' choices, copies the item's fields into the controls, and copies its line items into the grid
' flexSomeData through writetoflex. Edits go back into the item only through readFromForm, which
' the Update button calls before notifying mainForm; cmdOK_Click validates and closes but does not
' call readFromForm. The grid's Delete, Up and Down buttons each read the grid into the item,
' change its list, then rewrite the grid. passedinclass, comboNamelist and isMultiLine must be set
' before Load, because fillcombos and writeToForm use them.
Option Compare Text
Public Class frmPlotItemEditListText
    ''' <summary>
    ''' The item being edited; writeToForm and readFromForm work on its fields directly, and the
    ''' grid buttons change its line items in place.
    ''' </summary>
    Public passedinclass As clsPlotDrawTextItem1
    ''' <summary>
    ''' Passed to writetoflex and readfromflex, and its display list fills the choices for grid
    ''' column 3.
    ''' </summary>
    Public comboNamelist As clsComboOptions

    ''' <summary>
    ''' These coded lists and layoutcontrol are created in fillcombos and map stored codes to
    ''' display text, so fillcombos must run before writeToForm or readFromForm.
    ''' </summary>
    Dim verticallist As torriRia.clsComboOptions
    Dim horizontalList As torriRia.clsComboOptions
    Dim lineAlignmentList As clsComboOptions
    Dim linePositionList As clsComboOptions
    Dim layoutcontrol As clsComboOptions
    Public mainForm As frmPlotItemEditList
    ''' <summary>
    ''' When False, grid columns 0 and 1 are hidden and the Middle choices are added; when True,
    ''' chkAutoY is forced on and locked.
    ''' </summary>
    Public isMultiLine As Boolean
    Private Sub frmPlotItemEditListOneItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If isMultiLine = False Then
            flexSomeData.Columns(0).Visible = False
            flexSomeData.Columns(1).Visible = False
        Else
            chkAutoY.Checked = True
            chkAutoY.Enabled = False
        End If


        fillcombos()
        writeToForm()
        ' Repeated after writeToForm, because writeToForm sets chkAutoY from the stored value and
        ' would otherwise undo the forced check above.
        If isMultiLine = True Then
            chkAutoY.Checked = True
            chkAutoY.Enabled = False
        End If

        belvetecTrans.evaluateForm(Me, True)
    End Sub
    ''' <summary>
    ''' Copies the item's fields into the controls. Numbers use "#####0.###", so there is at least
    ''' one integer digit and at most three decimals, e.g. 1.23456 shows as "1.235".
    ''' </summary>
    Sub writeToForm()
        With passedinclass
            SetCheckBox01(.chkPlanReadable, chkPlanReadable)
            cboANgle.Text = .cboANgle

            cboTextLayer.Text = .cboTextLayer
            cboTextStyle.Text = .cboTextStyle

            ' Coded combos go through their list's writeText so the stored code shows as its
            ' display text; the plain combos take the stored text as is.
            verticallist.writeText(cboVertical, .cboVertical)
            horizontalList.writeText(cboHorizontal, .cboHorizontal)

            txtDHeight.Text = Trim(Format(.txtDHeight, "#####0.###"))
            txtDYposition.Text = Trim(Format(.txtDYposition, "#####0.###"))
            txtDXPosition.Text = Trim(Format(.txtDXPosition, "#####0.###"))

            txtSDDescription.Text = .txtSDDescription

            SetCheckBox01(.chkApplyBorder, chkApplyBorder)
            cboBorderLayer.Text = .cboBorderLayer
            txtdborderoffset.Text = Trim(Format(.txtdborderoffset, "#####0.###"))

            SetCheckBox01(.chkIncludeInBorder, chkIncludeInBorder)

            SetCheckBox01(.chkinsertMarker, chkInsertMarker)

            SetCheckBox01(.chkDrawLeader, chkDrawLeader)
            cboLeaderLayer.Text = .cboLeaderLayer
            cboStartArrow.Text = .cboStartArrow
            cboEndArrow.Text = .cboEndArrow

            txtDMinLeaderDistance.Text = Trim(Format(.txtDMinLeaderDistance, "#####0.###"))
            txtdleaderlandinglength.Text = Trim(Format(.txtdleaderlandinglength, "#####0.###"))


            SetCheckBox01(.chkCannotMove, chkCannotMove)
            SetCheckBox01(.chkUseSymbolAngle, chkUseSymbolAngle)

            lineAlignmentList.writeText(cboLineAlignment, .cboLineAlignment)
            SetCheckBox01(.chkAnchor, chkAnchor)
            layoutcontrol.writeText(cboLayoutYControl, .cboLayoutYControl)
            linePositionList.writeText(cboLinePosition, .cboLinePosition)
            SetCheckBox01(.chkAutoY, chkAutoY)
            SetCheckBox01(.chkIgnoreBlanks, chkIgnoreBlanks)
        End With

        ' Grid rows come from the item's line items; isMultiLine is passed so the rows match the
        ' column layout chosen on load.
        passedinclass.writetoflex(flexSomeData, comboNamelist, Me.isMultiLine)

    End Sub
    ''' <summary>
    ''' Inverse of writeToForm. Numeric boxes go through Val, which reads the leading number and
    ''' gives 0 for text that does not start with one, e.g. "2.5m" becomes 2.5 and "abc" becomes 0.
    ''' </summary>
    Sub readFromForm()
        With passedinclass
            .chkPlanReadable = readCheckBox01(chkPlanReadable)
            .cboANgle = cboANgle.Text

            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text

            ' readText turns the selected display text back into the stored code.
            .cboVertical = verticallist.readText(cboVertical.Text)
            .cboHorizontal = horizontalList.readText(cboHorizontal.Text)

            .txtDHeight = Val(txtDHeight.Text)
            .txtDYposition = Val(txtDYposition.Text)
            .txtDXPosition = Val(txtDXPosition.Text)

            .txtSDDescription = txtSDDescription.Text

            .chkApplyBorder = readCheckBox01(chkApplyBorder)
            .cboBorderLayer = cboBorderLayer.Text
            .txtdborderoffset = Val(txtdborderoffset.Text)

            .chkIncludeInBorder = readCheckBox01(chkIncludeInBorder)

            .chkinsertMarker = readCheckBox01(chkInsertMarker)

            .chkDrawLeader = readCheckBox01(chkDrawLeader)
            .cboLeaderLayer = cboLeaderLayer.Text
            .cboStartArrow = cboStartArrow.Text
            .cboEndArrow = cboEndArrow.Text

            ' Math.Abs keeps the stored distance non-negative, e.g. "-3" is saved as 3.
            .txtDMinLeaderDistance = Math.Abs(Val(txtDMinLeaderDistance.Text))
            .txtdleaderlandinglength = Val(txtdleaderlandinglength.Text)


            .chkCannotMove = readCheckBox01(chkCannotMove)
            .chkUseSymbolAngle = readCheckBox01(chkUseSymbolAngle)

            .cboLineAlignment = lineAlignmentList.readText(cboLineAlignment.Text)
            .chkAnchor = readCheckBox01(chkAnchor)
            .cboLayoutYControl = layoutcontrol.readText(cboLayoutYControl.Text)
            .cboLinePosition = linePositionList.readText(cboLinePosition.Text)
            .chkAutoY = readCheckBox01(chkAutoY)
            .chkIgnoreBlanks = readCheckBox01(chkIgnoreBlanks)
        End With

        passedinclass.readfromflex(flexSomeData, comboNamelist, Me.isMultiLine)

    End Sub
    ''' <summary>
    ''' Builds every combo choice list, including the coded lists used by writeToForm and
    ''' readFromForm.
    ''' </summary>
    Sub fillcombos()
        Dim workingDrawing As clsALLData = returnCurrentDrawing()
        ' Grid column 1 offers the current drawing's pipeabovebelow17 options.
        Dim cmBstart As clsComboOptions = workingDrawing.comboDict.combos(comboSpecial.pipeabovebelow17)
        colComboList(flexSomeData.Columns(1), cmBstart.returnDisplayList(False))

        ' Pipe-separated list giving grid column 5 the choices 0 to 5.
        Dim tmplst As String = "0|1|2|3|4|5|"
        colComboList(flexSomeData.Columns(5), tmplst)

        Dim tmps As List(Of String) = Me.comboNamelist.returnDisplayList(True)
        colComboList(flexSomeData.Columns(3), tmps)

        fillLayerlistCombo(cboBorderLayer)
        fillLayerlistCombo(cboTextLayer)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)

        verticallist = New clsComboOptions
        verticallist.addTRX2("Top1", "Top")
        ' Multi-line items only get Top and Bottom here.
        If isMultiLine = False Then verticallist.addTRX2("Middle2", "Middle")
        verticallist.addTRX2("Bottom3", "Bottom")
        verticallist.fillcombo(cboVertical, True)

        horizontalList = New torriRia.clsComboOptions
        horizontalList.addTRX2("Left1", "Left")
        horizontalList.addTRX2("Centre2", "Centre")
        horizontalList.addTRX2("Right3", "Right")
        horizontalList.fillcombo(cboHorizontal, True)

        zdat.symbolList.fillCombo(cboOptionalSymbol)

        fillLayerlistCombo(cboLeaderLayer)
        zdat.symbolList.fillComboArrow(cboStartArrow)
        zdat.symbolList.fillComboArrow(cboEndArrow)

        lineAlignmentList = New clsComboOptions
        lineAlignmentList.addTRX2("Ignore1", "(Not used)")
        lineAlignmentList.addTRX2("Above2", "Above")
        lineAlignmentList.addTRX2("Below3", "Below")
        ' Middle is offered only for single-line items.
        If isMultiLine = False Then lineAlignmentList.addTRX2("Middle2", "Middle - Y value adjusts")
        lineAlignmentList.fillcombo(cboLineAlignment, True)


        layoutcontrol = New clsComboOptions
        layoutcontrol.addTRX2("FromTop", "From Top")
        layoutcontrol.addTRX2("FromMid", "From Middle")
        layoutcontrol.addTRX2("FromBot", "From Bottom")
        ' The "0" code pairs with a blank display entry.
        layoutcontrol.addTRX2("0", "")
        layoutcontrol.fillcombo(cboLayoutYControl, True)

        ' readText returns these code strings for storage, so changing a code changes what
        ' readFromForm writes for that choice.
        linePositionList = New clsComboOptions
        linePositionList.addTRX2("Ignore1", "")
        linePositionList.addTRX2("StartStart1", "Start of 1st line segment")
        linePositionList.addTRX2("StartMiddle2", "Middle of 1st line segment")
        linePositionList.addTRX2("StartEnd3", "End of 1st line segment")
        linePositionList.addTRX2("LastStart4", "Start of last line segment")
        linePositionList.addTRX2("LastStart5", "Middle of last line segment")
        linePositionList.addTRX2("LastStart6", "End of last line segment")

        linePositionList.fillcombo(cboLinePosition, True)


    End Sub

    ''' <summary>
    ''' On a failed check DialogResult stays unset, so the dialog remains open for correction.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If checkData() = False Then
            Exit Sub
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub


    ''' <summary>
    ''' Checks run in order and stop at the first failure with a message: horizontal and vertical
    ''' insert chosen, text height at least 0.0001 (so "0" or "abc" fails), and at least one grid
    ''' line item.
    ''' </summary>
    Function checkData() As Boolean
        With Me
            If Trim(.cboHorizontal.Text) = "" Then
                Dim t As String = GETTEXT(-9999, "Error. Please select Horizontal Insert")
                MsgBox(t, , "Civil Site Design")
                Return False
            End If
            If Trim(.cboVertical.Text) = "" Then
                Dim t As String = GETTEXT(-9999, "Error. Please select Vertical Insert")
                MsgBox(t, , "Civil Site Design")
                Return False
            End If
            If Val(.txtDHeight.Text) < 0.0001 Then
                Dim t As String = GETTEXT(-9999, "Error. Text height is 0.0")
                MsgBox(t, , "Civil Site Design")
                Return False
            End If

            ' Reads the grid into a throwaway item so validation leaves passedinclass unchanged.
            Dim excrec1 As clsPlotDrawTextItem1 = New clsPlotDrawTextItem1
            excrec1.readfromflex(flexSomeData, comboNamelist, Me.isMultiLine)

            If excrec1.lineItems.Count = 0 Then
                Dim t As String = GETTEXT(-9999, "Error. There are no items to plot")
                MsgBox(t, , "Civil Site Design")
                Return False
            End If
            Return True

        End With


    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub flexSomeData_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexSomeData.CellContentClick

    End Sub

    Private Sub flexSomeData_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexSomeData.DataError
        ' Grid data errors, such as a cell value not in its combo list, are swallowed rather than
        ' raised.
        e.ThrowException = False
    End Sub

    Private Sub GroupBox4_Enter(sender As Object, e As EventArgs) Handles GroupBox4.Enter

    End Sub

    ''' <summary>
    ''' The grid is read into the item first so edits not yet stored are kept, then the current row
    ''' index is removed and the grid rebuilt.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        If flexSomeData.CurrentCell Is Nothing Then Exit Sub
        Dim tcurrentRow As Integer = flexSomeData.CurrentCell.RowIndex

        passedinclass.readfromflex(Me.flexSomeData, comboNamelist, Me.isMultiLine)

        passedinclass.deleteEntry(tcurrentRow)

        passedinclass.writetoflex(flexSomeData, comboNamelist, Me.isMultiLine)
    End Sub

    Private Sub cmdUP_Click(sender As Object, e As EventArgs) Handles cmdUP.Click
        If flexSomeData.CurrentCell Is Nothing Then Exit Sub
        Dim tcurrentRow As Integer = flexSomeData.CurrentCell.RowIndex

        passedinclass.readfromflex(Me.flexSomeData, comboNamelist, Me.isMultiLine)

        passedinclass.moveUp(tcurrentRow)

        passedinclass.writetoflex(flexSomeData, comboNamelist, Me.isMultiLine)

        ' Moves the selection to follow the row that moved; at the top row there is nowhere to
        ' move, and any failure setting the cell is ignored.
        tcurrentRow = tcurrentRow - 1
        If tcurrentRow < 0 Then Exit Sub

        Try
            flexSomeData.CurrentCell = flexSomeData.Rows(tcurrentRow).Cells(flexSomeData.CurrentCell.ColumnIndex)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdDown_Click(sender As Object, e As EventArgs) Handles cmdDown.Click
        If flexSomeData.CurrentCell Is Nothing Then Exit Sub
        Dim tcurrentRow As Integer = flexSomeData.CurrentCell.RowIndex

        passedinclass.readfromflex(Me.flexSomeData, comboNamelist, Me.isMultiLine)

        passedinclass.moveDown(tcurrentRow)

        passedinclass.writetoflex(flexSomeData, comboNamelist, Me.isMultiLine)

        tcurrentRow = tcurrentRow + 1
        ' Stops at the last row, judged by the item's line item count after the move.
        If tcurrentRow >= passedinclass.lineItems.Count Then Exit Sub

        Try
            flexSomeData.CurrentCell = flexSomeData.Rows(tcurrentRow).Cells(flexSomeData.CurrentCell.ColumnIndex)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Validates, stores the form into passedinclass, then calls mainForm.updateFromChild; the
    ''' dialog stays open afterwards.
    ''' </summary>
    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        If checkData() = False Then
            Exit Sub
        Else
            readFromForm()
            mainForm.updateFromChild()

            Exit Sub

        End If
    End Sub
End Class
