Option Compare Text

Public Class clsdatabackup
    Dim minutes, counter, lastBackup As Integer
    Dim backupDir As String
    Dim backupContents As List(Of String)
    ''' <summary>
    ''' Compared with the current time to decide whether a startup backup is due.
    ''' </summary>
    Dim lastbackMinutesFrom1900 As Integer
    Public Sub New()
        backupDir = pbFixed(zdat.filePaths.baseFolder) & "Backup\"
        My.Computer.FileSystem.CreateDirectory(backupDir)

        Dim p1 As String = pbFixed(zdat.filePaths.baseFolder) & "Backup\BackupCounter.txt"

        ' With no counter file, the counter starts at 0 and the last backup is now, so a startup
        ' backup waits the full copy time unless start copy is ticked.
        If PBFileExists(p1) = False Then
            backupContents = New List(Of String)
            lastbackMinutesFrom1900 = minutesFrom1900()
            Exit Sub
        End If

        Dim data() As String = IO.File.ReadAllLines(p1)

        backupContents = New List(Of String)
        backupContents.AddRange(data)
        ' Val returns 0 for non-numeric text without throwing, so this fallback is reached when
        ' the file has fewer than two lines or a value too large for Integer.
        Try
            counter = Val(backupContents.Item(0))
            lastbackMinutesFrom1900 = Val(backupContents.Item(1))
        Catch ex As Exception

            backupContents = New List(Of String)
            lastbackMinutesFrom1900 = minutesFrom1900()
            counter = 5000
        End Try
    End Sub

    Public Function makeBackup(ByVal setting As backupType) As String
        Select Case setting
            Case modenums.backupType.newjob
                Dim output As New List(Of String)
                createBackupDetails(output)
                writeToDataFolder(output)
                writeToBackUpFolder(output)

                Return ""
            Case modenums.backupType.startup
                Dim output As New List(Of String)
                createBackupDetails(output)
                ' Writes the previous backup time, so returning early below leaves the recorded
                ' last-backup time unchanged.
                output(1) = lastbackMinutesFrom1900.ToString
                writeToDataFolder(output)
                writeToBackUpFolder(output)
                ' backupDir was created in the constructor, so with no copy method this normally
                ' returns here.
                If zdat.myDefaults.FileCopyTimesSettings.cboCopyMethod = "None" Or Trim(zdat.myDefaults.FileCopyTimesSettings.cboCopyMethod) = "" Then
                    If My.Computer.FileSystem.DirectoryExists(backupDir) = True Then
                        Return ""
                    End If
                End If
                If zdat.myDefaults.FileCopyTimesSettings.chkStartCopy = "1" Then
                Else
                    Dim timeDiff As Double
                    ' Elapsed hours against cboCopyTime; e.g. 300 minutes gives 5 hours, under a
                    ' setting of 8, so no backup is made. Abs treats a clock set back like time
                    ' passed.
                    timeDiff = Math.Abs(minutesFrom1900() - lastbackMinutesFrom1900)
                    timeDiff = timeDiff / 60
                    If timeDiff < Val(zdat.myDefaults.FileCopyTimesSettings.cboCopyTime) Then Return ""
                End If

                output(1) = minutesFrom1900().ToString
                writeToDataFolder(output)
                writeToBackUpFolder(output)
                Return backUpDataFolder()

            Case modenums.backupType.command
                Dim output As New List(Of String)
                createBackupDetails(output)
                writeToDataFolder(output)
                writeToBackUpFolder(output)
                Return backUpDataFolder()


            Case modenums.backupType.loadBackup

        End Select
    End Function

    ''' <summary>
    ''' Archive tools run from a batch file in the temp folder via Shell without waiting, so this
    ''' returns before archiving ends.
    ''' </summary>
    Public Function backUpDataFolder() As String
        ' Option Compare Text makes these labels match in any case, e.g. "winrar".
        Select Case zdat.myDefaults.FileCopyTimesSettings.cboCopyMethod
            Case "Winrar"
                Dim quote As String = Chr(34)
                Dim targetFolder As String = pbFixed(backupDir)
                My.Computer.FileSystem.CreateDirectory(targetFolder)
                Dim Command As String
                Command = quote + "c:\program files\winrar\winrar.exe" + quote + " a -ep1 "
                Command = Command + quote + targetFolder & "winrarback.rar" & quote + " -ag[yyyy-mm-dd-nn]"
                lastbackMinutesFrom1900 = minutesFrom1900()
                ' targetFolder is reused for the source, so this case returns the data folder
                ' pattern, not the archive path.
                targetFolder = pbFixed(zdat.filePaths.datafolder) & "*.*"
                Command = Command & " " & quote & targetFolder & quote

                Dim p1 As String = zdat.filePaths.tempDirectory & "winrarback.bat"
                IO.File.WriteAllText(p1, Command)

                Dim outer = Shell(p1, AppWinStyle.MinimizedFocus, False)

                Return targetFolder

            Case "7Zip"
                Dim quote As String = Chr(34)
                Dim targetFolder As String = pbFixed(backupDir)
                My.Computer.FileSystem.CreateDirectory(targetFolder)
                Dim Command As String
                Command = quote + "c:\program files\7-Zip\7z.exe" + quote + " a -r "
                Command = Command + quote + targetFolder & "7zipBack-" & counter.ToString & ".zip" + quote
                lastbackMinutesFrom1900 = minutesFrom1900()
                targetFolder = pbFixed(zdat.filePaths.datafolder)
                Command = Command & " " & quote & targetFolder & quote

                Dim p1 As String = zdat.filePaths.tempDirectory & "7zip.bat"
                IO.File.WriteAllText(p1, Command)

                Dim outer = Shell(p1, AppWinStyle.MinimizedFocus, False)

                Return targetFolder

            Case "ASCII Copy"

                Dim targetFolder = pbFixed(backupDir) & "Seq" & counter.ToString
                My.Computer.FileSystem.CreateDirectory(targetFolder)

                Dim sourceFolder = pbFixed(zdat.filePaths.datafolder)
                targetFolder = pbFixed(targetFolder) & "AdvRoads-10\"
                Try
                    My.Computer.FileSystem.CopyDirectory(sourceFolder, targetFolder)
                Catch ex As Exception
                    MsgBox("Error. Unable to create backup of folder " & sourceFolder & ". Try closing Windows Explorer for this folder.", MsgBoxStyle.OkOnly, "Civil Site Design")
                End Try

                ' Stamped even when the copy failed and the message was shown.
                lastbackMinutesFrom1900 = minutesFrom1900()

                Return targetFolder
            Case Else
                Return "No backup otpion selected"

        End Select
    End Function

    Public Sub createBackupDetails(ByVal output As List(Of String))
        Dim minutes As Integer
        counter += 1
        minutes = minutesFrom1900()

        output.Add(counter)
        output.Add(minutes)

        output.Add(Date.Now.ToString("hh:mm dddd, dd MMMM yyyy"))

        output.Add(zdat.myDefaults.FileCopyTimesSettings.cboCopyMethod)

        output.Add("Normal")
        output.Add("Standard Backup")
    End Sub


    ''' <summary>
    ''' About 525,600 minutes a year, so it stays within Integer range for thousands of years.
    ''' </summary>
    Public Function minutesFrom1900() As Integer
        Dim currdate As New Date(1900, 1, 1)

        minutesFrom1900 = DateDiff(DateInterval.Minute, currdate, Date.Now)
    End Function

    Public Sub writeToBackUpFolder(ByVal output As List(Of String))
        Dim p1 As String = pbFixed(zdat.filePaths.baseFolder) & "Backup\BackupCounter.txt"
        IO.File.WriteAllLines(p1, output.ToArray)
    End Sub
    ''' <summary>
    ''' Keeps a copy of the same lines in the data folder; the constructor reads only the Backup
    ''' copy.
    ''' </summary>
    Public Sub writeToDataFolder(ByVal output As List(Of String))
        Dim p1 As String = pbFixed(zdat.filePaths.datafolder) & "BackupCounter.txt"
        IO.File.WriteAllLines(p1, output.ToArray)
    End Sub
End Class
