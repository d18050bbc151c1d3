' Lists the current drawing's table styles in a combo box and moves values between this dialog's
' controls and a data object. On load it indexes every named control by upper-cased name, fills
' the combo, writes the data object's FORMVAR into the controls, then hands the form to
' belvetecTrans.evaluateForm. OK reads the controls back into FORMVAR before closing, while Cancel
' closes without reading. dataclass must be assigned before the form loads.
Option Compare Text

Imports BricscadApp
Imports BricscadDb

Public Class frmautocadTableStyle
    Public dataclass As clsTableStyleCode1
    Public controldict As Dictionary(Of String, Control)


    ''' <summary>
    ''' Order matters here, because controldict must exist before writetoform looks controls up in
    ''' it.
    ''' </summary>
    Private Sub frmautocadTableStyle_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        getcontrollist()
        '--------------------------------------------------------------------------------------------------------------------------------------------------------
        'fill combo
        '--------------------------------------------------------------------------------------------------------------------------------------------------------
        fillCombo()
        '--------------------------------------------------------------------------------------------------------------------------------------------------------
        'write to form
        '--------------------------------------------------------------------------------------------------------------------------------------------------------
        writetoform()
        belvetecTrans.evaluateForm(Me)
    End Sub
    Sub fillCombo()
        Dim doc As AcadDocument = clsACW.acadDWG()
        Dim dicTableStyle As AcadDictionary = doc.Dictionaries.Item("acad_tablestyle")
        ' The combo is cleared first so that a repeated fill does not duplicate entries.
        cboTableStyle.Items.Clear()
        Dim bmbTableStyle As AcadTableStyle

        For Each bmbTableStyle In dicTableStyle
            myZaddToCombo(cboTableStyle, bmbTableStyle.Name)
        Next
    End Sub

    Sub getcontrollist()
        Dim confownerlist As New List(Of Control)
        FindControlRecursive(confownerlist, Me)

        controldict = New Dictionary(Of String, Control)
        For Each controlinst In confownerlist
            ' Controls with blank names are skipped. Dictionary.Add throws on a duplicate key, so
            ' two controls whose names differ only in case would fail here.
            If Trim(controlinst.Name) <> "" Then
                controldict.Add(UCase(controlinst.Name), controlinst)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Walks depth-first, adding each parent before its children, so the form itself is the first
    ''' entry. The list passed in is filled in place and returned.
    ''' </summary>
    Shared Function FindControlRecursive(list As List(Of Control), parent As Control) As List(Of Control)
        If parent Is Nothing Then
            Return list
        End If
        list.Add(parent)
        For Each child As Control In parent.Controls
            FindControlRecursive(list, child)
        Next
        Return list
    End Function

    Sub readfromform()
        genericreadfromform(dataclass.FORMVAR, controldict, Nothing)
    End Sub

    Sub writetoform()
        genericWriteToform(dataclass.FORMVAR, controldict, Nothing)
    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        '--------------------------------------------------------------------------------------------------------------------------------------------------------
        'read from form
        '--------------------------------------------------------------------------------------------------------------------------------------------------------
        readfromform()
        ' Reading happens before DialogResult is set, so the caller sees the updated FORMVAR once
        ' the modal dialog closes.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cndCancel_Click(sender As System.Object, e As System.EventArgs) Handles cndCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
