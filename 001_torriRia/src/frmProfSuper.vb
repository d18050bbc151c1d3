' Edits drawing settings held in passedinClass.data through a tabbed dialog of text boxes, combo
' boxes and two grids. initialise fills the combo lists and should run before writeToForm, so that
' saved layer, style and option values can show in the grid combo columns. writeToForm copies the
' data into the controls, ReadFromForm copies them back, and OK or Cancel only set DialogResult.
' passedinClass must be assigned before either copy runs. Option Compare Text makes string
' comparisons here ignore case, so the tab test in fixTabs also matches "TEXT" or "text".
Option Compare Text

Public Class frmProfSuper

    Public passedinClass As clsfrmProfSuper26

    Public Sub setupcaptions()
        Me.TabPage1.Text = zdat.variableItems.returnString(9, "Chainages")
        belvetecTrans.evaluateForm(Me)
    End Sub

    Private Sub frmProfVCDrawInBands_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        setupcaptions()
    End Sub
    Public Sub initialise()
        fillcombos()

    End Sub
    Public Sub fillcombos()

        Dim allLayers As List(Of String), textonlylayers As List(Of String), combo As DataGridViewComboBoxColumn

        ' The same layer list fills column 4 of both grids and, after a second fetch, every layer
        ' combo box on the form.
        Call getLayerlistComboARDColours(allLayers)

        combo = flexSuperChainageText.Columns(3)
        ' Column 3 of each grid offers only the four choices 0 to 3, given as one pipe-separated
        ' string.
        Call colComboList(combo, "0|1|2|3")

        combo = flexSuperChainageText.Columns(4)
        Call colComboList(combo, allLayers)


        combo = flexSuperText.Columns(3)
        Call colComboList(combo, "0|1|2|3")

        combo = flexSuperText.Columns(4)
        Call colComboList(combo, allLayers)

        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        Call getLayerlistComboARDColours(allLayers)
        Me.cboHeadingLayer.Items.AddRange(allLayers.ToArray)
        Me.cboLineLayer.Items.AddRange(allLayers.ToArray)

        textonlylayers = New List(Of String)

        textonlylayers.Add("All")
        ' The single-space entry gives column 0 a blank choice next to "All".
        textonlylayers.Add(" ")
        combo = flexSuperChainageText.Columns(0)
        Call colComboList(combo, textonlylayers)

        textonlylayers = New List(Of String)
        textonlylayers.Add("Left Slope")
        textonlylayers.Add("Right Slope")
        textonlylayers.Add(" ")

        ' Runs between building and using the slope list, which it does not touch.
        fixTabs()
        combo = flexSuperText.Columns(0)
        Call colComboList(combo, textonlylayers)

        Me.cboTextLayerDefault.Items.AddRange(allLayers.ToArray)
        Me.cboLeftLineLayer.Items.AddRange(allLayers.ToArray)
        Me.cboRightLineLayer.Items.AddRange(allLayers.ToArray)

        zdat.myFonts.fontsAddToCombo(cboTextStyleDefault)

        textonlylayers = New List(Of String)
        textonlylayers.Add("Above")
        textonlylayers.Add("Below")
        cboTextArrangementLeft.Items.AddRange(textonlylayers.ToArray)
        cboTextArrangementRight.Items.AddRange(textonlylayers.ToArray)

    End Sub
    ''' <summary>
    ''' Copies the pages into a separate list first, because removing pages while looping over
    ''' TabPages itself would change the collection mid-loop. Every page is then removed and only a
    ''' page captioned "Text" is put back, so any other page stays hidden.
    ''' </summary>
    Sub fixTabs()

        Dim tabspresent As New List(Of TabPage), tab As TabPage

        For Each tab In Me.TabControl1.TabPages
            tabspresent.Add(tab)
        Next

        For Each tab In tabspresent
            TabControl1.TabPages.Remove(tab)
        Next

        For Each tab In tabspresent
            If tab.Text = "Text" Then
                TabControl1.TabPages.Add(tab)
            End If
        Next


    End Sub
    Public Sub ReadFromForm()

        With passedinClass.data
            ' Val reads the leading number and ignores the rest, so "2.5m" gives 2.5 and empty or
            ' non-numeric text gives 0 instead of raising an error.
            .txtDRowHeight = Val(Me.txtDRowHeight.Text)
            .txtsHeading1 = Me.txtsHeading1.Text
            .txtsHeading2 = Me.txtsHeading2.Text
            .cboHeadingLayer = Me.cboHeadingLayer.Text
            .cboHeadingStyle = Me.cboHeadingStyle.Text
            .txtDHeadingHeight = Val(Me.txtDHeadingHeight.Text)
            .cboLineLayer = Me.cboLineLayer.Text
            .cboTextLayerDefault = Me.cboTextLayerDefault.Text
            .cboTextStyleDefault = Me.cboTextStyleDefault.Text
            .txtDDefaultTextHeight = Val(Me.txtDDefaultTextHeight.Text)
            .cboLeftLineLayer = Me.cboLeftLineLayer.Text
            .cboRightLineLayer = Me.cboRightLineLayer.Text

            .cboTextArrangementLeft = Me.cboTextArrangementLeft.Text
            .cboTextArrangementRight = Me.cboTextArrangementRight.Text

            ' Fresh lists mean each read replaces the earlier grid rows rather than adding to
            ' them.
            .chainageText = New List(Of clsFrmProfLevelsVC0)
            .supertext = New List(Of clsFrmProfLevelsVC0)


            Call readProfileTextSpecification(.chainageText, Me.flexSuperChainageText)
            Call readProfileTextSpecification(.supertext, Me.flexSuperText)


        End With

    End Sub
    Public Sub writeToForm()

        With passedinClass.data
            ' The formatted number is trimmed of surrounding spaces before it goes into the text
            ' box.
            Me.txtDRowHeight.Text = Trim(myUtility.fPbFormat(.txtDRowHeight, 10, 3))
            Me.txtsHeading1.Text = .txtsHeading1
            Me.txtsHeading2.Text = .txtsHeading2
            Me.cboHeadingLayer.Text = .cboHeadingLayer
            Me.cboHeadingStyle.Text = .cboHeadingStyle
            Me.txtDHeadingHeight.Text = Trim(myUtility.fPbFormat(.txtDHeadingHeight, 10, 3))
            Me.cboLineLayer.Text = .cboLineLayer
            Me.cboTextLayerDefault.Text = .cboTextLayerDefault
            Me.cboTextStyleDefault.Text = .cboTextStyleDefault
            Me.txtDDefaultTextHeight.Text = Trim(myUtility.fPbFormat(.txtDDefaultTextHeight, 10, 3))
            Me.cboLeftLineLayer.Text = .cboLeftLineLayer
            Me.cboRightLineLayer.Text = .cboRightLineLayer


            Me.cboTextArrangementLeft.Text = .cboTextArrangementLeft
            Me.cboTextArrangementRight.Text = .cboTextArrangementRight

            ' Grid rows are written from the same two lists that ReadFromForm rebuilds, keeping
            ' chainage text and slope text in separate grids.
            Call writeProfileTextSpecification(.chainageText, Me.flexSuperChainageText)
            Call writeProfileTextSpecification(.supertext, Me.flexSuperText)

        End With

    End Sub


    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Setting DialogResult closes a modally shown form and reports the result to the caller,
        ' which can then call ReadFromForm.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

    End Sub

    Private Sub flexSuperText_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexSuperText.CellContentClick

    End Sub

    Private Sub flexSuperText_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexSuperText.DataError
        ' Hides the grid's error dialog, for example when a loaded cell value is not among its
        ' combo column's choices.
        e.ThrowException = False
    End Sub

    Private Sub flexSuperChainageText_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexSuperChainageText.CellContentClick

    End Sub

    Private Sub flexSuperChainageText_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexSuperChainageText.DataError
        ' Same suppression for the chainage text grid.
        e.ThrowException = False
    End Sub
End Class
