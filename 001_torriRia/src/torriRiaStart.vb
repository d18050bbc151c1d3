Option Compare Text
Imports Teigha.Runtime
Imports Teigha.DatabaseServices

''' <summary>
''' The start of the design library in the host. Initialize creates the program state that
''' modPublics holds for the whole library and registers the overrules; Terminate removes them.
''' </summary>
Public Class torriRiaStart
    Implements IExtensionApplication
    Private Declare Function symlink Lib "libc" (target As String, link As String) As Integer

    Private Shared dtmOverrules As dtmOverRuleLIB.DTMOverruleBag

    ''' <summary>
    ''' zdat comes first, because the settings classes read zdat while they are built, and
    ''' clsDirectories needs iniHandler. The term table ts is sized to the highest term the code
    ''' reads and loaded from Terms.txt in the translation folder.
    ''' </summary>
    Public Sub Initialize() Implements IExtensionApplication.Initialize
        zdat = New clsDrawingDataHolder
        zdat.cSep = mySep
        ReDim ts(266)
        Dim installed As String = installSettings()
        iniHandler = New clsINI
        ' The installed copy holds the common, message and translation files too.
        If installed <> "" Then
            For Each item As String In {"Common", "Messages", "TranslateFiles"}
                iniHandler.addAmendItem(item, installed)
            Next
        End If
        ' A term a line, "index|word": the word is the term's abbreviation, English and translated
        ' text, and U its upper case.
        Dim translateFolder As String = Nothing
        If iniHandler.findItem("TranslateFiles", translateFolder) AndAlso PBFileExists(pbFixed(translateFolder) & "Terms.txt") Then
            For Each line As String In IO.File.ReadAllLines(pbFixed(translateFolder) & "Terms.txt")
                Dim term() As String = Split(line, "|")
                ts(CInt(term(0))) = New tsTYPE With {.i = CInt(term(0)), .a = term(1), .E = term(1), .t = term(1), .U = UCase(term(1))}
            Next
        End If
        zdat.filePaths = New clsDirectories
        ' The example road that ships with the settings stands in for a road the road designs
        ' saved in the job: it and its alignment are copied to the drawing's data folder where the
        ' job has no file of that name.
        If installed <> "" AndAlso IO.Directory.Exists(IO.Path.Combine(installed, "Roads")) Then
            ' The folder is made first for the same reason as in installSettings.
            IO.Directory.CreateDirectory(pbFixed(zdat.filePaths.datafolder) & "Roads")
            ' The code spells it ROADS and roads too: on a case-sensitive file system these are links to
            ' it, so a road's files land in and are read from one folder.
            If IO.Path.DirectorySeparatorChar = "/"c Then symlink("Roads", Replace(pbFixed(zdat.filePaths.datafolder), "\", "/") & "ROADS") : symlink("Roads", Replace(pbFixed(zdat.filePaths.datafolder), "\", "/") & "roads")
            copyMissing(IO.Path.Combine(installed, "Roads"), pbFixed(zdat.filePaths.datafolder) & "Roads")
            For Each alignment As String In IO.Directory.GetFiles(installed, "AL-*.xml")
                If Not PBFileExists(pbFixed(zdat.filePaths.datafolder) & IO.Path.GetFileName(alignment)) Then IO.File.Copy(alignment, pbFixed(zdat.filePaths.datafolder) & IO.Path.GetFileName(alignment))
            Next
        End If
        myUtility = New clsMyUtility
        myMessages = New clsMessages
        logNotifications = New clsNotifications
        helpSystem = New clsHelpRun
        myalign = New clsMYAlignments
        profileExtendPlotting = New clsProfileExtendPlotting
        complexBattersGLOBAL = New clsComplexBatStringSaver
        complexBattersTEMP = New clsComplexBatStringSaver
        datumSplit = New clsProfileSplitDatum
        vgeProfileDisplayManager = New clsfrmVGEProfileDisplaySelection

        ' As the alignment import does: the job's defaults file when there is one, else the
        ' working defaults of clsDefaultValues.
        zdat.myDefaults = New clsDefaultValues(False)
        Dim defaultsFile As String = pbFixed(zdat.filePaths.datafolder) & "ARDV7Defaults.DEF"
        If PBFileExists(defaultsFile) Then
            Dim f As New clsMyFileRead
            f.open(defaultsFile)
            zdat.myDefaults.readFromDisk(f)
        End If
        myalign.createAlignmentList()
        country = New clsCountry
        zdat.myU = New clsUnits
        zdat.localPlotItems = New clsPlotTextItem3(False)
        zdat.localPlotItems.loadfiles()
        zdat.decisionTableCollection = New clsDecisionTables
        ' The drawing's working holders that the code reads and nothing else creates.
        zdat.myLayers = New clsACADLayers
        zdat.acadState = New clsACADDefaults
        startUpOverRuleDrawing()
        clsACW.createTextStyleID()
        zdat.mysurface = New clsMySurfaces
        zdat.myCache = New clsAutocadEntities
        zdat.myFonts = New clsFonts
        zdat.templateIDS = New clsTemplateIDS("")
        zdat.storedEditStuff = New clsStoreDrawingEdits1
        zdat.labelsdelete = New clsLabelsDeleteDictionary
        zdat.dictionaryData = New clsEntitiesManager
        zdat.errorReport = New clsErrorReporter
        zdat.guidList = New clsGUIDListInDict
        zdat.plottingInformation = New clsPlottingInformation1
        zdat.AutocadIndexColours = New clsAutocadIndexColours
        zdat.sagcresttext = New clsSagCrestText
        zdat.fNumWatchRoad = New List(Of String)
        zdat.globalVehicleCollection = New clsVehicleShape2
        zdat.globalVehicleCollection.readVehicles()
        ' Reads and keeps the last ID given out in the drawing's data folder (EditCounter.txt).
        zdat.editItemCounter = New clsEditItemCounter

        dtmOverrules = New dtmOverRuleLIB.DTMOverruleBag(RXObject.GetClass(GetType(Mline)))
        Overrule.AddOverrule(RXObject.GetClass(GetType(Polyline)), comsPLine.GripVectorOverrule.theOverrule, False)
    End Sub

    Public Sub Terminate() Implements IExtensionApplication.Terminate
        Overrule.RemoveOverrule(RXObject.GetClass(GetType(Polyline)), comsPLine.GripVectorOverrule.theOverrule)
        dtmOverrules.Unregister()
    End Sub

    ''' <summary>
    ''' What the installer does: clsINI finds ardNETInitialise.ini through the IniFilePath registry
    ''' value. When the library runs beside the settings it ships with (001_torriRia\data, found
    ''' from the library's folder or the current folder up), those the machine's program settings
    ''' folder doesn't have yet are copied there, and it is registered; the files written at run
    ''' time go there.
    ''' Returns that folder, or "" when nothing ships beside the library and the registered
    ''' settings stay as they are.
    ''' </summary>
    Private Function installSettings() As String
        Dim key As String = "HKEY_LOCAL_MACHINE\Software\SyroTo\" + Licensing_Info.Software_Name + " " + Licensing_Info.IniFilePath + "\"
        For Each start As String In {IO.Path.GetDirectoryName(GetType(torriRiaStart).Assembly.Location), IO.Directory.GetCurrentDirectory()}
            Dim folder As New IO.DirectoryInfo(start)
            Do While folder IsNot Nothing
                Dim shipped As String = IO.Path.Combine(folder.FullName, "001_torriRia", "data")
                If PBFileExists(IO.Path.Combine(shipped, "ardNETInitialise.ini")) Then
                    Dim settings As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DORMELIA", "ARD", "Program Settings")
                    ' Under Mono with MONO_IOMAP a file written into a folder that doesn't exist yet lands in
                    ' an upper-cased copy of the path, so the folder is made first.
                    IO.Directory.CreateDirectory(settings)
                    copyMissing(shipped, settings)
                    ' The code looks some settings files up under the upper-cased path (block files), and a
                    ' file written where there is none yet can land there: on a case-sensitive file system
                    ' that is another folder, so each of its folders is a link to the settings folder's own.
                    For Each shippedFolder As String In IO.Directory.GetDirectories(shipped)
                        Dim upper As String = UCase(IO.Path.Combine(settings, IO.Path.GetFileName(shippedFolder)))
                        If Not IO.Directory.Exists(upper) Then
                            IO.Directory.CreateDirectory(UCase(settings))
                            symlink(IO.Path.Combine(settings, IO.Path.GetFileName(shippedFolder)), upper)
                        End If
                    Next
                    My.Computer.Registry.SetValue(key, "IniFilePath", settings)
                    Return settings
                End If
                folder = folder.Parent
            Loop
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Copies the files of source and its folders that target doesn't have yet, so that what the
    ''' user or the job saved there stays.
    ''' </summary>
    Private Shared Sub copyMissing(source As String, target As String)
        For Each file As String In IO.Directory.GetFiles(source, "*", IO.SearchOption.AllDirectories)
            Dim copy As String = IO.Path.Combine(target, file.Substring(source.Length + 1))
            If Not PBFileExists(copy) Then
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(copy))
                IO.File.Copy(file, copy)
            End If
        Next
    End Sub

End Class
