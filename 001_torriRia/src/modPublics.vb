' Declares the program-wide shared state: record structures, flags, counters, message and help
' objects, caches and the drawing data holder zdat, all reachable from any code by name. Object
' fields declared without New, such as zdat, myalign and the help objects, stay Nothing until some
' caller assigns them. Code that reads them therefore depends on that setup having run; for
' example, clsPolylineLotsSiteCollection3 reads zdat.filePaths.datafolder when constructed. Fields
' declared with New, like belvetecTrans, myCombos and the bridge objects, exist as soon as the
' module is first touched.
Imports grapeCrushServices
Imports RoadsDrainsCommunicator
Imports ardAssemblyOne
Imports subEyeShotv6
Imports BrxMgd
Imports polygonRoutines
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports System.IO
Imports TD_Mgd
Imports Parser.ArdMathParser
Imports Parser
Imports torriRia.modStandardRoutinesX
Imports torriRia.modStandardRoutines
Imports torriRia.modStandardRoutinesV2
Imports torriRia.votiveTasks



Public Module modPublics


    Public Structure LabelSpecTYPE
        Dim lineNo As Integer
        Dim leftCode As String
        Dim rightCode As String
        Dim Display As String
        Dim decimals2 As String
        Dim decimals1 As String
    End Structure
    Public belvetecTrans As New TermReplacer.TermReplacer
    ''' <summary>
    ''' This flag sits beside belvetecTrans so callers can tell whether its terms have been loaded;
    ''' the object itself exists from the start either way.
    ''' </summary>
    Public belvetecTransLoaded As Boolean = False
    Public mylog As New clsLogging

    Public belrezaAlignUpdates As List(Of clsAlignmentUpdates)
    Public logKnuckles As Boolean = False
    Public knuckleLogNo As Integer = 0

    Public zdat As clsDrawingDataHolder


    Public logNotifications As clsNotifications

    Public showUpdateButtonForOnOffOnForm As Boolean = False

    Public logIsOn As Boolean


    Structure PlotClearancesTYPE
        Dim plotDistanceAboveLine As Double
        Dim plotDistanceBelowLine As Double
        Dim plotDistanceFromEndOfText As Double
        Dim plotDistanceFromStartOfText As Double
    End Structure


    Public Const overruleEntitySetting As Integer = 2


    ''' <summary>
    ''' The upper bound of 400 gives 401 slots, 0 to 400, matching sectionMaxPts.
    ''' </summary>
    Public sectCheck(400) As Integer

    Public sectionPlotting As Boolean






    Public logfileName As String

    Public saveResultsToCheckingFolder As Boolean
    Structure NewGlobals
        Dim plotType As String
        Dim bLongSectFinal As Boolean
        Dim TestIntegrity As String
        Dim Hello As Double
        Dim Fred As Integer
    End Structure
    Public compareResults As Boolean

    Public createLogForDrawing As Boolean
    Public drawingLog As List(Of String)


    'The value below must be set to FALSE when adding items to drawings.
    Public softwareDrawingIgnoreEvents As Boolean

    ''' <summary>
    ''' Like drawingLog and belrezaAlignUpdates, this stays Nothing until some caller creates it.
    ''' </summary>
    Public guidNameList As Dictionary(Of String, String)


    Public Const newText As Integer = -9999

    Public Structure TranslateMXTYPE
        Dim MXString As String
        Dim ARDLAbel As String
        Dim counter As Integer

    End Structure
    Public storeDataUsing2019 As Boolean

    Public drawObjectSaveMethod As String = "FILE"

    Public fixforlong As Boolean = True



    Public chainageListChanges As New List(Of String)

    Public myUtility As clsMyUtility

#Region "drawing reader Objects"
    'used to identify if read pipe or otherwise
    Public newTranslation As New Dictionary(Of String, clsTranslate1)

    'handles the workings for translation of data.
    Public readonlyDrawing As New Dictionary(Of String, String)

#End Region

#Region "Messages"
    Public doNotDisplayThisMessage As Boolean
    Public getMess1 As String
    Public getMess2 As String
    Public getMess3 As String
    Public myMessages As clsMessages
    Public iniHandler As clsINI
