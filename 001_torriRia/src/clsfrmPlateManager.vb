' Runs the manager dialog for the drawing's lot sites. A combo lists the sites from polylots, and
' the Add, Delete and Edit buttons act on the site chosen there. After an add or a delete, the
' combo is refilled from polylots so it matches the data. The form is disposed once its modal run
' ends.
Option Compare Text
Imports System.Windows.Forms
Imports Bricscad.ApplicationServices
Public Class clsfrmPlateManager

    Private form As frmPlateManager
    Private currentDrawing As clsALLData
    Private comboPlateSites As clsComboOptions

    Public Sub showform()
        currentDrawing = returnCurrentDrawing()
        form = New frmPlateManager
        fillcombos()
        addHandlers()
        form.cboCurrentPlate.Text = "Default Lots"
        Bricscad.ApplicationServices.Application.ShowModalDialog(form)
        form.Dispose()

    End Sub

    Public Sub fillcombos()

        comboPlateSites = currentDrawing.polylots.COMBOLIST()
        comboPlateSites.fillcombo(form.cboCurrentPlate, True)

    End Sub

    Public Sub addHandlers()
        AddHandler form.cmdAdd.Click, AddressOf addSite
        AddHandler form.cmdDelete.Click, AddressOf deleteSite
        AddHandler form.cmdEdit.Click, AddressOf editSite

    End Sub

    Public Sub addSite()

        Dim mList As List(Of String) = currentDrawing.polylots.returnNameList

        Dim askmess As String = GETTEXT(-9999, "Enter new site name")
        Dim usedmess As String = GETTEXT(-9999, "Error. Site name already used")
        Dim titletext As String = GETTEXT(-9999, "Create New Site")
        ' getNewName receives the existing names and the duplicate-name message. A result that
        ' trims to empty adds nothing.
        Dim newName As String = Trim(getNewName(mList, askmess, usedmess, titletext, True))
        If newName = "" Then
            Exit Sub
        End If
        currentDrawing.polylots.addsite(newName)
        fillcombos()
        ' After the refill, the new site is selected so it can be edited straight away.
        form.cboCurrentPlate.Text = newName

    End Sub

    Public Sub deleteSite()
        Dim chosenSite As String
        Dim question As String = GETTEXT(-9999, "Do you really want to delete this site")
        question = question & " " & form.cboCurrentPlate.Text & " ?"
        Dim result As MsgBoxResult = yesNoMessage(question)
        If result = vbYes Then

            ' The combo's stored value, not its displayed text, is compared, so the default entry
            ' is recognised by its saved name.
            chosenSite = comboPlateSites.readText(form.cboCurrentPlate)

            If chosenSite = "PolyGrading.Lots" Then
                question = GETTEXT(-9999, "Error. Cannot delete the default entry")
                okMessage(question)
                Exit Sub
            End If
            currentDrawing.polylots.deleteSite(chosenSite)
            fillcombos()


        End If

    End Sub

    Public Sub editSite()

        Dim chosenSite As String
        chosenSite = comboPlateSites.readText(form.cboCurrentPlate)
        Dim newSite As clsPolylineLotsCollection2 = currentDrawing.polylots.returnSitebySavedName(chosenSite)

        ' When no site matches the combo's value, the user is asked to select one and no editor
        ' opens.
        If newSite Is Nothing Then
            Dim reference As String = GETTEXT(-9999, "Please select a site")
            okMessage(reference)
            Exit Sub
        End If

        ' The chosen site is edited in its own dialog through clsfrmpolylot, keyed by its saved
        ' name.
        Dim plateEdit As New clsfrmpolylot
        plateEdit.showform(chosenSite)


    End Sub


End Class
