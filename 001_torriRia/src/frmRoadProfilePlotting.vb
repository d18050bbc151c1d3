Option Compare Text
Option Strict Off

Imports BricsCADSPApplication = Bricscad.ApplicationServices.Application

''' <summary>
''' Dialog that holds the ordered list of profile plot bands in plotItems and shows it in
''' flexProfilePlotting. It does no drawing itself. It raises doThePlotting, plotToLayout and
''' plotSettingModeChange, and the host form handles them. Callers must set plotItems, pageSetting,
''' layoutName, roadName, plotType, roadlist and codeNameList before the form loads.
''' </summary>
Public Class frmRoadProfilePlotting
    ''' <summary>
    ''' Text handed unchanged to the base-settings and levels editors in editBaseSettings, editVC
    ''' and cmdVC_Click. This form never reads or compares it, so any value the host sets is passed
    ''' through as it is.
    ''' </summary>
    Public plotType As String
    ''' <summary>
    ''' Raised to ask the host to redraw the bands. It is raised at the end of Load, by update() in
    ''' the after-edit and dynamic branches, by cmdUpdate_Click once the list has more than one row,
    ''' and by cmdFile_Click when the page mode is already ALL and an update is pending. RaiseEvent
    ''' runs the host's handlers synchronously, so the redraw has finished before the next line here
    ''' runs.
    ''' </summary>
    Public Event doThePlotting()
    ''' <summary>
    ''' Raised by cmdPlotToLayout_Click only after save and the more-than-one-row check. It is also
    ''' raised by cmdFile_Click, with no such check, just before the layout is written to a drawing
    ''' file.
    ''' </summary>
    Public Event plotToLayout()
    ''' <summary>
    ''' Raised only by cmdFile_Click: once after pageSetting.mode is forced to ALL, and once after
    ''' the old mode is put back. The host is therefore told about each change this form makes to
    ''' pageSetting.mode.
    ''' </summary>
    Public Event plotSettingModeChange()
    Public Event plotSettingPageChange()

    ''' <summary>
    ''' Sets the Chainages button caption from zdat.variableItems, then passes the whole form to
    ''' belvetecTrans.evaluateForm. The caption set here can still be replaced by evaluateForm and,
    ''' for imperial units, by Load.
    ''' </summary>
    Public Sub setupcaptions()
        Me.cmdChainages.Text = zdat.variableItems.returnString(9, "Chainages")
        belvetecTrans.evaluateForm(Me)
    End Sub

    ''' <summary>
    ''' The order matters here. setupcaptions must run before the Imperial check, because
    ''' evaluateForm can rewrite button captions and would undo the "Stations" caption. The
    ''' update-method list from the designer is replaced here, so the designer's list is never what
    ''' the user sees. Load ends by raising doThePlotting so the host draws the current list once
    ''' when the dialog opens.
    ''' </summary>
    Private Sub frmRoadProfilePlotting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        setupcaptions()
        ' fillOptionsCombo appends to cboOptions without clearing it, and this is its only call in
        ' this class. A second Load on the same form instance would therefore add the six entries
        ' again.
        Call fillOptionsCombo()

        ' Option Compare Text makes this test ignore case, so "imperial" also switches the
        ' caption. For any other units value, the caption from setupcaptions stays.
        If zdat.myDefaults.mUnits = "Imperial" Then
            Me.cmdChainages.Text = "Stations"
        End If
        ' plotItems must be assigned before the form is shown, or this line has nothing to write
        ' to the grid.
        Me.plotItems.writetogrid(flexProfilePlotting)
        ' Clearing first leaves exactly these two entries on every load. Setting Text to an
        ' entry's text selects that entry, so the dialog always opens in after-edit mode, and each
        ' add, edit, move or delete redraws at once.
        Me.cboUpdateMethod.Items.Clear()
        Me.cboUpdateMethod.Items.Add("Manual Update")
        Me.cboUpdateMethod.Items.Add("Update after edit")
        Me.cboUpdateMethod.Text = "Update after edit"
        ' readLayerPrefix must run before any plot is raised, because it sets
        ' zdat.PlottingLayerPrefix for the drawing.
        readLayerPrefix()
        ' This first draw has no row-count check, unlike cmdUpdate_Click and
        ' cmdPlotToLayout_Click. The host is asked to draw even when the list holds only the
        ' base-settings row.
        RaiseEvent doThePlotting()
    End Sub

    ''' <summary>
    ''' The band list behind the grid, which the host must supply. Each editor is handed
    ''' plotItems.plotProfiles(i), and nothing is written back into the list after OK, so edits rely
    ''' on ReadFromForm changing that object itself. New bands go in through plotProfilesAdd.
    ''' </summary>
    Public plotItems As clsMultiPlottingInputData
    ''' <summary>
    ''' Forwarded to frmProfLevels by editVC and cmdVC_Click. No other code in this class reads it.
    ''' </summary>
    Public codeNameList() As String
    ''' <summary>
    ''' Like codeNameList, it is only forwarded to frmProfLevels, as roadList.
    ''' </summary>
    Public roadlist() As String
    ''' <summary>
    ''' Adds the single base-settings band. contains checks by FID text, so a second one is refused
    ''' before any dialog opens. Unlike the other add methods, it takes no ID from getNextPlotItemID
    ''' and does not show the update marker or call update(), so nothing is redrawn after the add.
    ''' </summary>
    Private Sub cmdBasics_Click(sender As Object, e As EventArgs)
        If plotItems.contains("ProfileBaseSettings") Then
            MsgBox("There is already a Basic Setting.  Please use Edit", , "Civil Site Design")
            Exit Sub
        End If
        Dim frm As New frmProfBasics
        frm.passedInClass = New clsfrmProfBasics
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.plotProfilesAdd(frm.passedInClass)
            plotItems.writetogrid(flexProfilePlotting)
        End If
    End Sub
    ''' <summary>
    ''' Handles both the Edit button and a double-click on a grid row. The row comes from
    ''' CurrentCell, not from event args, so double-clicking a header edits whatever row is current.
    ''' checkrow rejects an index that has no item. The FID values below decide which editor opens,
    ''' and under Option Compare Text they match without regard to case. An FID with no Case opens
    ''' nothing.
    ''' </summary>
    Private Sub cmdEdit_Click(sender As Object, e As EventArgs) Handles cmdEdit.Click
        ' This row index is used as the index into plotProfiles, here and in every edit, move and
        ' delete method.
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        If plotItems.checkrow(i) = False Then
            MsgBox("Please select a valid row", , "Civil Site Design")
            Exit Sub
        End If
        ' Every edit method below reads CurrentCell.RowIndex again. They rely on this handler
        ' having checked the row first, so calling one from elsewhere skips that check.
        Select Case plotItems.plotProfiles(i).FID
            Case "ProfileBaseSettings"
                editBaseSettings()
            Case "ProfileCh"
                editPlotChainages()
            Case "profileBlank"
                editBlank()
            Case "ProfileREM"
                editComment()
            Case "ProfileVC"
                editVC()
            Case "profileTitleInfo"
                editTitles()
            Case "ProfileVehicleENvelope"
                editVehicleENvelope()
            Case "ProfileSchematic"
                editVCSchematic()
            Case "ProfileSuperSchematic"
                editSuperSchematic()
            Case "ProfileHGEOMSchematic"
                editHGeomSchematic()
            Case "profileViewPort40"
                editPlanViewport()
            Case "profileElevationUS41"
                editrawOption41()
            Case "profileSectionListUS42"
                editrawOption42()
            Case "profileBasicIDString43"
                editrawOption43()
            Case "profileBasicIDString44"
                editrawOption44()
            Case "profileBasicIDString45"
                editrawOption45()
            Case "profileBasicIDString46"
                editrawOption46()
            Case "profileBasicIDString47"
                editrawOption47()
            Case "profileBasicIDString48"
                editrawOption48()
            Case "profileBasicIDString49"
                editrawOption49()
            Case "profileBasicIDString50"
                editrawOption50()
            Case "profileBasicIDString51"
                editrawOption51()
            Case "profileBasicIDString52"
                editrawOption52()
            Case "profileBasicIDString53"
                editrawOption53()
            Case "profileBasicIDString54"
                editrawOption54()
            Case "profileBasicIDString55"
                editrawOption55()
            Case "profileBasicIDString56"
                editrawOption56()
            Case "profileBasicIDString57"
                editrawOption57()
            Case "profileBasicIDString58"
                editrawOption58()
            Case "profileBasicIDString59"
                editrawOption59()
            Case "profileBasicIDString60"
                editrawOption60()
            Case "profileBasicIDString61"
                editrawOption61()
            Case "profileBasicIDString62"
                editrawOption62()
            Case "profileBasicIDString63"
                editrawOption63()
            Case "profileBasicIDString64"
                editrawOption64()
            Case "profileBasicIDString65"
                editrawOption65()
            Case "profileBasicIDString66"
                editrawOption66()
            Case "profileBasicIDString67"
                editrawOption67()
            Case "profileBasicIDString68"
                editrawOption68()
            Case "profileBasicIDString69"
                editrawOption69()
            Case "profileBasicIDString70"
                editrawOption70()
            Case "profileBasicIDString71"
                editrawOption71()
            Case "profileBasicIDString72"
                editrawOption72()
            Case "profileBasicIDString73"
                editrawOption73()
            Case "profileBasicIDString74"
                editrawOption74()
            Case "profileBasicIDString75"
                editrawOption75()
            Case "profileBasicIDString76"
                editrawOption76()
            Case "profileBasicIDString77"
                editrawOption77()
            Case "profileBasicIDString78"
                editrawOption78()
            Case "profileBasicIDString79"
                editrawOption79()
            Case "profileBasicIDString80"
                editrawOption80()
        End Select
    End Sub
    Public Sub editVehicleENvelope()
        ' Same edit pattern as the other edit methods: the band at the current row is given to the
        ' editor, and ReadFromForm runs only on OK. Cancel leaves the list, the marker and the
        ' drawing unchanged.
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        Dim frm As New frmProfVehicleEnvelope
        frm.passedInClass = plotItems.plotProfiles(i)
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            ' Each edit shows the update marker before update() runs. In after-edit mode the
            ' marker stays visible after the redraw, until cmdUpdate or Plot to Layout hides it.
            showUpdateButton()
            update()
        End If
    End Sub
    Public Sub editTitles()
        ' Opened by cmdEdit_Click for FID "profileTitleInfo". It uses the same form as
        ' cmdTitles_Click, but on the existing band, so no new ID is taken.
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex

        Dim frm As New frmProfTitleInformation
        frm.passedInClass = plotItems.plotProfiles(i)
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' The base-settings editor is given plotType, and setuptabsforProfiles runs before the dialog
    ''' opens, so the tabs match the current plot type.
    ''' </summary>
    Public Sub editBaseSettings()
        ' Opened by cmdEdit_Click for FID "ProfileBaseSettings". cmdDeleteLine_Click refuses to
        ' delete this row, so the band is changed through this editor rather than replaced.
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex

        Dim frm As New frmProfBasics
        frm.passedInClass = plotItems.plotProfiles(i)
        frm.plotType = plotType
        frm.setuptabsforProfiles()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub

    Public Sub editPlotChainages()
        ' Opened for FID "ProfileCh". The member is spelled passedinClass here and passedInClass
        ' elsewhere; VB identifiers ignore case, so both name the same member.
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        Dim frm As New frmProfChainages
        frm.passedinClass = plotItems.plotProfiles(i)

        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub

    ''' <summary>
    ''' The Chainages button, shown as "Stations" for imperial units, opens the rawOption42
    ''' section-lines dialog. It does not open frmProfChainages; editPlotChainages uses that form
    ''' only when editing "ProfileCh" rows.
    ''' </summary>
    Private Sub cmdChainages_Click(sender As Object, e As EventArgs) Handles cmdChainages.Click
        ' rawOption42 adds a new band, so each click appends another section-lines band rather
        ' than editing an existing one.
        rawOption42()
    End Sub

    ''' <summary>
    ''' Under Option Compare Text these Case tests ignore case. The Load handler sets the text to
    ''' "Update after edit", which therefore matches "Update After Edit". Load also removes "Dynamic
    ''' Update" from the list, so from the UI only the manual and after-edit branches are reachable.
    ''' In manual mode nothing is raised, and cmdUpdate stays visible as the sign that the drawing
    ''' is out of date.
    ''' </summary>
    Public Sub update()
        ' The branch depends only on the combo's current text. A change to cboUpdateMethod
        ' therefore takes effect on the next change to the list, with no other state to reset.
        Select Case cboUpdateMethod.Text
            ' Manual mode matches this empty Case and leaves the Select with no redraw. Any text
            ' not listed here falls through the same way.
            Case "Manual Update"
            Case "Dynamic Update"
                RaiseEvent doThePlotting()
            Case "Update After Edit"
                RaiseEvent doThePlotting()
        End Select
    End Sub
    ''' <summary>
    ''' moveup and movedown return False at the ends of the list, and then nothing is redrawn. On
    ''' success the grid is rebuilt, which drops the selection. The selection is then moved to the
    ''' band's new row, so repeated clicks keep moving the same band. The Try ignores a row index
    ''' that is not in the rebuilt grid.
    ''' </summary>
    Private Sub cmdUP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUP.Click
        ' Example: for the band at row 3, moveup(3) moves it to row 2, the grid is rebuilt, i
        ' becomes 2 and row 2 is selected. The next click then acts on the same band.
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        If plotItems.moveup(i) Then
            Me.plotItems.writetogrid(flexProfilePlotting)
            i = i - 1
            Try
                flexProfilePlotting.CurrentCell = flexProfilePlotting.Rows(i).Cells(0)
            Catch ex As Exception
            End Try
            showUpdateButton()
            update()
        End If
    End Sub
    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        ' Mirror of cmdUP_Click. For row 3, a successful movedown(3) makes i 4 and selects row 4,
        ' so the selection follows the band downward.
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        If plotItems.movedown(i) Then
            Me.plotItems.writetogrid(flexProfilePlotting)
            i = i + 1
            Try
                flexProfilePlotting.CurrentCell = flexProfilePlotting.Rows(i).Cells(0)
            Catch ex As Exception
            End Try
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' The base-settings row can never be deleted from this dialog. The plot buttons therefore
    ''' treat a list of one row as empty.
    ''' </summary>
    Private Sub cmdDeleteLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteLine.Click
        ' The index goes straight to matchFid and delete. Unlike cmdEdit_Click, no checkrow test
        ' is made first.
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        ' matchFid is tested before delete, so base settings are refused even though delete itself
        ' might accept them.
        If plotItems.matchFid(i, "ProfileBaseSettings") Then
            MsgBox("Error. Cannot delete Basic Settings", , "Civil Site Design")
        Else
            ' When delete returns False, the grid, the marker and the drawing are left as they
            ' were.
            If plotItems.delete(i) Then
                Me.plotItems.writetogrid(flexProfilePlotting)
                showUpdateButton()
                update()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the list and sets DialogResult. On a form shown modally, setting DialogResult closes
    ''' it.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' save is called here with no file name; cmdSaveAs_Click passes an explicit name to the
        ' same method. OK raises no doThePlotting, so the drawing stays as last drawn even if the
        ' update marker is showing.
        Me.plotItems.save()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' The levels editor needs roadlist and codeNameList, so they must be set on this form before
    ''' any levels band is edited.
    ''' </summary>
    Public Sub editVC()
        ' Opened for FID "ProfileVC". roadlist, codeNameList and plotType are copied to the form
        ' before it is shown. If the host never set the two arrays, the form receives Nothing for
        ' them.
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        Dim frm As New frmProfLevels
        frm.passedInClass = plotItems.plotProfiles(i)
        frm.roadList = roadlist
        frm.codeNameList = codeNameList
        frm.plotType = plotType
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Adds a new levels band. An ID is taken only after OK, so cancelling uses none from the
    ''' counter. The form gets the same road and code-name lists as editVC. Any exception from the
    ''' dialog or the add is reported through debugPrintException and does not reach the form, so
    ''' the list is left as it was before the failing step.
    ''' </summary>
    Private Sub cmdVC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVC.Click
        Dim frm As New frmProfLevels
        frm.passedInClass = New clsfrmProfLevels
        frm.plotType = plotType
        frm.roadList = roadlist
        frm.codeNameList = codeNameList

        Try
            If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
                frm.ReadFromForm()
                ' The ID is assigned after ReadFromForm, so a value set while the form is read
                ' back cannot replace it.
                frm.passedInClass.txtIDrawingID = getNextPlotItemID()
                plotItems.plotProfilesAdd(frm.passedInClass)
                plotItems.writetogrid(flexProfilePlotting)
                showUpdateButton()
                update()
            End If
        Catch ex As System.Exception
            ' If the exception comes after getNextPlotItemID, the counter file has already moved
            ' on by 20, so that ID is skipped. Of all the add methods, only this one catches
            ' exceptions.
            debugPrintException(ex)
        End Try

    End Sub
    Public Sub editComment()
        ' Opened by cmdEdit_Click for FID "ProfileREM".
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        Dim frm As New frmProfComment
        frm.passedInClass = plotItems.plotProfiles(i)

        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Same add pattern as cmdVC_Click, without the exception handler.
    ''' </summary>
    Private Sub cmdComment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdComment.Click
        ' Unlike the banded classes built from zdat.plotFormatProfiles, clsfrmProfComment is
        ' created with no arguments, and its ID is stored on the item itself.
        Dim frm As New frmProfComment
        frm.passedInClass = New clsfrmProfComment
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedInClass.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedInClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub

    Public Sub editBlank()
        ' Opened by cmdEdit_Click for FID "profileBlank".
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        Dim frm As New frmProfBlankBand
        frm.passedInClass = plotItems.plotProfiles(i)

        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' For the bands built with zdat.plotFormatProfiles the ID is stored on .data.txtIDrawingID.
    ''' For the levels, comment and envelope classes it is stored on the item itself.
    ''' </summary>
    Private Sub cmdBlankBand_Click(sender As Object, e As EventArgs) Handles cmdBlankBand.Click
        Dim frm As New frmProfBlankBand
        ' The blank band is built from zdat.plotFormatProfiles. Every schematic and raw-option
        ' band gets the same argument, and cmdLoadStyle_Click passes it to plotItems.read as well.
        frm.passedInClass = New clsfrmProfBlankBand(zdat.plotFormatProfiles)
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedInClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedInClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub

    ''' <summary>
    ''' The list is saved before the count check, so a refused plot still stores the current list.
    ''' The update marker is hidden here, because plotting to the layout also brings the drawing up
    ''' to date.
    ''' </summary>
    Private Sub cmdPlotToLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlotToLayout.Click
        cmdUpdate.Visible = False
        plotItems.save()
        ' One row or fewer means nothing but a single band, such as base settings, so there is
        ' nothing worth plotting.
        If plotItems.plotProfiles.Count <= 1 Then
            MsgBox("Please add items to plot", , "Civil Site Design")
            Exit Sub
        End If
        RaiseEvent plotToLayout()
    End Sub
    ''' <summary>
    ''' Hands out band IDs from a counter kept in txtIDrawingID.txt in the data folder, so IDs keep
    ''' rising across sessions and across every profile list, not just this one. The first call,
    ''' when there is no file, returns 0. After that each call returns the stored value plus 20 and
    ''' writes it back. Example: the file holds 40, the call returns 60, and the file then holds 60.
    ''' Val reads a first line with no leading number as 0, so the next ID becomes 20.
    ''' </summary>
    Function getNextPlotItemID() As Integer
        ' startid is both the value returned and the value written back to the file.
        Dim startid As Integer
        ' datafolder goes through pbFixed here, while the layer-prefix and Profiles paths join
        ' datafolder directly.
        Dim filepath As String = pbFixed(zdat.filePaths.datafolder) & "txtIDrawingID.txt"

        If PBFileExists(filepath) = False Then
            startid = 0
        Else
            Dim lines As String() = System.IO.File.ReadAllLines(filepath)
            ' Only the first line is read, and anything after it in the file is ignored.
            startid = Val(lines(0)) + 20
        End If

        ' The file is rewritten before the ID is returned. An ID is used up even if the caller
        ' later drops the band.
        Dim stringToWrite() As String = New String() {startid.ToString}
        ' WriteAllLines replaces the whole file with this one line on every call.
        System.IO.File.WriteAllLines(filepath, stringToWrite)
        getNextPlotItemID = startid
    End Function
    Private Sub cmdTitles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTitles.Click
        ' Adds a title band; later edits go through editTitles for FID "profileTitleInfo". This
        ' band's ID is stored on .data, not on the item.
        Dim frm As New frmProfTitleInformation
        frm.passedInClass = New clsFrmProfTitleInformation(zdat.plotFormatProfiles)
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedInClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedInClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub

    ''' <summary>
    ''' Used in manual mode, or after any change has shown this button. The button is hidden before
    ''' the count check, so a refused update also clears the marker.
    ''' </summary>
    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        cmdUpdate.Visible = False
        plotItems.save()
        If plotItems.plotProfiles.Count <= 1 Then
            MsgBox("Please add items to plot", , "Civil Site Design")
            Exit Sub
        End If

        ' Apart from cmdFile_Click in mode ALL, this is the only way to redraw while in manual
        ' mode.
        RaiseEvent doThePlotting()
    End Sub
    ''' <summary>
    ''' Every add except cmdBasics_Click, and every edit, move, delete and style load, calls this
    ''' before update(). The marker is hidden again only by cmdUpdate_Click, by
    ''' cmdPlotToLayout_Click, and by cmdFile_Click when the mode is ALL.
    ''' </summary>
    Sub showUpdateButton()
        cmdUpdate.Visible = True
    End Sub
    ''' <summary>
    ''' Adds a vehicle-envelope band, which is edited later through editVehicleENvelope for FID
    ''' "ProfileVehicleENvelope". Its ID goes on the item itself.
    ''' </summary>
    Private Sub cmdEnvelope_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New frmProfVehicleEnvelope
        frm.passedInClass = New clsfrmProfVehicleEnvelope
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedInClass.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedInClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()

        End If
    End Sub

    ''' <summary>
    ''' The prefix is kept in zdat.PlottingLayerPrefix and written as the only line of
    ''' ProfLayerPrefix.txt, so the next session's readLayerPrefix loads it. Nothing is written on
    ''' Cancel.
    ''' </summary>
    Private Sub cmdLayerPrefix_Click(sender As Object, e As EventArgs) Handles cmdLayerPrefix.Click
        Dim frm As New frmProfSetLayerPrefix
        ' The dialog opens showing the prefix now in use, so OK with no change writes the same
        ' value back.
        frm.txtSLayerPrefix.Text = zdat.PlottingLayerPrefix
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            ' zdat is updated before the file is written, so the new prefix is already in use for
            ' this session even if the write then fails.
            zdat.PlottingLayerPrefix = frm.txtSLayerPrefix.Text
            ' Changing the prefix neither shows the update marker nor redraws. The new prefix is
            ' used on the next plot.
            lblLayerPrefix.Text = zdat.PlottingLayerPrefix
            Dim PlottingLayerdata As New List(Of String)
            ' datafolder is joined directly to the file name here, so it must end with a path
            ' separator.
            Dim file As String = zdat.filePaths.datafolder & "ProfLayerPrefix.txt"
            PlottingLayerdata.Add(zdat.PlottingLayerPrefix)
            System.IO.File.WriteAllLines(file, PlottingLayerdata.ToArray())
        End If
    End Sub
    ''' <summary>
    ''' With no prefix file, the prefix is an empty string. With a file, only the first line is
    ''' used.
    ''' </summary>
    Sub readLayerPrefix()
        Dim file As String = zdat.filePaths.datafolder & "ProfLayerPrefix.txt"
        If PBFileExists(file) = False Then
            zdat.PlottingLayerPrefix = ""
        Else
            Dim ReadLine = System.IO.File.ReadAllLines(file)
            ' A file that exists but is empty gives zero lines and so an empty prefix, the same as
            ' having no file.
            If ReadLine.Length > 0 Then zdat.PlottingLayerPrefix = ReadLine(0) Else zdat.PlottingLayerPrefix = ""
        End If
        lblLayerPrefix.Text = zdat.PlottingLayerPrefix
    End Sub
    ''' <summary>
    ''' Writes the whole band list as a *.profileplt style file in the common folder. A blank name
    ''' means the dialog was cancelled.
    ''' </summary>
    Private Sub cmdSaveAs_Click(sender As Object, e As EventArgs) Handles cmdSaveAs.Click
        ' defName is both the default file name and the extension in the filter, so the filter
        ' becomes "Profile Plotting|*.profileplt".
        Dim defName As String = "profileplt"
        Dim ftype As String = "Profile Plotting"
        Dim earg As String = "ProfilePlot"
        Dim fldr As String = zdat.filePaths.commonFolder
        Dim Title As String = "Save Profile Plot Style"

        Dim fname As String = sFD(fldr, defName, ftype & "|*." & defName, earg, Title)
        ' Because of Trim, a name made only of spaces also counts as cancelled.
        If Trim(fname) = "" Then
            Exit Sub
        End If
        ' Saving a style only writes a file. It does not change the list, the marker or the
        ' drawing.
        Me.plotItems.save(fname)
    End Sub

    ''' <summary>
    ''' Replaces the list with the bands in the chosen style file. CurrentCell is set to row 0 so
    ''' that the edit and move buttons have a current row. The Try ignores the case where the grid
    ''' has no rows.
    ''' </summary>
    Private Sub cmdLoadStyle_Click(sender As Object, e As EventArgs) Handles cmdLoadStyle.Click
        Dim defName As String = "profileplt"
        Dim ftype As String = "Profile Plotting"
        Dim earg As String = "ProfilePlot"
        Dim fldr As String = zdat.filePaths.commonFolder
        Dim Title As String = "Load Profile Plot Style"
        Dim fname As String
        ' The filter is built the same way as in cmdSaveAs_Click, so load and save use the same
        ' *.profileplt pattern.
        fname = oFD(zdat.filePaths.commonFolder, defName, ftype & "|*." & defName, "Load Profile Plot Style")
        If Trim(fname) = "" Then
            Exit Sub
        End If
        Me.plotItems.read(fname, zdat.plotFormatProfiles)
        Try
            flexProfilePlotting.CurrentCell = flexProfilePlotting.Rows(0).Cells(0)
        Catch ex As Exception
        End Try

        Me.plotItems.writetogrid(flexProfilePlotting)
        ' A loaded style always shows the update marker, since the drawing no longer matches the
        ' list.
        Me.showUpdateButton()
        ' update() runs after the marker is shown. In after-edit mode the loaded style is drawn at
        ' once; in manual mode only the marker appears.
        update()
    End Sub

    Private Sub flexProfilePlotting_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexProfilePlotting.CellDoubleClick
        ' The double-click arguments are passed on, but cmdEdit_Click ignores both and works from
        ' the current cell.
        cmdEdit_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Plots to the layout named layoutName, then saves it as Prof-&lt;roadName&gt;.dwg under the
    ''' data folder's Profiles subfolder. The page mode is forced to "ALL" for the save, and the host is told
    ''' about the change, so the saved drawing holds every page. After the save the previous mode is
    ''' put back.
    ''' </summary>
    Private Sub cmdFile_Click(sender As Object, e As EventArgs) Handles cmdFile.Click
        ' Example: a stored mode of "all" becomes "ALL", and the drawing is saved with no mode
        ' change. Any other value, say "x", is held here as "X", switched to ALL for the save, and
        ' then put back as "X".
        Dim pageMode As String = UCase(Me.pageSetting.mode)
        Select Case pageMode
            ' A pending update is drawn first only when the mode is already ALL. In the other case
            ' the plotSettingModeChange event below is what asks the host to redraw.
            Case "ALL"
                ' Testing Visible avoids a redraw when the drawing already matches the list.
                If cmdUpdate.Visible = True Then
                    cmdUpdate.Visible = False
                    RaiseEvent doThePlotting()
                End If
        End Select
        ' On this path cmdUpdate is left as it is, so a pending marker stays visible after the
        ' save.
        If UCase(pageMode) <> "ALL" Then
            pageSetting.mode = "ALL"
            RaiseEvent plotSettingModeChange()
        End If
        ' svubs first holds the folder and is then reused for the full file path.
        Dim svubs As String = zdat.filePaths.datafolder & "Profiles"
        ' CreateDirectory does nothing if the Profiles folder already exists, so it is fine to
        ' call on every save.
        My.Computer.FileSystem().CreateDirectory(svubs)
        ' Example: roadName "North" gives datafolder & "Profiles\Prof-North.dwg". A later save for
        ' the same road uses the same name.
        svubs = zdat.filePaths.datafolder & "Profiles\Prof-" & Me.roadName & ".dwg"
        ' plotToLayout is raised before saveLayout, and RaiseEvent waits for the handlers, so the
        ' layout already holds the bands when it is written. Unlike cmdPlotToLayout_Click, this
        ' path makes no row-count check and does not save the list first.
        RaiseEvent plotToLayout()
        Call clsACW.saveLayout(Me.layoutName, svubs)
        MsgBox("Drawing saved to " & svubs, , "Civil Site Design")
        ' pageMode still holds the upper-cased mode from the start of this handler. The value put
        ' back is therefore upper case even if it was stored in another case.
        If UCase(pageMode) <> "ALL" Then
            pageSetting.mode = pageMode
            RaiseEvent plotSettingModeChange()
        End If
    End Sub
    ''' <summary>
    ''' Called from cboOptions_SelectedIndexChanged, not from a button. initialise and writeToForm
    ''' fill the dialog from passedinClass before it is shown. All the add methods below follow this
    ''' pattern: new item, fill the form, show it, and only on OK assign the next ID, append, redraw
    ''' the grid and mark for update.
    ''' </summary>
    Private Sub cmdVCSchematic_Click(sender As Object, e As EventArgs)

        Dim frm As New frmProfVCDrawInBands
        frm.passedinClass = New clsFrmProfVCSchematic25(zdat.plotFormatProfiles)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub

    ''' <summary>
    ''' Opened for FID "ProfileSchematic". initialise and writeToForm fill the form from the
    ''' existing band, so the dialog shows its current values.
    ''' </summary>
    Public Sub editVCSchematic()
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        Dim frm As New frmProfVCDrawInBands
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub

    ''' <summary>
    ''' Adds a superelevation schematic band with frmProfSuper. It is reached from the "Super
    ''' Elevation Schematic" entry in cboOptions.
    ''' </summary>
    Private Sub cmdSuperSchematic_Click(sender As Object, e As EventArgs)

        Dim frm As New frmProfSuper
        frm.passedinClass = New clsfrmProfSuper26(zdat.plotFormatProfiles)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened by cmdEdit_Click for FID "ProfileSuperSchematic"; no new ID is taken.
    ''' </summary>
    Public Sub editSuperSchematic()
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        Dim frm As New frmProfSuper
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub

    ''' <summary>
    ''' Adds a horizontal geometry band with frmProfHorizontalInBands. It is reached from the
    ''' "Geometry Schematic" entry in cboOptions.
    ''' </summary>
    Private Sub cmdHGeomSchematic_Click(sender As Object, e As EventArgs)

        Dim frm As New frmProfHorizontalInBands
        frm.passedinClass = New clsfrmprofHGeom27(zdat.plotFormatProfiles)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub

    ''' <summary>
    ''' Opened by cmdEdit_Click for FID "ProfileHGEOMSchematic"; the band keeps its existing ID.
    ''' </summary>
    Public Sub editHGeomSchematic()
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        Dim frm As New frmProfHorizontalInBands
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' The leading " " entry is needed: it is the neutral value cboOptions_SelectedIndexChanged
    ''' resets to after each pick.
    ''' </summary>
    Sub fillOptionsCombo()
        ' Each text here must match a Case in cboOptions_SelectedIndexChanged, letter case apart.
        ' Otherwise picking it does nothing but reset the combo.
        Dim a As New List(Of String)
        a.Add(" ")
        a.Add("VC Schematic")
        a.Add("Super Elevation Schematic")
        a.Add("Geometry Schematic")
        a.Add("Add Plan Viewport")
        a.Add("Elevation Data")

        Me.cboOptions.Items.AddRange(a.ToArray())

    End Sub
    ''' <summary>
    ''' Re-entry flag for cboOptions_SelectedIndexChanged. That handler sets it to True on entry and
    ''' back to False as its last step.
    ''' </summary>
    Public ignoreEvents As Boolean
    ''' <summary>
    ''' Only its mode is used, by cmdFile_Click, which reads it and may change it. The host must set
    ''' it before the save-to-file button is used.
    ''' </summary>
    Public pageSetting As clsfrmXsectPlotPageParam
    ''' <summary>
    ''' Used only by cmdFile_Click, as the layout that clsACW.saveLayout writes out.
    ''' </summary>
    Public layoutName As String
    ''' <summary>
    ''' Used for the saved drawing's file name in cmdFile_Click, and handed to the section-lines
    ''' forms.
    ''' </summary>
    Public roadName As String
    ''' <summary>
    ''' Picking an entry adds a band, and the combo then resets to " ". That reset fires this
    ''' handler again, and the ignoreEvents guard turns the second call into a no-op. Without the
    ''' guard, the " " pass would run the Select again for nothing. The reset works only because
    ''' fillOptionsCombo adds " " as an item and the combo is DropDownList, which accepts only text
    ''' that matches an item. Only the six texts added in fillOptionsCombo can be picked here; the
    ''' other Case texts match only if more items are added to the combo.
    ''' </summary>
    Private Sub cboOptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboOptions.SelectedIndexChanged
        If ignoreEvents = True Then Exit Sub
        ignoreEvents = True
        ' The text is compared, not SelectedIndex, so the order of entries in fillOptionsCombo
        ' does not matter.
        Select Case cboOptions.Text
            Case "VC Schematic"
                Call cmdVCSchematic_Click(sender, e)
            Case "Super Elevation Schematic"
                Call cmdSuperSchematic_Click(sender, e)
            Case "Geometry Schematic"
                Call cmdHGeomSchematic_Click(sender, e)
            Case "Add Plan Viewport"
                addPlanViewport()
            Case "Elevation Data"
                Call rawOption41()
            Case "Sample Sections"
                Call rawOption42()
            Case "Option 43"
                Call rawOption43()
            Case "Option 44"
                Call rawOption44()
            Case "Option 45"
                Call rawOption45()
            Case "Option 46"
                Call rawOption46()
            Case "Option 47"
                Call rawOption47()
            Case "Option 48"
                Call rawOption48()
            Case "Option 49"
                Call rawOption49()
            Case "Option 50"
                Call rawOption50()
            Case "Option 51"
                Call rawOption51()
            Case "Option 52"
                Call rawOption52()
            Case "Option 53"
                Call rawOption53()
            Case "Option 54"
                Call rawOption54()
            Case "Option 55"
                Call rawOption55()
            Case "Option 56"
                Call rawOption56()
            Case "Option 57"
                Call rawOption57()
            Case "Option 58"
                Call rawOption58()
            Case "Option 59"
                Call rawOption59()
            Case "Option 60"
                Call rawOption60()
            Case "Option 61"
                Call rawOption61()
            Case "Option 62"
                Call rawOption62()
            Case "Option 63"
                Call rawOption63()
            Case "Option 64"
                Call rawOption64()
            Case "Option 65"
                Call rawOption65()
            Case "Option 66"
                Call rawOption66()
            Case "Option 67"
                Call rawOption67()
            Case "Option 68"
                Call rawOption68()
            Case "Option 69"
                Call rawOption69()
            Case "Option 70"
                Call rawOption70()
            Case "Option 71"
                Call rawOption71()
            Case "Option 72"
                Call rawOption72()
            Case "Option 73"
                Call rawOption73()
            Case "Option 74"
                Call rawOption74()
            Case "Option 75"
                Call rawOption75()
            Case "Option 76"
                Call rawOption76()
            Case "Option 77"
                Call rawOption77()
            Case "Option 78"
                Call rawOption78()
            Case "Option 79"
                Call rawOption79()
            Case "Option 80"
                Call rawOption80()

        End Select
        ' The reset runs after the dialog closes, whether the user chose OK or Cancel. The same
        ' entry can then be picked again at once, because SelectedIndexChanged does not fire for
        ' an entry that is already selected.
        cboOptions.Text = " "
        ignoreEvents = False
    End Sub

    ''' <summary>
    ''' Adds a plan viewport band. Its rows carry FID "profileViewPort40" and are edited through
    ''' editPlanViewport.
    ''' </summary>
    Sub addPlanViewport()
        ' Same add pattern as the schematic bands, using frmProfPlanViewport and
        ' clsProfileViewport40. The ID is stored on .data.
        Dim frm As New frmProfPlanViewport
        frm.passedinClass = New clsProfileViewport40(zdat.plotFormatProfiles)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    Public Sub editPlanViewport()
        Dim frm As New frmProfPlanViewport
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub

#Region "raw options"
    ''' <summary>
    ''' Each rawOptionNN adds one band of its own type, and editrawOptionNN edits the band in the
    ''' current row. The two are linked through the FID switch in cmdEdit_Click and the text switch
    ''' in cboOptions_SelectedIndexChanged. A new option needs entries in both places.
    ''' </summary>
    Sub rawOption41()

        ' Reached from the "Elevation Data" entry in cboOptions. The band is built with
        ' frmProfElevations41 and clsProfileElevations41.
        Dim frm As New frmProfElevations41
        frm.passedinClass = New clsProfileElevations41(zdat.plotFormatProfiles)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub

    ''' <summary>
    ''' Opened by cmdEdit_Click for FID "profileElevationUS41"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption41()
        Dim frm As New frmProfElevations41
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub

    ''' <summary>
    ''' The section-lines form is given roadName before initialise runs. The same happens in
    ''' editrawOption42.
    ''' </summary>
    Sub rawOption42()


        ' Reached from the Chainages button and from the "Sample Sections" text in cboOptions.
        Dim frm As New frmProfSectionLines42
        frm.passedinClass = New clsProfSections42(zdat.plotFormatProfiles)
        frm.roadname = Me.roadName
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub

    ''' <summary>
    ''' Opened for FID "profileSectionListUS42". roadName is set again here because each edit
    ''' creates a new form.
    ''' </summary>
    Public Sub editrawOption42()
        Dim frm As New frmProfSectionLines42
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.roadname = Me.roadName
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    Sub rawOption43()

        ' Option 43 builds a clsfrmProfilePlotChainageSelection band with frmProfRaw43. Options 44
        ' to 80 use clsrawNN with the matching frmProfRawNN instead.
        Dim frm As New frmProfRaw43

        frm.passedinClass = New clsfrmProfilePlotChainageSelection(zdat.plotFormatProfiles)

        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened by cmdEdit_Click for FID "profileBasicIDString43"; the band keeps its existing ID.
    ''' </summary>
    Public Sub editrawOption43()
        Dim frm As New frmProfRaw43
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches the "Option 44" text in cboOptions. It builds a clsraw44 band and takes an ID and
    ''' appends the band only on OK.
    ''' </summary>
    Sub rawOption44()

        Dim frm As New frmProfRaw44

        frm.passedinClass = New clsraw44(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' cmdEdit_Click opens this for FID "profileBasicIDString44". No new ID is taken.
    ''' </summary>
    Public Sub editrawOption44()
        Dim frm As New frmProfRaw44
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 45". Example: if the counter file holds 100, this band gets ID 120.
    ''' </summary>
    Sub rawOption45()

        Dim frm As New frmProfRaw45

        frm.passedinClass = New clsraw45(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString45"; the edited band keeps the ID it was given when
    ''' added.
    ''' </summary>
    Public Sub editrawOption45()
        Dim frm As New frmProfRaw45
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 46" and adds a clsraw46 band through frmProfRaw46.
    ''' </summary>
    Sub rawOption46()

        Dim frm As New frmProfRaw46

        frm.passedinClass = New clsraw46(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString46". Cancel leaves the band as it was.
    ''' </summary>
    Public Sub editrawOption46()
        Dim frm As New frmProfRaw46
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 47" and adds a clsraw47 band through frmProfRaw47.
    ''' </summary>
    Sub rawOption47()

        Dim frm As New frmProfRaw47

        frm.passedinClass = New clsraw47(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString47"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption47()
        Dim frm As New frmProfRaw47
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 48" and adds a clsraw48 band through frmProfRaw48.
    ''' </summary>
    Sub rawOption48()

        Dim frm As New frmProfRaw48

        frm.passedinClass = New clsraw48(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString48"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption48()
        Dim frm As New frmProfRaw48
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 49" and adds a clsraw49 band through frmProfRaw49.
    ''' </summary>
    Sub rawOption49()

        Dim frm As New frmProfRaw49

        frm.passedinClass = New clsraw49(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString49"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption49()
        Dim frm As New frmProfRaw49
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 50" and adds a clsraw50 band through frmProfRaw50.
    ''' </summary>
    Sub rawOption50()

        Dim frm As New frmProfRaw50

        frm.passedinClass = New clsraw50(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString50"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption50()
        Dim frm As New frmProfRaw50
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 51" and adds a clsraw51 band through frmProfRaw51.
    ''' </summary>
    Sub rawOption51()

        Dim frm As New frmProfRaw51

        frm.passedinClass = New clsraw51(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString51"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption51()
        Dim frm As New frmProfRaw51
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 52" and adds a clsraw52 band through frmProfRaw52.
    ''' </summary>
    Sub rawOption52()

        Dim frm As New frmProfRaw52

        frm.passedinClass = New clsraw52(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString52"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption52()
        Dim frm As New frmProfRaw52
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 53" and adds a clsraw53 band through frmProfRaw53.
    ''' </summary>
    Sub rawOption53()

        Dim frm As New frmProfRaw53

        frm.passedinClass = New clsraw53(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString53"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption53()
        Dim frm As New frmProfRaw53
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 54" and adds a clsraw54 band through frmProfRaw54.
    ''' </summary>
    Sub rawOption54()

        Dim frm As New frmProfRaw54

        frm.passedinClass = New clsraw54(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString54"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption54()
        Dim frm As New frmProfRaw54
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 55" and adds a clsraw55 band through frmProfRaw55.
    ''' </summary>
    Sub rawOption55()

        Dim frm As New frmProfRaw55

        frm.passedinClass = New clsraw55(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString55"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption55()
        Dim frm As New frmProfRaw55
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 56" and adds a clsraw56 band through frmProfRaw56.
    ''' </summary>
    Sub rawOption56()

        Dim frm As New frmProfRaw56

        frm.passedinClass = New clsraw56(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString56"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption56()
        Dim frm As New frmProfRaw56
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 57" and adds a clsraw57 band through frmProfRaw57.
    ''' </summary>
    Sub rawOption57()

        Dim frm As New frmProfRaw57

        frm.passedinClass = New clsraw57(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString57"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption57()
        Dim frm As New frmProfRaw57
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 58" and adds a clsraw58 band through frmProfRaw58.
    ''' </summary>
    Sub rawOption58()

        Dim frm As New frmProfRaw58

        frm.passedinClass = New clsraw58(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString58"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption58()
        Dim frm As New frmProfRaw58
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 59" and adds a clsraw59 band through frmProfRaw59.
    ''' </summary>
    Sub rawOption59()

        Dim frm As New frmProfRaw59

        frm.passedinClass = New clsraw59(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString59"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption59()
        Dim frm As New frmProfRaw59
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 60" and adds a clsraw60 band through frmProfRaw60.
    ''' </summary>
    Sub rawOption60()

        Dim frm As New frmProfRaw60

        frm.passedinClass = New clsraw60(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString60"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption60()
        Dim frm As New frmProfRaw60
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 61" and adds a clsraw61 band through frmProfRaw61.
    ''' </summary>
    Sub rawOption61()

        Dim frm As New frmProfRaw61

        frm.passedinClass = New clsraw61(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString61"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption61()
        Dim frm As New frmProfRaw61
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 62" and adds a clsraw62 band through frmProfRaw62.
    ''' </summary>
    Sub rawOption62()

        Dim frm As New frmProfRaw62


        frm.passedinClass = New clsraw62(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString62"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption62()
        Dim frm As New frmProfRaw62
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 63" and adds a clsraw63 band through frmProfRaw63.
    ''' </summary>
    Sub rawOption63()

        Dim frm As New frmProfRaw63


        frm.passedinClass = New clsraw63(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString63"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption63()
        Dim frm As New frmProfRaw63
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 64" and adds a clsraw64 band through frmProfRaw64.
    ''' </summary>
    Sub rawOption64()

        Dim frm As New frmProfRaw64

        frm.passedinClass = New clsraw64(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString64"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption64()
        Dim frm As New frmProfRaw64
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 65" and adds a clsraw65 band through frmProfRaw65.
    ''' </summary>
    Sub rawOption65()

        Dim frm As New frmProfRaw65

        frm.passedinClass = New clsraw65(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString65"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption65()
        Dim frm As New frmProfRaw65
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 66" and adds a clsraw66 band through frmProfRaw66.
    ''' </summary>
    Sub rawOption66()


        Dim frm As New frmProfRaw66

        frm.passedinClass = New clsraw66(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString66"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption66()

        Dim frm As New frmProfRaw66
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 67" and adds a clsraw67 band through frmProfRaw67.
    ''' </summary>
    Sub rawOption67()

        Dim frm As New frmProfRaw67

        frm.passedinClass = New clsraw67(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString67"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption67()
        Dim frm As New frmProfRaw67
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 68" and adds a clsraw68 band through frmProfRaw68.
    ''' </summary>
    Sub rawOption68()

        Dim frm As New frmProfRaw68

        frm.passedinClass = New clsraw68(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString68"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption68()
        Dim frm As New frmProfRaw68
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 69" and adds a clsraw69 band through frmProfRaw69.
    ''' </summary>
    Sub rawOption69()

        Dim frm As New frmProfRaw69

        frm.passedinClass = New clsraw69(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString69"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption69()
        Dim frm As New frmProfRaw69
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 70" and adds a clsraw70 band through frmProfRaw70.
    ''' </summary>
    Sub rawOption70()

        Dim frm As New frmProfRaw70

        frm.passedinClass = New clsraw70(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString70"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption70()
        Dim frm As New frmProfRaw70
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 71" and adds a clsraw71 band through frmProfRaw71.
    ''' </summary>
    Sub rawOption71()

        Dim frm As New frmProfRaw71

        frm.passedinClass = New clsraw71(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString71"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption71()
        Dim frm As New frmProfRaw71
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 72" and adds a clsraw72 band through frmProfRaw72.
    ''' </summary>
    Sub rawOption72()

        Dim frm As New frmProfRaw72

        frm.passedinClass = New clsraw72(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString72"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption72()
        Dim frm As New frmProfRaw72
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 73" and adds a clsraw73 band through frmProfRaw73.
    ''' </summary>
    Sub rawOption73()

        Dim frm As New frmProfRaw73

        frm.passedinClass = New clsraw73(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString73"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption73()
        Dim frm As New frmProfRaw73
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 74" and adds a clsraw74 band through frmProfRaw74.
    ''' </summary>
    Sub rawOption74()

        Dim frm As New frmProfRaw74

        frm.passedinClass = New clsraw74(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString74"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption74()
        Dim frm As New frmProfRaw74
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 75" and adds a clsraw75 band through frmProfRaw75.
    ''' </summary>
    Sub rawOption75()

        Dim frm As New frmProfRaw75

        frm.passedinClass = New clsraw75(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString75"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption75()
        Dim frm As New frmProfRaw75
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 76" and adds a clsraw76 band through frmProfRaw76.
    ''' </summary>
    Sub rawOption76()

        Dim frm As New frmProfRaw76


        frm.passedinClass = New clsraw76(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString76"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption76()
        Dim frm As New frmProfRaw76
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 77" and adds a clsraw77 band through frmProfRaw77.
    ''' </summary>
    Sub rawOption77()

        Dim frm As New frmProfRaw77


        frm.passedinClass = New clsraw77(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString77"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption77()
        Dim frm As New frmProfRaw77
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 78" and adds a clsraw78 band through frmProfRaw78.
    ''' </summary>
    Sub rawOption78()

        Dim frm As New frmProfRaw78

        frm.passedinClass = New clsraw78(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString78"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption78()
        Dim frm As New frmProfRaw78
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Matches "Option 79" and adds a clsraw79 band through frmProfRaw79.
    ''' </summary>
    Sub rawOption79()

        Dim frm As New frmProfRaw79

        frm.passedinClass = New clsraw79(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString79"; no new ID is taken.
    ''' </summary>
    Public Sub editrawOption79()
        Dim frm As New frmProfRaw79
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub

    ''' <summary>
    ''' Matches "Option 80", the last text in the cboOptions switch, and adds a clsraw80 band
    ''' through frmProfRaw80.
    ''' </summary>
    Sub rawOption80()

        Dim frm As New frmProfRaw80

        frm.passedinClass = New clsraw80(zdat.plotFormatProfiles)


        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            frm.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(frm.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Opened for FID "profileBasicIDString80", the last FID in the cmdEdit_Click switch. No new ID
    ''' is taken.
    ''' </summary>
    Public Sub editrawOption80()
        Dim frm As New frmProfRaw80
        Dim i As Integer = flexProfilePlotting.CurrentCell.RowIndex
        frm.passedinClass = plotItems.plotProfiles(i)
        frm.initialise()
        frm.writeToForm()
        If BricsCADSPApplication.ShowModalDialog(frm) = DialogResult.OK Then
            frm.ReadFromForm()
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub

#End Region
    Private Sub GroupBox2_Enter(sender As Object, e As EventArgs) Handles GroupBox2.Enter

    End Sub
End Class
