''' <summary>
''' Edits one set of profile-annotation settings held in passedinClass.data: heading and text
''' layers, font styles and heights, a prefix and suffix, a decimals choice, a row height and two
''' heading lines. On load the captions are set, and initialise fills the font and layer combos.
''' writeToForm copies the stored values into the controls, and ReadFromForm copies them back.
''' passedinClass must be assigned before either of those two is called. OK and Cancel only set
''' DialogResult, which closes a form shown with ShowDialog and reports the choice to the caller.
''' </summary>
Public Class frmProfRaw63

    Public passedinClass As clsraw63

    Private Sub frmProfVCDrawInBands_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'set up Forms' captions
        setupcaptions()

    End Sub
    ''' <summary>
    ''' Both height labels use the same units text from zdat. evaluateForm runs on the whole form
    ''' only after every caption has been assigned.
    ''' </summary>
    Public Sub setupcaptions()


        With Me
            Label5.Text = "Height " & zdat.drDefaultMMText
            Label17.Text = "Height " & zdat.drDefaultMMText
            Frame2.Text = zdat.variableItems.returnString(71, "Chainage Text Definition")

            belvetecTrans.evaluateForm(Me, True)
        End With

    End Sub
    Public Sub initialise()

        fillcombos()

    End Sub
    ''' <summary>
    ''' AddRange appends, so calling this more than once repeats every entry. One layer list feeds
    ''' both the heading and the text layer combos.
    ''' </summary>
    Public Sub fillcombos()
        Dim Layers As List(Of String)
        With Me
            'Fill fonts combo


            zdat.myFonts.fontsAddToCombo(.cboHeadingStyle)
            zdat.myFonts.fontsAddToCombo(.cboTextStyle)


            'Fill layers
            getLayerlistComboARDColours(Layers)
            .cboHeadingLayer.Items.AddRange(Layers.ToArray)
            .cboTextLayer.Items.AddRange(Layers.ToArray)


        End With


    End Sub
    ''' <summary>
    ''' Heights pass through Val, so "2.5mm" stores 2.5, and blank or non-numeric text stores 0.
    ''' Decimals is kept as text.
    ''' </summary>
    Public Sub ReadFromForm()
        With passedinClass.data
            .cboTextLayer = Me.cboTextLayer.Text
            .cboTextStyle = Me.cboTextStyle.Text
            .txtDTextHeight = Val(Me.txtDTextHeight.Text)
            .txtSTextPrefix = Me.txtSTextPrefix.Text
            .cboDecimals = Me.cboDecimals.Text
            .txtSTextSuffix = Me.txtSTextSuffix.Text
            .txtDRowHeight = Val(Me.txtDRowHeight.Text)
            .txtsHeading1 = Me.txtsHeading1.Text
            .txtsHeading2 = Me.txtsHeading2.Text
            .cboHeadingLayer = Me.cboHeadingLayer.Text
            .cboHeadingStyle = Me.cboHeadingStyle.Text
            .txtDHeadingHeight = Val(Me.txtDHeadingHeight.Text)
        End With

    End Sub
    ''' <summary>
    ''' Each height is formatted with fPbFormat(value, 10, 3) and trimmed before it is shown.
    ''' </summary>
    Public Sub writeToForm()

        With passedinClass.data
            Me.cboTextLayer.Text = .cboTextLayer
            Me.cboTextStyle.Text = .cboTextStyle
            Me.txtDTextHeight.Text = Trim$(myUtility.fPbFormat(.txtDTextHeight, 10, 3))
            Me.txtSTextPrefix.Text = .txtSTextPrefix
            Me.cboDecimals.Text = .cboDecimals
            Me.txtSTextSuffix.Text = .txtSTextSuffix
            Me.txtDRowHeight.Text = Trim$(myUtility.fPbFormat(.txtDRowHeight, 10, 3))
            Me.txtsHeading1.Text = .txtsHeading1
            Me.txtsHeading2.Text = .txtsHeading2
            Me.cboHeadingLayer.Text = .cboHeadingLayer
            Me.cboHeadingStyle.Text = .cboHeadingStyle
            Me.txtDHeadingHeight.Text = Trim$(myUtility.fPbFormat(.txtDHeadingHeight, 10, 3))
        End With


    End Sub
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
