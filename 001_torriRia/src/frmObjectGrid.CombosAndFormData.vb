' Settings dialog for a grid object: on load it indexes the form's named controls, builds option
' lists for the combo boxes and loads the controls from dataclass.formvar, and OK copies the
' control values back into it. The shared fields controldict and allcombos carry the control index
' and the combo option lists from loading to the OK path, where genericWriteToform and
' genericreadfromform receive them. Option Compare Text makes string comparisons in this file
' ignore case.
Option Compare Text

Partial Public Class frmObjectGrid
    Inherits System.Windows.Forms.Form

    Public WithEvents txtdtextyoffsetVSBottom As System.Windows.Forms.TextBox
    Public WithEvents txtdtextxoffsetVSBottom As System.Windows.Forms.TextBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents cboLevelMajorJustRight As System.Windows.Forms.ComboBox
    Public WithEvents txtdtextyoffsetVMBottom As System.Windows.Forms.TextBox
    Public WithEvents txtdtextxoffsetVMBottom As System.Windows.Forms.TextBox
    Public WithEvents Label13 As System.Windows.Forms.Label

#Region " Event Handlers"

    ''' <summary>
    ''' readfromform runs before DialogResult is set, so the control values reach dataclass.formvar
    ''' before the dialog returns OK; Cancel skips it and leaves the data as it was written to the
    ''' form.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        readfromform()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

