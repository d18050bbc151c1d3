' Manages an ordered list of plot band definitions (IMultiPlotting items) and optional page
' settings for one of three plot kinds chosen by mode: 0 driveways, 1 road cross sections, 2 road
' profiles. The constructor fixes the data file path for the mode; read parses that file through
' profilePlotClassFactory and save writes it back, with the last issued drawing ID on the first
' line. When the file cannot be read, read falls back to a standard template from the common
' folder and then restores the original path, so a later save writes to the road or driveway file.
' The other methods query, reorder and display the list by row index, FID or drawingID.
Option Compare Text
Public Class clsMultiPlottingInputData
    ''' <summary>
    ''' List order is both display order and file order; moveUp, moveDown, delete, matchFid and
    ''' checkRow all work on these indices.
    ''' </summary>
    Public plotProfiles As New List(Of IMultiPlotting)
    Public pagesetting As clsfrmXsectPlotPageParam
    Public fName As String
    ''' <summary>
    ''' Last drawingID handed out by plotProfilesAdd, kept on the first line of the file.
    ''' </summary>
    Private lastID As Integer
    ''' <summary>
    ''' Chooses both the data file name and the usage letter written to each item in writetogrid.
    ''' </summary>
    Public mode As Integer
    Sub New(_mode As Integer, roadname As String)
        mode = _mode

        ' Each case creates the folder first so a later save can write the file; any other mode
        ' leaves fName unset.
        Select Case _mode
            Case 0
                fName = pbFixed(zdat.filePaths.datafolder) & "DriveWays"
                My.Computer.FileSystem.CreateDirectory(fName)
                fName = pbFixed(fName) & "Drive.Plotting.Txt"
            Case 1
                fName = pbFixed(zdat.filePaths.datafolder) & "Roads\" & roadname
                My.Computer.FileSystem.CreateDirectory(fName)
                fName = pbFixed(fName) & "Section.Plotting.Txt"
            Case 2
                fName = pbFixed(zdat.filePaths.datafolder) & "Roads\" & roadname
                My.Computer.FileSystem.CreateDirectory(fName)
                fName = pbFixed(fName) & "Profiles.Plotting.Txt"
        End Select

    End Sub

    Function returnNamedMerge() As List(Of String)
        Dim data As New List(Of String)
        ' The list always starts with an empty entry, followed by the non-blank band name of each
        ' sectionplotGeneric50 item in row order.
        data.Add("")
        Dim enu As List(Of IMultiPlotting).Enumerator = plotProfiles.GetEnumerator
        Dim onedef As clsfrmXsectGeneric50
        Do While enu.MoveNext
            With enu.Current
                ' Under Option Compare Text this FID comparison ignores case, as do the other FID
                ' and name comparisons in this class.
                If .FID = "sectionplotGeneric50" Then
                    onedef = CType(enu.Current, clsfrmXsectGeneric50)
                    If Trim(onedef.newData.baseSettings.txtsBandName) <> "" Then data.Add(Trim(onedef.newData.baseSettings.txtsBandName))
                End If
            End With
        Loop
        Return data

    End Function
    Function topOfBottomDatumLinePosition() As Double
        Dim i As Integer

        ' Scans back from the last row, so the last row with bandLocation 0 wins; 0 is returned
        ' when no row has it.
        i = plotProfiles.Count - 1
        Do While i >= 0
            If plotProfiles.Item(i).bandLocation = 0 Then
                Return plotProfiles.Item(i).RowPositionTop
            End If
            i = i - 1
        Loop
        Return 0
    End Function

    Sub plotProfilesAdd(newItem As IMultiPlotting)
        ' IDs come from the stored lastID counter, e.g. with lastID 7 the new item gets 8 and the
        ' next save writes 8 on the first line.
        lastID += 1
        newItem.drawingID = lastID
        plotProfiles.Add(newItem)
    End Sub

    Function contains(oneFID As String) As Boolean
        Dim enu As List(Of IMultiPlotting).Enumerator = plotProfiles.GetEnumerator

        Do While enu.MoveNext
            With enu.Current
                If .FID = oneFID Then Return True
            End With
        Loop
        Return False
    End Function

    Function returnDrawingID(drawingID As Integer) As IMultiPlotting
        Dim enu As List(Of IMultiPlotting).Enumerator = plotProfiles.GetEnumerator

        Do While enu.MoveNext
            With enu.Current
                ' Returns the first item carrying the given drawingID, or Nothing.
                If .drawingID = drawingID Then Return enu.Current
            End With
        Loop
        Return Nothing
    End Function

    Function returnFirstInstance(requiredFID As String) As IMultiPlotting
        Dim enu As List(Of IMultiPlotting).Enumerator = plotProfiles.GetEnumerator

        Do While enu.MoveNext
            With enu.Current
                If .FID = requiredFID Then Return enu.Current
            End With
        Loop
        Return Nothing
    End Function

    Function matchFid(rowNum As Integer, passInFID As String) As Boolean
        ' An out-of-range row gives False instead of an exception.
        If Not (checkRow(rowNum)) Then Return False
        If passInFID = plotProfiles(rowNum).FID Then Return True
        Return False
    End Function

    Function checkRow(rownum As Integer) As Boolean

        If rownum < 0 Then Return False
        If rownum > plotProfiles.Count - 1 Then Return False
        Return True
    End Function

    Sub writetogrid(flex As DataGridView)

        clearFlex(flex, False)
        Dim i As Integer = 0
        Dim enu As List(Of IMultiPlotting).Enumerator = plotProfiles.GetEnumerator

        Do While enu.MoveNext
            With enu.Current
                ' Each item's usage letter is set from mode before it is formatted, so
                ' makeFormString sees D, X or P.
                Select Case mode
                    Case 0
                        .CurrentUsage = "D"
                    Case 2
                        .CurrentUsage = "P"
                    Case 1
                        .CurrentUsage = "X"
                End Select


                ' A row is added whenever fewer than i+2 rows exist, so row i is present with one
                ' row after it; e.g. a grid holding 1 row gets a second before row 0 is written.
                If (i + 2 > flex.Rows.Count) Then flex.Rows.Add()
                flex.Rows(i).Cells(0).Value = (.makeFormString)
                i += 1
            End With
        Loop
    End Sub

    Sub save(writeOutfileName As String)
        Dim data As New List(Of String)
        ' Layout is lastID first, then the page settings line if there is one, then one line per
        ' item in row order, the order read expects.
        data.Add(lastID.ToString)
        If pagesetting IsNot Nothing Then
            data.Add(pagesetting.makeString)
        End If
        Dim enu As List(Of IMultiPlotting).Enumerator = plotProfiles.GetEnumerator

        Do While enu.MoveNext
            With enu.Current
                data.Add(.makeString)
            End With
        Loop
        System.IO.File.WriteAllLines(writeOutfileName, data.ToArray)

    End Sub
    ''' <summary>
    ''' Same layout as save(writeOutfileName) but always written to fName.
    ''' </summary>
    Sub save()
        Dim data As New List(Of String)
        data.Add(lastID.ToString)
        If pagesetting IsNot Nothing Then
            data.Add(pagesetting.makeString)
        End If
        Dim enu As List(Of IMultiPlotting).Enumerator = plotProfiles.GetEnumerator

        Do While enu.MoveNext
            With enu.Current
                data.Add(.makeString)
            End With
        Loop
        System.IO.File.WriteAllLines(fName, data.ToArray)
    End Sub

    Sub read(readFileName As String, plotformatting As String)
        Dim list() As String
        Dim first As Boolean = True
        ' The list is emptied before reading and exceptions are swallowed, so a failure partway
        ' through leaves only the rows parsed so far.
        plotProfiles = New List(Of IMultiPlotting)
        Dim words() As String

        Try
            list = System.IO.File.ReadAllLines(readFileName)
            Dim one As IMultiPlotting
            For Each oneRow As String In list
                If (first) Then
                    first = False
                    ' Val tolerates a non-numeric first line and gives 0.
                    lastID = Val(oneRow)
                Else
                    words = Split(oneRow, "|")
                    ' Field 0 of each line picks the class to build; lines for which the factory
                    ' returns Nothing are skipped.
                    one = profilePlotClassFactory(words(0), plotformatting)
                    If (one IsNot Nothing) Then
                        one.breakString(oneRow)
                        ' The page line becomes pagesetting and never enters plotProfiles;
                        ' pagesetting is not cleared by read, so a file without that line keeps
                        ' the settings already held.
                        If (one.FID = "sectionPlotPage") Then
                            pagesetting = CType(one, clsfrmXsectPlotPageParam)
                            ' For US section formatting a blank chainage list defaults to
                            ' Standard.
                            If (zdat.plotFormatSections = "US") Then
                                If Trim(pagesetting.cboChainageList) = "" Then pagesetting.cboChainageList = "Standard"
                            End If
                        Else
                            plotProfiles.Add(one)

                        End If
                    Else

                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    Function dataFileExists() As Boolean
        Return PBFileExists(fName)
    End Function
    Sub read(plotformatting As String)
        Dim list() As String
        Dim first As Boolean = True
        plotProfiles = New List(Of IMultiPlotting)
        Dim words() As String

        Try
            list = System.IO.File.ReadAllLines(fName)
            Dim one As IMultiPlotting
            For Each oneRow As String In list
                If (first) Then
                    first = False
                    lastID = Val(oneRow)
                Else
                    words = Split(oneRow, "|")
                    one = profilePlotClassFactory(words(0), plotformatting)
                    If (one IsNot Nothing) Then
                        If (one.FID = "sectionPlotPage") Then
                            pagesetting = CType(one, clsfrmXsectPlotPageParam)
                            one.breakString(oneRow)
                        Else
                            one.breakString(oneRow)
                            plotProfiles.Add(one)
                        End If
                    Else

                    End If
                End If
            Next
        Catch ex As Exception
            ' Any read failure, including a missing fName, switches to the standard template for
            ' the mode.
            If mode = 0 Then
                Dim roadPar1 = "drvplt"
                Dim roadPar2 = pbFixed(zdat.filePaths.commonFolder) & "DriveWayPlot.drvplt"
                ' Ends the recursion when the template itself cannot be read.
                If fName = roadPar2 Then Exit Sub

                If Not (PBFileExists(roadPar2)) Then
                    MsgBox("Error.  Default plot settings not found " & roadPar2, MsgBoxStyle.OkOnly, "Civil Site Design")
                    Exit Sub
                End If
                Dim oldfile As String = fName
                fName = roadPar2
                ' The recursive read fills plotProfiles and lastID from the template, assignID
                ' then gives the rows fresh IDs, and restoring fName makes the next save go to the
                ' original file instead of the template.
                read(plotformatting)
                assignID()
                fName = oldfile

            End If
            If mode = 1 Then
                Dim roadPar1 = "xsectplt"
                Dim roadPar2 As String
                ' Cross section and profile templates come in metric (-M) and imperial (-I) forms,
                ' chosen from the project defaults.
                If (zdat.myDefaults.isMetric) Then
                    roadPar2 = pbFixed(zdat.filePaths.commonFolder) & "StandardXsect-M.xsectplt"
                Else
                    roadPar2 = pbFixed(zdat.filePaths.commonFolder) & "StandardXsect-I.xsectplt"
                End If
                If fName = roadPar2 Then Exit Sub

                If Not (PBFileExists(roadPar2)) Then
                    MsgBox("Error.  Default plot settings not found " & roadPar2, MsgBoxStyle.OkOnly, "Civil Site Design")
                    Exit Sub
                End If
                Dim oldfile As String = fName
                fName = roadPar2
                read(plotformatting)
                assignID()
                fName = oldfile
            End If
            If mode = 2 Then
                Dim roadPar1 = "profileplt"
                Dim roadPar2 = pbFixed(zdat.filePaths.commonFolder) & "StandardProfile.profileplt"
                If (zdat.myDefaults.isMetric) Then
                    roadPar2 = pbFixed(zdat.filePaths.commonFolder) & "StandardProfile-M.profileplt"
                Else
                    roadPar2 = pbFixed(zdat.filePaths.commonFolder) & "StandardProfile-I.profileplt"
                End If
                If fName = roadPar2 Then Exit Sub

                If Not (PBFileExists(roadPar2)) Then
                    MsgBox("Error.  Default plot settings not found " & roadPar2, MsgBoxStyle.OkOnly, "Civil Site Design")
                    Exit Sub
                End If
                Dim oldfile As String = fName
                fName = roadPar2
                read(plotformatting)
                assignID()
                fName = oldfile
            End If
        End Try


    End Sub
    Sub assignID()

        Dim enu As List(Of IMultiPlotting).Enumerator = plotProfiles.GetEnumerator

        Do While enu.MoveNext
            With enu.Current
                ' These IDs come from getNextPlotItemID, not from lastID.
                .drawingID = getNextPlotItemID()
            End With
        Loop
    End Sub
    Function delete(rowNum As Integer) As Boolean
        ' An out-of-range row returns False and leaves the list unchanged.
        If rowNum >= 0 And rowNum <= plotProfiles.Count - 1 Then
            plotProfiles.RemoveAt(rowNum)
            Return True
        Else

            Return False
        End If
    End Function

    Function moveUp(rownum As Integer) As Boolean

        ' moveUp on row 0 and moveDown on the last row fail the range check in swap and return
        ' False without moving anything.
        Return swap(rownum, rownum - 1)
    End Function
    Function moveDown(rowNum As Integer) As Boolean

        Return swap(rowNum, rowNum + 1)
    End Function

    Private Function swap(pos1 As Integer, pos2 As Integer) As Boolean
        ' Both positions must be valid rows; if either is not, nothing is swapped.
        If pos1 < 0 Or pos1 > plotProfiles.Count - 1 Then Return False
        If pos2 < 0 Or pos2 > plotProfiles.Count - 1 Then Return False
        Dim temp As IMultiPlotting
        temp = plotProfiles.Item(pos1)
        plotProfiles.Item(pos1) = plotProfiles.Item(pos2)
        plotProfiles.Item(pos2) = temp
        Return True
    End Function
    Function findLayoutDefinition() As clsFrmXsectLayouts29
        Dim enu As List(Of IMultiPlotting).Enumerator = plotProfiles.GetEnumerator
        Do While enu.MoveNext
            With enu.Current
                ' Returns the first layout item found by FID, or Nothing if the list has none.
                If .FID = "sectionPlotLayoutName29" Then
                    Return CType(enu.Current, clsFrmXsectLayouts29)
                End If

            End With
        Loop
        Return Nothing
    End Function

    Function returnLabelStyles() As List(Of clsGenericLabelStyleItem)
        Dim dataout As New List(Of clsGenericLabelStyleItem)
        Dim enu As List(Of IMultiPlotting).Enumerator = plotProfiles.GetEnumerator

        Do While enu.MoveNext
            With enu.Current
                ' Styles from every sectionplotGeneric50 item are joined in row order.
                If (.FID = "sectionplotGeneric50") Then

                    Dim ponsl As clsfrmXsectGeneric50 = CType(enu.Current, clsfrmXsectGeneric50)
                    dataout.AddRange(ponsl.returnStyles)

                End If
            End With
        Loop
        Return dataout
    End Function

End Class
