''' <summary>
''' Dialog for editing cross-section plot annotation settings stored in passedinclass.data.
''' fillcombos loads the layer, font and annotation lists. writeToForm copies the stored values into
''' the controls, and readfromform copies them back. OK closes the dialog only after checkdata
''' passes, while Cancel closes it without checking. passedinclass must be set before either copy
''' method runs.
''' </summary>
Public Class frmxsectplotannotate19

    Public passedinclass As clsFrmXsectPlotAnnotate19

    Public Sub UserForm_Initialize()
        Call fillcombos()
    End Sub

    Public Sub fillcombos()
        Call fillLayerlistCombo(Me.cboLineLayer)
        Call fillLayerlistCombo(Me.cboHeadingLayer)
        Call zdat.myFonts.fontsAddToCombo(Me.cboHeadingStyle)
        Call zdat.xsectLabels.combo(Me.cboSelPlotSectionAnnotate)
    End Sub


    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        If Me.checkdata = False Then Exit Sub
        ' Setting DialogResult closes a modal form and returns OK to the caller. When checkdata
        ' fails, the form stays open so the user can correct the input.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, so the user sees one message at a time. A
    ''' True result from a helper means that control failed.
    ''' </summary>
    Function checkdata() As Boolean

        If comboIsBlank(Me.cboSelPlotSectionAnnotate, "Please select an annotation style") Then Return False

        If comboIsBlank(Me.cboSelPlotAnnotatePosition, "Please select an annotation style") Then Return False

        If comboIsBlank(Me.cboLineLayer, "Please select a line layer") Then Return False

        If comboIsBlank(Me.cboHeadingLayer, "Please select a text layer") Then Return False

        If comboIsBlank(Me.cboHeadingStyle, "Please select a text style") Then Return False

        If textValueIsZero(Me.txtDHeadingHeight, "Please set a text height") Then Return False

        Return True

    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public Sub readfromform()

        With passedinclass.data

            .cboSelPlotSectionAnnotate = Me.cboSelPlotSectionAnnotate.Text
            .cboSelPlotAnnotatePosition = Me.cboSelPlotAnnotatePosition.Text
            .cboLineLayer = Me.cboLineLayer.Text
            .cboHeadingLayer = Me.cboHeadingLayer.Text
            .cboHeadingStyle = Me.cboHeadingStyle.Text
            ' Val reads only the leading number, so "2.5mm" gives 2.5 and non-numeric text gives
            ' 0.
            .txtDHeadingHeight = Val(Me.txtDHeadingHeight.Text)

        End With

    End Sub

    Public Sub writeToForm()

        With passedinclass.data

            Me.cboSelPlotSectionAnnotate.Text = .cboSelPlotSectionAnnotate
            Me.cboSelPlotAnnotatePosition.Text = .cboSelPlotAnnotatePosition
            Me.cboLineLayer.Text = .cboLineLayer
            Me.cboHeadingLayer.Text = .cboHeadingLayer
            Me.cboHeadingStyle.Text = .cboHeadingStyle
            Me.txtDHeadingHeight.Text = Trim(myUtility.fPbFormat(.txtDHeadingHeight, 10, 3))

        End With

    End Sub

    Private Sub frmxsectplotannotate19_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call setupcaptions()

    End Sub

    Public Sub setupcaptions()

        ' The unit text is added before evaluateForm runs, so that call sees the full caption.
        Me.Label11.Text = "Height " & zdat.drDefaultMMText
        belvetecTrans.evaluateForm(Me)

    End Sub

End Class
