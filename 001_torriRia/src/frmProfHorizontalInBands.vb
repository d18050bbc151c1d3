' Edits the settings for drawing a horizontal alignment as profile bands: heading, line and
' default text layers, styles and heights, plus three grids for tangent, arc and spiral text rows.
' The caller sets passedinClass, calls initialise to fill the drop-down lists, then writeToForm to
' show the stored data, and ReadFromForm after the dialog closes to copy edits back. Both copy
' methods use passedinClass.data, so it must be set first.
Imports TD_Mgd
Public Class frmProfHorizontalInBands
    Public passedinClass As clsfrmprofHGeom27
    Private Sub frmProfVCDrawInBands_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call modPublics.belvetecTrans.evaluateForm(Me, True)
    End Sub

    Public Sub initialise()
        ' Items.AddRange appends, so calling this more than once repeats every entry in the layer
        ' and style combos.
        fillcombos()
    End Sub
    Public Sub fillcombos()
        Dim lines As List(Of String)
        ' The layer list filled here feeds column 4 of all three grids and the heading, line and
        ' default text layer combos.
        Call getLayerlistComboARDColours(lines)
        Dim combobox As List(Of String)
        ' Column 3 of each grid offers only the fixed choices 0 to 3. Column 4 offers the layer
        ' list.
        Call colComboList(flexTangentText.Columns(3), "0|1|2|3")
        Call colComboList(flexTangentText.Columns(4), lines)

        Call colComboList(flexArcText.Columns(3), "0|1|2|3")
        Call colComboList(flexArcText.Columns(4), lines)

        Call colComboList(flexSpiralText.Columns(3), "0|1|2|3")
        Call colComboList(flexSpiralText.Columns(4), lines)

        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        Call getLayerlistComboARDColours(lines)

        cboHeadingLayer.Items.AddRange((lines).ToArray())
        cboLineLayer.Items.AddRange((lines).ToArray())

        '===================================
        combobox = New List(Of String)
        ' Each grid's column 0 starts from the chainage/station entries, then adds the items that
        ' fit that element type: Length and Bearing for tangents, Length for spirals, Length and
        ' Radius for arcs. The trailing " " gives a blank choice.
        Call addtoPlotitem("Chainage", "Station", zdat.plotFormatProfiles, combobox)
        combobox.Add("Length")
        combobox.Add("Bearing")
        combobox.Add(" ")
        Call colComboList(flexTangentText.Columns(0), combobox)
        '===================================
        combobox = New List(Of String)
        Call addtoPlotitem("Chainage", "Station", zdat.plotFormatProfiles, combobox)
        combobox.Add("Length")
        combobox.Add(" ")
        Call colComboList(flexSpiralText.Columns(0), combobox)
        '===================================
        combobox = New List(Of String)
        Call addtoPlotitem("Chainage", "Station", zdat.plotFormatProfiles, combobox)
        combobox.Add("Length")
        combobox.Add("Radius")
        combobox.Add(" ")
        Call colComboList(flexArcText.Columns(0), combobox)


        cboTextLayerDefault.Items.AddRange((lines).ToArray())
        zdat.myFonts.fontsAddToCombo(cboTextStyleDefault)
    End Sub
    Public Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = cboLineLayer.Text
            ' Val reads the leading number and gives 0 for non-numeric text, so "2.5m" stores 2.5
            ' and "abc" stores 0.
            .txtDRowHeight = Val(txtDRowHeight.Text)
            .txtsHeading1 = txtsHeading1.Text
            .txtsHeading2 = txtsHeading2.Text
            .cboHeadingLayer = cboHeadingLayer.Text
            .cboHeadingStyle = cboHeadingStyle.Text
            .txtDHeadingHeight = Val(txtDHeadingHeight.Text)
            .cboLineLayer = cboLineLayer.Text
            .cboTextLayerDefault = cboTextLayerDefault.Text
            .cboTextStyleDefault = cboTextStyleDefault.Text
            .txtDDefaultTextHeight = Val(txtDDefaultTextHeight.Text)
            .cboStationTextLocation = cboStationTextLocation.Text
            .cboTangentTextArrangement = cboTangentTextArrangement.Text
            .cboArcTextArrangement = cboArcTextArrangement.Text
            .cboSpiralTextArrangement = cboSpiralTextArrangement.Text

            ' New lists replace the old ones, so rows removed from a grid are gone from the data
            ' after reading.
            .tangenttext = New List(Of clsFrmProfLevelsVC0)
            .arcText = New List(Of clsFrmProfLevelsVC0)
            .spiralText = New List(Of clsFrmProfLevelsVC0)
            ' Each grid fills its matching list, keeping tangent, arc and spiral rows apart.
            Call readProfileTextSpecification(.tangenttext, flexTangentText)
            Call readProfileTextSpecification(.arcText, flexArcText)
            Call readProfileTextSpecification(.spiralText, flexSpiralText)

        End With
    End Sub
    Public Sub writeToForm()
        With passedinClass.data
            cboLineLayer.Text = .cboTextLayer
            ' Each number is formatted by fPbFormat with arguments 10 and 3, then trimmed so no
            ' padding shows in the text box.
            txtDRowHeight.Text = Trim(myUtility.fPbFormat(.txtDRowHeight, 10, 3))
            txtsHeading1.Text = .txtsHeading1
            txtsHeading2.Text = .txtsHeading2
            cboHeadingLayer.Text = .cboHeadingLayer
            cboHeadingStyle.Text = .cboHeadingStyle
            txtDHeadingHeight.Text = Trim(myUtility.fPbFormat(.txtDHeadingHeight, 10, 3))
            cboLineLayer.Text = .cboLineLayer
            cboTextLayerDefault.Text = .cboTextLayerDefault
            cboTextStyleDefault.Text = .cboTextStyleDefault
            txtDDefaultTextHeight.Text = Trim(myUtility.fPbFormat(.txtDDefaultTextHeight, 10, 3))
            cboStationTextLocation.Text = .cboStationTextLocation
            cboTangentTextArrangement.Text = .cboTangentTextArrangement
            cboArcTextArrangement.Text = .cboArcTextArrangement
            cboSpiralTextArrangement.Text = .cboSpiralTextArrangement
            ' The grids are filled after the combos and text boxes, and their column lists must
            ' already exist from initialise.
            Call writeProfileTextSpecification(.tangenttext, flexTangentText)
            Call writeProfileTextSpecification(.arcText, flexArcText)
            Call writeProfileTextSpecification(.spiralText, flexSpiralText)

        End With
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' On a form shown with ShowDialog, setting DialogResult closes it and returns OK to the
        ' caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Returns Cancel. Nothing here reads the form back into the data.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub flexTangentText_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexTangentText.CellContentClick
    End Sub

    Private Sub flexTangentText_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles flexTangentText.DataError
        ' Keeps a cell whose value is not in its column's combo list, such as a stored layer
        ' missing from the current list, from raising an exception when the grid is filled.
        e.ThrowException = False
    End Sub
    Private Sub flexArcText_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexArcText.CellContentClick
    End Sub

    Private Sub flexArcText_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles flexArcText.DataError
        ' Same as for the tangent grid: arc cells that fail combo checks raise no exception.
        e.ThrowException = False
    End Sub

    Private Sub flexSpiralText_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexSpiralText.CellContentClick
    End Sub

    Private Sub flexSpiralText_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles flexSpiralText.DataError
        ' Same as for the tangent grid: spiral cells that fail combo checks raise no exception.
        e.ThrowException = False
    End Sub

    Private Sub Label17_Click(sender As Object, e As EventArgs) Handles Label17.Click

    End Sub
End Class
