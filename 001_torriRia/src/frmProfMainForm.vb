' Lets the user build, order and edit a list of profile plot items, held in plotItems and shown in
' the flexProfilePlotting grid, and then hands the plotting itself to whoever handles
' doThePlotting. Each add button opens a modal editor on a new item. On OK it gives the item the
' next ID from a counter file, appends it and refreshes the grid. Each edit routine opens the
' matching editor on the selected item instead. After any change the Update button is shown and
' update() may replot at once, depending on the combo box. Option Compare Text makes every string
' comparison here case-insensitive, and the FID and update-method matches rely on that.
Option Compare Text
Imports Bricscad.ApplicationServices.Application

Public Class frmProfMainForm
    ''' <summary>
    ''' Passed on to the base-settings and levels editors; it is not read anywhere else in this
    ''' form.
    ''' </summary>
    Public plotType As String


    ''' <summary>
    ''' Raised only by the plot and update buttons, after plotItems has been saved, and only when
    ''' there is more than one item; the drawing is done by the subscriber.
    ''' </summary>
    Public Event doThePlotting()
    Sub New()

        InitializeComponent()

    End Sub
    Public Sub setupcaptions()
        ' The chainages button caption comes from zdat.variableItems, with "Chainages" passed as
        ' the second argument; the rest of the form is then handed to belvetecTrans.evaluateForm.
        cmdChainages.Text = zdat.variableItems.returnString(9, "Chainages")

        belvetecTrans.evaluateForm(Me, True)

    End Sub
    ''' <summary>
    ''' The list behind the grid. This form never creates it, so it must be assigned before the form
    ''' loads.
    ''' </summary>
    Public plotItems As clsMultiPlottingInputData

    ''' <summary>
    ''' Order matters here: captions, then the stored items, then a guaranteed base-settings item,
    ''' then the grid, the update-method choices and the layer prefix, and finally one plot run.
    ''' </summary>
    Private Sub frmProfMainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setupcaptions()

        ' get the plotitems
        plotItems.read("")
        ' Every list is kept with a "ProfileBaseSettings" item, because deleting and re-adding it
        ' are both refused elsewhere; a fresh default one is added when the stored data has none.
        If plotItems.contains("ProfileBaseSettings") = False Then
            ''don't have basic settings, so get them.
            Dim profBasicsInputdata As New clsfrmProfBasics
            plotItems.plotProfilesAdd(profBasicsInputdata)


        End If


        plotItems.writetogrid(flexProfilePlotting)
        cboUpdateMethod.Items.Clear()
        cboUpdateMethod.Items.Add("Manual Update")
        cboUpdateMethod.Items.Add("Update after edit")
        ' Default mode; under Option Compare Text this matches the "Update After Edit" case in
        ' update(), so edits replot straight away.
        cboUpdateMethod.Text = "Update after edit"

        readLayerPrefix()
        ' Runs the same save-and-plot path as the button, so opening the form plots at once
        ' whenever more than the base settings exist.
        cmdPlotToLayout_Click(New Object, New EventArgs)
    End Sub
    ''' <summary>
    ''' Refuses a second base-settings item; otherwise adds a new one the same way the other add
    ''' buttons do, but without assigning a drawing ID.
    ''' </summary>
    Private Sub cmdBasics_Click(sender As Object, e As EventArgs)

        ' check if existing basic settings is present
        If plotItems.contains("ProfileBaseSettings") = True Then

            MsgBox("There is already a Basic Setting.  Please use Edit", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        Dim frmBasics As New frmProfBasics
        frmBasics.passedInClass = New clsfrmProfBasics
        ' ReadFromForm is called only on OK, so a cancelled dialog leaves the item untouched.
        Dim res As DialogResult = ShowModalDialog(frmBasics)
        If res = DialogResult.OK Then
            frmBasics.ReadFromForm()
            plotItems.plotProfilesAdd(frmBasics.passedInClass)

            ' display in the grid.
            plotItems.writetogrid(flexProfilePlotting)

        End If
    End Sub
    ''' <summary>
    ''' Opens the editor that fits the selected row's FID; double-clicking the grid also lands here.
    ''' </summary>
    Private Sub cmdEdit_Click(sender As Object, e As EventArgs) Handles cmdEdit.Click

        Dim selectedrow As Integer = flexProfilePlotting.CurrentCell.RowIndex
        ' Guards all the edit routines below, which read the current row again without checking it
        ' themselves.
        If plotItems.checkRow(selectedrow) = False Then
            MsgBox("Please select a valid row", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        ' Matching is case-insensitive, so "profileBlank" and "ProfileBlank" both reach editBlank;
        ' an FID not listed here does nothing.
        Select Case plotItems.plotProfiles(selectedrow).FID

            Case Is = "ProfileBaseSettings"
                editBaseSettings()
            Case Is = "ProfileCh"
                editPlotChainages()
            Case Is = "profileBlank"
                editBlank()
            Case Is = "ProfileREM"
                editComment()
            Case Is = "ProfileVC"
                editVC()
            Case Is = "profileTitleInfo"
                editTitles()
            Case Is = "ProfileVehicleENvelope"
                editVehicleENvelope()
        End Select

    End Sub
    ''' <summary>
    ''' The edit routines share one pattern: pass the selected item to its editor and, on OK,
    ''' refresh the grid and apply the update mode. The item is not stored back into plotItems
    ''' afterwards, so the grid shows whatever ReadFromForm changed on the object passed in.
    ''' </summary>
    Sub editVehicleENvelope()


        'get current row
        Dim selectedrow As Integer = flexProfilePlotting.CurrentCell.RowIndex
        Dim form1 As New frmProfVehicleEnvelope
        form1.passedInClass = plotItems.plotProfiles(selectedrow)
        Dim res As DialogResult = ShowModalDialog(form1)
        If res = DialogResult.OK Then
            form1.ReadFromForm()

            ' Grid refresh comes before update() so the user sees the edit even in Manual Update
            ' mode.
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If

    End Sub
    Sub editTitles()


        'get current row
        Dim selectedrow As Integer = flexProfilePlotting.CurrentCell.RowIndex
        Dim form1 As New frmProfTitleInformation
        form1.passedInClass = plotItems.plotProfiles(selectedrow)
        Dim res As DialogResult = ShowModalDialog(form1)
        If res = DialogResult.OK Then
            form1.ReadFromForm()

            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If

    End Sub
    ''' <summary>
    ''' Besides the item, the base-settings editor also receives plotType.
    ''' </summary>
    Sub editBaseSettings()


        'get current row
        Dim selectedrow As Integer = flexProfilePlotting.CurrentCell.RowIndex
        Dim form1 As New frmProfBasics
        form1.passedInClass = plotItems.plotProfiles(selectedrow)
        form1.plotType = plotType
        Dim res As DialogResult = ShowModalDialog(form1)
        If res = DialogResult.OK Then
            form1.ReadFromForm()

            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If

    End Sub
    ''' <summary>
    ''' Uses the passedinClass property of frmProfChainages, whose casing differs from most other
    ''' editors.
    ''' </summary>
    Sub editPlotChainages()

        'get current row
        Dim selectedrow As Integer = flexProfilePlotting.CurrentCell.RowIndex
        Dim form1 As New frmProfChainages
        form1.passedinClass = plotItems.plotProfiles(selectedrow)
        Dim res As DialogResult = ShowModalDialog(form1)
        If res = DialogResult.OK Then
            form1.ReadFromForm()

            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If

    End Sub
    ''' <summary>
    ''' Adds a new chainage item. The ID is drawn only after OK, so a cancelled dialog does not
    ''' advance the counter file.
    ''' </summary>
    Private Sub cmdChainages_Click(sender As Object, e As EventArgs) Handles cmdChainages.Click

        ' Do the marked Chainge
        Dim form1 As New frmProfChainages

        form1.passedinClass = New clsfrmProfChainages("")
        Dim res As DialogResult = ShowModalDialog(form1)

        If res = DialogResult.OK Then
            form1.ReadFromForm()
            ' get a new id, and update ids marked
            form1.passedinClass.data.txtIDrawingID = getNextPlotItemID()

            ' New items are appended at the end of the list; cmdUP and cmdDown change the order.
            plotItems.plotProfilesAdd(form1.passedinClass)
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()

        End If
    End Sub
    ''' <summary>
    ''' Replots after a change unless the mode is Manual Update. Text that matches none of the cases
    ''' also does nothing.
    ''' </summary>
    Sub update()

        Select Case cboUpdateMethod.Text

            Case Is = "Manual Update"
                ' do nothing
                Exit Sub
            Case Is = "Dynamic Update"
                cmdPlotToLayout_Click(New Object, New EventArgs)
            ' Example: the combo text "Update after edit" matches this case because Option Compare
            ' Text ignores case, so cmdPlotToLayout_Click runs.
            Case Is = "Update After Edit"

                cmdPlotToLayout_Click(New Object, New EventArgs)

        End Select
    End Sub
    ''' <summary>
    ''' moveUp returns True only when a move took place; only then is the grid rewritten and the
    ''' selection moved one row up to follow the item.
    ''' </summary>
    Private Sub cmdUP_Click(sender As Object, e As EventArgs) Handles cmdUP.Click
        Dim SelectedRow As Integer
        SelectedRow = flexProfilePlotting.CurrentCell.RowIndex
        If plotItems.moveUp(SelectedRow) = True Then
            plotItems.writetogrid(flexProfilePlotting)
            SelectedRow = SelectedRow - 1
            ' If the target row cannot be selected, the error is ignored and the grid keeps its
            ' own selection.
            Try
                flexProfilePlotting.CurrentCell = flexProfilePlotting.Rows(SelectedRow).Cells(0)
            Catch ex As Exception

            End Try

            showUpdateButton()
            update()
        End If

    End Sub

    ''' <summary>
    ''' Mirror of cmdUP_Click: on success the selection moves one row down.
    ''' </summary>
    Private Sub cmdDown_Click(sender As Object, e As EventArgs) Handles cmdDown.Click
        Dim SelectedRow As Integer

        SelectedRow = flexProfilePlotting.CurrentCell.RowIndex


        If plotItems.moveDown(SelectedRow) = True Then
            plotItems.writetogrid(flexProfilePlotting)
            SelectedRow = SelectedRow + 1
            Try
                flexProfilePlotting.CurrentCell = flexProfilePlotting.Rows(SelectedRow).Cells(0)
            Catch ex As Exception

            End Try
            showUpdateButton()
            update()
        End If

    End Sub

    Private Sub cmdDeleteLine_Click(sender As Object, e As EventArgs) Handles cmdDeleteLine.Click

        Dim SelectedRow As Integer = flexProfilePlotting.CurrentCell.RowIndex

        ' The base-settings row cannot be deleted, which keeps it in the list for plotting and
        ' editing.
        If plotItems.matchFid(SelectedRow, "ProfileBaseSettings") = True Then
            MsgBox("Error. Cannot delete Basic Settings", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        ' The grid is refreshed and a replot considered only when delete reports success.
        If plotItems.delete(SelectedRow) = True Then
            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If


    End Sub


    ''' <summary>
    ''' Saves the items and closes without raising doThePlotting.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' save the plotitems
        plotItems.save()

        Me.Close()
    End Sub
    ''' <summary>
    ''' Besides the item, the levels editor needs the road and code-name lists and plotType, all set
    ''' on this form by its caller.
    ''' </summary>
    Sub editVC()

        'get current row
        Dim selectedrow As Integer = flexProfilePlotting.CurrentCell.RowIndex
        Dim frmVC As New frmProfLevels
        frmVC.passedInClass = plotItems.plotProfiles(selectedrow)
        frmVC.roadList = roadlist
        frmVC.codeNameList = codeNameList
        frmVC.plotType = plotType
        Dim res As DialogResult = ShowModalDialog(frmVC)
        If res = DialogResult.OK Then
            frmVC.ReadFromForm()

            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Filled by the caller before use; passed unchanged to every levels editor.
    ''' </summary>
    Public codeNameList() As String
    Public roadlist() As String
    Private Sub cmdVC_Click(sender As Object, e As EventArgs) Handles cmdVC.Click
        Dim frmVC As New frmProfLevels
        frmVC.passedInClass = New clsfrmProfLevels
        frmVC.plotType = plotType
        frmVC.roadList = roadlist
        frmVC.codeNameList = codeNameList
        ' Any exception from the dialog through to the replot is passed to debugPrintException
        ' rather than raised to the caller.
        Try

            Dim res As DialogResult = ShowModalDialog(frmVC)
            If res = DialogResult.OK Then
                frmVC.ReadFromForm()
                ' need to save the plot item's txtidrawingID
                frmVC.passedInClass.txtIDrawingID = getNextPlotItemID()

                plotItems.plotProfilesAdd(frmVC.passedInClass)

                plotItems.writetogrid(flexProfilePlotting)
                showUpdateButton()
                update()

            End If
        Catch ex As Exception
            debugPrintException(ex)
        End Try


    End Sub
    ''' <summary>
    ''' Same edit pattern, for comment items.
    ''' </summary>
    Sub editComment()


        'get current row
        Dim selectedrow As Integer = flexProfilePlotting.CurrentCell.RowIndex
        Dim form1 As New frmProfComment
        form1.passedInClass = plotItems.plotProfiles(selectedrow)

        Dim res As DialogResult = ShowModalDialog(form1)
        If res = DialogResult.OK Then
            form1.ReadFromForm()

            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Here the drawing ID is set on passedInClass itself; the chainage, blank-band and title items
    ''' keep it under their data member.
    ''' </summary>
    Private Sub cmdComment_Click(sender As Object, e As EventArgs) Handles cmdComment.Click
        Dim form1 As New frmProfComment
        form1.passedInClass = New clsfrmProfComment

        Dim res As DialogResult = ShowModalDialog(form1)
        If res = DialogResult.OK Then
            form1.ReadFromForm()

            ' need to save the plot item's txtidrawingID
            form1.passedInClass.txtIDrawingID = getNextPlotItemID()

            plotItems.plotProfilesAdd(form1.passedInClass)

            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()

        End If

    End Sub
    Sub editBlank()

        'get current row
        Dim selectedrow As Integer = flexProfilePlotting.CurrentCell.RowIndex
        Dim form1 As New frmProfBlankBand
        form1.passedInClass = plotItems.plotProfiles(selectedrow)
        Dim res As DialogResult = ShowModalDialog(form1)
        If res = DialogResult.OK Then
            form1.ReadFromForm()

            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' The blank-band item is built with an empty string argument, as are the chainage and title
    ''' items.
    ''' </summary>
    Private Sub cmdBlankBand_Click(sender As Object, e As EventArgs) Handles cmdBlankBand.Click
        Dim form1 As New frmProfBlankBand
        form1.passedInClass = New clsfrmProfBlankBand("")
        Dim res As DialogResult = ShowModalDialog(form1)
        If res = DialogResult.OK Then
            form1.ReadFromForm()
            ' need to save the plot item's txtidrawingID
            form1.passedInClass.data.txtIDrawingID = getNextPlotItemID()

            plotItems.plotProfilesAdd(form1.passedInClass)

            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()

        End If
    End Sub

    ''' <summary>
    ''' Hides the Update button and saves, then checks the count. Saving comes first, so even a
    ''' too-short list is written out.
    ''' </summary>
    Private Sub cmdPlotToLayout_Click(sender As Object, e As EventArgs) Handles cmdPlotToLayout.Click
        cmdUpdate.Visible = False
        plotItems.save()
        ' The base-settings item is always present, so a count of 1 means nothing to plot.
        ' Example: base settings plus one VC item gives 2, and the event is raised.
        If plotItems.plotProfiles.Count <= 1 Then
            MsgBox("Please add items to plot", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        RaiseEvent doThePlotting()


    End Sub
    ''' <summary>
    ''' Hands out drawing IDs from a one-line counter file in the data folder, so IDs keep rising
    ''' across sessions. Each call rewrites the file, so every call uses up an ID.
    ''' </summary>
    Function getNextPlotItemID() As Integer
        Dim maxID As Integer
        Dim filetxtIDrawingID As String = pbFixed(zdat.filePaths.datafolder) + "txtIDrawingID.txt"
        Dim filelines() As String

        If PBFileExists(filetxtIDrawingID) = False Then
            maxID = 0
        Else
            filelines = System.IO.File.ReadAllLines(filetxtIDrawingID)
            ' Val reads the leading number and each new ID is 20 above the last. Example: the file
            ' holds "40", so 60 is returned and written; with no file, 0 is returned and written.
            maxID = CInt(Val(filelines(0)) + 20)
        End If
        ' write the new Max ID
        ReDim filelines(0)
        ' The file is rewritten to hold only the new value, which becomes the base for the next
        ' call.
        filelines(0) = maxID.ToString
        System.IO.File.WriteAllLines(filetxtIDrawingID, filelines)
        Return maxID

    End Function
    ''' <summary>
    ''' Adds a title-information item the same way as the other add buttons.
    ''' </summary>
    Private Sub cmdTitles_Click(sender As Object, e As EventArgs) Handles cmdTitles.Click
        Dim form1 As New frmProfTitleInformation
        form1.passedInClass = New clsFrmProfTitleInformation("")
        Dim res As DialogResult = ShowModalDialog(form1)
        If res = DialogResult.OK Then
            form1.ReadFromForm()

            ' need to save the plot item's txtidrawingID
            form1.passedInClass.data.txtIDrawingID = getNextPlotItemID()

            plotItems.plotProfilesAdd(form1.passedInClass)

            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()

        End If

    End Sub

    ''' <summary>
    ''' Same save, count check and event as cmdPlotToLayout_Click; it is the button that
    ''' showUpdateButton reveals after a change.
    ''' </summary>
    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        cmdUpdate.Visible = False
        plotItems.save()
        If plotItems.plotProfiles.Count <= 1 Then
            MsgBox("Please add items to plot", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        RaiseEvent doThePlotting()
    End Sub
    Sub showUpdateButton()

        cmdUpdate.Visible = True
    End Sub
    ''' <summary>
    ''' Adds a vehicle-envelope item, with its ID set directly on passedInClass.
    ''' </summary>
    Private Sub cmdEnvelope_Click(sender As Object, e As EventArgs) Handles cmdEnvelope.Click
        Dim form1 As New frmProfVehicleEnvelope
        form1.passedInClass = New clsfrmProfVehicleEnvelope
        Dim res As DialogResult = ShowModalDialog(form1)
        If res = DialogResult.OK Then
            form1.ReadFromForm()
            ' need to save the plot item's txtidrawingID
            form1.passedInClass.txtIDrawingID = getNextPlotItemID()
            plotItems.plotProfilesAdd(form1.passedInClass)

            plotItems.writetogrid(flexProfilePlotting)
            showUpdateButton()
            update()

        End If


    End Sub

    ''' <summary>
    ''' The new prefix goes into zdat, the label and ProfLayerPrefix.txt, and readLayerPrefix reads
    ''' that file on the next load. Cancel changes nothing.
    ''' </summary>
    Private Sub cmdLayerPrefix_Click(sender As Object, e As EventArgs) Handles cmdLayerPrefix.Click
        Dim form As New frmProfSetLayerPrefix
        form.txtSLayerPrefix.Text = zdat.PlottingLayerPrefix
        Dim res As DialogResult = ShowModalDialog(form)
        If res = DialogResult.OK Then
            zdat.PlottingLayerPrefix = form.txtSLayerPrefix.Text
            lblLayerPrefix.Text = zdat.PlottingLayerPrefix
            ' write to the file

            Dim lines As List(Of String) = New List(Of String)
            Dim filepath As String = zdat.filePaths.datafolder + "ProfLayerPrefix.txt"
            lines.Add(zdat.PlottingLayerPrefix)
            ' Writes the prefix as the file's only line, replacing any earlier contents.
            System.IO.File.WriteAllLines(filepath, lines.ToArray)
        End If

    End Sub
    ''' <summary>
    ''' With no file the prefix is cleared, so a value left in zdat from earlier does not carry
    ''' over.
    ''' </summary>
    Sub readLayerPrefix()
        Dim filepath As String = zdat.filePaths.datafolder + "ProfLayerPrefix.txt"
        If PBFileExists(filepath) = False Then
            zdat.PlottingLayerPrefix = ""

        Else
            Dim lines() As String = System.IO.File.ReadAllLines(filepath)
            ' Only the first line is used. An empty file gives an empty prefix.
            If lines.Length > 0 Then zdat.PlottingLayerPrefix = lines(0) Else zdat.PlottingLayerPrefix = ""
        End If
        lblLayerPrefix.Text = zdat.PlottingLayerPrefix

    End Sub

    ''' <summary>
    ''' Saves the current item list as a driveway plot style file (.drvplt) chosen from the common
    ''' folder; save(init) writes to that path, while save() elsewhere uses the default store.
    ''' </summary>
    Private Sub cmdSaveAs_Click(sender As Object, e As EventArgs) Handles cmdSaveAs.Click
        'Selection placeHolders
        Dim filterExt As String = "drvplt"
        Dim filterLabel As String = "Driveway Plotting"
        Dim defaultName As String = "DriveWayPlot"
        Dim titleCaption As String = "Save Driveway Plot Style"
        Dim init As String
        init = sFD(zdat.filePaths.commonFolder, filterExt, filterLabel & "|*." & filterExt,
                    defaultName, titleCaption)
        ' A blank or whitespace-only path from sFD ends the handler without saving.
        If Trim(init) = "" Then
            Exit Sub
        End If
        plotItems.save(init)


    End Sub

    ''' <summary>
    ''' Replaces the items with a chosen style file, then refreshes and may replot. The loaded list
    ''' is not saved until a plot runs or OK is pressed.
    ''' </summary>
    Private Sub cmdLoadStyle_Click(sender As Object, e As EventArgs) Handles cmdLoadStyle.Click
        Dim filterExt As String = "drvplt"
        Dim filterLabel As String = "Driveway Plotting"
        Dim defaultName As String = "DriveWayPlot"
        Dim titleCaption As String = "Load Driveway Plot Style"
        Dim init As String


        init = oFD(zdat.filePaths.commonFolder, filterExt, filterLabel & "|*." & filterExt,
                   titleCaption)
        If Trim(init) = "" Then
            Exit Sub
        End If

        ' The file is read through the two-argument form of read, unlike the single empty-string
        ' call in Load.
        plotItems.read(init, "")


        ' Moves the selection to the first cell; if the grid has no rows the error is ignored.
        Try
            flexProfilePlotting.CurrentCell = flexProfilePlotting.Rows(0).Cells(0)
        Catch ex As Exception

        End Try


        plotItems.writetogrid(flexProfilePlotting)
        showUpdateButton()
        update()
    End Sub

    Private Sub flexProfilePlotting_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexProfilePlotting.CellContentClick

    End Sub

    ''' <summary>
    ''' Double-clicking anywhere on the grid edits the current row, exactly as the Edit button does.
    ''' </summary>
    Private Sub flexProfilePlotting_DoubleClick(sender As Object, e As EventArgs) Handles flexProfilePlotting.DoubleClick
        cmdEdit_Click(sender, e)
    End Sub
End Class
