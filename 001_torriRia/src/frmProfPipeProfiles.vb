''' <summary>
''' A dialog edits passedInClass.data for one road's pipe profile. Load fills the lists with
''' UserForm_Initialize and then runs writeToForm, so passedInClass and roadName must be set before
''' the form is shown. The text location is stored as one of the codes in textLocations and is shown
''' as the matching index of cboPipeTextLocation. OK and Cancel only set DialogResult, so
''' readFromForm has to be called for the edits to be stored.
''' </summary>
Public Class frmProfPipeProfiles
    Public passedInClass As clsfrmProfilePipes34
    Public roadName As String
    ''' <summary>Text location codes that the pipe plotting reads, in the order of cboPipeTextLocation's items.</summary>
    Private ReadOnly textLocations() As Integer = {12, 14, 15, 16}

    Private Sub frmProfPipeProfiles_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
        ' This must run before writeToForm, because cboPipeTextLocation needs its four items
        ' before SelectedIndex is set.
        UserForm_Initialize()
        writeToForm()
    End Sub

    ''' <summary>Fills the lists; the caller runs it before writeToForm so a saved value finds its item.</summary>
    Public Sub UserForm_Initialize()
        ' roadName chooses the pipe data whose plot group names fill cboPipeGroup.
        For Each group As clsPipeForPlotting1 In drawingData.returnProfilePipes(roadName).plotgroups
            cboPipeGroup.Items.Add(group.listName)
        Next
        fillComboWithLayers(cboStructureLayer)
        zdat.localPlotItems.addToCombo(cboPipeTextStyle)
        zdat.localPlotItems.addToCombo(cboUpstreamStyle)
        zdat.localPlotItems.addToCombo(cboDownStreamStyle)
        ' This order must match textLocations: Top is 12, Bottom is 14, Middle is 15 and Invert is
        ' 16.
        cboPipeTextLocation.Items.AddRange(New String() {"Top", "Bottom", "Middle", "Invert"})
    End Sub

    Public Sub writeToForm()
        With passedInClass.data
            Me.cboPipeGroup.Text = .cboPipeGroup
            Me.txtsLayer.Text = .txtsLayer
            Me.cboStructureLayer.Text = .cboStructureLayer
            SetCheckBox01(.chkSHowInside, Me.chkSHowInside)
            SetCheckBox01(.chkShowOutside, Me.chkShowOutside)
            SetCheckBox01(.chkAddEnds, Me.chkAddEnds)
            Me.cboPipeTextStyle.Text = .cboPipeTextStyle
            Me.cboUpstreamStyle.Text = .cboUpstreamStyle
            Me.cboDownStreamStyle.Text = .cboDownStreamStyle
            Me.txtIDrawingID.Text = Trim(Str(.txtIDrawingID))
        End With
        ' Any other code plots at the invert.
        Dim location As Integer = Array.IndexOf(textLocations, passedInClass.data.cboPipeTextLocation)
        ' For example, a stored 15 selects index 2 ("Middle"). A stored 13 gives -1 and selects
        ' index 3, so a later readFromForm saves 16.
        cboPipeTextLocation.SelectedIndex = If(location < 0, 3, location)
    End Sub

    Public Sub readFromForm()
        With passedInClass.data
            .cboPipeGroup = Me.cboPipeGroup.Text
            .txtsLayer = Me.txtsLayer.Text
            .cboStructureLayer = Me.cboStructureLayer.Text
            .chkSHowInside = readCheckBox01(Me.chkSHowInside)
            .chkShowOutside = readCheckBox01(Me.chkShowOutside)
            .chkAddEnds = readCheckBox01(Me.chkAddEnds)
            .cboPipeTextStyle = Me.cboPipeTextStyle.Text
            .cboUpstreamStyle = Me.cboUpstreamStyle.Text
            .cboDownStreamStyle = Me.cboDownStreamStyle.Text
            .txtIDrawingID = Val(Me.txtIDrawingID.Text)
        End With
        ' With no selection SelectedIndex is -1, and Math.Max turns it into 0, so 12 (Top) is
        ' saved.
        passedInClass.data.cboPipeTextLocation = textLocations(Math.Max(cboPipeTextLocation.SelectedIndex, 0))
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
