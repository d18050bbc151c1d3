' Works out the folder layout for the active CAD drawing and exposes it through properties. The
' constructor first derives a "-Data" base folder beside the drawing, with temp, data, XML and
' drawing subfolders. It then converts the older Common and data folders into their "-10" forms by
' copying them and starting an external converter. Last, a data location stored in the drawing
' dictionary can override the base, data and temp paths. Most folder properties try to create
' their folders each time they are read. returnProject checks that the active drawing is still the
' one this instance was built for, and splits that drawing's name into path, data-folder and
' dwg-folder parts.
Option Compare Text
Imports System.IO
Imports System.Collections.ObjectModel
Imports ARDGlobalSupportfunctions
Imports ARDTekla


Public Class clsDirectories
    ''' <summary>
    ''' Full name of the drawing this instance was built for; returnProject compares it with the
    ''' active drawing and fixUpProjectName splits it.
    ''' </summary>
    Dim projectName As String
    Public initialised As Boolean
    Dim mtempDirectory As String
    Dim vbaCommonFolder As String
    Public commonFolder As String
    Dim vbaDataFolder As String
    Dim mdataFolder As String
    Dim mBaseDirectory As String
    Dim mDrawingPath As String
    Public DrainsPath As String
    Dim mXMLPath As String
    Public theDrawingPath As String
    ''' <summary>
    ''' Builds the paths in a fixed order. Defaults come from the drawing name first, then the
    ''' one-off conversions that rely on them, then the stored override, which must come last so it
    ''' wins. returnProject also calls this again after clearing projectName.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()


        Dim adoc As Bricscad.ApplicationServices.Document
        adoc = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        projectName = adoc.Name
        Dim aPath, aroot, athird As String
        modStandardRoutines.breakFileName(projectName, aPath, aroot, athird)
        theDrawingPath = aPath
        mBaseDirectory = pbFixed(aPath) & aroot & "-Data"
        mtempDirectory = pbFixed(mBaseDirectory) & "temp\"




        vbaDataFolder = pbFixed(mBaseDirectory) & "AdvRoads"

        mdataFolder = pbFixed(mBaseDirectory) & "AdvRoads-10\"
        mXMLPath = pbFixed(mBaseDirectory) & "XMLExchangeFiles\"

        mDrawingPath = pbFixed(mBaseDirectory) & "Drawings\"
        Dim astr As String
        ' Without a Common entry the constructor stops here, so the conversions and the stored
        ' data location below are skipped and the paths keep their drawing-based defaults.
        If Not iniHandler.findItem("Common", vbaCommonFolder) Then
            MsgBox("Unable to Locate Common Folder entry in Initialisation file")
            Exit Sub
        End If
        vbaCommonFolder = pbFixed(vbaCommonFolder)
        commonFolder = vbaCommonFolder & "Common-10\"
        ' The Common-10 folder's absence is what triggers conversion; once that folder exists this
        ' block is skipped on later loads.
        If Not My.Computer.FileSystem.DirectoryExists(commonFolder) Then

            MsgBox("Convert Common Folder", , "Civil Site Design")
            ' Only the top-level files of the old Common folder are copied, and this happens
            ' before the converter is started on the old folder.
            copyAllFilesInFolder(vbaCommonFolder, commonFolder)

            If iniHandler.findItem("ConvertRoutine", astr) Then
                Dim bstr As String
                bstr = pbFixed(astr) & "prjreadarddata.exe c," & pbFixed(vbaCommonFolder) & "a.txt," & vbaCommonFolder
                ' Shell is called with Wait set to False, so it returns at once; the fixed pause
                ' after it is the only thing giving the converter time before anything reads the
                ' new folder.
                Shell(bstr, vbMinimizedFocus, False)
                Dim temp As Double = 30
                'wait for 30 seconds
                wait(temp)
            Else
                MsgBox("Error. No entry in .ini file for ConvertRoutine", , "Civil Site Design")
            End If
        End If


        ' Data conversion runs only when the old AdvRoads folder exists and AdvRoads-10 is empty
        ' or cannot be listed, for example when it is missing and GetFiles throws.
        If My.Computer.FileSystem.DirectoryExists(vbaDataFolder) Then
            Dim afound As Boolean = False
            Try
                Dim files As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(pbFixed(mdataFolder))
                If files.Count = 0 Then
                    afound = True
                End If
            Catch ex As Exception
                afound = True

            End Try
            If afound Then
                Dim convertFolder As String
                If iniHandler.findItem("ConvertRoutine", convertFolder) Then
                    astr = pbFixed(convertFolder) & "prjreadarddata.exe"
                    If Not PBFileExists(astr) Then
                        Dim truename As String = "prjreadarddata.exe"
                        MsgBox("Error.  Conversion Program " & pbFixed(convertFolder) & truename & " is missing.  ")
                        ' The exception leaves the constructor, so no instance is created when the
                        ' converter program is missing.
                        Throw New System.Exception("Unable to find conversion program")
                    End If
                    'copy the adv data folder to the AdvRoads-10 data folder
                    My.Computer.FileSystem.CopyDirectory(pbFixed(vbaDataFolder), pbFixed(mdataFolder))
                    Dim bstr As String
                    ' The converter receives the letter d, the list file in the old data folder
                    ' and the new Common folder, separated by commas.
                    bstr = pbFixed(convertFolder) & "prjreadarddata.exe d," & pbFixed(vbaDataFolder) & "a.txt," & commonFolder
                    Shell(bstr, vbMinimizedFocus, False)
                    Dim temp As Double = 30
                    'wait for 30 seconds
                    wait(temp)
                Else
                    MsgBox("Error. No entry in .ini file for ConvertRoutine", , "Civil Site Design")
                End If


            End If
        End If

        zdat.ardDictionary = New clsARDDictionary
        Dim aNewStr As String
        ' A non-blank stored location replaces the base, data and temp folders, while the XML and
        ' drawing folders keep the paths derived from the drawing name.
        aNewStr = Trim(zdat.ardDictionary.returnDataLocation)
        If aNewStr <> "" Then

            mBaseDirectory = aNewStr
            mdataFolder = pbFixed(aNewStr) & "AdvRoads-10\"
            mtempDirectory = pbFixed(aNewStr) & "Temp\"
            ' After an override, both the old and new data folder fields point at the same
            ' AdvRoads-10 folder.
            vbaDataFolder = pbFixed(aNewStr) & "AdvRoads-10\"


            If Not Directory.Exists(mdataFolder) Then
                Dim adlg As New frmDataFolderError
                adlg.UserForm_Initialize()
                adlg.UserForm_Initialize()
                adlg.lblMissingFolderName.Text = mdataFolder
                Bricscad.ApplicationServices.Application.ShowModalDialog(adlg)

                ' Choosing reset only clears the stored location; this instance keeps the
                ' overridden paths until it is built again.
                If adlg.optResetToDefault.Checked Then
                    zdat.ardDictionary.saveDataLocation("")
                End If
                adlg.Close()
                adlg.Dispose()

            End If

        End If
        ' The dictionary object is created only for this lookup and released once the location has
        ' been read or cleared.
        zdat.ardDictionary = Nothing
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Runs the same checks and path split as fixUpProjectName, but an invalid name only shows a
    ''' message and returns, leaving pathName as it was; only pathName is filled.
    ''' </summary>
    Private Sub splitProjectName(ByRef pathName As String, ByRef tDrawName As String, ByRef dataName As String)

        Dim i As Integer
        Dim pos As Integer
        pos = InStr(UCase(projectName), ".DWG", CompareMethod.Text)
        If pos = 0 Then
            getMess1 = GETTEXT(3357, "Error.  Project name is invalid")
            MsgBox(getMess1 & " " & projectName, , "Civil Site Design")
            Exit Sub
        End If

        Dim vc() As String = Split(projectName, "\", , CompareMethod.Text)

        If UBound(vc) < 1 Then
            MsgBox("Error.  Project name is invalid " & projectName, , "Civil Site Design")
            Exit Sub
        End If
        pathName = ""
        Dim numMinusOne As Integer = UBound(vc) - 1
        For i = 0 To numMinusOne
            If Not i = numMinusOne Then pathName = pathName & Trim(vc(i)) & "\" Else pathName = pathName & Trim(vc(i))
        Next

        Return
    End Sub
    ''' <summary>
    ''' Scans backwards and returns the 1-based position of the last forward or back slash, or 0
    ''' when there is none; for "C:\Jobs/Site.dwg" it returns 8.
    ''' </summary>
    Public Function findLastSlash(ByRef aStr As String) As Integer

        Dim i As Integer
        Dim numb As Integer = Len(aStr)
        For i = numb To 1 Step -1
            If Mid(aStr, i, 1) = "/" Then
                findLastSlash = i
                Exit For
            ElseIf Mid(aStr, i, 1) = "\" Then
                findLastSlash = i
                Exit For
            End If
        Next
        Return findLastSlash
    End Function
    ''' <summary>
    ''' Each read tries to create the base folder and then the temp folder; any error, including one
    ''' for a folder that already exists, is ignored and the path is returned anyway.
    ''' </summary>
    ReadOnly Property tempDirectory() As String
        Get
            tempDirectory = mtempDirectory
            On Error Resume Next
            MkDir(mBaseDirectory)
            On Error GoTo 0
            On Error Resume Next
            MkDir(mtempDirectory)
            On Error GoTo 0
        End Get
    End Property
    ReadOnly Property baseFolder() As String
        Get
            baseFolder = mBaseDirectory
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as tempDirectory: the base folder is tried first, then the XML folder, with
    ''' errors ignored.
    ''' </summary>
    ReadOnly Property xmlFolder() As String
        Get
            xmlFolder = mXMLPath
            On Error Resume Next
            MkDir(mBaseDirectory)
            On Error GoTo 0
            On Error Resume Next
            MkDir(mXMLPath)
            On Error GoTo 0
        End Get
    End Property
    Function dataFolderExists() As Boolean

        If My.Computer.FileSystem.DirectoryExists(mdataFolder) Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns the stored data folder path as it stands and creates no folder, whatever nocreate
    ''' holds.
    ''' </summary>
    Function datafolder1(ByVal nocreate As Boolean) As String
        datafolder1 = mdataFolder
    End Function

    ReadOnly Property pipesfolder() As String
        Get
            Dim adrainfolder As String

            ' Reading datafolder first creates the base and data folders, so PIPES is made inside
            ' an existing folder; MkDir errors are ignored and the path is still returned.
            adrainfolder = pbFixed(datafolder) & "PIPES\"
            On Error Resume Next
            MkDir(adrainfolder)
            On Error GoTo 0
            Return adrainfolder
        End Get
    End Property


    ReadOnly Property newRoadsfolder() As String
        Get
            Dim adrainfolder As String

            ' Same pattern as pipesfolder, for the ROADS subfolder.
            adrainfolder = pbFixed(datafolder) & "ROADS\"
            On Error Resume Next
            MkDir(adrainfolder)
            On Error GoTo 0
            Return adrainfolder
        End Get
    End Property


    ''' <summary>
    ''' Creates the base folder and then the data folder when missing; a failure is shown to the
    ''' user, but the path is still returned.
    ''' </summary>
    ReadOnly Property datafolder() As String
        Get
            datafolder = mdataFolder
            Try
                If Not Directory.Exists(mBaseDirectory) Then
                    Directory.CreateDirectory(mBaseDirectory)
                End If
            Catch ex As Exception
                MsgBox(ex.Message & " " & mBaseDirectory)
            End Try
            Try
                If Not Directory.Exists(mdataFolder) Then
                    Directory.CreateDirectory(mdataFolder)
                End If
            Catch ex As Exception
                MsgBox(ex.Message & " " & mdataFolder)
            End Try
        End Get
    End Property
    ReadOnly Property AlignmentFolder() As String
        Get
            Dim ap As String
            ap = mdataFolder
            ' My.Computer.FileSystem.CreateDirectory makes every missing level and does not fail
            ' for an existing folder; unlike the other properties, errors such as a bad path are
            ' not caught and reach the caller.
            My.Computer.FileSystem.CreateDirectory(ap)
            My.Computer.FileSystem.CreateDirectory(mBaseDirectory)
            My.Computer.FileSystem.CreateDirectory(mdataFolder)
            ap = pbFixed(ap) & "Alignments\"
            My.Computer.FileSystem.CreateDirectory(ap)
            AlignmentFolder = ap

        End Get
    End Property
    ReadOnly Property drawingPath() As String
        Get
            drawingPath = mDrawingPath
            On Error Resume Next
            MkDir(mBaseDirectory)
            On Error GoTo 0
            On Error Resume Next
            MkDir(mDrawingPath)
            On Error GoTo 0

        End Get
    End Property

    Public Function currentProjectIS() As String
        Return projectName
    End Function
    ''' <summary>
    ''' Returns False when the active drawing differs from projectName, leaving the ByRef outputs
    ''' untouched; otherwise it returns True and fills them through fixUpProjectName. With numVc 0,
    ''' a changed drawing first triggers resetStartUp and a full rebuild of this object from the
    ''' active document.
    ''' </summary>
    Function returnProject(ByRef pathName As String,
                               ByRef tDrawName As String,
                               ByRef dataName As String,
                               ByVal numVc As Integer, ByRef showMessage As Boolean) As Boolean


        Dim acad As BricscadApp.AcadDocument
        acad = clsACW.acadDWG()
        Dim testName As String = acad.FullName
        If numVc = 0 Then


            ' The comparison ignores case and surrounding spaces, so only a real change of drawing
            ' counts.
            If Trim(UCase(testName)) <> Trim(UCase(projectName)) Then
                'delete the startup
                resetStartUp()
                projectName = ""
                Class_Initialize_Renamed()

            End If
        End If
        If projectName <> "" Then
            If Trim(UCase(testName)) <> Trim(UCase(projectName)) Then
                getMess1 = GETTEXT(3355, "The drawing has changed from")
                getMess2 = GETTEXT(3356, "Run Change Drawing to use CSD in the current drawing")

                If showMessage Then
                    Qmessage(getMess1 & " " & projectName & vbCrLf & vbCrLf & getMess2, Nothing)
                End If
                returnProject = False
                Exit Function
            End If
        End If
        returnProject = True

        If Trim(projectName) <> "" Then
            fixUpProjectName(pathName, tDrawName, dataName)
        Else
            ' With no stored project name, the active drawing's full name is adopted before
            ' splitting.
            projectName = Trim(acad.FullName)
            fixUpProjectName(pathName, tDrawName, dataName)
        End If

    End Function
    ''' <summary>
    ''' Splits projectName into its folder, a "-Data" folder name and a dwg subfolder path, all
    ''' returned through the ByRef arguments; the return value is always Nothing. For
    ''' "C:\Jobs\Site.dwg" it gives pathName "C:\Jobs", tDrawName "Site-Data" and dataName
    ''' "C:\Jobs\Site-Data\dwg".
    ''' </summary>
    Private Function fixUpProjectName(ByRef pathName As String, ByRef tDrawName As String, ByRef dataName As String) As String

        Dim i As Integer
        Dim pos As Integer
        pos = InStr(UCase(projectName), ".DWG", CompareMethod.Text)
        If pos = 0 Then
            getMess1 = GETTEXT(3357, "Error.  Project name is invalid")
            MsgBox(getMess1 & " " & projectName, , "Civil Site Design")

            ' A name without ".dwg" ends in an exception here rather than a return, so it reaches
            ' the caller of returnProject.
            Throw New ArgumentOutOfRangeException("Error in project name " & projectName)
        End If

        Dim vc() As String = Split(projectName, "\", , CompareMethod.Text)

        ' A name with no backslash has no folder part and is rejected in the same way.
        If UBound(vc) < 1 Then
            MsgBox("Error.  Project name is invalid " & projectName, , "Civil Site Design")
            Throw New ArgumentOutOfRangeException("Error in project name " & projectName)
        End If
        pathName = ""
        Dim numMinusOne As Integer = UBound(vc) - 1
        For i = 0 To numMinusOne

            If Not i = numMinusOne Then pathName = pathName & Trim(vc(i)) & "\" Else pathName = pathName & Trim(vc(i))
        Next
        tDrawName = vc(UBound(vc))

        ' The first ".dwg" found, in any case, marks where the name is cut before "-Data" is
        ' added.
        pos = InStr(UCase(tDrawName), ".DWG", CompareMethod.Text)


        tDrawName = Mid(tDrawName, 1, pos - 1) & "-Data"

        dataName = pathName & "\" & tDrawName & "\dwg"
        Return Nothing
    End Function
    ''' <summary>
    ''' Copies only the files directly inside source, not its subfolders. Each target path is the
    ''' source path with every occurrence of source replaced, ignoring case. CopyFile is called
    ''' without overwrite, so an existing target file throws and stops the loop; a failure to create
    ''' destination is ignored.
    ''' </summary>
    Sub copyAllFilesInFolder(ByVal source As String, ByVal destination As String)
        Try
            My.Computer.FileSystem.CreateDirectory(destination)
        Catch ex As Exception
        End Try
        Dim files As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(source)
        For Each _file As String In files
            Dim newfile As String = Replace(_file, source, destination, 1, -1, vbTextCompare)
            My.Computer.FileSystem.CopyFile(_file, newfile)
        Next
    End Sub
End Class
