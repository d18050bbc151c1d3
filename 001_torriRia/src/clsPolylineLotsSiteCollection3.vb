' Keeps the list of lot sites, one per .Lots file in the PolyGrading data folder, and hands out
' site numbers from a counter stored in LastNumber.txt in that same folder. Construction reads the
' counter, writes a default site file if none exists, and then loads every .Lots file into sites.
' Each new site takes the next number, which also feeds its guid and save name. Option Compare
' Text makes the saveName lookup in returnSitebySavedName case-insensitive.
Option Compare Text
Public Class clsPolylineLotsSiteCollection3
    Public sites As New List(Of clsPolylineLotsCollection2)
    Private lastPlateNo As Integer

    ''' <summary>
    ''' The order matters. The counter must be read before makedefault can take a number from it.
    ''' The default file must also exist before readallsites scans the folder, so that it loads with
    ''' the rest.
    ''' </summary>
    Public Sub New()
        readLastNo()
        makedefault()
        readallsites()
    End Sub
    Public Sub makedefault()

        Dim folder As String = pbFixed(zdat.filePaths.datafolder)
        folder = pbFixed(folder & "PolyGrading")
        My.Computer.FileSystem.CreateDirectory(folder)
        folder = folder & "PolyGrading.Lots"

        If Not PBFileExists(folder) Then
            Dim lotsCollection As New clsPolylineLotsCollection2

            Dim tempNumber As Integer = getnextplateno()
            lotsCollection.saveName = "PolyGrading.Lots"
            lotsCollection.name = "Default Lots"
            lotsCollection.guid = createPlateUGUID(tempNumber)
            lotsCollection.siteNo = tempNumber
            lotsCollection.write(folder)
        End If

    End Sub
    Public Sub deleteSite(siteName As String)
        Dim siteFound As clsPolylineLotsCollection2 = returnSitebySavedName(siteName)
        ' siteName must match a loaded site's saveName after trimming. The file on disk is deleted
        ' before the entry is dropped from sites.
        Dim siteFileName As String = siteFound.filename
        My.Computer.FileSystem.DeleteFile(siteFileName)
        sites.Remove(siteFound)
    End Sub
    Public Sub addsite(newname As String)
        Dim newSite As New clsPolylineLotsCollection2
        Dim newNo As Integer = getnextplateno()
        newSite.name = newname
        newSite.guid = createPlateUGUID(newNo)
        newSite.saveName = newSite.guid & ".Lots"
        newSite.siteNo = newNo
        newSite.write("")
        sites.Add(newSite)
    End Sub
    Public Sub readLastNo()
        'holds last Number registered. To ensure that no two files have the same number.
        Dim folder As String = setUpFolder()
        folder = folder & "LastNumber.txt"
        ' A missing or empty file leaves the counter at 0, and Val gives 0 for non-numeric text,
        ' so in those cases the next number handed out is 1.
        lastPlateNo = 0
        If PBFileExists(folder) Then
            If My.Computer.FileSystem.GetFileInfo(folder).Length > 0 Then
                Dim lines As String() = System.IO.File.ReadAllLines(folder)
                lastPlateNo = Val(lines(0))
            End If
        End If
    End Sub
    Public Function getnextplateno() As Integer
        ' The new value is written back at once, so a number is not reissued even if the caller
        ' never saves the site. For example, a file holding 7 returns 8 and then holds 8.
        lastPlateNo += 1
        Dim lines As New List(Of String)
        lines.Add(lastPlateNo)
        Dim folder As String = setUpFolder()
        folder = folder & "LastNumber.txt"
        System.IO.File.WriteAllLines(folder, lines)
        Return lastPlateNo
    End Function
    Public Sub readallsites()
        Dim folder As String = setUpFolder()
        Dim di As New System.IO.DirectoryInfo(folder)
        Dim fileList As IO.FileInfo() = di.GetFiles("*.Lots")
        Dim fi As System.IO.FileInfo

        For Each fi In fileList

            Dim myPlates As New clsPolylineLotsCollection2
            myPlates.saveName = fi.Name
            myPlates.read("")
            sites.Add(myPlates)

        Next fi

    End Sub
    Public Function setUpFolder() As String

        Dim folder As String = pbFixed(modPublics.zdat.filePaths.datafolder)
        folder = pbFixed(folder & "PolyGrading")
        My.Computer.FileSystem.CreateDirectory(folder)
        Return folder
    End Function
    Public Function returnSitebySavedName(name As String) As clsPolylineLotsCollection2
        name = Trim(name)
        For Each site In sites
            If site.saveName = name Then Return site
        Next
        Return Nothing
    End Function
    Public Function COMBOLIST() As clsComboOptions
        Dim temp As New clsComboOptions
        For Each site In sites
            temp.addTRX2(site.saveName, site.name)
        Next
        Return temp
    End Function
    Public Function returnNameList() As List(Of String)
        Dim temp As New List(Of String)

        For Each site In sites
            temp.Add(site.name)
        Next
        Return temp
    End Function

End Class
