''' <summary>
''' Tracks which roads have been plotted as a list of trimmed, upper-cased names, saved one per line
''' in the file given to the constructor. roadPlotted both tests a name and records it. readFileList
''' loads the list from the file and writeFileList saves it. The two check methods seed the list
''' only when that file does not exist yet, and then write it out.
''' </summary>
Public Class clsRoadsPlotted

    Dim fileName As String
    Dim roadFileList As Generic.List(Of String)


    Public Sub New(ByVal outFileName As String)
        fileName = outFileName
        roadFileList = New Generic.List(Of String)
        roadFileList.Add("*&#@?-" & 50.ToString())
    End Sub

    ''' <summary>
    ''' Returns True if the name is already recorded; otherwise it adds the name and returns False.
    ''' For example, " main st" returns False and a later "MAIN ST" returns True.
    ''' </summary>
    Public Function roadPlotted(ByVal roadname As String) As Boolean
        roadname = UCase(Trim(roadname))
        If roadFileList.Contains(roadname) = True Then
            Return True
        Else
            roadFileList.Add(roadname)
            Return False
        End If
    End Function

    Public Sub readFileList()

        If PBFileExists(fileName) = True Then
            Dim FILESTRING() As String
            FILESTRING = System.IO.File.ReadAllLines(fileName)
            ' The file's lines replace the list rather than merge with it, so names added earlier,
            ' including the seeded entry, are dropped.
            roadFileList = New Generic.List(Of String)
            roadFileList.AddRange(FILESTRING)
        End If
    End Sub

    Public Sub writeFileList()
        System.IO.File.WriteAllLines(fileName, roadFileList.ToArray())
    End Sub

    Public Sub checkExistingSectionPlots(ByVal roadnamelist As Generic.List(Of String))

        ' Seeding happens only when no list file exists; an existing file is left as the record.
        If PBFileExists(fileName) = True Then
            Exit Sub
        End If

        Dim rn As String
        For Each rName As String In roadnamelist
            rn = UCase(Trim(rName))
            If roadFileList.Contains(rn) = False Then
                ' A road counts as already plotted only when an .xnum file with its name exists in
                ' the data folder.
                Dim fn As String = pbFixed(zdat.filepaths.datafolder) & rn & ".xnum"
                If PBFileExists(fn) = True Then
                    roadFileList.Add(rn)
                End If
            End If
        Next

        writeFileList()
    End Sub

    Public Sub checkExistingProfilePlots(ByVal roadnamelist As Generic.List(Of String))
        If PBFileExists(fileName) = True Then
            Exit Sub
        End If

        Dim rn As String
        For Each rName As String In roadnamelist
            rn = UCase(Trim(rName))
            If roadFileList.Contains(rn) = False Then
                ' Unlike checkExistingSectionPlots, this adds every listed road with no file
                ' check.
                roadFileList.Add(rn)
            End If
        Next

        writeFileList()
    End Sub


End Class
