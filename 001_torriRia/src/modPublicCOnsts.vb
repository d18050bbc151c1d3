''' <summary>
''' Holds project-wide constants and a few shared settings: string codes naming edit, template and
''' plot types, pipe branch names, column indices and a padding helper. Most values are Const and
''' fixed at compile time. The column indices, stringIDLength, licenceCheckNo and lastAddedRow are
''' plain public fields that any code can reassign.
''' </summary>
Public Module modPublicCOnsts
    Public Const tempAlignmentGUID As String = "762CBAC0-3229-49C9-9C48-19D63E5E0696-A"


    ''' <summary>
    ''' Edit-type codes mix short DatNN keys with readable phrases. Code comparing against them
    ''' depends on the exact text, so changing a value rather than a name changes which entries
    ''' match.
    ''' </summary>
    Public Const editTypeTemplate As String = "Dat01"
    Public Const editTypeVaryInsert As String = "INSERT LEG"
    Public Const editTypeVaryLeg As String = "VARY LEG"
    Public Const editTypeVaryDeleteLeg As String = "DELETE LEG"
    Public Const editTypeVaryAlignSO As String = "ALIGNMENT SLOPE AND OFFSET"
    Public Const editTypeVaryAlignWiden As String = "WIDEN TO ALIGNMENT"
    Public Const editTypeVaryProfile As String = "USE PROFILE"
    Public Const editTypeVaryLabToSurf As String = "LABEL TO SURFACE"
    Public Const editTypeVaryInsertSurf As String = "INSERT WITH SURFACE"
    Public Const editTypeVaryDeleteOut As String = "DELETEOUTSIDE"
    Public Const editTypeVaryWarpXFall As String = "WARP TO XFALL"
    Public Const editTypeVaryWarp As String = "WARP"
    Public Const editTypeVaryCopyLabel As String = "COPY LABEL"
    Public Const editTypeVaryInterpolate As String = "INTERPOLATE"
    Public Const editTypeVaryCondDelete As String = "CONDITIONAL DELETE"

    Public Const editTypeC3DSuper As String = "Dat16"
    Public Const editTypeTableDrain As String = "Dat17"
    Public Const editTypeBattersSlope As String = "BATTERS"
    Public Const editTypeBattersFixed As String = "FIXBATTERS"
    Public Const editTypeBatter2Leg As String = "CONBATTERS"
    Public Const editTypeBatterComplex As String = "COMPLEX"
    Public Const editTypeBatterBasicSlope As String = "BASICSLOPE"
    Public Const editTypeBatterDayBasin As String = "DAYLIGHT BASIN"
    Public Const editTypeBatterSpecialDr As String = "SPECIAL DRAINS"

    Public Const editTypeAutoMerge As String = "Dat25"
    Public Const editTypeDesConDesAlign As String = "DESIGN ALIGNMENT"
    Public Const editTypeDesConDesLabel As String = "DESIGN LABEL"
    Public Const editTypeDesConDrEnv As String = "DRAIN ENVELOPES"
    Public Const editTypeDesConExistAlign As String = "EXISTING ALIGNMENT"
    Public Const editTypeDesConProfile As String = "PROFILE"
    Public Const editTypeDesConResheet As String = "RESHEET"
    ''' <summary>
    ''' These two differ from editTypeVaryProfile only by the bracketed suffix, so a prefix match on
    ''' USE PROFILE would hit all three.
    ''' </summary>
    Public Const editTypeDesConProfileAlign As String = "USE PROFILE (Alignment)"
    Public Const editTypeDesConProfileCode As String = "USE PROFILE (Code)"
    Public Const editTypeStripDepth As String = "Dat34"
    Public Const editTypeCompaction As String = "Dat35"
    Public Const editTypeLegSubGrTemplateDepth As String = "V5TEMPLATESUBGRADE(L)"
    Public Const editTypeLegSubGrTable As String = "V5TABLESUBGRADE(L)"
    Public Const editTypeLegSubGrGraphics As String = "V5GRAPHICSUBGRADE(L)"
    Public Const editTypeLegSubGrTemplate As String = "SUBGRADETEMPLATE"
    Public Const editTypeLegTemplateSuper As String = "Dat40"
    Public Const editTypeLegSubGrSuper As String = "Dat41"
    Public Const editTypeLegVerges As String = "Dat42"
    Public Const editTypeMatchStart As String = "Dat43"
    Public Const editTypeMatchEnd As String = "Dat44"
    Public Const editTypeMatchLocation As String = "Dat45"
    Public Const editTypeMatchCopyStart As String = "Dat46"
    Public Const editTypeMatchCopyEnd As String = "Dat47"
    Public Const editTypeMatchFitKR As String = "Dat48"
    Public Const editTypeMatchProject1 As String = "Dat49"
    Public Const editTypeMatchProject2 As String = "Dat50"
    Public Const editTypeLegCopyExist As String = "Dat51"
    Public Const editTypeConditionalTemplate As String = "Dat52"
    Public Const idMultiDrain As String = "MU53"
    Public Const idComment As String = "Dat54"

    Public Const varKeepSlope As String = "Var057"



    ''' <summary>
    ''' Template type codes run from Tem01 to Tem05, apart from the Dat edit codes, so the two
    ''' families do not share a value.
    ''' </summary>
    Public Const editTypeOptimiseTemplate As String = "DatOpt"
    Public Const templateTypeNoBatters As String = "Tem01"
    Public Const templateTypeFixed As String = "Tem02"
    Public Const templateTypeSlopeBatters As String = "Tem03"

    Public Const templateTypeDayBasin As String = "Tem04"
    Public Const templateTypeDayBasicSlope As String = "Tem05"

    Public Const xsectPlotData As String = "xxx01"
    Public Const profilePlotData As String = "prof01"

    Public Const plottingPreview As String = "Plotting Preview"
    Public Const plotPreview As String = "PlotPreview"
    Public lastAddedRow As Integer

    Public Const ImportedAlignmentID As Integer = 99999999

    ''' <summary>
    ''' These are consecutive column positions, 0 to 4. They are variables rather than Const, so a
    ''' caller may remap them at runtime and every reader sees the change.
    ''' </summary>
    Public flexColsMarker As Integer = 0
    Public flexColsData As Integer = 1
    Public flexColsRowInContainer As Integer = 2
    Public flexColsSource As Integer = 3
    Public flexColsSubCategory As Integer = 4

    Public stringIDLength As Integer = 12

    ''' <summary>
    ''' The doubled quote inside the literal stands for one double-quote character, so the list
    ''' holds 14 characters. It also contains the pipe character used as mySep in modPublics.
    ''' </summary>
    Public Const invalidCharList As String = "*?/\<>"":;|,=`~"

    Public licenceCheckNo As Integer = 1

    ''' <summary>
    ''' Members take the default values 0, 1 and 2 in the order listed.
    ''' </summary>
    Public Enum dataModeFlex
        idle
        editingData
        addingData
    End Enum

    ''' <summary>
    ''' Pads with trailing spaces up to length but never truncates. For example, AB with length 5
    ''' gives AB plus three spaces, while a string longer than length comes back unchanged. A
    ''' Nothing string has Len 0, so Nothing with length 3 returns three spaces.
    ''' </summary>
    Public Function makeARDStringLength(tSTr As String, length As Integer) As String
        If Len(tSTr) > length Then Return tSTr
        tSTr = tSTr & Space(length - Len(tSTr))
        Return tSTr
    End Function

    Public Const g17 As String = "G17"

    ''' <summary>
    ''' Each value equals its constant name except this one, whose text is brPipesRatDrainage, so
    ''' matching by the constant's name as text will not find it.
    ''' </summary>
    Public Const brPipesRationalDrainage As String = "brPipesRatDrainage"
    Public Const brPipesConnectHouseToDrain As String = "brPipesConnectHouseToDrain"
    Public Const brPipesConnectHouseToSewer As String = "brPipesConnectHouseToSewer"
    Public Const brPipesService As String = "brPipesService"
    Public Const brPipesWaterNetwork As String = "brPipesWaterNetwork"
    Public Const brPipesSewer As String = "brPipesSewer"
    Public Const brPipesPressureSewer As String = "brPipesPressureSewer"
    Public Const brPipesPressurePipeLine As String = "brPipesPressurePipeLine"
    Public Const brPipesGravityPipeLine As String = "brPipesGravityPipeLine"

End Module
