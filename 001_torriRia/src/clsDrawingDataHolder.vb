' Keeps the state of one drawing session that the rest of the plugin reads and writes: settings,
' layer and colour lists, plot and label caches, option flags, and access to the active drawing's
' database. Most members are public fields that other code assigns. The constructor creates only
' the collections it names and the combos manager, then runs the setup routines in a fixed order;
' of these, only setuproads does work here, by creating sharing. The class also offers a keyed
' bucket store, a chainage list search by road and list name, and a text translation table loaded
' lazily from a file in the common folder.
Option Compare Text
Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports Teigha.Geometry
Imports ardAssemblyOne
Imports ardAssemblyOne.clsEnums
Imports polygonRoutines
Imports ardAssemblyOne.modPublics
Imports torriRia.dtmOverRuleLIB
Imports ardAssemblyOne.modAssemblyOneUtilities
Public Class clsDrawingDataHolder

    Public sectStart As Double
    Public sectEnd As Double
    ''' <summary>
    ''' findChainageListProfile searches these keys as '|'-separated parts. The dictionary is
    ''' created at the end of the constructor, after the setup routines have run.
    ''' </summary>
    Public profilechainagelists As Dictionary(Of String, clsChainageKeyList1)

    Public xsectSymbolSize As clsXsectRetainingSymbol2
    Public saveVolumesInfo As Boolean
    Public volumes As List(Of clsCalcVols)
    Public sharing As clsAddDataFolder1
    Public updateShare As clsAddDataFolder1
    Public shareGUIDS As ardAssemblyOne.clsGUIDLookUp1
    Public plotDestinationSections As String    'no longer used....
    Public plotFormatSections As String
    Public plotFormatProfiles As String
    Public duplicatesurfacenames As clsDuplicateSurfaceNames
    Public plotClearances As ardAssemblyOne.PlotClearancesTYPE
    Public myU As clsUnits
    Public xsectLabels As clsXsectLabels
    'Temp holder for results from conditions compilation...
    Public conditionalResults As List(Of clsConditionalResults1)
    Public conditionalSettings As clsConditionalTemplate1
    Public useConditionalSettings As Boolean = False
    Public decisionTableCollection As clsDecisionTables
    Public drDepthCOnvert As Double
    Public drDefaultDiameter As String
    Public drDefaultClearance As String
    Public drDefaultMMText As String
    Public drDefaultMetreText As String
    Public drPlanPlotConvert As Double

    ''' <summary>
    ''' Field initialisers such as this run before the constructor body, so variableItems,
    ''' randomtextmoves and defaultSettings already exist when the setup routines run.
    ''' </summary>
    Public variableItems As New clsVariableTerms1
    Public _2ndDrawingRoadName As cls2ndDrawingRoadName


    Public localPlotItems As clsPlotTextItem3
    'Storage for global settings...
    Public globalPlotItems As clsPlotTextItem3
    'storage for paper space plotting of Alignment code lables....
    Public alignAnnoStylesLocal As clsAlignmentPointStyle2
    Public alignAnnoStylesGLOBAL As clsAlignmentPointStyle2

    Public randomtextmoves As New List(Of RoadsDrainsCommunicator.clsRandomMoveEntity)

    'storage of variables as they change in processing Plotextitem1s
    Public alreadyPlottedGlobal As Dictionary(Of String, clsAutocadARDApplication)

    'storage of xsections when plotting so these can be reloaded without having to go back to the Data
    Public profileCache As Dictionary(Of String, clsAutocadEntities)
    Public labelsdelete As clsLabelsDeleteDictionary
    Public labelsEdit As clsPlotItemEdit2
    Public labelEditNOXDATA As clsNOXDATAPlotItemEdit2

    Public dayLightBATTERS As clsDayBatters
    Public maximumLegsOnComplexBatter As Integer

    Public defaultHeightForBatters As Double

    Public ExtendedNameForDrawings As String
    Public complexBatStartEndCheck As clsComplexBatCheckStartEnd
    Public complexBatDrain As clsComplexBattersDrain
    Public complexBatStandard As clsComplexBattersStandardLeg
    Public complexBatAddSection As clsComplexBatterAddSection
    Public complexBatAddLabel As clsComplexBatterAddLabel
    Public complexBatLogical As clsCOmplexBatLogical
    Public complexBatMultiLine As clsComplexBattersMultiLine
    Public ComplexBatConstant As clsComplexBatterConstantDepth
    Public complexBatCopyExist As clsComplexBatQikCopySurf
    Public complexBatGOTO As clsComplexBatterGOTO
    Public complexBatDepthCheck As clsComplexBatterDepthCheck

    Public comboDecimalsDist As String
    Public comboDecimalsXFall As String
    Public LabelSpecData() As LabelSpecTYPE
    Public labelslist() As String
    Public layerNameForRoadInPlotting As String

    Public profilePointNos As clsProfileSetoutPointNos


    Public hatchingList As clsHatchPattern

    Public TMRoadCount As Integer

    Public MegaSurface As clsStackSurface2
    Public advancedsettings As clsAdvancedSettings

    Public insideCounter As Integer

    Public formsCompiled As Boolean

    Public doNotDrawRoadJustNow As Boolean
    Public modelBuildV9Active As Boolean
    Public ardModelDrawingCalled As Boolean
    ''' <summary>
    ''' The database of the drawing in work.
    ''' </summary>
    Public ReadOnly Property bdb As Database
        Get
            ' Read from the active document on every access, so it follows document switches. It
            ' needs an open document, because MdiActiveDocument is Nothing when none is open.
            Return Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        End Get
    End Property

    Public cSep As String
    Public disablePointMonitor As Boolean

    Public mouseX As Double
    Public mouseY As Double

    Public pointMonitorON As Boolean

    Public tryThis As clsTryThisOut
    Public claytonsPlot As Boolean
    Public checkTriLocForLooping As Boolean

    Public ignoreAlignmentModifyEvent As Boolean
    Public alignmentWriteInProgress As Boolean

    Public drawingwithisolation As Dictionary(Of String, String)

    'Used for subgrade surveys and when creating widenings
    Public chkIgnoreWidening As Boolean
    Public chkIgnoreSubgrade As Boolean

    Public ARDDrawBlockObjectID As ObjectId
    Public secondDWGDrawBlockObjectID As ObjectId

    ''' <summary>
    ''' Neither dictionary is created by the constructor, so both stay Nothing until other code
    ''' assigns them.
    ''' </summary>
    Public textStyleID As Dictionary(Of String, clsTextStyleStuff)
    Public blockIDList As Dictionary(Of String, ObjectId)


    Public ardDictionary As clsARDDictionary

    Public startUpCalled As Integer

    Public roadsDrawn As Boolean

    Public helpNameForLayerLists As String

    Public filePaths As clsDirectories

    Public combos As clsManageCombos

    Public alignmentListCreated As Boolean

    Public myDefaults As clsDefaultValues
    Public myGlobalDefaults As clsDefaultValues
    Public tempDefaults As clsDefaultValues
    Public noRDashForInter As clsRoadIntersectionList
    Public newfeatures As clsNewFeatures

    Public createdwith As clsCreatedWith

    Public myState As clsACADDefaults
    Public acadState As clsACADDefaults

    'global lots of stuff....
    Public PBGlob As NewGlobals
    Public drawingHasBeenSaved As Boolean
    Public ardFoldersExist As Boolean

    Public globalLayerStyles As clsLayerStyles
    Public tempLayerStyles As clsLayerStyles

    Public fileList() As String

    Public ardCurve As modStructures.curveType

    Public symbolList As clsSymbolsSelect  'list of Autocad symbols
    Public defaultSettings As New clsDefaultSettings

    Public copycodecheck As Boolean

    Public globalXsectLayers As clsLayerListType
    Public globalProfileLayers As clsLayerListType
    Public localXsectLayers As clsLayerListType
    Public localProfileLayers As clsLayerListType
    Public localRoadLayers As clsLayerListType
    Public localRoadCodeLayerColour As clsRoadLayerDisplay1
    Public roadLayerList As Dictionary(Of String, String)
    Public globalRoadLayers As clsLayerListType

    Public localRoadColourList33 As clsNameColours2 'list of colours assigned to road segments
    Public globalRoadColourList99 As clsNameColours2
    Public myFonts As clsFonts

    Public AlignmentAnnotationEditCollection As clsAlignmentAnnotationEditCollection
    Public myCache As clsAutocadEntities
    Public dictionaryData As ardAssemblyOne.clsEntitiesManager

    Public paperObj As clsMyObjectCollection


    Public checkTrianglesAfterInsert As Boolean

    Public calledFromPluginInitialisation As Boolean 'just set for calling Initialisation from commandline....

    Public justSavePolyLines As Boolean

    Public layerNameMaker As clsLayerNameStandardsCreation
    Public globalModelName As String

    Public myLayers As clsACADLayers
    Public WithEvents mysurface As clsMySurfaces

    Public AutocadIndexColours As clsAutocadIndexColours
    Public bdyLink As clsSuckBoundary
    Public startupCalledForOverRuleDrawing As Integer
    Public dtmColl As ORclsDTMCollection
    Public myOverRuleCache As dtmOverRuleLIB.clsAutocadOverRuleBucket
    Public drawingName As clsAutocadDrawingName
    Public watchIsOn As Boolean
    Public watchActive As Boolean
    Public fNumWatchRoad As List(Of String)
    Public errorReport As clsErrorReporter
    Public templateIDS As clsTemplateIDS
    Public intersectionsHaveBeenCalculated As Boolean
    Public plotTextLengths As Dictionary(Of String, clsHeadingTextLength)
    Public editItemCounter As clsEditItemCounter
    Public idCounter As Integer
    Public rightClickMenuInProgress As Boolean
    Public logStartUpActions As Boolean
    Public startUpCounter As Integer
    Public globalVehicleCollection As clsVehicleShape2
    Public c3dBoundaryList As cls3DBoundaryList
    Public creatingScreenDumps As Boolean
    Public PlottingLayerPrefix As String
    Public timingOutput As List(Of String)
    Public baseTime As Integer
    Public chainageData_Sections As clsUniversalDataChainage1
    Public chainageData_Profiles As clsUniversalDataChainage1
    Public bucketData As Dictionary(Of String, IBucket)
    Public plottingIDS As clsPlottingID
    Public plottingInformation As clsPlottingInformation1
    Public storedEditStuff As clsStoreDrawingEdits1
    Public sagcresttext As clsSagCrestText
    Public guidList As clsGUIDListInDict
    Public viewports As clsARDViewportManager

    ''' <summary>
    ''' The constructor does not create viewports, so it must be assigned before this is called.
    ''' </summary>
    Sub checkViewports()
        'sub to make sure view points have been read.
        viewports.read()
    End Sub

    Function ustext(ByVal oldtext As String) As String
        ' Loads the table once per instance. If the file is missing, the method returns the text
        ' unchanged and leaves usTextDict as Nothing, so the next call looks for the file again.
        If usTextDict Is Nothing Then
            'find file
            Dim filetext As String = modStandardRoutines.pbFixed(modPublics.zdat.filePaths.commonFolder) & "pipetext.txt"
            If Not modStandardRoutines.PBFileExists(filetext) Then Return oldtext
            usTextDict = New Dictionary(Of String, String)
            Dim alist() As String = IO.File.ReadAllLines(filetext)
            Dim i As Integer
            Dim txti As String
            Dim OrgText As String = ""
            i = 0
            ' Reads marker pairs. The lines '<E>', 'Pipe', '<T>', 'Conduit' store key 'PIPE' with
            ' value 'Conduit', so ustext(' pipe ') returns 'Conduit'. Blank lines, lines starting
            ' with '#' and all other lines are skipped.
            While i <= UBound(alist)
                txti = Trim(alist(i))
                If txti = "" Then
                    i = i + 1
                    Continue While
                ElseIf Mid(txti, 1, 1) = "#" Then
                    i = i + 1
                    Continue While
                ElseIf Mid(txti, 1, 3) = "<E>" Then
                    i = i + 1
                    OrgText = Trim(alist(i))

                    i = i + 1
                    Continue While
                ElseIf Mid(txti, 1, 3) = "<T>" Then
                    i = i + 1
                    Dim usTextValue As String = alist(i)
                    i = i + 1
                    If usTextDict.ContainsKey(UCase(OrgText)) = False Then
                        usTextDict.Add(UCase(OrgText), usTextValue)
                    End If

                    Continue While
                Else
                    i = i + 1
                End If
            End While
        End If
        ' A file that yields no entries leaves an empty table that is kept. Every later call then
        ' returns the text unchanged without rereading the file.
        If usTextDict.Count = 0 Then Return oldtext
        ' Dictionary keys are not affected by Option Compare Text, so the lookup key is trimmed
        ' and upper-cased to match the stored keys.
        Dim chkText = Trim(UCase(oldtext))
        If usTextDict.ContainsKey(chkText) = False Then Return oldtext
        Return usTextDict(chkText)

    End Function

    ''' <summary>
    ''' Nothing until ustext first finds the file. Setting it back to Nothing makes the next ustext
    ''' call read the file again.
    ''' </summary>
    Public usTextDict As Dictionary(Of String, String)

    ''' <summary>
    ''' Builds "ROAD|LIST" and returns the first entry whose key holds it as whole "|"-separated
    ''' parts, ignoring case. Road "Main" with list "A" searches for "MAIN|A", which does not hit
    ''' "MAIN|AB". Returns Nothing when no key matches.
    ''' </summary>
    Function findChainageListProfile(ByVal roadname As String, ByVal chainageListName As String) As clsChainageKeyList1

        Dim searchName As String = Trim(UCase(roadname)) & "|" & Trim(UCase(chainageListName))
        For Each kvp As KeyValuePair(Of String, clsChainageKeyList1) In profilechainagelists
            ' Wrapping both strings in '|' lets only whole parts match. When several keys match,
            ' the dictionary's enumeration order decides which one is returned.
            If InStr("|" & kvp.Key & "|", "|" & searchName & "|", CompareMethod.Text) > 0 Then
                Return kvp.Value
            End If
        Next

        Return Nothing
    End Function

    Sub New()
        MegaSurface = Nothing

        insideCounter = 0
        formsCompiled = False
        pointMonitorON = False

        drawingwithisolation = New Dictionary(Of String, String)
        startupCalledForOverRuleDrawing = 0

        bucketData = New Dictionary(Of String, IBucket)
        chainageData_Sections = New clsUniversalDataChainage1
        chainageData_Profiles = New clsUniversalDataChainage1

        ' combos exists before the setup calls. The fields created after them,
        ' profilechainagelists, oldDrainage, sundryTrans and associatedRoads, are still Nothing
        ' while the setup routines run.
        combos = New clsManageCombos
        Me.setupdatafolders()

        Me.readinsettingsfiles()
        Me.setupsurfaces()
        Me.setupalignments()
        ' setuproads creates sharing, which resetforchangeindrawing relies on.
        Me.setuproads()
        Me.setuppipes()

        profilechainagelists = New Dictionary(Of String, clsChainageKeyList1)
        oldDrainage = New clsOLDDrainage
        sundryTrans = New clsSundryTranslation1
        associatedRoads = New clsAssociaredRoadDict1
    End Sub

    Public Sub bucketDeleteAndAdd(key As String, data As IBucket)
        ' Removing first turns this into a replace, because Add on a key that is already present
        ' throws.
        If bucketData.ContainsKey(key) Then bucketData.Remove(key)
        bucketData.Add(key, data)
    End Sub

    Public Function returnBucketItemOrNothing(key As String) As IBucket
        ' Returns Nothing for an unknown key, where the indexer would throw.
        If bucketData.ContainsKey(key) Then
            Return bucketData(key)
        Else
            Return Nothing
        End If
    End Function

    Private Sub setupdatafolders()

    End Sub
    Private Sub readinsettingsfiles()

    End Sub

    Public Sub setupsurfaces()

    End Sub

    Public Sub setuppipes()

    End Sub

    Public Sub setuproads()
        sharing = New clsAddDataFolder1
    End Sub

    Public Sub setupalignments()

    End Sub

    Public associatedRoads As clsAssociaredRoadDict1
    Public sundryTrans As clsSundryTranslation1
    Public oldDrainage As clsOLDDrainage
    Public defaultSurfaceSet As String
    Public Sub resetforchangeindrawing()
        ' Relies on the sharing object that the constructor creates through setuproads.
        sharing.resetDataRead()
    End Sub
    ''' <summary>
    ''' Fires only once a clsMySurfaces has been assigned to the WithEvents field mysurface, which
    ''' the constructor does not do. It passes the built surface's name on to roadBridge.
    ''' </summary>
    Private Sub mysurface_surfaceBuilt(name As String) Handles mysurface.surfaceBuilt
        roadBridge.surfaceBuilt(name)
    End Sub
End Class
