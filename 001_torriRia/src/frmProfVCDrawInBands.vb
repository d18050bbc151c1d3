' A dialog for editing the profile band settings held in passedinClass.data: row height, headings,
' layers, text styles, text heights and stacking choices, plus two grids of text specifications,
' one for tangents and one for curves. initialise fills every combo list. writeToForm copies
' stored values into the controls, and ReadFromForm copies the edited values back. The OK and
' Cancel buttons only set DialogResult, so copying the edits back is left to whoever calls
' ReadFromForm.
Imports System.Collections.Generic
Imports System.Windows.Forms


Public Class frmProfVCDrawInBands
    'will be passed an instance of the class,
    Public passedinClass As torriRia.clsFrmProfVCSchematic25


    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)

    End Sub

    Public Sub initialise()
        fillcombos()

    End Sub

    Public Sub fillcombos()

        Dim layerlist As List(Of String)
        getLayerlistComboARDColours(layerlist)
        Dim lineList As List(Of String)

        ' In each grid, column 3 offers the choices 0 to 3 and column 4 offers the layer names.
        colComboList(flexTangentText.Columns(3), "0|1|2|3")
        colComboList(flexTangentText.Columns(4), layerlist)

        colComboList(flexCurveText.Columns(3), "0|1|2|3")
        colComboList(flexCurveText.Columns(4), layerlist)

        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)

        'layers
        getLayerlistComboARDColours(layerlist)
        ' The same layer list fills the heading layer, line layer and default text layer combos.
        cboHeadingLayer.Items.AddRange(layerlist.ToArray)
        cboLineLayer.Items.AddRange(layerlist.ToArray)

        ' Column 0 picks the value a grid row labels. Tangent rows offer Length or Grade, curve
        ' rows offer Length or Radius, and a single space gives a blank choice.
        lineList = New List(Of String)
        lineList.Add("Length")
        lineList.Add("Grade")
        lineList.Add(" ")
        colComboList(flexTangentText.Columns(0), lineList)

        lineList = New List(Of String)
        lineList.Add("Length")
        lineList.Add("Radius")
        lineList.Add(" ")
        colComboList(flexCurveText.Columns(0), lineList)

        cboTextLayerDefault.Items.AddRange(layerlist.ToArray)
        zdat.myFonts.fontsAddToCombo(cboTextStyleDefault)
    End Sub
    Public Sub ReadFromForm()

        With passedinClass.data
            ' Val takes only the leading number, so "2.5m" gives 2.5 and text with no leading
            ' number gives 0.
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
            .cboTextStackTangent = cboTextStackTangent.Text
            .cboTextSTackCurve = cboTextSTackCurve.Text


            ' New lists are made before each grid is read, so entries from an earlier read are not
            ' carried over.
            .tangenttext = New List(Of clsFrmProfLevelsVC0)
            .curvetext = New List(Of clsFrmProfLevelsVC0)
            readProfileTextSpecification(.tangenttext, flexTangentText)
            readProfileTextSpecification(.curvetext, flexCurveText)

        End With
    End Sub
    Public Sub writeToForm()
        With passedinClass.data
            ' Each number is formatted through fPbFormat with 10 and 3. Trim then strips any
            ' leading or trailing spaces before the text is shown.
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
            cboTextStackTangent.Text = .cboTextStackTangent
            cboTextSTackCurve.Text = .cboTextSTackCurve


            writeProfileTextSpecification(.tangenttext, flexTangentText)
            writeProfileTextSpecification(.curvetext, flexCurveText)
        End With
    End Sub


    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes a modal form and returns this value from ShowDialog.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub flexTangentText_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexTangentText.CellContentClick

    End Sub

    Private Sub flexTangentText_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexTangentText.DataError
        ' Setting ThrowException to False stops the grid from raising an exception when a cell
        ' holds a value its combo column can't show.
        e.ThrowException = False
    End Sub

    Private Sub flexCurveText_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexCurveText.CellContentClick

    End Sub

    Private Sub flexCurveText_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexCurveText.DataError
        ' Setting ThrowException to False keeps bad cell values in the curve grid from raising an
        ' exception.
        e.ThrowException = False
    End Sub
End Class
