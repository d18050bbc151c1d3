' Shows a dialog for editing the scale settings held in dataclass.formvar, so dataclass must be
' set before the form loads. On load it indexes the named controls, fills the combo boxes, shows
' text boxes or imperial scale combos according to the units setting, and then copies the stored
' values onto the controls. OK copies the control values back before closing, while Cancel closes
' without reading them. Option Compare Text makes the "Imperial" test case-insensitive.
Option Compare Text
Public Class frmObjProfileScales
    Public dataclass As clsObjProfileScales4
    Private allcombos As clsComboList
    Public controldict As Dictionary(Of String, Control)
    ''' <summary>
    ''' The values are read before DialogResult is set, because setting it closes a modal dialog.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.readfromform()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub frmObjProfileScales_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both calls must run before writetoform, which needs controldict and allcombos.
        Call getcontrollist()
        Call fillcombos()
        If zdat.myDefaults.mUnits = "Imperial" Then
            txtIHorScale.Visible = False
            txtIVerticalScale.Visible = False
            cboHorScale.Visible = True
            cboVertScale.Visible = True
            ' Each combo takes its text box's horizontal slot, so the visible control lines up
            ' either way.
            cboHorScale.Left = txtIHorScale.Left
            cboVertScale.Left = txtIVerticalScale.Left
        Else
            txtIHorScale.Visible = True
            txtIVerticalScale.Visible = True
            cboHorScale.Visible = False
            cboVertScale.Visible = False
        End If
        Call Me.writetoform()
        belvetecTrans.evaluateForm(Me, True)
        'no need for any expand events
    End Sub
    Sub getcontrollist()
        Dim clist As New List(Of Control)
        FindControlRecursive(clist, Me)
        Me.controldict = New Dictionary(Of String, Control)
        For Each c In clist
            If Trim(c.Name) <> "" Then
                ' Keys are upper-cased, so two controls whose names differ only in case make Add
                ' throw.
                Me.controldict.Add(UCase(c.Name), c)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Walks depth-first and adds each parent before its children, starting with the form itself,
    ''' then returns the same list.
    ''' </summary>
    Public Shared Function FindControlRecursive(ByVal list As List(Of Control), ByVal parent As Control) As List(Of Control)
        If parent Is Nothing Then Return list
        list.Add(parent)
        For Each child As Control In parent.Controls
            FindControlRecursive(list, child)
        Next
        Return list
    End Function
    Sub readfromform()
        Call genericreadfromform(Me.dataclass.formvar, Me.controldict, Me.allcombos)
    End Sub
    Sub writetoform()
        Call genericWriteToform(Me.dataclass.formvar, Me.controldict, Me.allcombos)
    End Sub
    Sub fillcombos()
        Me.allcombos = New clsComboList
        Call fillLayerlistCombo(Me.cboTitleBlockLayer)
        Dim tbs As New clsTitleBlockReader
        tbs.ReadTitleBlocks()
        tbs.fillCombo(Me.cboTitleBlock)
        ' Both imperial combos are filled even when metric units hide them.
        fillImperialScales(Me.cboVertScale)
        fillImperialScales(Me.cboHorScale)
    End Sub
End Class
