' Dialog for editing the text, row and heading settings stored in passedinClass.data. It fills the
' font and layer combos, shows stored values with writeToForm, copies the controls back with
' ReadFromForm, and reports OK or Cancel through DialogResult.
Imports DevDept.Eyeshot.Entities
Imports devDept.Geometry
Public Class frmProfRaw74


    ''' <summary>
    ''' Must be assigned before writeToForm or ReadFromForm runs, since both read and write its data
    ''' member directly.
    ''' </summary>
    Public passedinClass As clsraw74

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        setupcaptions()


    End Sub
    Public Sub setupcaptions()

        Label5.Text = "Height " & zdat.drDefaultMMText
        Label17.Text = "Height " & zdat.drDefaultMMText


        Me.Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

        belvetecTrans.evaluateForm(Me)

    End Sub

    Public Sub initialise()

        fillcombos()

    End Sub
    Public Sub fillcombos()


        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(Me.cboTextStyle)


        Dim layernames As List(Of String)
        ' layernames starts as Nothing, so the AddRange calls below depend on
        ' getLayerlistComboARDColours assigning it.
        getLayerlistComboARDColours(layernames)


        cboHeadingLayer.Items.AddRange(layernames.ToArray)
        cboTextLayer.Items.AddRange(layernames.ToArray)

    End Sub

    Public Sub ReadFromForm()

        With passedinClass.data

            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            ' Val reads only the leading numeric part and gives 0 for text that is not numeric, so
            ' "2.5mm" stores 2.5 and "abc" stores 0.
            .txtDTextHeight = Val(txtDTextHeight.Text)
            .txtSTextPrefix = txtSTextPrefix.Text
            .cboDecimals = cboDecimals.Text
            .txtSTextSuffix = txtSTextSuffix.Text
            .txtDRowHeight = Val(txtDRowHeight.Text)

            .txtsHeading1 = txtsHeading1.Text
            .txtsHeading2 = txtsHeading2.Text
            .cboHeadingLayer = cboHeadingLayer.Text
            .cboHeadingStyle = cboHeadingStyle.Text
            .txtDHeadingHeight = CDbl(Val(txtDHeadingHeight.Text))

        End With

    End Sub
    Public Sub writeToForm()

        With passedinClass.data

            cboTextLayer.Text = .cboTextLayer
            cboTextStyle.Text = .cboTextStyle
            ' The formatted number is trimmed so the text box shows no surrounding spaces.
            txtDTextHeight.Text = Trim(myUtility.fPbFormat(.txtDTextHeight, 10, 3))
            txtSTextPrefix.Text = .txtSTextPrefix
            cboDecimals.Text = .cboDecimals
            txtSTextSuffix.Text = .txtSTextSuffix
            txtDRowHeight.Text = Trim(myUtility.fPbFormat(.txtDRowHeight, 10, 3))

            txtsHeading1.Text = .txtsHeading1
            txtsHeading2.Text = .txtsHeading2
            cboHeadingLayer.Text = .cboHeadingLayer
            cboHeadingStyle.Text = .cboHeadingStyle
            txtDHeadingHeight.Text = Trim(myUtility.fPbFormat(.txtDHeadingHeight, 10, 3))

        End With

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        ' Setting DialogResult closes a form shown with ShowDialog. Nothing is copied from the
        ' controls here, so the caller reads the values back with ReadFromForm.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel


    End Sub
End Class
