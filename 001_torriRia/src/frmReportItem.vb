Option Compare Text
Public Class frmReportItem


    ' Create an instance of the class clsComboOptions for each combo box.
    Private ALLCOMBOS As clsComboList
    ''' <summary>
    ''' Must be set before the form is shown, because Load reads its formvar straight away.
    ''' </summary>
    Public DATACLASS As clsDrainReportCode5
    '==========================================================================================
    '============ FILE GENERIC CODE FOR HANDLING THE PASSING OF DATA BETWEEN ===================
    '================== FORMS, MODULES AND DATA STORAGE VARIABLES =============================

    Public controldict As Dictionary(Of String, Control)

    Private Sub frmReportItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The order matters: the control dictionary and the combo lists must exist before
        ' writetoform puts the stored values into the controls.
        getcontrollist()
        FILLCOMBOS()
        writetoform()
        belvetecTrans.evaluateForm(Me, True)

    End Sub
    '=================================== END OF GENERIC CODE ==================================
    '==========================================================================================
    '==========================================================================================

    Sub FILLCOMBOS()
        ALLCOMBOS = New clsComboList

        zdat.myFonts.fontsAddToCombo(cboHeadingFont1)
        zdat.myFonts.fontsAddToCombo(cboHeadingFont2)
        zdat.myFonts.fontsAddToCombo(cboItemFont)

        addComboAngles(cboTextAngle)
        addComboAngles(cboHeading1Rotation)
        addComboAngles(cboHeading2Rotation)
        fillComboAlign(cboTextJustify)
        filldecimalsCombo(cboNumDec)
        zfillWidthCombo(cboFieldWidth)
        zfillFreqCombo(cboReturnPeriod)

        '-----
        ALLCOMBOS = New clsComboList
        ' Only cboItem is registered in ALLCOMBOS. The other combos are filled directly and are
        ' not part of that list.
        Dim new1 = pipesplusDataItems()
        new1.controlName = "cboItem"
        ALLCOMBOS.list.Add(new1)
        new1.fillcombo(cboItem, True)

    End Sub
    Public Sub zfillFreqCombo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        cbo.Items.Add("1")
        cbo.Items.Add("2")
        cbo.Items.Add("3")
        cbo.Items.Add("4")
        cbo.Items.Add("5")

        cbo.Items.Add("10")
        cbo.Items.Add("20")
        cbo.Items.Add("25")
        cbo.Items.Add("40")
        cbo.Items.Add("50")
        cbo.Items.Add("100")
    End Sub
    Public Sub zfillWidthCombo(ByRef cbo As ComboBox)
        cbo.Items.Clear()
        ' Str gives a leading space for positive numbers, so Trim turns Str(5) = " 5" into "5".
        ' This gives 16 entries, "5" to "20".
        For i = 5 To 20
            myZaddToCombo(cbo, Trim(Str(i)))
        Next
    End Sub
    Sub fillComboAlign(ByRef cbo As ComboBox)
        With cbo
            .Items.Clear()
            myZaddToCombo(cbo, " ")
            myZaddToCombo(cbo, "BottomCenter")
            myZaddToCombo(cbo, "BottomLeft")
            myZaddToCombo(cbo, "BottomRight")
            myZaddToCombo(cbo, "MiddleCenter")
            myZaddToCombo(cbo, "MiddleLeft")
            myZaddToCombo(cbo, "MiddleRight")
            myZaddToCombo(cbo, "TopCenter")
            myZaddToCombo(cbo, "TopLeft")
            myZaddToCombo(cbo, "TopRight")
        End With
    End Sub
    Sub addComboAngles(ByRef cbo As ComboBox)
        cbo.Items.Clear()
        myZaddToCombo(cbo, "0")
        myZaddToCombo(cbo, "90")
        myZaddToCombo(cbo, "180")
        myZaddToCombo(cbo, "270")
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        'If you are calling this form from elsewhere, put in here what to do with the data

        If CHECKok() = False Then Exit Sub

        readfromform()
        ' Setting DialogResult closes a modal form. When the check fails the form stays open and
        ' nothing is read back.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Function CHECKok() As Boolean

        CHECKok = True

    End Function
    '========================================================================================
    '=========== FORM GENERIC CODE FOR READING AND WRITING DATA TO THE FORM===================
    '========================================================================================

    Sub getcontrollist()
        ' this code fills the dictionary with all the controls on this form. 
        ' you can use just the name of the control to get a reference to the control itself. 
        Dim list1 As New List(Of Control)
        FindControlRecursive(list1, Me)
        controldict = New Dictionary(Of String, Control)
        For Each ctl In list1
            ' Keys are upper-cased and unnamed controls are skipped. Two controls with the same
            ' name would make Add throw.
            If Trim(ctl.Name) <> "" Then controldict.Add(UCase(ctl.Name), ctl)
        Next
    End Sub
    Public Shared Function FindControlRecursive(list As List(Of Control), parent As Control) As List(Of Control)
        If parent Is Nothing Then Return list
        ' The parent goes in first, so the form itself is also in the list.
        list.Add(parent)
        For Each child As Control In parent.Controls
            FindControlRecursive(list, child)
        Next
        Return list
    End Function

    Sub readfromform()
        ' this code reads all the data from the form into the class
        genericreadfromform(DATACLASS.formvar, controldict, ALLCOMBOS)

    End Sub
    Sub writetoform()
        ' this code writes all the data from the class onto the form
        genericWriteToform(DATACLASS.formvar, controldict, ALLCOMBOS)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' The form closes without readfromform, so the edits are not copied to DATACLASS.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
