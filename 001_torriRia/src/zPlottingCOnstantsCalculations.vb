''' <summary>
''' Each label is a String constant, so the text itself is the value given to the plotting routines.
''' Rewording a label changes the value, not only its caption. Every label ends in a code whose
''' letter groups related labels and whose number is not reused anywhere in this module. That lets
''' two labels with close wording still be told apart.
''' </summary>
Public Module zPlottingCOnstantsCalculations
    '''The constants that should be used to call the plotting routines for trial line calculations, pit calculations or the calculations in pipes.
    Public Const plot_cat_CFactorMethod As String = "Pit C Factor Method (P01)"
    ''' <summary>
    ''' P01 and P02 both begin "Pit C Factor", so the words " Method" and the codes P01 and P02 are
    ''' what keep these two values apart.
    ''' </summary>
    Public Const plot_cat_CFactor As String = "Pit C Factor (P02)"
    Public Const plot_cat_TotalArea As String = "Pit Total Area (P03)"
    Public Const plot_cat_EffectiveArea As String = "Pit Effective Area (P04)"
    ''' <summary>
    ''' C01 to C03 share the "Catchment ... Area" wording. Only Impervious, Pervious or Combined and
    ''' the code separate them; the catchment group then goes on to C07 and resumes at C08 further
    ''' down.
    ''' </summary>
    Public Const plot_cat_PavedArea As String = "Catchment Impervious Area (C01)"
    Public Const plot_cat_GrassArea As String = "Catchment Pervious Area (C02)"
    Public Const plot_cat_CombinedArea As String = "Catchment Combined Area (C03)"
    Public Const plot_cat_TCNoGutter As String = "Catchment Overland Flow Time No Gutter (C04)"
    ''' <summary>
    ''' This label carries a P code and the "Pit" prefix even though it sits among catchment labels.
    ''' The catchment numbering C04 to C05 runs on around it.
    ''' </summary>
    Public Const plot_cat_tcIncludingGutter As String = "Pit Tc (with Gutter) (P05)"
    Public Const plot_cat_FlowLength As String = "Catchment Overland Flow Length (C05)"
    Public Const plot_cat_FlowSlope As String = "Catchment Overland Flow Slope % (C06)"
    Public Const plot_cat_Roughness As String = "Catchment Overland Flow Roughness (C07)"
    ''' <summary>
    ''' G01 to G03 are the only G codes in this module, and all three begin "Gutter".
    ''' </summary>
    Public Const plot_cat_GutterLength As String = "Gutter Length (G01)"
    Public Const plot_cat_GutterSlope As String = "Gutter Slope % (G02)"
    Public Const plot_cat_GutterFlowTime As String = "Gutter Flow Time (G03)"
    ''' <summary>
    ''' P06 to P11 are consecutive and all describe pit flows. They differ only in their qualifying
    ''' words, for example "Pit Computed Flow (P06)" against "Pit Computed Flow with Bypass and
    ''' Specified Inflows (P08)".
    ''' </summary>
    Public Const plot_computedFlowToPitBeforeBypassGutterNoBypNoSpec As String = "Pit Computed Flow (P06)"
    Public Const plot_specifiedFlowsToPit As String = "Pit Specified Inflows (P07)"
    Public Const plot_computedFlowWithBypassANDSpecifiedFlow As String = "Pit Computed Flow with Bypass and Specified Inflows (P08)"
    Public Const plot_computedFlowToPitIncBypass As String = "Pit Flows Including Bypass (P09)"
    Public Const plot_leftOverByPass As String = "Pit Excess Bypass (P10)"
    Public Const plot_inflowToPitThroughInlet As String = "Pit Inlet Inflow (P11)"
    Public Const plot_pitTimeOfConcentrationWithGutter As String = "Pit Time of Concentration (P12)"
    ''' <summary>
    ''' This text holds two parenthesised parts, "(to check Tc)" and then the code. The code is the
    ''' last part, as in every other coded label here.
    ''' </summary>
    Public Const plot_cat_AreaRFforTC As String = "Pit Sub Area Rainfall Intensity (to check Tc) (P13)"
    Public Const plot_PitRainfall As String = "Pit Rainfall Intensity (P14)"

    ''' <summary>
    ''' P15 to P17 continue the P numbering from P14 without a gap.
    ''' </summary>
    Public Const plot_sagOrOnGrade As String = "Pit Sag or On Grade (P15)"
    Public Const plot_flowDepth As String = "Pit Gutter Flow Depth (P16)"
    Public Const plot_flowWidth As String = "Pit Gutter Flow Width (P17)"

    ''' <summary>
    ''' P18 to P20 identify the pit (family, name, number) rather than a computed result.
    ''' </summary>
    Public Const plot_pitFamily As String = "Pit Family (P18)"
    Public Const plot_pitName As String = "Pit Name (P19)"
    Public Const plot_pitNumber As String = "Pit Number (P20)"

    ''' <summary>
    ''' C08 picks up the catchment numbering where C07 stopped. The P labels that follow, P21 to
    ''' P28, split pervious and impervious areas and flows by destination.
    ''' </summary>
    Public Const plot_cat_fractionPaved As String = "Catchment Fraction Impervious (C08)"
    Public Const plot_cat_GrassDestination As String = "Pit Pervious Destination (P21)"
    Public Const plot_cat_GrassPitAreaToPipe As String = "Pit Pervious Area to Pipe (P22)"
    Public Const plot_cat_GrassPitFlowToPipe As String = "Pit Pervious Area Flow to PIpe (P23)"
    Public Const plot_cat_PavedDestination As String = "Pit Impervious Destination (P24)"
    Public Const plot_cat_PavedPitAreaToPipe As String = "Pit Impervious Area to Pipe (P25)"
    Public Const plot_cat_PavedPitFlowToPipe As String = "Pit Impervious Area Flow to Pipe (P26)"
    Public Const plot_actualGutterGRASSArea As String = "Pit Gutter Pervious Area (P27)"
    Public Const plot_actualGutterPAVEDArea As String = "Pit Gutter Impervious Area (P28)"
    ''' <summary>
    ''' T01 to T03 all begin "Total Catchment Flow" and differ only in the words that follow. Those
    ''' words are "(Including to Pipe)", " to Pipe" and " to Gutter". T04 appears later with the
    ''' specified inflows.
    ''' </summary>
    Public Const plot_rawcomputedPitFlow As String = "Total Catchment Flow (Including to Pipe) (T01)"
    Public Const plot_subCatchmentPipeFlowsTotal As String = "Total Catchment Flow to Pipe (T02)"
    Public Const plot_finalComputedPitFlow As String = "Total Catchment Flow to Gutter (T03)"

    ''' <summary>
    ''' P29 stands alone between the area labels and the bypass labels.
    ''' </summary>
    Public Const plot_pit_PitComment As String = "Pit Comment (P29)"

    ''' <summary>
    ''' Every B label begins with the same "(Bypass) " text, so the code and the words after the
    ''' prefix are what tell B01 to B06 apart.
    ''' </summary>
    Public Const plot_totalBypassToPit As String = "(Bypass) Pit Total Bypass to Pit (B01)"
    Public Const plot_totalByPassFromPit As String = "(Bypass) Pit Total Bypass From Pit (B02)"
    ''' <summary>
    ''' B03 and B04 are the pit the bypass goes to and the flow sent there. B05 and B06 are the same
    ''' pair seen from the receiving pit.
    ''' </summary>
    Public Const plot_ByPassToPitNumber As String = "(Bypass) Pit to Bypass To (B03)"
    Public Const plot_ByPassAmount As String = "(Bypass) Flow to Bypass Pit (B04)"
    Public Const plot_ByPassReceivedFromPitNumber As String = "(Bypass) Bypass Received From Pit (B05)"
    Public Const plot_ByPassReceivedFromPitFlow As String = "(Bypass) Flow Received From Pit (B06)"

    ''' <summary>
    ''' P30 and P31 are the pit's plan coordinates.
    ''' </summary>
    Public Const plot_Pit_X As String = "Pit X Coordinate (P30)"
    Public Const plot_Pit_Y As String = "Pit Y Coordinate (P31)"

    ''' <summary>
    ''' P32 to P34 are pit levels. M01 follows them before the P numbering resumes at P35.
    ''' </summary>
    Public Const plot_TopOfPit As String = "Pit Top of Pit Level (P32)"
    Public Const plot_PitWaterLevel As String = "Pit Design Water Level (P33)"
    Public Const plot_PitSumpLevel As String = "Pit Sump Level (P34)"
    ''' <summary>
    ''' M codes are not kept together: M01 sits with the pit levels and M02 with the pipe flows.
    ''' </summary>
    Public Const plot_DatumLevel As String = "Datum Level (M01)"

    Public Const plot_PitDesignSurfaceLevel As String = "Pit Design Surface Level (P35)"
    Public Const plot_PitExistingSurfaceLevel As String = "Pit Existing Surface Level (P36)"

    ''' <summary>
    ''' P37 to P40 measure depth to invert from four references in a fixed order: top of pit, design
    ''' surface, existing surface, road code. P41 to P44 repeat that order for the obvert.
    ''' </summary>
    Public Const plot_PitInvertDepthTOP As String = "Pit Depth to Invert from Top of Pit (P37)"
    Public Const plot_PitInvertDepthDesign As String = "Pit Depth to Invert from Design Surface (P38)"
    Public Const plot_PitInvertDepthExisting As String = "Pit Depth to Invert from Existing Surface (P39)"
    Public Const plot_PitInvertDepthLabel As String = "Pit Depth to Invert from Road Code (P40)"

    Public Const plot_PitObvertDepthTOP As String = "Pit Depth to Obvert from Top of Pit (P41)"
    Public Const plot_PitObvertDepthDesign As String = "Pit Depth to Obvert from Design Surface (P42)"
    Public Const plot_PitObvertDepthExisting As String = "Pit Depth to Obvert from Existing Surface (P43)"
    Public Const plot_PitObvertDepthLabel As String = "Pit Depth to Obvert from Road Code (P44)"

    ''' <summary>
    ''' P45 to P49 give the road data for the pit. The "Nearest" labels P50 to P53 differ from them
    ''' by that one word, for example "Pit Road Name (P45)" against "Pit Nearest Road Name (P50)".
    ''' </summary>
    Public Const plot_PitRoadName As String = "Pit Road Name (P45)"
    Public Const plot_PitRoadLabel As String = "Pit Road Code (P46)"
    Public Const plot_PitRoadOffset As String = "Pit Road Offset (P47)"
    Public Const plot_PitRoadLevel As String = "Pit Road Level (P48)"
    Public Const plot_PitRoadChainage As String = "Pit Road Chainage (P49)"
    ''' <summary>
    ''' Road Grade sits with the road labels but takes P70, after P69, so P50 onwards keep their
    ''' numbers. P70 is the highest P code in use here.
    ''' </summary>
    Public Const plot_PitRoadSlope As String = "Pit Road Grade % (P70)"

    Public Const plot_PitNearestRoadName As String = "Pit Nearest Road Name (P50)"
    Public Const plot_PitNearestRoadOffset As String = "Pit Nearest Road Offset (P51)"
    Public Const plot_PitNearestRoadLevel As String = "Pit Nearest Road Level (P52)"
    Public Const plot_PitNearestRoadChainage As String = "Pit Nearest Road Chainage (P53)"


    Public Const plotNumberOfPipesBefore As String = "Number of Pipes '2x' @48"
    Public Const plotNumberOfPipesAfter As String = "Number of Pipes 'x2' @49"
    Public Const plotNumberOfPipesNoX As String = "Number of Pipes '2' @50"
    Public Const plotDiamMM As String = "Pipe Diameter (@01)"
    Public Const plotClass As String = "Pipe Class (@02)"
    Public Const plotPipeID As String = "Pipe ID (@03)"
    Public Const plotSlopePercen As String = "Pipe Slope % (@04)"
    Public Const plotSlopeOneIn As String = "Pipe Slope 1: (@05)"
    Public Const plotSlopeVariable As String = "Pipe Slope % or 1: (@06)"
    Public Const plotSlopemmPerM As String = "Pipe Slope mm/m (@04mm)"
    Public Const pipeLengthPitWall As String = "Pipe length 2D with Pit (@57)"

    Public Const plotInverts As String = "Pipe Inverts (@07)"
    Public Const plotObverts As String = "Pipe Obverts (@08)"

    Public Const plotChainages As String = "Pit Chainages (P54)"
    Public Const plotPitLabels As String = "Pit Labels (P55)"
    Public Const plotPipeLabels As String = "Pipe Labels (@09)"


    ''' <summary>
    ''' M02 is the second and last M code, placed here between the pipe label group and the pipe
    ''' flow group.
    ''' </summary>
    Public Const plot_returnPeriod As String = "Frequency (M02)"

    Public Const plot_computedFlowCIAOnly As String = "Pipe Computed Flow (@10)"
    Public Const plot_specFlowThisPitPLUSUpstream As String = "Pipe Adjusted Flow (@11)"
    Public Const plot_designFlow_CIAFlowPLUSSpecified As String = "Pipe Flow (@12)"
    Public Const plot_usPitNo As String = "Pipe Upstream Pit (@13)"
    Public Const plot_UPStreamTotalArea As String = "Pipe Total Upstream Area (@14)"
    Public Const plot_UPStreamTotalEffectiveArea As String = "Pipe Total Upstream Effective Area (@15)"
    Public Const plot_USMaxTC As String = "Pipe Upstream Tc (@16)"

    Public Const plot_pipe_RainFall As String = "Pipe Rainfall mm/hr (@17)"
    Public Const plot_pipeTC As String = "Pipe Design Tc (@18)"
    Public Const plot_pipeFlowTime As String = "Pipe Flow Time (@19)"

    Public Const plot_criticalPit As String = "Pipe Upstream Critical Pit (@20)"
    Public Const plot_ManningPartDepth As String = "Pipe Manning Part Depth (@21)"
    Public Const plot_ManningPartV As String = "Pipe Manning Part Velocity (@22)"
    Public Const plot_CapacityByHGL As String = "Pipe HGL Capacity (@23)"
    Public Const plot_ManningQ As String = "Pipe Manning Capacity (@24)"

    ''' <summary>
    ''' H01 to H05 are the only H codes. Each begins "HGL" and differs only in where the level or
    ''' distance is taken.
    ''' </summary>
    Public Const plot_dSHGL As String = "HGL at Downstream Pit (H01)"

    Public Const plot_touchLevel As String = "HGL at Pipe Intersect (H02)"
    Public Const plot_touchDist As String = "HGL Distance to Pipe Intersect (H03)"
    Public Const plot_USHGLPipe As String = "HGL Pipe HGL at Pit (H04)"
    Public Const plot_USHglPit As String = "HGL at Upstream Pit (H05)"

    Public Const plot_PitLossFULL As String = "Pipe Calcs Pit Loss (@25)"
    Public Const plot_FrictSlopeFULL As String = "Pipe Friction Slope (@26)"
    Public Const plot_FrictSlopeFULLPercen As String = "Pipe Friction Slope % (@47)"
    Public Const plot_FrictLossFULL As String = "Pipe Friction Loss (@27)"
    Public Const plot_VelHeadFULL As String = "Pipe Velocity Head (@28)"
    Public Const plot_pipeAreaFULL As String = "Pipe XSect Area (@29)"
    Public Const plot_pipeFullVelocity As String = "Pipe Velocity (@30)"
    ''' <summary>
    ''' P56 to P68 describe the pit's size and then the outlet and inlet pipes in the same order:
    ''' ID, invert, obvert, class, identifier. Outlet comes first (P59 to P63), then inlet (P64 to
    ''' P68).
    ''' </summary>
    Public Const plot_Pit_Width As String = "Pit Width (P56)"
    Public Const plot_pit_Length As String = "Pit Length (P57)"
    Public Const plot_pit_Height As String = "Pit Height (P58)"
    Public Const plot_pit_OutLetPipeID As String = "Pit Outlet Pipe ID (P59)"
    Public Const plot_pit_OutletInvert As String = "Pit Outlet Pipe Invert (P60)"
    Public Const plot_pit_OutletObvert As String = "Pit Outlet Pipe Obvert (P61)"
    Public Const plot_pit_OutletPipeClass As String = "Pit Outlet Pipe Class (P62)"
    Public Const plot_pit_OutletIdentifier As String = "Pit Outlet Pipe Identifier (P63)"
    Public Const plot_pit_InletPipeID As String = "Pit Inlet Pipe ID (P64)"
    Public Const plot_pit_InletInvert As String = "Pit Inlet Pipe Invert (P65)"
    Public Const plot_pit_InletObvert As String = "Pit Inlet Pipe Obvert (P66)"
    Public Const plot_pit_InletPipeClass As String = "Pit Inlet Pipe Class (P67)"
    Public Const plot_pit_InletIdentifier As String = "Pit Inlet Pipe Identifier (P68)"

    Public Const plot_pit_CatchmentComment As String = "Catchment Comment (C09)"
    Public Const plot_Pipe_Comment As String = "Pipe Comment (@31)"

    Public Const plot_pipe_PipeLength As String = "Pipe Length (@32)"
    Public Const plot_pipe_ManningsN As String = "Pipe Mannings n (@33)"
    Public Const plot_pipe_CWRoughness As String = "Pipe CW Roughness (@34)"
    Public Const plot_pit_LossFactor As String = "Pit Hydraulic Loss Factor (P69)"

    Public Const plot_SpecifiedInflow As String = "Pipe Specified Inflow (@35)"
    Public Const plot_TotalSpecifiedInflow As String = "Total Specified Inflow (T04)"

    Public Const plot_pit_PitGrass As String = "Pipe Calcs Pervious Area at Pit (@36)"
    Public Const plot_pit_PitPavedArea As String = "Pipe Calcs IMPervious Area at Pit (@37)"
    Public Const plot_pit_PitCombinedArea As String = "Pipe Calcs Combined Area at Pit (@38)"
    Public Const plot_ptot_upStreamTotalGrass As String = "Pipe Calcs Total Pervious Area at Pit (@39)"
    Public Const plot_ptot_upStreamTotalPavedArea As String = "Pipe Calcs Total IMPervious Area at Pit (@40)"
    Public Const plot_ptot_upStreamTotalCombined As String = "Pipe Calcs Total Combined Area at Pit (@41)"

    Public Const plot_pipeUSOnlyPaved As String = "Pipe Upstream Area Impervious (@42)"
    Public Const plot_pipeUSOnlyGrass As String = "Pipe Upstream Area Pervious (@43)"
    Public Const plot_pipeUSOnlyCombined As String = "Pipe Upstream Area Combined (@44)"

    Public Const plot_pipeHGL_DSandUSPIPE As String = "Pipe HGL DS/US Pipe (@45)"
    Public Const plot_pipeHGL_DSandUSPit As String = "Pipe HGL DS/US Pit (@46)"

    Public Const plot_NominalDiamter As String = "Pipe Nominal Diameter (@51)"
    Public Const plot_InternalDiamter As String = "Pipe Internal Diameter (@52)"
    Public Const plot_OuterDiamter As String = "Pipe Outer Diameter (@53)"

    Public Const plot_PipeBypass As String = "Pipe Bypass at Pit (@54)"
    Public Const plot_pipeBypassMethod As String = "Pipe Bypass Method (@55)"
    Public Const plot_pipe_Radius As String = "Pipe Radius (@56)"

    ''' <summary>
    ''' R01 and R02 hold the same labels in opposite direction order, upstream to downstream and
    ''' then the reverse.
    ''' </summary>
    Public Const plot_pitLabels_US_DS As String = "Report Pit Labels US DS (R01)"
    Public Const plot_pitLabels_DS_US As String = "Report Pit Labels DS US (R02)"

    ''' <summary>
    ''' R03 to R10 come in downstream/upstream pairs, always DS first: obvert, invert, existing
    ''' level, design level.
    ''' </summary>
    Public Const plot_PipeObvertDS As String = "Report Pipe DS Obvert (R03)"
    Public Const plot_PipeObvertUS As String = "Report Pipe US Obvert (R04)"
    Public Const plot_PipeInvertDS As String = "Report Pipe DS Invert (R05)"
    Public Const plot_PipeInvertUS As String = "Report Pipe US Invert (R06)"
    Public Const plot_PipeExistRLDS As String = "Report Pipe DS Exist Level (R07)"
    Public Const plot_PipeExistRLUS As String = "Report Pipe US Exist Level (R08)"
    Public Const plot_PipeDesignRLDS As String = "Report Pipe DS Design Level (R09)"
    Public Const plot_PipeDesignRLUS As String = "Report Pipe US Design Level (R10)"

    ''' <summary>
    ''' The N codes in this module skip N03, N10 to N16 and N18 to N22.
    ''' </summary>
    Public Const plot_PitMinDropN1 As String = "Pit Min. Drop (N01)"
    Public Const plot_PitMaxDropN2 As String = "Pit Max. Drop (N02)"
    Public Const plot_FreeboardN4 As String = "Pit Design Freeboard (N04)"
    Public Const plot_ActualFreeboardN5 As String = "Pit Actual Freeboard (N05)"
    ''' <summary>
    ''' N06 names a blank row, yet it is a coded label like the others and so has a value of its
    ''' own.
    ''' </summary>
    Public Const plot_BlankN6 As String = "Blank Row (N06)"

    Public Const plot_TopOfPipeN7 As String = "Pipe Top of Pipe (N07)"
    Public Const plot_BottomOfPipeN8 As String = "Pipe Bottom of Pipe (N08)"
    Public Const plot_PipeWallThicknessN9 As String = "Pipe Pipe wall thickness (N09)"

    ''' <summary>
    ''' N17 is the only pit label in the N07 to N23 run.
    ''' </summary>
    Public Const plot_pipesPitDimensionsN17 As String = "Pit Dimensions (N17)"

    Public Const plot_PipeAnglesN23 As String = "Pipe Plan Angles (N23)"
    Public Const plot_PipePlaneAngleN24 As String = "Pipe Plane Angle (N24)"
    Public Const plot_PipeFittingN25 As String = "Pipe fitting (N25)"

    Public Const plot_DrainRoadCLN26 As String = "Pit Road CL at Pit (N26)"
    Public Const plot_DrainRoadWLAtPitN27 As String = "Pit Kerb Water Level at Pit (N27)"
    Public Const plot_KerbWlMinusRoadCLN28 As String = "Pit Kerb WL minus Road C.L. at Pit (N28)"

    Public Const plot_PitInvertDepthTOPN29 As String = "Pit Depth to Invert from Top of Pit @Wall (N29)"
        Public Const plot_PitInvertDepthDesignN30 As String = "Pit Depth to Invert from Design Surface @Wall (N30)"
        Public Const plot_PitInvertDepthExistingN31 As String = "Pit Depth to Invert from Existing Surface @Wall (N31)"
    Public Const plot_PitInvertDepthLabelN32 As String = "Pit Depth to Invert from Road Code @Wall (N32)"

    Public Const plotInvertsN33 As String = "Pipe Inverts @Wall (N33)"

    Public Const plot_pit_OutletInvertN34 As String = "Pit Outlet Pipe Invert @Wall (N34)"
    Public Const plot_pit_InletInvertN35 As String = "Pit Inlet Pipe Invert @Wall (N35)"
    Public Const plot_PipeInvertDSN36 As String = "Report Pipe DS Invert @Wall (N36)"
    Public Const plot_PipeInvertUSN37 As String = "Report Pipe US Invert @Wall (N37)"


    Public Const plot_PitObvertDepthTOPN38 As String = "Pit Depth to Obvert from Top of Pit @Wall (N38)"
        Public Const plot_PitObvertDepthDesignN39 As String = "Pit Depth to Obvert from Design Surface @Wall (N39)"
        Public Const plot_PitObvertDepthExistingN40 As String = "Pit Depth to Obvert from Existing Surface @Wall (N40)"
    Public Const plot_PitObvertDepthLabelN41 As String = "Pit Depth to Obvert from Road Code @Wall (N41)"

    Public Const plotObvertsN42 As String = "Pipe Obverts @Wall (N42)"

    Public Const plot_pit_OutletObvertN43 As String = "Pit Outlet Pipe Obvert @Wall (N43)"
    Public Const plot_pit_InletObvertN44 As String = "Pit Inlet Pipe Obvert @Wall (N44)"
    Public Const plot_PipeObvertDSN45 As String = "Report Pipe DS Obvert @Wall (N45)"
    Public Const plot_PipeObvertUSN46 As String = "Report Pipe US Obvert @Wall (N46)"

    ''' <summary>
    ''' S codes have no leading zero (S1, not S01), unlike every other group here.
    ''' </summary>
    Public Const plot_S_DropLabel_DropTypeS1 As String = "Sewer Drop Label (S1)"
    ''' <summary>
    ''' Every S label begins "Sewer". S1 and S2 both begin "Sewer Drop", so "Label", "Type" and the
    ''' code separate them.
    ''' </summary>
    Public Const plot_S_DropLabel_LabelS2 As String = "Sewer Drop Type (S2)"
    Public Const plot_S_DepthLabel_DepthLabelS3 As String = "Sewer Depth Label (S3)"
    Public Const plot_S_DepthLabel_LidTypeS4 As String = "Sewer Depth Lid Type (S4)"
    Public Const plot_S_AngleChange_ValueS5 As String = "Sewer Angle Change (S5)"
    Public Const plot_S_AngleChange_LabelS6 As String = "Sewer Angle Label (S6)"
    Public Const plot_S_AngleChange_TypeS7 As String = "Sewer Angle Type (S7)"

    ''' <summary>
    ''' Category texts are in square brackets, and no plot label starts with "[", so a category text
    ''' never equals a label. This member is named Geometry, but its text is "[All]".
    ''' </summary>
    Public Const categoryGeometry As String = "[All]"
    ''' <summary>
    ''' There are six category texts. They begin with "[" and no label or sort option does, so a
    ''' category text cannot equal either.
    ''' </summary>
    Public Const categoryCatchments As String = "[Catchments]"
    Public Const categoryPipes As String = "[Pipes]"
    Public Const categoryPits As String = "[Pits]"
    Public Const categoryReports As String = "[Reports]"
    Public Const categoryOther As String = "[Other]"

    ''' <summary>
    ''' Sort options carry no code, so the wording alone is the value and must differ from every
    ''' other option in this set. Their wordings follow no single pattern ("Sort...", "From...",
    ''' "Increasing..."), so none can be built from another.
    ''' </summary>
    Public Const sortPitUpStream As String = "Sort Upstream from Outlet"
    Public Const sortPitDownstream As String = "From Upstream Pits Down"
    Public Const sortPitPitDepth As String = "Increasing Pit Depths" ' pit depths
    Public Const sortPitPitHeight As String = "Increasing Pit Heights"
    ''' <summary>
    ''' "Pit Label" differs from the plot label "Pit Labels (P55)" by the final "s" and by the code,
    ''' so these two values never match.
    ''' </summary>
    Public Const sortPitPitAlpha As String = "Pit Label"
    Public Const sortPitPitChainage As String = "Increasing Chainage from Downstream"
    Public Const sortPitRoadNameAndChainage As String = "Road Name and Chainage"
    Public Const sortPitPitType As String = "Pit Type"
    ''' <summary>
    ''' This is the last sort option, one of nine, and like the others it has no code.
    ''' </summary>
    Public Const sortPitLineAndPitNumber As String = "Line Number and Pit Number"




End Module
