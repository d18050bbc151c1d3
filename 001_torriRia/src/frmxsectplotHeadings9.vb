' Edits the heading settings for cross-section plots, copying values between the object in
' passedInClass and the dialog's controls. UserForm_Initialize sets translated captions and fills
' the block and layer combo lists, writetoform loads the stored values into the controls, and
' readfromform writes the edited values back. OK and Cancel record the outcome both on the form
' and on gPb. The button handlers are attached when the form loads.
Option Strict Off
Option Explicit On
Partial Public Class frmxsectplotHeadings9
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Must be assigned before writetoform or readfromform runs, because both read and write its
    ''' members through With.
    ''' </summary>
    Public passedInClass As clsfrmxsectplotHeadings9
    Public okFromForm As Boolean
    Private Sub frmxsectplotHeadings9_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' Both flags are set so that code checking either gPb or this form sees the same OK or
        ' Cancel result.
        gPb.okFromForm = False
        okFromForm = False
        ' Setting DialogResult closes a form shown with ShowDialog and returns this value to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        gPb.okFromForm = True
        okFromForm = True
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
    ''' <summary>
    ''' Filling the combo lists here gives the choices that the text later set by writetoform can
    ''' match.
    ''' </summary>
    Public Sub UserForm_Initialize()
        Call setUpCaptions()

        zdat.symbolList.fillCombo(cboheadingblock)
        zdat.symbolList.fillCombo(cboAlternateBlock)
        fillLayerlistCombo(cboHeadingLayer)
    End Sub
    Public Sub setUpCaptions()
        Me.Text = GETTEXT(3975, "Heading Parameters - Cross Sections")

        optLeftJustify.Text = GETTEXT(3976, "Left Justify Text")
        optCentre.Text = GETTEXT(3977, "Centre Text")
        optRightJustify.Text = GETTEXT(3978, "Right Justify Text")
        Label1.Text = GETTEXT(3816, "Box Length (0 for default)")
        Label2.Text = GETTEXT(3817, "Offset from Border")
        cmdOK.Text = GETTEXT(3556, "OK")
        cmdCancel.Text = GETTEXT(3557, "Cancel")
        belvetecTrans.evaluateForm(Me, True)
    End Sub
    Private Sub CommandButton3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        helpSystem.runHelp(Me.Name)
    End Sub

    Private Sub frmXsectHeadings_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmXsectHeadings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Handlers are attached once per load; calling AddHandlers again would run each click
        ' handler twice.
        AddHandlers()
    End Sub

    Public Sub AddHandlers()
        AddHandler cmdCancel.Click, AddressOf cmdCancel_Click
        AddHandler cmdOK.Click, AddressOf cmdOK_Click
        AddHandler CommandButton3.Click, AddressOf CommandButton3_Click

    End Sub

    Public Sub writetoform()
        With passedInClass


            ' Val turns the stored text into a number and Format shows three decimals, so "2.5"
            ' becomes "2.500".
            txtDHeadingBoxLength.Text = Trim(Format(Val(CStr(.txtDHeadingBoxLength)), "########.000"))

            ' Justification codes 1 to 3 select left, centre or right; any other value leaves the
            ' option buttons unchanged.
            If .optJustification = 1 Then optLeftJustify.Checked = True
            If .optJustification = 2 Then optCentre.Checked = True
            If .optJustification = 3 Then optRightJustify.Checked = True

            txtDOffsetFromBorder.Text = Trim(Format(Val(CStr(.txtDOffsetFromBorder)), "########.000"))

            SetCheckBox01(.chkShowHeadings, chkShowHeadings)

            cboheadingblock.Text = .cboHeadingBlock
            cboAlternateBlock.Text = .cboAlternateBlock
            cboHeadingLayer.Text = .cboHeadingLayer

            SetCheckBox01(.chkRotateHeadingText, chkRotateHeadingText)

            txtdframeGap.Text = Trim(Format(Val(CStr(.txtdFrameGap)), "########.000"))


        End With
    End Sub
    Public Sub readfromform()
        With passedInClass

            .txtDHeadingBoxLength = myUVal(txtDHeadingBoxLength.Text)

            ' If no option button is checked, optJustification keeps its previous value.
            If optLeftJustify.Checked = True Then .optJustification = 1
            If optCentre.Checked = True Then .optJustification = 2
            If optRightJustify.Checked = True Then .optJustification = 3

            .txtDOffsetFromBorder = myUVal(txtDOffsetFromBorder.Text)

            .chkShowHeadings = readCheckBox01(chkShowHeadings)

            .cboHeadingBlock = cboheadingblock.Text
            .cboAlternateBlock = cboAlternateBlock.Text
            .cboHeadingLayer = cboHeadingLayer.Text
            .chkRotateHeadingText = readCheckBox01(chkRotateHeadingText)
            .txtdFrameGap = myUVal(txtdframeGap.Text)


        End With
    End Sub
End Class
