''' <summary>
''' Edits a cross-section hatching item held in passedInClass.data: two surfaces, a fill and a cut
''' pattern, each with a scale and layer, and a station range. UserForm_Initialize fills the surface
''' and layer lists. writeToForm then copies the data into the controls, and readFromForm copies
''' them back, formatting numbers with Str and parsing them with Val.
''' </summary>
Public Class frmXsectHatching4
    Public passedInClass As clsXsectPlotHatching4

    Private Sub frmXsectHatching4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>Fills the lists; the caller runs it before writeToForm so a saved value finds its item.</summary>
    Public Sub UserForm_Initialize()
        zdat.mysurface.fillComboBox(cboSurface1, False)
        zdat.mysurface.fillComboBox(cboSurface2, False)
        fillComboWithLayers(cboFillLayer)
        fillComboWithLayers(cboCutLayer)
    End Sub

    Public Sub writeToForm()
        With passedInClass.data
            Me.cboSurface1.Text = .cboSurface1
            Me.cboSurface2.Text = .cboSurface2
            Me.cboFillPattern.Text = .cboFillPattern
            Me.txtDFillScale.Text = Trim(Str(.txtDFillScale))
            Me.cboFillLayer.Text = .cboFillLayer
            Me.cboCutPattern.Text = .cboCutPattern
            Me.txtDCutScale.Text = Trim(Str(.txtDCutScale))
            Me.cboCutLayer.Text = .cboCutLayer
            ' Stations round-trip as text; Val stops at the first character it cannot read, so
            ' "1,200" comes back as 1 and "120m" as 120.
            Me.txtDStartStation.Text = Trim(Str(.txtDStartStation))
            Me.txtDEndStation.Text = Trim(Str(.txtDEndStation))
            Me.txtIDrawingID.Text = Trim(Str(.txtIDrawingID))
        End With
    End Sub

    Public Sub readFromForm()
        With passedInClass.data
            .cboSurface1 = Me.cboSurface1.Text
            .cboSurface2 = Me.cboSurface2.Text
            .cboFillPattern = Me.cboFillPattern.Text
            .txtDFillScale = Val(Me.txtDFillScale.Text)
            .cboFillLayer = Me.cboFillLayer.Text
            .cboCutPattern = Me.cboCutPattern.Text
            .txtDCutScale = Val(Me.txtDCutScale.Text)
            .cboCutLayer = Me.cboCutLayer.Text
            .txtDStartStation = Val(Me.txtDStartStation.Text)
            .txtDEndStation = Val(Me.txtDEndStation.Text)
            .txtIDrawingID = Val(Me.txtIDrawingID.Text)
        End With
    End Sub

    ''' <summary>
    ''' Only sets DialogResult and reads nothing, so the data object changes only when readFromForm
    ''' is called.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