#End Region

    Public helpSystem As clsHelpRun
    Public helpSystemGeneral As clsHelpRunGeneral
    Public helpAlignment As clsHelpAlignments
    Public helpSUrface As clsHelpSurfaces
    Public country As clsCountry

    Structure chainagerANGEtype
        Dim startCh As Double
        Dim endCh As Double
        Dim datum As Double
    End Structure

    Public Structure tsTYPE
        Dim i As Integer
        Dim a As String
        Dim E As String
        Dim t As String
        Dim U As String

    End Structure
    Public ts() As tsTYPE


    Public myalign As clsMYAlignments

    Public showcommandEnded As Boolean

    Structure vcRecTYPE
        Dim chain As Double
        Dim level As Double
        Dim length As Double
        Dim protect As Integer
        Dim x As Double
        Dim y As Double
        Dim vcID As Integer 'refrence to the vertical curve ID.
        Dim addEntry As Boolean
    End Structure

    Public Structure sundryType
        Dim ArrowHead As Integer
    End Structure


    Public Structure roadTYPE
        Dim CurrentRoadNumber As Integer
        Dim RoadCount As Integer
        Dim SundryItem As sundryType
    End Structure

    Public r As roadTYPE
    Public gPb As globalFlagsTYPE


    ''' <summary>
    ''' WithEvents with New creates these at module load and wires any Handles clauses immediately.
    ''' pipeCollectionRoads further down has no New, so its handlers fire only once an instance is
    ''' assigned to it.
    ''' </summary>
    Public WithEvents roadBridge As New clsRoadBridge
    Public WithEvents pipeBridge As New clsCommunicatePipes


    Public colourApp As String = "BricscadApp.AcadApplication"

    Public Const ardDrivewayPrefix As String = "ARDDrive-"
    ''' <summary>
    ''' These are built from Chr codes, which map through the current ANSI code page, so the
    ''' resulting characters depend on that system setting.
    ''' </summary>
    Public utfdiam As String = Chr(195) & Chr(152)
    Public utfsuper2 As String = Chr(194) & Chr(178)
    Public printSTring As String


    Public myCombos As New clsSTandardItems
    ''' <summary>
    ''' The alignment annotation styles and their label element styles.
    ''' </summary>
    Public alignAnnotateStuffJob As clsAlignAnnotateCompleteContainer
    ''' <summary>
    ''' These are fixed-width zero patterns. Used as a .NET custom numeric format, 123.5 becomes
    ''' 000000123.5000, so non-negative values within the width give keys of equal length that sort
    ''' as text in numeric order.
    ''' </summary>
    Public Const chainageKeyString As String = "000000000.0000"
    Public Const offsetKeyString As String = "0000000.0000"
    Public Const sectionMaxPts As Integer = 400
    ''' <summary>
    ''' This is half of sectionMaxPts, so in a 0 to 400 array like sectCheck this index has 200
    ''' slots on each side.
    ''' </summary>
    Public Const sectionCLPos As Integer = 200  'middle of section to locate correctly.
    Public PipeDrawXsectPlot() As PipeDrawType

    Public WithEvents pipeCollectionRoads As clsCommunicatePipes


    Public datamy() As String
    Public initialised As Boolean

    Public buildingSubgradeModel As Boolean
    Public updatingCrossSectionsSoDoNotAcceptClick As Boolean


    ''' <summary>
    ''' The upper bound of 15 gives 16 entries, 0 to 15.
    ''' </summary>
    Public myColours(15) As ColourChart

    Public WithEvents profileManagerClass As clsProfileManager


    Public Const edit58NewVary As String = "Var058"
    Public Const edit68NewRules As String = "Var068"


    Public globalErrorReporting As clsGlobalErrorReporting

    Public profileExtendPlotting As clsProfileExtendPlotting
    Public complexBattersGLOBAL As clsComplexBatStringSaver
    Public complexBattersTEMP As clsComplexBatStringSaver
    Public datumSplit As clsProfileSplitDatum


    Public vgeProfileDisplayManager As clsfrmVGEProfileDisplaySelection


    Public Const mySep As String = "|"

    ''' <summary>
    ''' The first call sizes datamy to one element and sets initialised; each later call keeps the
    ''' contents and adds one empty slot at the end. For example, after three calls UBound is 2:
    ''' ReDim to 0, then Preserve to 1, then Preserve to 2. If datamy is set back to Nothing while
    ''' initialised stays True, UBound fails, so reset both together.
    ''' </summary>
    Public Sub startUp()
        If initialised Then
            Dim length As Integer = UBound(datamy) + 1
            ReDim Preserve datamy(length)
        Else
            ReDim datamy(0)
            initialised = True
        End If

    End Sub

    ''' <summary>
    ''' These are plot item kind codes; each has a distinct suffix after plot, so the five never
    ''' share a value.
    ''' </summary>
    Public Const plotItemText As String = "plot001"
    Public Const plotItemBorder As String = "plotB002"
    Public Const plotItemSymbol As String = "plotS003"
    Public Const plotItemLine As String = "plotL004"
    Public Const plotItemLocation As String = "plotP005"
End Module