#End Region

    ''' <summary>
    ''' Order matters: getcontrollist and fillcombos must create controldict and allcombos before
    ''' writetoform hands them to genericWriteToform; evaluateForm runs last, once the controls
    ''' already hold values.
    ''' </summary>
    Private Sub frmObjectGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        getcontrollist()
        fillcombos()
        writetoform()
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Sub fillcombos()
        ' A fresh clsComboList is created on each call, so only the option sets added below are
        ' passed to the generic read/write routines.
        allcombos = New clsComboList

        topbotcombo = New clsComboOptions
        topbotcombo.controlName = "cboHorizontalGridLocation"
        allcombos.list.Add(topbotcombo)

        ' The first number passed to addTRX2 need not follow the display order: "Bottom of Bands"
        ' is added third with 5, ahead of 3 and 4.
        topbotcombo.addTRX2(1, "Top")
        topbotcombo.addTRX2(2, "Bottom")
        topbotcombo.addTRX2(5, "Bottom of Bands")
        topbotcombo.addTRX2(3, "Top and Bottom")
        topbotcombo.addTRX2(4, "Top and Bottom of Bands")
        topbotcombo.fillcombo(cboHorizontalGridLocation, True)

        ' The layer, decimals and font combos are filled directly and get no clsComboOptions, so
        ' none of them is added to allcombos.
        fillLayerlistCombo(cboGridLineLayerHM)
        fillLayerlistCombo(cboGridLineLayerHS)
        fillLayerlistCombo(cboGridLineLayerVM)
        fillLayerlistCombo(cboGridLineLayerVS)

        fillLayerlistCombo(cboTickLayerHM)
        fillLayerlistCombo(cboTickLayerHS)
        fillLayerlistCombo(cboTickLayerVM)
        fillLayerlistCombo(cboTickLayerVS)

        fillLayerlistCombo(cboTextLayerHM)
        fillLayerlistCombo(cboTextLayerHS)
        fillLayerlistCombo(cboTextLayerVM)
        fillLayerlistCombo(cboTextLayerVS)

        filldecimalsCombo(cboDecimalsHM)
        filldecimalsCombo(cboDecimalsHS)
        filldecimalsCombo(cboDecimalsVM)
        filldecimalsCombo(cboDecimalsVS)

        zdat.myFonts.fontsAddToCombo(cboTextStyleHM)
        zdat.myFonts.fontsAddToCombo(cboTextStyleHS)
        zdat.myFonts.fontsAddToCombo(cboTextStyleVM)
        zdat.myFonts.fontsAddToCombo(cboTextStyleVS)

        ' The four rounding combos offer the same 0/1/2 options, but each needs its own
        ' clsComboOptions object with its own controlName.
        startCombo = New clsComboOptions
        endcombo = New clsComboOptions
        lowcombo = New clsComboOptions
        highcombo = New clsComboOptions

        allcombos.list.Add(startCombo)
        allcombos.list.Add(endcombo)
        allcombos.list.Add(lowcombo)
        allcombos.list.Add(highcombo)

        startCombo.controlName = "cboStartRounding"
        startCombo.addTRX2(0, "No rounding")
        startCombo.addTRX2(1, "Round to minor")
        startCombo.addTRX2(2, "Round to major")
        startCombo.fillcombo(cboStartRounding, True)

        endcombo.controlName = "cboEndRounding"
        endcombo.addTRX2(0, "No rounding")
        endcombo.addTRX2(1, "Round to minor")
        endcombo.addTRX2(2, "Round to major")
        endcombo.fillcombo(cboEndRounding, True)

        lowcombo.controlName = "cbolowrounding"
        lowcombo.addTRX2(0, "No rounding")
        lowcombo.addTRX2(1, "Round to minor")
        lowcombo.addTRX2(2, "Round to major")
        lowcombo.fillcombo(cbolowrounding, True)

        highcombo.controlName = "cbohighrounding"
        highcombo.addTRX2(0, "No rounding")
        highcombo.addTRX2(1, "Round to minor")
        highcombo.addTRX2(2, "Round to major")
        highcombo.fillcombo(cbohighrounding, True)


        ' Each justification combo gets a new clsComboOptions, and fixUpJustCombos names it, fills
        ' it and adds it to allcombos.
        combocboLevelMajorJust = New clsComboOptions
        fixUpJustCombos(combocboLevelMajorJust, "cboLevelMajorJust", allcombos, cboLevelMajorJust)
        combocboLevelMinorJust = New clsComboOptions
        fixUpJustCombos(combocboLevelMinorJust, "cboLevelMinorJust", allcombos, cboLevelMinorJust)

        combocboLevelMajorJustRight = New clsComboOptions
        fixUpJustCombos(combocboLevelMajorJustRight, "cboLevelMajorJustRight", allcombos, cboLevelMajorJustRight)
        combocboLevelMinorJustRight = New clsComboOptions
        fixUpJustCombos(combocboLevelMinorJustRight, "cboLevelMinorJustRight", allcombos, cboLevelMinorJustRight)

        combocboChainMajorJust = New clsComboOptions
        fixUpJustCombos(combocboChainMajorJust, "cboChainMajorJust", allcombos, cboChainMajorJust)
        combocboChainMinorJust = New clsComboOptions
        fixUpJustCombos(combocboChainMinorJust, "cboChainMinorJust", allcombos, cboChainMinorJust)

        combocboChainMajorJustTop = New clsComboOptions
        fixUpJustCombos(combocboChainMajorJustTop, "cboChainMajorJustTop", allcombos, cboChainMajorJustTop)
        combocboChainMinorJustTop = New clsComboOptions
        fixUpJustCombos(combocboChainMinorJustTop, "cboChainMinorJustTop", allcombos, cboChainMinorJustTop)


    End Sub
    ''' <summary>
    ''' Sets the name first, adds the four justification options, fills the control, then adds the
    ''' combo to the allcombos list passed in; that parameter hides the field of the same name.
    ''' </summary>
    Sub fixUpJustCombos(ByVal combo As clsComboOptions, ByVal controlName As String, ByVal allcombos As clsComboList, ByVal combobox As ComboBox)
        combo.controlName = controlName
        fillJustCombo(combo)
        combo.fillcombo(combobox, True)
        allcombos.list.Add(combo)

    End Sub
    Sub fillJustCombo(ByVal comboItem As clsComboOptions)
        ' Code 1 has empty text, giving a blank first choice before Left, Right and Centre.
        comboItem.addTRX2(1, "")
        comboItem.addTRX2(2, "Left")
        comboItem.addTRX2(3, "Right")
        comboItem.addTRX2(4, "Centre")

    End Sub

    Sub readfromform()
        genericreadfromform(dataclass.formvar, controldict, allcombos)
    End Sub

    Sub writetoform()
        genericWriteToform(dataclass.formvar, controldict, allcombos)
    End Sub

    ''' <summary>
    ''' Keys are upper-cased names, so lookups in controldict must use upper case; the form itself
    ''' is included because FindControlRecursive adds the parent first.
    ''' </summary>
    Sub getcontrollist()
        'create a list of the controls
        'start looking here
        Dim allc As New List(Of Control)
        FindControlRecursive(allc, Me)

        controldict = New Dictionary(Of String, Control)

        For Each c In allc
            ' Controls whose names are empty or only spaces are left out of the dictionary.
            If Trim(c.Name) = "" Then
                'do nothing
            Else
                ' Dictionary.Add throws on a duplicate key, so two controls whose names differ
                ' only in case would stop the load.
                controldict.Add(UCase(c.Name), c)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Walks the tree depth-first, adding each control before its children, and returns the same
    ''' list it was given; a Nothing parent leaves the list unchanged.
    ''' </summary>
    Shared Function FindControlRecursive(ByVal list As List(Of Control), ByVal parent As Control) As List(Of Control)
        If parent Is Nothing Then
            Return list
        End If

        list.Add(parent)

        For Each c As Control In parent.Controls
            FindControlRecursive(list, c)
        Next

        Return list
    End Function


End Class
