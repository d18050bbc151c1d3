' Lets the user choose which profile-manager entries are shown for one profile type of
' `currentRoad`, one grid row per entry. `showform` fetches the selection for `profileType`, fills
' it from the profile manager, loads the choices into grid column 0 and writes the current rows
' before showing the dialog. OK rebuilds the selection from the non-blank rows, saves the road and
' refreshes its segment profile data.
Option Compare Text

Imports Bricscad.ApplicationServices.Application

Public Class clsfrmVGEProfileDisplaySelection
    Dim form As frmVGEProfileDisplaySelection
    Public currentDrawing As clsALLData
    Public currentRoad As clsDummyRoad
    Public profileType As String
    Public roadName As String
    Dim profSelect As clsVGEProfiles1
    Dim profilescombolist As clsComboOptions

    Public Sub showform()
        form = New frmVGEProfileDisplaySelection
        profSelect = currentRoad.profilesData.returnProfileCollection(profileType)
        profSelect.fillProfileDataClass(currentRoad.profileManager)
        fillcombos()
        writetoform()
        addevents()
        ShowModalDialog(form)
    End Sub
    Sub fillcombos()
        profilescombolist = currentRoad.profileManager.fillProfileManagerCombo
        ' A blank choice is appended so a row can be cleared, and `readfromform` then skips it.
        profilescombolist.comboitems.Add(New clsVariableTerms0("", ""))
        profilescombolist.fillcombo(form.DataGridView1.Columns(0), True)
    End Sub
    Sub writetoform()
        Dim flexrow As Integer = -1
        Dim rr As DataGridViewRow
        Dim p1 As clsVGEProfiles0
        For Each p1 In profSelect.profileSelection
            flexrow = flexrow + 1
            addrowtoflexIfNeeded(flexrow, form.DataGridView1)
            rr = form.DataGridView1.Rows(flexrow)
            With rr
                ' Column 0 shows the entry's display text, column 2 its `fid` and column 3 its
                ' GUID.
                .Cells(0).Value = profilescombolist.translatedText(p1.profilemanagerGUID)
                .Cells(2).Value = p1.profileDataEntry.fid
                .Cells(3).Value = p1.profilemanagerGUID
            End With
        Next

    End Sub
    Sub readfromform()
        profSelect.profileSelection.Clear()
        Dim f0 As clsVGEProfiles0
        Dim rr As DataGridViewRow
        Dim i As Integer
        For i = 0 To form.DataGridView1.Rows.Count - 1
            rr = form.DataGridView1.Rows(i)
            ' Only column 0 is read; its text is mapped back to a GUID, and blank rows are
            ' dropped.
            If Trim(rr.Cells(0).Value) <> "" Then
                f0 = New clsVGEProfiles0
                With rr
                    f0.profilemanagerGUID = profilescombolist.readText(Trim(.Cells(0).Value))
                End With
                profSelect.profileSelection.Add(f0)
            End If
        Next


    End Sub
    Sub addevents()
        AddHandler form.cmdOK.Click, AddressOf cmdOK
        AddHandler form.cmdCancel.Click, AddressOf cmdcancel
    End Sub
    Sub cmdOK()
        readfromform()
        currentRoad.save("")
        roadBridge.getOldPipeData("SEGMENTPROFILE", currentRoad.name.userName)
        form.DialogResult = DialogResult.OK
    End Sub
    Sub cmdcancel()
        ' Cancel leaves the profile selection and saved road unchanged.
        form.DialogResult = DialogResult.Cancel
    End Sub

End Class
