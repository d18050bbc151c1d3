' Option Compare Text makes string comparisons in this file case-insensitive. The form edits the
' settings list in dataClass.formvar, so dataClass must be set before the form loads. On load it
' indexes the named controls, fills the combos and writes the stored values into the controls. OK
' reads the controls back into formvar before closing, and Cancel closes without reading anything.
Option Compare Text
Public Class frmObjectProfilesSettings
    Public dataClass As clsObjProfileSettings5
    Dim allcombos As clsComboList
    Dim currentDWG As clsALLData

    Public controldict As Dictionary(Of String, Control)

    Dim datumselectCombo As clsComboOptions
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Values are read before DialogResult is set, so formvar is already updated when the
        ' caller sees OK.
        readfromform()

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Sub readfromform()
        modStandardRoutines.genericreadfromform(Me.dataClass.formvar, Me.controldict, Me.allcombos)
    End Sub

    Sub writetoform()
        modStandardRoutines.genericWriteToform(Me.dataClass.formvar, Me.controldict, allcombos)

    End Sub


    Sub getcontrollist()
        Dim clist = New List(Of Control)
        FindControlRecursive(clist, Me)
        controldict = New Dictionary(Of String, Control)
        For Each c In clist
            If Trim(c.Name) = "" Then
            Else
                ' Keys are upper-cased so later lookups ignore case, and controls with blank names
                ' are skipped. Two controls with the same name would make Add throw.
                controldict.Add(UCase(c.Name), c)
            End If

        Next
    End Sub
    Public Shared Function FindControlRecursive(list As List(Of Control), parent As Control) As List(Of Control)
        If parent Is Nothing Then Return list
        ' Each parent is added before its children, so the form itself is also in the list.
        list.Add(parent)
        For Each child As Control In parent.Controls
            FindControlRecursive(list, child)
        Next
        Return list
    End Function

    Private Sub frmObjectProfilesSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        currentDWG = returnCurrentDrawing()

        ' Order matters here. Controls must be indexed before fillcombos looks them up, and combos
        ' must be filled before writetoform sets their values.
        getcontrollist()
        Call fillcombos()
        Call writetoform()
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Sub fillcombos()
        For Each item In dataClass.formvar
            If item.controltype = controltype.combo Then
                Dim c = DirectCast(Me.controldict(UCase(item.controlName)), ComboBox)
                currentDWG.comboDict.fillcombo(c, item.combo)
            End If
        Next

        ' allcombos holds only the bespoke combos and is passed to the generic read and write
        ' routines.
        Me.allcombos = New clsComboList
        'now some bespoke combos

        datumselectCombo = New clsComboOptions
        datumselectCombo.controlName = "cboDatumPosition"
        datumselectCombo.addTRX2("2", "Lowest Elevation")
        datumselectCombo.fillcombo(Me.cboDatumPosition, True)
        allcombos.list.Add(datumselectCombo)


    End Sub


End Class
