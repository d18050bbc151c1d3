''' <summary>
''' Edits the settings in passedInClass.data: four check boxes, each paired with a surface combo,
''' and a drawing ID. UserForm_Initialize fills the combos, writeToForm copies the stored values
''' into the controls, and readFromForm copies them back. Load calls none of these, so the caller
''' must set passedInClass and run them in that order. OK and Cancel only set DialogResult, so the
''' stored values change only when the caller calls readFromForm.
''' </summary>
Public Class frmXsectPlotVolumesSurfaces11
    Public passedInClass As clsfrmxsectplotVolumeSurface11

    Private Sub frmXsectPlotVolumesSurfaces11_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>Fills the lists; the caller runs it before writeToForm so a saved value finds its item.</summary>
    Public Sub UserForm_Initialize()
        ' Each combo gets the same surface list with the same False argument, so all four offer
        ' the same items.
        zdat.mysurface.fillComboBox(cboPavementDesign, False)
        zdat.mysurface.fillComboBox(cboPavementdatum, False)
        zdat.mysurface.fillComboBox(cboBulkDesignDatum, False)
        zdat.mysurface.fillComboBox(cboBulkStripping, False)
    End Sub

    Public Sub writeToForm()
        With passedInClass.data
            SetCheckBox01(.chkPavementDesign, Me.chkPavementDesign)
            Me.cboPavementDesign.Text = .cboPavementDesign
            SetCheckBox01(.chkPavementDatum, Me.chkPavementDatum)
            Me.cboPavementdatum.Text = .cboPavementdatum
            SetCheckBox01(.chkBulkDesignAndDatum, Me.chkBulkDesignAndDatum)
            Me.cboBulkDesignDatum.Text = .cboBulkDesignDatum
            SetCheckBox01(.chkBulkStripped, Me.chkBulkStripped)
            Me.cboBulkStripping.Text = .cboBulkStripping
            ' Str puts a space before a non-negative number, so Trim is needed: an ID of 5 becomes
            ' " 5" and then "5".
            Me.txtIDrawingID.Text = Trim(Str(.txtIDrawingID))
        End With
    End Sub

    Public Sub readFromForm()
        With passedInClass.data
            .chkPavementDesign = readCheckBox01(Me.chkPavementDesign)
            .cboPavementDesign = Me.cboPavementDesign.Text
            .chkPavementDatum = readCheckBox01(Me.chkPavementDatum)
            .cboPavementdatum = Me.cboPavementdatum.Text
            .chkBulkDesignAndDatum = readCheckBox01(Me.chkBulkDesignAndDatum)
            .cboBulkDesignDatum = Me.cboBulkDesignDatum.Text
            .chkBulkStripped = readCheckBox01(Me.chkBulkStripped)
            .cboBulkStripping = Me.cboBulkStripping.Text
            ' Val reads only the leading number, so "12abc" stores 12, and empty or non-numeric
            ' text stores 0.
            .txtIDrawingID = Val(Me.txtIDrawingID.Text)
        End With
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
