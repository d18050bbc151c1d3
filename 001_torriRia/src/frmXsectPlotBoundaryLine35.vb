''' <summary>
''' Edits a cross-section boundary line item in passedinclass.data. It covers where the offset comes
''' from, the line itself, optional text with offset and level figures, and an optional symbol.
''' UserForm_Initialize fills every list, with labelsList supplying the road labels. writeToForm and
''' readFromForm copy the same fields in the same order: numbers are formatted by Str and parsed by
''' Val, checkboxes go through SetCheckBox01 and readCheckBox01, and the alignment goes through
''' myalign.guidstuffCH.
''' </summary>
Public Class frmXsectPlotBoundaryLine35
    Public passedinclass As clsfrmxsectBoundaryLines35
    ''' <summary>Road label names the caller copies in from its code list; they fill cboRoadLabel.</summary>
    Public labelsList As List(Of String)

    Private Sub frmXsectPlotBoundaryLine35_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>Fills the lists; the caller runs it before writeToForm so a saved value finds its item.</summary>
    Public Sub UserForm_Initialize()
        myalign.fillComboList(cboAlignment, True)
        ' When the caller gives no labelsList, the road label list stays empty.
        If labelsList IsNot Nothing Then cboRoadLabel.Items.AddRange(labelsList.ToArray)
        zdat.mysurface.fillComboBox(cboMainSurface, False)
        ' The two bracketed entries are added after the surface names, so they sit at the end of
        ' the list and are stored as text like any surface.
        cboMainSurface.Items.Add("[DESIGN]")
        cboMainSurface.Items.Add("[EXISTING]")
        zdat.mysurface.fillComboBox(cboAlternateSurface, False)
        cboAlternateSurface.Items.Add("[DESIGN]")
        cboAlternateSurface.Items.Add("[EXISTING]")
        filldecimalsCombo(cboDecimalsOffset)
        filldecimalsCombo(cboDecimalsLevel)
        zdat.myFonts.fontsAddToCombo(cboTextFont)
        fillComboWithLayers(cboTextLayer)
        fillComboWithLayers(cboLineLayer)
        fillComboWithLayers(cboSymbolLayer)
        ' Fixed text alignment choices, stored by their text rather than by index.
        cboTextHorizontal.Items.AddRange(New String() {"Left", "Middle", "Right"})
        cboTextVertical.Items.AddRange(New String() {"Bottom", "Middle", "Top"})
        zdat.symbolList.fillCombo(cboSymbolName)
    End Sub

    Public Sub writeToForm()
        With passedinclass.data
            ' Only values 1 to 3 check a button; any other value leaves the buttons as the
            ' designer set them.
            If .optOffset = 1 Then Me.optOffset1.Checked = True
            If .optOffset = 2 Then Me.optOffset2.Checked = True
            If .optOffset = 3 Then Me.optOffset3.Checked = True
            ' The stored alignment goes through guidstuffCH with GUIDSTuff.write before it is
            ' shown, and readFromForm passes the text back with GUIDSTuff.read; the two calls must
            ' stay paired.
            Me.cboAlignment.Text = myalign.guidstuffCH(.cboAlignment, GUIDSTuff.write)
            Me.cboRoadLabel.Text = .cboRoadLabel
            Me.txtDFixed.Text = Trim(Str(.txtDFixed))
            Me.cboMainSurface.Text = .cboMainSurface
            Me.cboAlternateSurface.Text = .cboAlternateSurface
            Me.txtDDistAbove.Text = Trim(Str(.txtDDistAbove))
            Me.txtDDistBelow.Text = Trim(Str(.txtDDistBelow))
            Me.cboLineLayer.Text = .cboLineLayer
            ' Checkbox states go through SetCheckBox01 here and readCheckBox01 in readFromForm, so
            ' both sides use the same stored form.
            SetCheckBox01(.chkAddText, Me.chkAddText)
            Me.txtText.Text = .txtText
            SetCheckBox01(.chkAddOffset, Me.chkAddOffset)
            Me.txtSOffsetPrefix.Text = .txtSOffsetPrefix
            Me.cboDecimalsOffset.Text = .cboDecimalsOffset
            SetCheckBox01(.chkAddLevel, Me.chkAddLevel)
            Me.txtSLevelPrefix.Text = .txtSLevelPrefix
            Me.cboDecimalsLevel.Text = .cboDecimalsLevel
            ' Str formats with a period whatever the locale and adds a leading space to
            ' non-negative values, which Trim removes.
            Me.txtDHeight.Text = Trim(Str(.txtDHeight))
            Me.cboTextFont.Text = .cboTextFont
            Me.cboTextLayer.Text = .cboTextLayer
            Me.txtDTextAngle.Text = Trim(Str(.txtDTextAngle))
            Me.txtDXOffsetforText.Text = Trim(Str(.txtDXOffsetforText))
            Me.txtDYOffsetForText.Text = Trim(Str(.txtDYOffsetForText))
            Me.cboTextHorizontal.Text = .cboTextHorizontal
            Me.cboTextVertical.Text = .cboTextVertical
            SetCheckBox01(.chkAttachSymbol, Me.chkAttachSymbol)
            Me.cboSymbolName.Text = .cboSymbolName
            Me.cboSymbolLayer.Text = .cboSymbolLayer
            Me.txtDSymbolXOffset.Text = Trim(Str(.txtDSymbolXOffset))
            Me.txtDSymbolYOffset.Text = Trim(Str(.txtDSymbolYOffset))
            Me.txtIDrawingID.Text = Trim(Str(.txtIDrawingID))
        End With
    End Sub

    Public Sub readFromForm()
        With passedinclass.data
            ' If no button is checked, none of these lines runs and optOffset keeps the value it
            ' had.
            If Me.optOffset1.Checked Then .optOffset = 1
            If Me.optOffset2.Checked Then .optOffset = 2
            If Me.optOffset3.Checked Then .optOffset = 3
            .cboAlignment = myalign.guidstuffCH(Me.cboAlignment.Text, GUIDSTuff.read)
            .cboRoadLabel = Me.cboRoadLabel.Text
            ' Val turns empty text into 0 and stops at the first character it cannot read, so
            ' "2.5m" is stored as 2.5.
            .txtDFixed = Val(Me.txtDFixed.Text)
            .cboMainSurface = Me.cboMainSurface.Text
            .cboAlternateSurface = Me.cboAlternateSurface.Text
            .txtDDistAbove = Val(Me.txtDDistAbove.Text)
            .txtDDistBelow = Val(Me.txtDDistBelow.Text)
            .cboLineLayer = Me.cboLineLayer.Text
            .chkAddText = readCheckBox01(Me.chkAddText)
            .txtText = Me.txtText.Text
            .chkAddOffset = readCheckBox01(Me.chkAddOffset)
            .txtSOffsetPrefix = Me.txtSOffsetPrefix.Text
            .cboDecimalsOffset = Me.cboDecimalsOffset.Text
            .chkAddLevel = readCheckBox01(Me.chkAddLevel)
            .txtSLevelPrefix = Me.txtSLevelPrefix.Text
            .cboDecimalsLevel = Me.cboDecimalsLevel.Text
            .txtDHeight = Val(Me.txtDHeight.Text)
            .cboTextFont = Me.cboTextFont.Text
            .cboTextLayer = Me.cboTextLayer.Text
            .txtDTextAngle = Val(Me.txtDTextAngle.Text)
            .txtDXOffsetforText = Val(Me.txtDXOffsetforText.Text)
            .txtDYOffsetForText = Val(Me.txtDYOffsetForText.Text)
            .cboTextHorizontal = Me.cboTextHorizontal.Text
            .cboTextVertical = Me.cboTextVertical.Text
            .chkAttachSymbol = readCheckBox01(Me.chkAttachSymbol)
            .cboSymbolName = Me.cboSymbolName.Text
            .cboSymbolLayer = Me.cboSymbolLayer.Text
            .txtDSymbolXOffset = Val(Me.txtDSymbolXOffset.Text)
            .txtDSymbolYOffset = Val(Me.txtDSymbolYOffset.Text)
            .txtIDrawingID = Val(Me.txtIDrawingID.Text)
        End With
    End Sub

    ''' <summary>
    ''' Sets the result only; readFromForm is the step that changes the data object.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
