' A dialog for editing the profile section-line settings held in passedinClass.data: headings,
' layers, text styles, heights and a grid of sample-line text rows. initialise fills the combo
' boxes and the grid's drop-down columns, writeToForm copies the stored values into the controls,
' and ReadFromForm copies them back and rebuilds the sample-line list from the grid. passedinClass
' must be set before either copy method runs. OK and Cancel only set DialogResult, so the caller
' decides whether to read the form back.
Imports TD_Mgd
Imports BrxMgd

Public Class frmProfSectionLines42
    Public passedinClass As clsProfSections42
    Public roadname As String
    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles Me.Load

        belvetecTrans.evaluateForm(Me)

    End Sub

    Public Sub initialise()

        fillcombos()

    End Sub

    Public Sub fillcombos()

        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboVCTextStyleMidBands)

        Dim g As List(Of String)

        ' g is declared without New, so the list used below is whatever
        ' getLayerlistComboARDColours assigns to it; if it stays Nothing, ToArray throws.
        getLayerlistComboARDColours(g)

        cboHeadingLayer.Items.AddRange(g.ToArray)

        cboLineLayer.Items.AddRange(g.ToArray)
        cboVCTextLayerDefault.Items.AddRange(g.ToArray)

        colComboList(flexSampleLines.Columns(4), g)


        'SAMPLE POINTS
        Dim g1 As New List(Of String)

        g1.Add("Distance Between Sections")
        g1.Add("Station")
        g1.Add("Numbering")
        ' The single-space entry gives the column a blank choice.
        g1.Add(" ")

        colComboList(flexSampleLines.Columns(0), g1)


        ' g points to a new list here, so the layer items already added to the combos and to
        ' column 4 are not touched.
        g = New List(Of String)

        g.Add("0")
        g.Add("1")
        g.Add("2")
        g.Add("3")
        g.Add("4")

        g.Add(" ")

        colComboList(flexSampleLines.Columns(3), g)

    End Sub

    Public Sub ReadFromForm()

        With passedinClass.data

            ' Val turns non-numeric text into 0 and reads leading digits only, so "abc" gives 0
            ' and "2.5m" gives 2.5.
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
            .cboSelectionMethod = cboSelectionMethod.Text


            'Collect out the data in the flexgrid


            .sampleLineText = New List(Of clsFrmProfLevelsVC0)


            ' The list is replaced just above, so rows from an earlier read do not pile up.
            readProfileTextSpecification(.sampleLineText, flexSampleLines)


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
            cboSelectionMethod.Text = .cboSelectionMethod

            'sample point text
            writeProfileTextSpecification(.sampleLineText, flexSampleLines)


        End With

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub flexSampleLines_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexSampleLines.CellContentClick

    End Sub

    Private Sub flexSampleLines_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexSampleLines.DataError
        ' Stops the grid from throwing when a cell value is not in its column's drop-down list,
        ' for example a stored layer that no longer exists.
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' roadname must be set by the caller before this button is used.
    ''' </summary>
    Private Sub cmdEditGroups_Click(sender As Object, e As EventArgs) Handles cmdEditGroups.Click
        'open up the sectionGoups pane for the road in question

        roadBridge.editsectionplotetc(roadname)

    End Sub
End Class
