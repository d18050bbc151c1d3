' Keeps the list of added data folders, loads it lazily from DataFoldersAdded.txt in the project
' data folder, and gathers road, alignment, surface and drainage names from the folders.
' readSharedFiles fills SharedFiles at most once, until resetDataRead clears the dataRead flag.
' The list, grid and name functions call it first, so they work on loaded data. readFromForm and
' readFromFormOther take the list from a grid instead. saveSharedFilesList writes the list back in
' the same record layout that readSharedFiles parses. Option Compare Text makes string = and
' Select Case here case-insensitive, so folder paths match regardless of case.
Option Compare Text

Imports System.IO
Imports System.Windows.Forms

Public Class clsAddDataFolder1
    ''' <summary>
    ''' One entry per added folder, in file or grid order.
    ''' </summary>
    Public SharedFiles As List(Of clsAddDataFolder0)
    ''' <summary>
    ''' Set once the list has come from the file or from readFromForm, so readSharedFiles will not
    ''' replace it; resetDataRead clears it to force a reload.
    ''' </summary>
    Private dataRead As Boolean
    Private fswlist As List(Of FileSystemWatcher)

    ''' <summary>
    ''' Removes only the first entry whose path matches deleteitem; an unknown path leaves the list
    ''' unchanged.
    ''' </summary>
    Public Sub deleterow(deleteitem As String)
        Dim cadf As clsAddDataFolder0
        cadf = Me.findItem(deleteitem)
        If cadf IsNot Nothing Then
            SharedFiles.Remove(cadf)
        End If
    End Sub

    ''' <summary>
    ''' Linear search comparing paths without regard to case, so "C:\Data\" finds an entry stored as
    ''' "c:\data\"; returns Nothing when no path matches.
    ''' </summary>
    Public Function findItem(item As String) As clsAddDataFolder0
        For Each cadf As clsAddDataFolder0 In SharedFiles
            If cadf.filePath = item Then
                Return cadf
            End If
        Next
        Return Nothing
    End Function

    Public Sub New()

        Me.SharedFiles = New List(Of clsAddDataFolder0)
        dataRead = False
    End Sub
    Public Sub resetDataRead()
        dataRead = False
    End Sub

    ''' <summary>
    ''' Each folder appends its names into the same list, so the names come grouped in folder order.
    ''' </summary>
    Public Function returnallSurfaces() As List(Of String)
        Dim returnstring As New List(Of String)
        For Each dataFolder In Me.SharedFiles
            dataFolder.returnSurfaceNames(returnstring)
        Next
        Return returnstring
    End Function
    Public Function returnallroads() As List(Of String)
        Dim returnstring As New List(Of String)
        For Each dataFolder In Me.SharedFiles
            dataFolder.returnroadnames(returnstring)
        Next
        Return returnstring
    End Function
    Public Function returnallAlignments() As List(Of String)
        Dim returnstring As New List(Of String)
        For Each dataFolder In Me.SharedFiles
            dataFolder.returnalignmentnames(returnstring)
        Next
        Return returnstring
    End Function
    ''' <summary>
    ''' Asks every folder, without stopping at the first change, and returns True if any folder
    ''' reports one; an empty list gives False.
    ''' </summary>
    Public Function timehaschanged() As Boolean

        timehaschanged = False
        For Each dataFoldersAdd In SharedFiles
            If dataFoldersAdd.checktimehaschanged Then
                timehaschanged = True

            End If
        Next

    End Function

    ''' <summary>
    ''' For each folder, reads Checkout.checkout from the folder path after pbFixed; a missing file
    ''' makes ReadAllLines throw. Lines containing &lt;OPTION&gt; or &lt;DRAINAGE&gt; anywhere are
    ''' skipped, and only parsed entries whose checked field is "1" are added to that folder.
    ''' </summary>
    Public Sub mergecheckout()

        For Each dataFoldersAdd As clsAddDataFolder0 In SharedFiles
            Dim p1Str As String = pbFixed(dataFoldersAdd.filePath) + "Checkout.checkout"

            Dim lines As String() = System.IO.File.ReadAllLines(p1Str)

            For Each aline In lines

                If InStr(aline, "<OPTION>", CompareMethod.Text) > 0 Then Continue For
                If InStr(aline, "<DRAINAGE>", CompareMethod.Text) > 0 Then Continue For

                Dim acr As New clsroadAndType
                acr.breakstring(aline)
                If acr.checked = "1" Then
                    dataFoldersAdd.addNewEntry(acr)
                End If

            Next

        Next

    End Sub

    Public Sub readSharedFiles()

        ' The zdat checks come before dataRead is set, so a call made before the project paths
        ' exist can still load later; once set, a missing file counts as read and leaves an empty
        ' list.
        If dataRead = True Then Exit Sub

        If zdat Is Nothing Then Exit Sub
        If zdat.filePaths Is Nothing Then Exit Sub

        dataRead = True
        Dim lines() As String
        Dim SplitV() As String

        ' The list is rebuilt from scratch, discarding entries added in memory since the last
        ' load.
        SharedFiles = New List(Of clsAddDataFolder0)

        Dim p2Str As String = zdat.filePaths.datafolder + "DataFoldersAdded.txt"
        If PBFileExists(p2Str) = False Then Exit Sub

        lines = System.IO.File.ReadAllLines(zdat.filePaths.datafolder + "DataFoldersAdded.txt")

        Dim cadf As clsAddDataFolder0 = Nothing
        For i1 = 0 To UBound(lines)

            If Trim(lines(i1)) = "" Then Continue For

            ' Records are split on "|". A first field of "<SHARE>" (any case) starts a new folder,
            ' and each following non-blank line belongs to it until the next "<SHARE>".
            SplitV = Split(lines(i1), "|")
            Dim f1 As String = SplitV(0)

            Select Case f1

                Case "<SHARE>"
                    cadf = New clsAddDataFolder0
                    cadf.breakString(lines(i1))
                    ' A folder that no longer exists is offered for relinking in a modal dialog.
                    ' On OK, the path shown in frm.Label4 replaces it and the whole file is
                    ' rewritten at once with that record updated.
                    If My.Computer.FileSystem.DirectoryExists(cadf.filePath) Then
                        ' the folder still exists
                        Me.SharedFiles.Add(cadf)
                    Else
                        ' find changed directory 
                        Dim frm As New frmLookForFile
                        frm.originalFolder = cadf.filePath
                        Dim res As DialogResult = Bricscad.ApplicationServices.Application.ShowModalDialog(frm)

                        If res = DialogResult.OK Then
                            cadf.filePath = frm.Label4.Text
                            lines(i1) = cadf.makeString
                            System.IO.File.WriteAllLines(zdat.filePaths.datafolder + "DataFoldersAdded.txt", lines)
                            Me.SharedFiles.Add(cadf)
                        Else
                            ' On cancel the folder is left out; its following lines still go to
                            ' this cadf, which is not kept.
                            Continue For
                        End If
                    End If

                Case Else

                    ' save list of roads and types 
                    If Not cadf Is Nothing Then
                        cadf.addoneline(lines(i1))
                    End If
            End Select

        Next
    End Sub

    ''' <summary>
    ''' Builds one clsscanlistAndNames per folder, naming the folder after pbFixed, and leaves out
    ''' folders that yield no names.
    ''' </summary>
    Public Function returnAlignmentList() As List(Of clsscanlistAndNames)
        Dim ct As New List(Of clsscanlistAndNames)
        readSharedFiles()

        For Each sh As clsAddDataFolder0 In SharedFiles
            Dim scan As New clsscanlistAndNames
            scan.scanfolder = pbFixed(sh.filePath)
            sh.returnalignmentnames(scan.listofnames)
            If scan.listofnames.Count > 0 Then
                ct.Add(scan)
            End If

        Next

        Return ct
    End Function

    Public Function returnRoadList() As List(Of clsscanlistAndNames)
        Dim ct As New List(Of clsscanlistAndNames)
        readSharedFiles()

        For Each sh As clsAddDataFolder0 In SharedFiles
            Dim scan As New clsscanlistAndNames
            scan.scanfolder = pbFixed(sh.filePath)
            sh.returnroadnames(scan.listofnames)
            If scan.listofnames.Count > 0 Then
                ct.Add(scan)
            End If

        Next

        Return ct
    End Function

    Public Function returnSurfaceList() As List(Of clsscanlistAndNames)
        Dim ct As New List(Of clsscanlistAndNames)
        readSharedFiles()

        For Each sh As clsAddDataFolder0 In SharedFiles
            Dim scan As New clsscanlistAndNames
            ' Surfaces are scanned in the DTM subfolder, so scanfolder is the path after pbFixed
            ' plus "DTM\".
            scan.scanfolder = pbFixed(sh.filePath) + "DTM\"
            sh.returnSurfaceNames(scan.listofnames)
            If scan.listofnames.Count > 0 Then
                ct.Add(scan)
            End If

        Next

        Return ct
    End Function


    Public Function returnDrainageList() As List(Of clsscanlistAndNames)
        Dim ct As New List(Of clsscanlistAndNames)
        readSharedFiles()

        For Each sh As clsAddDataFolder0 In SharedFiles
            Dim scan As New clsscanlistAndNames
            scan.scanfolder = pbFixed(sh.filePath)
            sh.returnDrainageNames(scan.listofnames)
            If scan.listofnames.Count > 0 Then
                ct.Add(scan)
            End If

        Next

        Return ct
    End Function

    ''' <summary>
    ''' Loads first so that an unloaded list is not written out empty; once dataRead is set, the
    ''' in-memory list is written as is. Each folder becomes its makeString record followed by its
    ''' addData lines, which is the layout readSharedFiles reads back.
    ''' </summary>
    Public Sub saveSharedFilesList()
        Call readSharedFiles()

        Dim Lines As New List(Of String)
        For Each [sHared] As clsAddDataFolder0 In SharedFiles
            Lines.Add([sHared].makeString)
            Lines.AddRange([sHared].addData)
        Next

        File.WriteAllLines(zdat.filePaths.datafolder + "DataFoldersAdded.txt", Lines.ToArray)

    End Sub
    Public Sub createfilewatching()

    End Sub
    Public Sub notifyfilechange()

    End Sub
    ''' <summary>
    ''' Merges grid rows into the list, with column 0 holding a path and blank rows skipped. Paths
    ''' already present (compared ignoring case) keep their existing entry and data, and folders
    ''' missing from the grid are not removed.
    ''' </summary>
    Public Sub readFromFormOther(flex As DataGridView)


        Dim asd As clsAddDataFolder0


        For i3 = 0 To flex.Rows.Count - 1

            If Trim(flex.Rows(i3).Cells(0).Value) <> "" Then

                asd = Me.findItem(flex.Rows(i3).Cells(0).Value)
                If asd Is Nothing Then
                    asd = New clsAddDataFolder0
                    asd.filePath = flex.Rows(i3).Cells(0).Value
                    Me.SharedFiles.Add(asd)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Replaces the whole list with the grid's non-blank paths, so any loaded road and type data is
    ''' dropped. dataRead is set so later loads keep this list instead of re-reading the file.
    ''' </summary>
    Public Sub readFromForm(flex As DataGridView)

        SharedFiles = New List(Of clsAddDataFolder0)
        Me.dataRead = True

        Dim asd As clsAddDataFolder0

        For i3 = 0 To flex.Rows.Count - 1

            If Trim(flex.Rows(i3).Cells(0).Value) <> "" Then
                asd = New clsAddDataFolder0
                asd.filePath = flex.Rows(i3).Cells(0).Value
                SharedFiles.Add(asd)

            End If
        Next


    End Sub
    ''' <summary>
    ''' Returns "" when the list is Nothing or empty, otherwise the path of the first entry.
    ''' </summary>
    Public Function returnfirstFolder() As String
        If SharedFiles Is Nothing Then returnfirstFolder = "" : Exit Function
        If SharedFiles.Count = 0 Then returnfirstFolder = "" : Exit Function
        Return SharedFiles(0).filePath

    End Function

    ''' <summary>
    ''' Clears the grid, loads the list if needed and writes one path per row into column 0; rowc
    ''' starts at -1 so the first folder lands in row 0.
    ''' </summary>
    Public Sub writeToFOrm(flex As DataGridView)
        clearFlex(flex, False)
        Dim rowc As Integer = -1

        readSharedFiles()
        For Each sharedfile As clsAddDataFolder0 In SharedFiles
            rowc = rowc + 1
            addrowtoflexIfNeeded(rowc, flex)

            flex.Rows(rowc).Cells(0).Value = sharedfile.filePath

        Next

    End Sub

End Class
