' Drives the dialog that links each drainage structure (pit) to up to six roads, showing for each
' road slot its name, a level-setting choice, a station and an offset. showform snapshots the
' drawing's pit-road offset data with createClone, runs the ROADPIPES request through roadBridge,
' then builds the grid and shows the dialog modally; OK saves the data and any other result
' reverts it to the snapshot. The grid holds three rows per pit: a name and level row, a station
' row and an offset row. writeToForm, readfromform, findPitFromGrid and processroadedit all depend
' on that layout. Edits that rebuild the grid with writeToForm call readfromform first, so level
' choices made in the grid are kept.
Option Compare Text
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports System.Windows.Forms
Imports Teigha.Geometry
Public Class clsfrmPitToRoadData

    Private form As frmPitToRoadData
    ''' <summary>
    ''' Grid column of each road slot's name; the slot's level-setting combo sits one column to the
    ''' right, so slot 0 uses columns 2 and 3 and slot 5 uses columns 12 and 13. Only the first
    ''' columnCount entries are read.
    ''' </summary>
    Private startcells() As Integer = {2, 4, 6, 8, 10, 12, 0}
    Private currentDWG As clsALLData
    ''' <summary>
    ''' Number of road slots per pit; the loops over startcells and over each pit's roads stop at
    ''' this count.
    ''' </summary>
    Private columnCount As Integer = 6
    ''' <summary>
    ''' Every named control on the form, keyed by upper-cased name; built by getcontrollist and read
    ''' by fillcombos and the generic form read/write helpers.
    ''' </summary>
    Public controldict As Dictionary(Of String, Control)

    ''' <summary>
    ''' Fill the combos in the form
    ''' </summary>
    Public Sub fillcombos()
        For Each dx As clsDataStorage In currentDWG.pitRoadOffsets.formvar
            If dx.controltype = controltype.combo Then
                ' getcontrollist stores keys in upper case, so the lookup name is upper-cased to
                ' match.
                Dim mcombo As ComboBox = DirectCast(controldict(UCase(dx.controlName)), ComboBox)
                currentDWG.comboDict.fillcombo(mcombo, dx.combo)
            End If
        Next
    End Sub

    Public Sub showform()

        currentDWG = returnCurrentDrawing()
        currentDWG.checkpitoffsets()
        currentDWG.addRoadsToComboDict()
        ' The snapshot is taken before any change so that a cancelled dialog can restore it
        ' through revert.
        currentDWG.pitRoadOffsets.createClone()
        Dim newnum As Double = zdat.myDefaults.defaultDub(50, 100)
        ' Runs the ROADPIPES request before the grid is filled, passing the default value as text.
        roadBridge.getOldPipeData("ROADPIPES", newnum.ToString)
        form = New frmPitToRoadData
        ' The control dictionary must exist before fillcombos and writeToForm, which look controls
        ' up in it.
        getcontrollist(controldict, form)
        fillcombos()
        writeToForm()
        addHandlers()

        ' cmd_OK reads the grid back before the dialog closes, so only the save or the revert
        ' remains to be done here.
        If Bricscad.ApplicationServices.Application.ShowModalDialog(form) = System.Windows.Forms.DialogResult.OK Then
            currentDWG.pitRoadOffsets.save("")

        Else
            currentDWG.pitRoadOffsets.revert()
        End If


    End Sub

    Public Sub addHandlers()
        AddHandler form.cmdEdit1.Click, AddressOf editRoad1
        AddHandler form.cmdEdit2.Click, AddressOf editRoad2
        AddHandler form.cmdEdit3.Click, AddressOf editRoad3
        AddHandler form.cmdEdit4.Click, AddressOf editroad4
        AddHandler form.cmdEdit5.Click, AddressOf editroad5
        AddHandler form.cmdedit6.Click, AddressOf editroad6
        AddHandler form.cmdOK.Click, AddressOf cmd_OK
        AddHandler form.cmdCancel.Click, AddressOf cmd_Cancel
        AddHandler form.cmdZoomPt.Click, AddressOf searchPit
        AddHandler form.cmdZoomPan.Click, AddressOf zoompan
        AddHandler form.DataGridView1.CellEnter, New Windows.Forms.DataGridViewCellEventHandler(AddressOf Me.DataGridView1_CellEnter)
        AddHandler form.cmdAutoFill.Click, AddressOf autoFill

    End Sub

    ''' <summary>
    ''' Reads the grid first so the current settings go into the makestring text. After confirmation
    ''' it runs the ROADPIPESAUTO request with that text and redraws the grid from the replaced
    ''' data.
    ''' </summary>
    Public Sub autoFill()
        readfromform()
        Dim newString As String = currentDWG.pitRoadOffsets.makestring

        Dim question As String = GETTEXT(-9999, "Caution.  This option resets the existing data and automatically computes stations and offsets. Do you wish to proceed?")

        Dim result As MsgBoxResult = yesNoMessage(question)
        If result <> vbYes Then Exit Sub
        roadBridge.getOldPipeData("ROADPIPESAUTO", newString)
        writeToForm()
    End Sub


    Public Sub searchPit()

        Dim reference = GETTEXT(-9999, "Locate structure required")
        Dim foundPoint As Teigha.Geometry.Point3d


        ' Only a successfully picked point continues. The row found is the pit's name row, because
        ' findPitRow matches on column 0, which writeToForm fills only there.
        If getPoint(reference, foundPoint) = True Then

            Dim nearestPit As clsOldPit0 = zdat.oldDrainage.nearestPit(foundPoint.X, foundPoint.Y)

            Dim pitRow As Integer = findPitRow(nearestPit.internalNumber)

            If pitRow < 0 Then
                Exit Sub
            End If


            ' Errors while moving the selection or the scroll position are ignored, so a failed
            ' jump leaves the dialog usable.
            Try

                form.DataGridView1.CurrentCell = form.DataGridView1.Rows(pitRow).Cells(0)
                form.DataGridView1.FirstDisplayedCell = form.DataGridView1.Rows(pitRow).Cells(0)

            Catch ex As Exception

            End Try


        End If

    End Sub


    ''' <summary>
    ''' Find the row corresponding to a particular pit number
    ''' </summary>
    ''' <param name="pitnum"></param>
    ''' <returns></returns>
    Public Function findPitRow(pitnum As Integer) As Integer
        Dim mrow As DataGridViewRow

        ' Scans every row in order and returns the first match, or -1 when the pit is not in the
        ' grid.
        For n As Integer = 0 To form.DataGridView1.Rows.Count - 1
            mrow = form.DataGridView1.Rows(n)
            If Val(mrow.Cells(0).Value) = pitnum Then
                Return n

            End If
        Next

        Return -1

    End Function

    ''' <summary>
    ''' Get a point from the CAD screen
    ''' </summary>
    ''' <param name="prompt">The text to display in the prompt</param>
    ''' <param name="foundPoint">The selected point</param>
    ''' <returns>True if successful</returns>
    Public Function getPoint(ByVal prompt As String, ByRef foundPoint As Point3d) As Boolean
        Dim mess As String
        Dim newPoint As Teigha.Geometry.Point3d

        Dim edt As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        With edt
            ' StartUserInteraction lets the user pick in the drawing while this modal dialog is
            ' open. Any exception from the pick returns False and leaves foundPoint unchanged.
            Using objUserInteraction = edt.StartUserInteraction(clsACW.interactForm(form))
                Try
                    mess = prompt
                    newPoint = clsACW.GetPoint(mess)
                    clsACW.clearCommand()
                    foundPoint = newPoint
                    Return True
                Catch Ex As Exception
                    Return False
                End Try
            End Using
        End With

    End Function

    Public Sub zoompan()
        ' Records the dialog position in gPb before interacting with the drawing.
        gPb.left_Renamed = form.Left
        gPb.top = form.Top

        Dim edt As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        With edt
            Using objUserInteraction = edt.StartUserInteraction(clsACW.interactForm(form))

                Try
                    getMess1 = GETTEXT(3655, "Use wheel zoom/pan.  Press ESC to finish")
                    ' The returned point is ignored; the prompt only keeps the user in wheel
                    ' zoom/pan until it ends, and any exception raised on exit is swallowed.
                    clsACW.GetPoint(getMess1)
                Catch Ex As Exception


                End Try


            End Using
        End With


    End Sub

    Public Sub cmd_Zoom()
        ' This runs on every cell entry through DataGridView1_CellEnter, so the check box is what
        ' switches auto-zoom off.
        If form.chkAutoZoom.Checked = False Then
            Exit Sub
        End If
        Dim startRow As Integer
        Dim pitnum As Integer = findPitFromGrid(startRow)

        If pitnum < 0 Then
            Exit Sub
        End If

        'First find the pit on the drain
        Dim foundPit As clsOldPit0 = Nothing
        zdat.oldDrainage.oldPit.findPitByNumber(pitnum, foundPit)
        If foundPit IsNot Nothing Then


            ' txtDWindowSize is the half-width of a square window centred on the pit. For a pit at
            ' (100, 50) and a size of 20, the window runs from (80, 30) to (120, 70). Non-numeric
            ' text gives Val = 0, which makes a zero-size window.
            Dim size As Double = Val(form.txtDWindowSize.Text)
            Dim llx As Double = foundPit.x - size
            Dim lly As Double = foundPit.y - size
            Dim urx As Double = foundPit.x + size
            Dim ury As Double = foundPit.y + size

            clsACW.ZoomWindow(llx, lly, urx, ury)

        End If

    End Sub

    ''' <summary>
    ''' Creates three grid rows per pit, in the same order writeToForm fills them. The first row
    ''' gets combo cells holding the options of combo 55 in columns 3, 5, and so on up to 13. The
    ''' station and offset rows get read-only text cells in those same columns. roadRow runs across
    ''' all pits, so pit k starts at row 3k.
    ''' </summary>
    Public Sub addFormCombos()
        Dim roadcombo As clsComboOptions = currentDWG.comboDict.findcombo(55)
        Dim mrow As DataGridViewComboBoxCell
        Dim roadRow As Integer = -1
        Dim maxColumn As Integer = 13


        For Each pitXFM As clsUSPitRoadNames In currentDWG.pitRoadOffsets.pits
            roadRow = roadRow + 1
            addrowtoflexIfNeeded(roadRow, form.DataGridView1)
            For N = 3 To maxColumn Step 2
                mrow = New DataGridViewComboBoxCell
                form.DataGridView1.Rows(roadRow).Cells(N) = mrow
                roadcombo.fillcombo(mrow, True)
            Next

            roadRow = roadRow + 1
            addrowtoflexIfNeeded(roadRow, form.DataGridView1)
            For N = 3 To maxColumn Step 2
                form.DataGridView1.Rows(roadRow).Cells(N) = New DataGridViewTextBoxCell
                form.DataGridView1.Rows(roadRow).Cells(N).ReadOnly = True

            Next

            roadRow = roadRow + 1
            addrowtoflexIfNeeded(roadRow, form.DataGridView1)
            For N = 3 To maxColumn Step 2
                form.DataGridView1.Rows(roadRow).Cells(N) = New DataGridViewTextBoxCell
                form.DataGridView1.Rows(roadRow).Cells(N).ReadOnly = True

            Next

        Next

    End Sub

    ''' <summary>
    ''' Read the data back from the form to the data dictionary and to the drain
    ''' </summary>
    Public Sub readfromform()

        genericreadfromformDICT(currentDWG.pitRoadOffsets.formvar, controldict, currentDWG.comboDict)
        Dim roadcombo As clsComboOptions = currentDWG.comboDict.findcombo(55)
        Dim cc As Integer
        Dim roadRow As Integer = -1
        ' Steps through one pit block of three rows at a time and pairs the k-th block with the
        ' k-th pit; blocks beyond the pit count are ignored.
        For fRow As Integer = 0 To form.DataGridView1.Rows.Count - 1 Step 3
            roadRow = roadRow + 1
            If roadRow > currentDWG.pitRoadOffsets.pits.Count - 1 Then
                Exit For
            End If

            Dim pitNum As Integer = Val(form.DataGridView1.Rows(fRow).Cells(0).Value)

            ' addPit returns the names record for pitNum, and the level settings are written to
            ' that record.
            Dim newPitName = currentDWG.pitRoadOffsets.addPit(pitNum)

            ' Only the level-setting combos are read back; names, stations and offsets shown in
            ' the grid are not. For slot 2, startcells(2) = 6, so the combo is read from column 7.
            For N = 0 To columnCount - 1
                cc = startcells(N) + 1
                Dim mComboText As String = form.DataGridView1.Rows(fRow).Cells(cc).Value
                newPitName.roads(N).levelsSet = Val(roadcombo.readText(mComboText))

            Next
        Next


    End Sub

    ''' <summary>
    ''' Replaces controldict with a new dictionary and skips controls with blank names. Because
    ''' Dictionary.Add is used, two controls whose names differ only in case would raise an
    ''' exception.
    ''' </summary>
    Public Sub getcontrollist(ByRef controldict As Dictionary(Of String, Control), theform As Control)
        Dim controls As New List(Of Control)
        FindControlRecursive(controls, theform)
        controldict = New Dictionary(Of String, Control)
        For Each mControl As Control In controls
            If Trim(mControl.Name) <> "" Then
                controldict.Add(UCase(mControl.Name), mControl)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Depth-first walk that adds each parent before its children, so the form itself is the first
    ''' entry.
    ''' </summary>
    Public Function FindControlRecursive(list As List(Of Control), parent As Control) As List(Of Control)
        If parent Is Nothing Then
            Return list
        End If

        list.Add(parent)

        For Each child As Control In parent.Controls

            FindControlRecursive(list, child)

        Next

        Return list
    End Function

    Public Sub writeToForm()
        Dim roadRow As Integer = -1
        ' The grid is cleared and rebuilt completely; callers that need the scroll position or
        ' selection restore them afterwards, as processroadedit does.
        form.DataGridView1.Rows.Clear()

        addFormCombos()
        Dim roadcombo As clsComboOptions = currentDWG.comboDict.findcombo(55)
        genericWriteToformDICT(currentDWG.pitRoadOffsets.formvar, controldict, currentDWG.comboDict)
        Dim cc As Integer

        For Each pitXFM As clsUSPitRoadNames In currentDWG.pitRoadOffsets.pits
            roadRow = roadRow + 1
            addrowtoflexIfNeeded(roadRow, form.DataGridView1)
            form.DataGridView1.Rows(roadRow).Cells(0).Value = pitXFM.pitNo
            form.DataGridView1.Rows(roadRow).Cells(1).Value = "Name"

            For N = 0 To columnCount - 1
                cc = startcells(N)
                form.DataGridView1.Rows(roadRow).Cells(cc).Value = currentDWG.nameFromGUID(pitXFM.roads(N).roadName)
                cc = cc + 1
                ' A level setting below 1 is replaced by roadpits.auto1 in the stored data itself,
                ' not only on screen.
                If pitXFM.roads(N).levelsSet < 1 Then
                    pitXFM.roads(N).levelsSet = roadpits.auto1

                End If
                form.DataGridView1.Rows(roadRow).Cells(cc).Value = roadcombo.translatedText(pitXFM.roads(N).levelsSet)

            Next

            roadRow = roadRow + 1
            addrowtoflexIfNeeded(roadRow, form.DataGridView1)

            form.DataGridView1.Rows(roadRow).Cells(1).Value = "Station"
            For N = 0 To columnCount - 1
                cc = startcells(N)
                ' Stations and offsets are formatted with fPbFormat(value, 10, 3) into the even
                ' columns of the next two rows.
                form.DataGridView1.Rows(roadRow).Cells(cc).Value = myUtility.fPbFormat(pitXFM.roads(N).chainage, 10, 3)

            Next

            roadRow = roadRow + 1
            addrowtoflexIfNeeded(roadRow, form.DataGridView1)
            form.DataGridView1.Rows(roadRow).Cells(1).Value = "Offset"

            For N = 0 To columnCount - 1
                cc = startcells(N)
                form.DataGridView1.Rows(roadRow).Cells(cc).Value = myUtility.fPbFormat(pitXFM.roads(N).offset, 10, 3)

            Next

        Next


    End Sub

    ''' <summary>
    ''' Returns False for a blank name or for the text NULL in any case, and True otherwise.
    ''' </summary>
    Public Function nameUsed(name As String) As Boolean
        If Trim(name) = "" Then
            Return False

        End If
        If Trim(UCase(name)) = "NULL" Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function findPitFromGrid(ByRef startRow As Integer) As Integer
        If form.DataGridView1.CurrentCell Is Nothing Then
            Return -1
        End If
        Dim currentRow As Integer = form.DataGridView1.CurrentCell.RowIndex
        ' Integer division snaps any row of a pit block to its name row: current row 7 gives (7 \
        ' 3) * 3 = 6.
        startRow = (currentRow \ 3) * 3

        Dim pitnum As Integer = myUVal(form.DataGridView1.Rows(startRow).Cells(0).Value)
        Return pitnum

    End Function


    ''' <summary>
    ''' Each edit button passes its zero-based road slot: cmdEdit1 is slot 0 and cmdedit6 is slot 5.
    ''' </summary>
    Public Sub editRoad1()

        processroadedit(0)

    End Sub

    Public Sub editRoad2()
        processroadedit(1)
    End Sub

    Public Sub editRoad3()

        processroadedit(2)

    End Sub

    Public Sub editroad4()

        processroadedit(3)

    End Sub

    Public Sub editroad5()

        processroadedit(4)

    End Sub

    Public Sub editroad6()

        processroadedit(5)

    End Sub


    Public Sub cmd_OK()
        ' The grid is read before DialogResult is set, so the save in showform includes the final
        ' level choices. Setting DialogResult closes the modal dialog.
        readfromform()
        form.DialogResult = DialogResult.OK

    End Sub

    Public Sub cmd_Cancel()

        ' No data is read here; showform reverts the data to its snapshot.
        form.DialogResult = DialogResult.Cancel

    End Sub

    Public Sub processroadedit(slotNo As Integer)

        ' Opens the road picker for one slot of the selected pit. It then stores the chosen road
        ' name, reruns the ROADPIPES request and redraws the grid.
        If form.DataGridView1.CurrentCell Is Nothing Then
            Exit Sub
        End If
        Dim startRow As Integer
        Dim pitnum As Integer = findPitFromGrid(startRow)
        If pitnum < 0 Then
            Exit Sub
        End If

        'First find the pit on the drain
        Dim foundPit As clsOldPit0 = Nothing
        zdat.oldDrainage.oldPit.findPitByNumber(pitnum, foundPit)
        If foundPit Is Nothing Then
            Dim mess As String = GETTEXT(-9999, "Error. Unable to find Structure")
            mess = mess & " " & pitnum
            okMessage(mess)
            Return
        End If

        Dim newForm As New frmGetPitRoad
        newForm.pitx = foundPit.x
        newForm.pity = foundPit.y
        newForm.pitNo = pitnum
        Dim usPitNames As clsUSPitRoadNames = currentDWG.pitRoadOffsets.pitDict(pitnum)
        newForm.currentName = currentDWG.nameFromGUID(usPitNames.roads(slotNo).roadName)
        ' The grid is read before the rebuild below so that level choices made so far are kept.
        readfromform()

        If Bricscad.ApplicationServices.Application.ShowModalDialog(newForm) = DialogResult.OK Then

            ' The road name is taken from the picker's combo text, and the slot is marked as
            ' initialised.
            usPitNames.roads(slotNo).roadName = newForm.cboRoads.Text
            usPitNames.roads(slotNo).initialised = 1
            Dim newnum As Double = zdat.myDefaults.defaultDub(50, 100)
            roadBridge.getOldPipeData("ROADPIPES", newnum.ToString)
            ' The first visible row is remembered because writeToForm clears the grid. It is
            ' restored afterwards, and the selected pit block is reselected inside a Try.
            Dim mrow As Integer = form.DataGridView1.FirstDisplayedCell.RowIndex


            writeToForm()
            form.DataGridView1.FirstDisplayedCell = form.DataGridView1.Rows(mrow).Cells(0)
            Try
                form.DataGridView1.CurrentCell = form.DataGridView1.Rows(startRow).Cells(0)
            Catch ex As Exception

            End Try

        End If

    End Sub


    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' When the form sets ignoreEvents, entering a cell does not trigger a zoom.
        If form.ignoreEvents = True Then
            Exit Sub
        End If

        cmd_Zoom()
    End Sub

End Class
