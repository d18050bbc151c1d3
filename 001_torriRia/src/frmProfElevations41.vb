''' <summary>
''' Edits the settings held in passedinClass.data through a dialog that has text boxes, combo boxes
''' and the flexElevations grid. initialise fills the choice lists, writeToForm copies the stored
''' values into the controls, and ReadFromForm copies them back, rebuilding the elevation text list
''' from the grid rows. passedinClass must be assigned before either copy method runs. The OK and
''' Cancel buttons only set DialogResult, so the caller decides what to do with the edits.
''' </summary>
Public Class frmProfElevations41
    Public passedinClass As clsProfileElevations41

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me)
    End Sub

    Public Sub initialise()
        fillcombos()
    End Sub

    ''' <summary>
    ''' AddRange appends, so a second call adds the same items again to the three layer combos.
    ''' </summary>
    Public Sub fillcombos()
        With zdat
            .myFonts.fontsAddToCombo(cboHeadingStyle)
            .myFonts.fontsAddToCombo(cboVCTextStyleMidBands)

            Dim templist As List(Of String)
            ' templist starts as Nothing, so the lines below depend on this call assigning a list
            ' to it.
            getLayerlistComboARDColours(templist)
            cboHeadingLayer.Items.AddRange(templist.ToArray)
            cboLineLayer.Items.AddRange(templist.ToArray)
            cboVCTextLayerDefault.Items.AddRange(templist.ToArray)

            ' Grid column 4 offers the same layer names as the layer combos, while columns 0 and 3
            ' get fixed lists that each end with a blank entry.
            colComboList(flexElevations.Columns(4), templist)

            templist = New List(Of String)
            templist.Add("Design")
            templist.Add("Existing")
            templist.Add(" ")
            colComboList(flexElevations.Columns(0), templist)


            templist = New List(Of String)
            templist.Add("0")
            templist.Add("1")
            templist.Add("2")
            templist.Add("3")
            templist.Add("4")
            templist.Add(" ")
            colComboList(flexElevations.Columns(3), templist)

        End With
    End Sub

    Public Sub ReadFromForm()
        With passedinClass.data
            ' Val reads only the leading number, so "2.5m" gives 2.5 and non-numeric text gives 0.
            .txtDRowHeight = Val(txtDRowHeight.Text)
            .txtsHeading1 = txtsHeading1.Text
            .txtsHeading2 = txtsHeading2.Text
            .cboHeadingLayer = cboHeadingLayer.Text
            .cboHeadingStyle = cboHeadingStyle.Text
            .txtDHeadingHeight = Val(txtDHeadingHeight.Text)

            .cboVCTextLayerDefault = cboVCTextLayerDefault.Text
            .cboVCTextStyleMidBands = cboVCTextStyleMidBands.Text
            .txtDVCMidBandTextHeight = Val(txtDVCMidBandTextHeight.Text)

            .cboLineLayer = cboLineLayer.Text

            ' Starting from an empty list means rows deleted from the grid do not survive in the
            ' stored data.
            .elevationText = New List(Of clsFrmProfLevelsVC0)

            readProfileTextSpecification(.elevationText, flexElevations)
        End With
    End Sub
    Public Sub writeToForm()
        With passedinClass.data
            txtDRowHeight.Text = Trim(myUtility.fPbFormat(.txtDRowHeight, 10, 3))
            txtsHeading1.Text = .txtsHeading1
            txtsHeading2.Text = .txtsHeading2
            cboHeadingLayer.Text = .cboHeadingLayer
            cboHeadingStyle.Text = .cboHeadingStyle
            txtDHeadingHeight.Text = Trim(myUtility.fPbFormat(.txtDHeadingHeight, 10, 3))

            cboVCTextLayerDefault.Text = .cboVCTextLayerDefault
            cboVCTextStyleMidBands.Text = .cboVCTextStyleMidBands
            txtDVCMidBandTextHeight.Text = Trim(myUtility.fPbFormat(.txtDVCMidBandTextHeight, 10, 3))

            cboLineLayer.Text = .cboLineLayer

            writeProfileTextSpecification(.elevationText, flexElevations)
        End With
    End Sub


    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes a form shown with ShowDialog and reports which button ended
        ' it.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub flexElevations_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexElevations.CellContentClick

    End Sub

    Private Sub flexElevations_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexElevations.DataError
        ' This stops the grid from raising an exception, for example when a stored cell value is
        ' missing from its column's combo list.
        e.ThrowException = False
    End Sub

End Class
