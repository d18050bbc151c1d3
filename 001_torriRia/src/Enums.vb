''' <summary>
''' Defines named integer and string codes that the rest of the program uses in place of literal
''' numbers for surfaces, drawing objects, form controls, pipe network items, reports and settings.
''' Enumerations with no base type are Integer, and a member with no initializer takes the previous
''' member's value plus one, or zero if it comes first. Several enumerations mix explicit and
''' implicit values, so gaps and shared values occur; any stored code has to match the numeric
''' value, not the member's position. Enumerations whose first member is 1 have no member for 0,
''' which is the default value of an unassigned variable of that type.
''' </summary>
Public Module modEnums
    ''' <summary>
    ''' nrExistingSUrface and nrDesignSUrface are 0 and 1. The members newRoads.existsurface and
    ''' designsurface, 300 and 301, keep the same existing-then-design order, offset by 300.
    ''' </summary>
    Public Const nrExistingSUrface = 0
    Public Const nrDesignSUrface = 1
    ''' <summary>
    ''' The three profile constants are strings, so they compare by string equality.
    ''' objectProfileBandLinesID is the string "999", not the integer 999.
    ''' </summary>
    Public Const objectProfileExisitingProfile1 = "@X1"
    Public Const objectProfileDesignProfile2 = "@D2"
    Public Const objectProfileActualVC3 = "@V3"
    Public Const objectProfileBandLinesID = "999"

    Public Const paperORModelPaper0 = 0
    Public Const paperORModelModel1 = 1


    ''' <summary>
    ''' Both DataT members are negative. A DataT value can therefore share a variable with a zero or
    ''' positive count or index without colliding.
    ''' </summary>
    Public Enum DataT
        stringt = -2
        IntegerT = -1
    End Enum
    Public Enum SundryItems
        ThreeDPointCollectionName = 1
        ThreeDPointCollection = 2
        ThreeDPointSinglePt = 3
        ThreePointCOunter = 4
    End Enum
    ''' <summary>
    ''' item1 to item4 have the same values in FileItems and in Items, and Items adds item5 = 5.
    ''' Because they are separate types, a value of one needs a cast to be used as the other.
    ''' </summary>
    Public Enum FileItems
        item1 = 1
        item2 = 2
        item3 = 3
        item4 = 4
    End Enum
    Public Enum Items
        item1 = 1
        item2 = 2
        item3 = 3
        item4 = 4
        item5 = 5
    End Enum
    ''' <summary>
    ''' newRoads groups its codes in blocks of one hundred. The sides are 1 and 2, templatename to
    ''' oneVCData are 100 to 102, vcByLen, vcByK and vcByR are 200 to 202, and the two surfaces are
    ''' 300 and 301, which leaves room in each block.
    ''' </summary>
    Public Enum newRoads
        leftHandside = 1
        righthandside = 2
        templatename = 100
        roadBasicID = 101
        oneVCData = 102
        vcByLen = 200
        vcByK = 201
        vcByR = 202
        existsurface = 300
        designsurface = 301
    End Enum

    Public Enum slopeDefinition
        percen = 1
        OneIn = 2
    End Enum
    Public Enum contourType
        major = 0
        minor = 1
        user = 2
    End Enum
    Public Enum controltype
        textbox = 1
        combo = 2
        check = 3
        radio = 4
        flexText = 5
        flexCheck = 6
        flexCombo = 7
        nonformItem = 8
        doubletocopyValue = 9
    End Enum
    Public Enum formButtonEnum
        OK = 1
        Cancel = 2
        Apply = 3
        ApplyAndExit = 4
        DeleteSubgrade = 5
    End Enum

    Public Enum subgradeTYPE
        unDefined = 0
        parallel = 1
        kerb = 2
    End Enum
    ''' <summary>
    ''' leftPos 0 and rightPos 1 line up with sItems Left 0 and Right 1. newRoads uses leftHandside
    ''' 1 and righthandside 2 instead, so converting from this enum to newRoads needs plus one.
    ''' </summary>
    Public Enum leftRightEnum
        leftPos = 0
        rightPos = 1
    End Enum
    Public Enum formMode
        add = 1
        edit = 2
    End Enum
    Public Enum vcGrades
        isIP = 0
        approach = 1
        departure = 2
    End Enum
#Region "Pipe Items"

    Public Enum pipeOnRoad
        noOverlap = 1
        onRoad = 2
        beforeAfterRoad = 3
    End Enum
    Public Enum pipesOnRoadProfile
        BOTHENDS = 0
        DSONLY = 1
        INTERSECT = 2
    End Enum
    ''' <summary>
    ''' Only objPoints1 has an initializer and the rest count up from it, so each trailing digit
    ''' equals the member's value; for example objPits8 is 8.
    ''' </summary>
    Public Enum objectPlanLabels
        objPoints1 = 1
        objvc2
        objRoadsAnno3
        objOffsets4
        objSlopes5
        objALign6
        objPipes7
        objPits8
    End Enum
    ''' <summary>
    ''' xsectdesign1 to offsetProfile7 run 1 to 7. profilepipes34 is 34, then
    ''' profilerandomChainages9 resets to 9 and viewports10 follows as 10. chainages35 is 35,
    ''' oneDrawObject is 51, and profileChainageRanges200, profileStyles201 and pageData are 200,
    ''' 201 and 202.
    ''' </summary>
    Public Enum objectDraw
        xsectdesign1 = 1
        xsectexist2
        grid3
        scales4
        settings5
        anySUrface6
        offsetProfile7
        profilepipes34 = 34
        profilerandomChainages9 = 9
        viewports10
        chainages35 = 35


        oneDrawObject = 51

        profileChainageRanges200 = 200
        profileStyles201
        pageData
        ' The same items under the names the profile objects use.
        designProfile1 = 1
        existing2 = 2
        profileGrid3 = 3
        profileScales4 = 4
        profileSetting5 = 5
        profileBand6 = 6
        offset7 = 7
        pipes34 = 34
        profileAnnotationStyles201 = 201
        page202 = 202
        USprofilePoles_3025 = 3025
    End Enum
    ''' <summary>
    ''' surfaceLine1 to alternateSymbolEnd18 count up, matching their suffixes 1 to 18.
    ''' pipeProfile34 is 34, profileBandLine99 is 99 and titleBlock40 is 40.
    ''' profileChainageLabelsHeading41 and profileChainageLabelsVanilla42 count on from 40, not from
    ''' 99, and so become 41 and 42.
    ''' </summary>
    Public Enum objectELement
        surfaceLine1 = 1
        frameline2
        grid3
        profileChainageLabels4
        designVCDetailsSTart5
        designVCDetailsEnd6
        designVCDetailsDetails7
        pipe8
        profileChainageRandomPoints9

        pvcVCBegin10
        pvcVCEnd11
        pvcVCDetails12
        pvcVCHiLo13
        pvcVCTangent14
        pvcVCTangentUpHill15
        pvcVCIP16
        alternateSymbolStart17
        alternateSymbolEnd18
        pipeProfile34 = 34
        profileBandLine99 = 99
        titleBlock40 = 40
        profileChainageLabelsHeading41
        profileChainageLabelsVanilla42
    End Enum
#End Region

    Public Enum chainageListAddDelete
        noChanges = 0
        itemsDeleted = 1
        itemsAdded = 2
    End Enum

    Public Enum complexBattersCutFillEnum
        cut = 1
        fill = 2
    End Enum

    Public Enum referencePointType
        isAPoint = 1
        isJustRef = 2
    End Enum
    Public Enum plottingCurveType
        nocurve = 0
        vertical = 1
        horizontal = 2
        pipe = 3
        pitStructure = 4
        userPick = 5

    End Enum
    Public Enum whatToPlot
        plotNothing = 0
        plotlineonly = 1
        plotlinetextnormal = 2
        plotlinetextFirst = 3
        plotusingspecifiedlabelstyle = 4
    End Enum
    Public Enum labelsUseMode
        noDecisionRequired = 0
        notused = 1
        notSelected = 2
        selected = 3
    End Enum
    Public Enum pipePlanPlot
        plotUSPipe1 = 1
        plotDSPipe2 = 2
        plotMiddlePipe3 = 3
        plotUSPit4 = 4
        plotsDSPit5 = 5
    End Enum

    Public Enum startEnd
        startPos = 1
        endPos = 2
    End Enum
    ''' <summary>
    ''' chainageentry0 to endchainage2 are 0 to 2 and chainagelist4 is set to 4, so no member has
    ''' the value 3. pipes5 to profileSpecialBySUrface12 then run 5 to 12, and ignore14 is set to
    ''' 14, leaving 13 unnamed as well.
    ''' </summary>
    Public Enum clsNRALLRoadSUrfaceData
        chainageentry0
        startChainage1
        endchainage2
        chainagelist4 = 4
        pipes5
        profileByCode6
        profileByOffset7
        profileByAlignment8
        profileXxisting9
        profileDesignPlot10
        profileDesignVC11
        profileSpecialBySUrface12
        ignore14 = 14
    End Enum

    Public Enum runningChainageDirection
        downStream = 1
        upstream = 2
        leftToRight = 3
    End Enum
    Public Enum plotEngineType
        driveway = 0
        sections = 1
        roadprofile = 2
    End Enum
    ''' <summary>
    ''' The profile members are 11 to 15, exactly 10 above their xsect counterparts 1 to 5. For
    ''' example xsectKerbs is 3 and profileKerbs is 13.
    ''' </summary>
    Public Enum plotDefaults
        xsectRoad = 1
        xsectProfile
        xsectKerbs
        xsectCuldesacs
        xsectKnuckles

        profileRoad = 11
        profileProfile
        profileKerbs
        profileCuldesacs
        profileKnuckles
    End Enum
    ''' <summary>
    ''' NoLock is 1, and the following members count up to selectPipe at 6.
    ''' </summary>
    Public Enum pipelock
        NoLock = 1
        HardLock
        SoftLock
        selectUS
        selectDS
        selectPipe
    End Enum

    ''' <summary>
    ''' The values are -1 to -3, all negative, so they cannot collide with a zero or positive value
    ''' stored in the same variable.
    ''' </summary>
    Public Enum triangleHeightTypes
        higestTriangle = -1
        lowestTriangle = -2
        outOfRange = -3
    End Enum
    Public Enum startEndProfile
        start1 = 1
        end2
        startTangent3
        endTangent4
    End Enum

    Public Enum pipeEntityType
        line = 1
        arc = 2
        polyLine = 3
    End Enum
    Public Enum majorminRounding
        norounding0 = 0
        roundtominor1
        roundtomajor2
    End Enum
    ''' <summary>
    ''' capFitting1 to pipeDeflect8 count up from 1, so each suffix equals the member's value.
    ''' </summary>
    Public Enum pipeFittings
        capFitting1 = 1
        ElbowFitting2
        tFitting3
        XFitting4
        YFitting5
        LFitting6
        AngleTFitting7
        pipeDeflect8
    End Enum
    ''' <summary>
    ''' noCopyRequired is 0, and existingAboveStop to noValueSet follow as 1 to 4.
    ''' </summary>
    Public Enum subgradeCopyResult
        noCopyRequired = 0
        existingAboveStop
        polyMadeStop
        polyMadeContinue
        noValueSet
    End Enum

    Public Enum gridLines
        major1 = 1
        minor2
        anyOldValue3
    End Enum
    ''' <summary>
    ''' YesNo and isYesorNo both give 0 for no and 1 for yes, although they declare the members in
    ''' opposite order. Being separate types, a value of one needs a cast to be used as the other.
    ''' </summary>
    Public Enum YesNo
        No = 0
        YES = 1
    End Enum
    Public Enum isYesorNo
        yes = 1
        no = 0
    End Enum
    ''' <summary>
    ''' dothing is 1, deleteGridTableEntries 2 and UnDelete 3.
    ''' </summary>
    Public Enum LabelsUnDelete
        dothing = 1
        deleteGridTableEntries
        UnDelete
    End Enum
    ''' <summary>
    ''' Apart from doNothing 0, the values 1, 2 and 4 are distinct powers of two. Combining them
    ''' with Or gives a unique sum, for example snapToGrip Or middleButtonPan is 5, and And recovers
    ''' each part. Without a Flags attribute, 5 prints as a number.
    ''' </summary>
    Public Enum VGEActions
        doNothing = 0
        snapToGrip = 1
        highlightEntity = 2
        middleButtonPan = 4
    End Enum
    Public Enum VGEDrawItems
        chainageText = 1
        referenceChainageText
        levelText
        levelDifference
    End Enum

    ''' <summary>
    ''' sItems puts sides and answers in one range: Left 0, Right 1, Both 2, Yes 3 and No 4. The
    ''' sides match leftRightEnum, but Yes and No do not match YesNo, where yes is 1 and no is 0.
    ''' </summary>
    Public Enum sItems
        Left = 0
        Right = 1
        Both = 2
        Yes = 3
        No = 4
    End Enum 'tags or left/right or both
    Public Enum taggedselection
        tagsonly = 0
        layersonly = 1
        tagsandlayers = 2
        untaggedOnLayers = 3
        tagsANDSelLayers = 4
    End Enum
    Public Enum modelmanUpdateValue
        firstChainage = 1
        secondChainage = 2
    End Enum
    Public Enum arrowTypeEnum
        solidArc = 1
        triangle = 2
        solidTriangle = 3
        twoLines = 4
    End Enum
    Public Enum contourVertexOrSideIndicator
        vertex = 1
        side = 2
    End Enum
    ''' <summary>
    ''' Every member has an explicit value, running 0 to 15 with no gaps, so nogood 0 and invalid 14
    ''' are separate codes.
    ''' </summary>
    Public Enum CrossSectionTypeEnum
        nogood = 0
        standard = 1
        vcHighLow = 2
        vcStartEnd = 3
        kerbtp = 4
        dataEntry = 5
        meshRefinement = 6
        superElevation = 7
        additionalSpacings = 8
        fromDrawing = 9
        FromPoints = 10
        b4aftertp = 11
        intersection = 12
        additionalSpacingsNOVGE = 13
        invalid = 14
        extendprofile = 15
    End Enum
    Public Enum PipeTextLocation
        isnothing0 = 0
        above = 1
        below = 2
    End Enum
    ''' <summary>
    ''' list of sub objects with the RoadPipesManagement object - 
    ''' can be pipe or pit or X-section or VC ??
    ''' </summary>
    ''' <remarks>listed in RoadPipesManagement.vb</remarks>
    Public Enum pipesEnumNew
        ''' <summary>
        ''' networkCount to pipeposTop count up from 1 to 12. pipeposBottom is forced to 14, so 13
        ''' is unnamed, and pipeposMiddle, pipeposFlowLine and pipeFitting become 15, 16 and 17.
        ''' </summary>
        unassigned = 0
        networkCount
        networkGUID
        networkCounters
        pit
        pipe
        rationalCatchment
        pipealignment
        plotPipe
        plotpipegroupname
        newPipepLOTgROUP
        profileRoadName
        pipeposTop
        pipeposBottom = 14
        pipeposMiddle
        pipeposFlowLine
        pipeFitting
        ''' <summary>
        ''' VGESettings restarts the count at 20, so VGEDepthsTable is 21 and vgeSUrfaceTable is 22.
        ''' </summary>
        VGESettings = 20
        VGEDepthsTable
        vgeSUrfaceTable
        '900, 901, 902, 903, 904, 905, 2001, 2002
        drainage = 900
        sewer
        waterSupply
        drainageHouse
        sewerHouse
        service
        ''' <summary>
        ''' epanetStructure 2001 and ignoreNetWOrkCheck 2002 are explicit, and epanetTank to
        ''' epaNETPitNOTAssigned continue as 2003 to 2007.
        ''' </summary>
        epanetStructure = 2001
        ignoreNetWOrkCheck = 2002
        epanetTank
        epanetReservoir
        epaNETPump
        epaNETInvalidPitNumber
        epaNETPitNOTAssigned
        ''' <summary>
        ''' epanetPipe is 2010. epaNETValve then goes back to 2008 and epaNETExportSettings follows
        ''' as 2009, so pipeProfileName comes out as 2010, the same value as epanetPipe.
        ''' pipeProfileSettings and pipeProfileNodes are 2011 and 2012.
        ''' </summary>
        epanetPipe = 2010
        epaNETValve = 2008
        epaNETExportSettings
        pipeProfileName '2010
        pipeProfileSettings
        pipeProfileNodes '2012
        ''' <summary>
        ''' fittingGroupName4 is 3000 and fitting4Way is 3003. startError is 5000, with
        ''' startContinue and startABort following as 5001 and 5002.
        ''' </summary>
        fittingGroupName4 = 3000
        fitting4Way = 3003
        startError = 5000
        startContinue
        startABort
        ''' <summary>
        ''' pipeTypeHeadings starts a block at 6000, and pipeTypePipe to pipeDrawData follow as 6001
        ''' to 6004.
        ''' </summary>
        pipeTypeHeadings = 6000
        pipeTypePipe
        pipeTypeBox
        pipeClassName
        pipeDrawData

        nodeLabels '= 6005
    End Enum
    Public Enum epaNETNodeReport
        NodeNumber = 1
        NodeDemand 'flow
        NodePressure
        NodeElevation 'invert
        NodeType
        NodeX
        NodeY
        fittingUserLabel
        fittingDescription
        fittingIncomingPipes
    End Enum
    Public Enum epaNetJunctionType
        unassigned = 0
        junction
        tank
        reservoir
    End Enum
    ''' <summary>
    ''' line to ignore are 1000 to 1003, a range no pipesEnumNew member uses. pipeEntityType gives
    ''' the same names line, arc and polyLine the values 1 to 3, so the two types are not
    ''' interchangeable.
    ''' </summary>
    Public Enum pipesEnumNewEntities
        line = 1000
        arc = 1001
        polyline = 1002
        ignore = 1003
    End Enum

    ''' <summary>
    ''' prompt2 is declared before usesettings1, but each value is explicit, so the declaration
    ''' order has no effect on the values 2 and 1.
    ''' </summary>
    Public Enum USFUUTConvert
        prompt2 = 2
        usesettings1 = 1
    End Enum

    Public Enum Point3dSUrface
        specifiedHt = 1
        surface = 2
        roadcode = 3
        pipe = 4
        snapPoint = 5
    End Enum

    Public Enum backupType
        newjob = 1
        startup
        command
        loadBackup
    End Enum
    Public Enum DrainageReports
        autocadtablestyle1 = 1
        titleSetUp2 = 2
        sortMethod3 = 3
        comment4 = 4
        REPORTiTEM5 = 5
        REPORThEADER6 = 6
    End Enum

#Region "Pipe Profile"
    Public Enum pitPointTypes
        geometryPoint = 1
        referencePoint = 2
    End Enum
    ''' <summary>
    ''' nominalDiameter is 0 and the following members count up to reduce at 14, fifteen consecutive
    ''' values with no gaps.
    ''' </summary>
    Public Enum pipeDataOrder
        nominalDiameter = 0
        description
        internalDIam
        externalDiam
        cover
        topclear
        bottomclear
        sideclear
        roughness
        manning
        minslope
        volsSide
        bottomVols
        spacing
        reduce
    End Enum

    Public Enum pipeDataError
        noerror = 0
        missingActualPipe
        missingPipe
        missingDSpit
        missingUSPit
    End Enum

    ''' <summary>
    ''' intersect is 1 and projection is 6. clearanceOverlapPlan is then set to 2, so
    ''' clearanceOverLap3D, clearanceOK and pipeClash follow as 3, 4 and 5. Sorting by value
    ''' therefore puts projection last. The member pipeClash shares the enum's own name and is
    ''' written pipeClash.pipeClash.
    ''' </summary>
    Public Enum pipeClash
        intersect = 1
        projection = 6
        clearanceOverlapPlan = 2
        clearanceOverLap3D
        clearanceOK
        pipeClash
    End Enum

#End Region

#Region "Multi plan viewport plotting"
    ''' <summary>
    ''' Blank0 to maximumCover41 have no initializers and count up from 0. Each suffix equals the
    ''' member's value only while no member is inserted or removed above it.
    ''' </summary>
    Public Enum pipeExport
        Blank0
        USNodeNo1
        NodeName2
        USNodeX3
        USNodeY4
        FlowLength5
        FlowSlopePercen6
        Time7
        Area8
        CFactor9
        CatRoughness10
        RF11
        PipeStructures12
        PipeLength13
        PipeSlopeLength14
        PipeSlopePercen15
        PipeSlope1In16
        PipeNomDiameter17
        PipeActualDiameter18
        PipeClass19
        PipeSize20
        PipeID21
        PipeFlow22
        PipeDSInvertLevel23
        PipeUSInvertLevel24
        PipeVelocity25
        PipeHGLfromDS4Values26
        DSNodeX27
        DSNodeY28
        DSNodeNo29
        PipeHeadLoss30
        PipeMaxPressure31
        PipeDS1Obvert32
        PipeDS1Top33
        PipeDS1Bottom34
        PipeUS2Obvert35
        PipeUS2Top36
        PipeUS2Bottom37
        NodeDS1Elev38
        NodeUS2Elev39
        minimumCover40
        maximumCover41
    End Enum
    Public Enum viewportType
        planDrawing1 = 1
        roadProfileDrawing2 = 2
        userAdded3 = 3
    End Enum
    ''' <summary>
    ''' noselection0 to relativetocorner4 run 0 to 4. addRoadName6 jumps to 6, leaving 5 unnamed,
    ''' and addtext7 to centre20 continue as 7 to 20.
    ''' </summary>
    Public Enum viewportSetUp
        noselection0 = 0
        showProfile1
        showplan2
        relativetoprevious3
        relativetocorner4
        addRoadName6 = 6
        addtext7
        addstartCh8
        addendCH9
        plotteditems10
        addprofileNumber11
        addroadID12
        TopLeft13
        TopRight14
        BottomRight15
        addToExtents16
        absolute17
        left18
        right19
        centre20
    End Enum

    ''' <summary>
    ''' Each value equals row times 3 plus column plus 1, with rows lower 0, mid 1 and top 2, and
    ''' columns left 0, centre 1 and right 2. For example midRight is 1*3+2+1 = 6 and topLeft is
    ''' 2*3+0+1 = 7.
    ''' </summary>
    Public Enum gripLocation
        lowerLeft = 1
        lowerCentre = 2
        lowerRight = 3

        midLeft = 4
        midCentre = 5
        midRight = 6

        topLeft = 7
        topCentre = 8
        topRight = 9
    End Enum

#End Region

#Region "Plot n Text Locations"
    Public Enum higwayPtEnum
        basic = 1
        extra
    End Enum

    ''' <summary>
    ''' Only CrossSectionLines is set. The group comments do not affect numbering, so the members
    ''' count straight through to overlaps at 19.
    ''' </summary>
    Public Enum LayerCreationPlaces
        'Roads
        CrossSectionLines = 1
        KerbTPLines 'lines which contain kerb tangent point style poly
        l3DPolyModelling
        l3DPolyKerbInfill
        l3dpolyextravc
        l2DPolyRoad
        l3DPolyRoad
        Import3DFaces
        l3DFacesUnassigned
        'grading
        RoadNameLayerXsectPlotting
        LevelBookLayer
        'setout
        Setoutlayer
        SubgradeRegions
        'survey
        Surfaces
        DatumModelling
        'SFD
        Boundary3D
        Boundary2D
        BatterLines
        overlaps
    End Enum

#End Region

    ''' <summary>
    ''' testDict1 to roadpipeLabel12 run 1 to 12 and 13 is unnamed. roadpipeDSLabel14 to
    ''' objectPlateLabels18 run 14 to 18, and noType is 0. plan_label and plateData_label are
    ''' defined by reference to planLabels16 and objectPlateLabels18, so they stay equal to those
    ''' members if those values change.
    ''' </summary>
    Public Enum DictionaryDraw
        testDict1 = 1
        crossSection2
        RandPlotSurface3
        roadProfile4
        roadCodePlot5
        roadPlanVC6
        randPlotSlope7
        randLotChainage8
        randLotLevels9
        randLotBear10
        'pipes
        roadpipe11
        roadpipeLabel12

        roadpipeDSLabel14 = 14
        roadpipeUSLabel15
        planLabels16
        objectplanLabels17
        objectPlateLabels18
        noType = 0
        plan_label = planLabels16
        plateData_label = objectPlateLabels18
        plan_CGM_label = 19
        Profile_Text = 20
        distPoints = 21
    End Enum
    Public Enum sourceForDictionary
        pipenetwork1 = 1
        viewport2
        roadguid3
        alignment4
    End Enum
    Public Enum analTablesValues
        slopeShading = 0
        slopeArrows = 1
        heightBands = 2
        directionShading = 3
    End Enum
    Public Enum bandLocationEnum
        bottom = 0
        middle = 1
        top = 2
    End Enum

    Public Enum gridTextPosition
        top = 1
        bottom = 2
        topandbot = 3
        topandBotBands4 = 4
        botbands5 = 5
    End Enum

    Public Enum lineSegmentArcStatus
        linesegment1 = 1
        RadiusMatches2
        radiusMismatch3
    End Enum

    Public Enum drawLocation
        modelSpace = 1
        layout = 2
        aviewPort = 3
    End Enum

    Public Enum ComplexBatWHSEnum
        WidthHeight = 1
        HeightSlope = 2
        WidthSlope = 3
    End Enum
    Public Enum ComplexBatBenchENDEnum
        stopAtSurface = 1
        continueToSurface = 2
        ignoreIntercept = 3
    End Enum
    Public Enum ComplexBatContinueEnum
        startOver = 1
        NextSection = 2
        nextCheck = 3
        gotoLabel = 4
        RecheckCutFill = 5
        endThisBatter = 6
        errorinlabel = 7
        tooManyBatters = 8
        designOutsideExisting = 9
        gotoAgain = 10
        gotoNextLine = 11
    End Enum
    Public Enum BreakListExitCondition
        normalTermination = 0
        coLinearPointFound = 1
    End Enum
    Public Enum InsertPointInTrainglesExistCOndition
        noTriangleFound = 0
        duplicateCoordinates = 1
        pointAdded = 2
        onTriangleSide = 3
    End Enum
    Public Enum bdyPtTriangleEnum
        onSide = 1
        vertex = 2
        inside = 3
    End Enum
    Public Enum triangleBoundaryErrorCOndition
        insufficientPoints = 0
        pointOutSideTriangles = 1
        boundaryCrossesItself = 2
        boundaryOK = 3
    End Enum
    ''' <summary>
    ''' top is 2 and bottom is 1, although top is declared first, so in a numeric comparison top is
    ''' greater than bottom.
    ''' </summary>
    Public Enum subgradeLocation
        top = 2
        bottom = 1
    End Enum
    Public Enum subGradePointType
        fromLayerRegion = 0
        fromDesign = 1
        fromExisting = 2
        fromIntersect = 3
    End Enum

    Public Enum subgradeAdvanced
        FillOnly = 1
        CutOnly = 2
        CutAndFill = 3
        inside = 4
        Outside = 5
        either = 6
        Both = 7
        noExtension = 8
        nochange = 9
    End Enum

    Public Enum gripShape
        isTriangle = 1
        isQuad = 2
    End Enum

    Public Enum datumProcess
        lowestpoint = 1
        lowdesign = 2
        lowexist = 3
        specified = 4
    End Enum

    Public Enum USFUUT
        notspecified1 = 1
        Feet2 = 2
        USSurveyFeet3 = 3
        feetByScale4 = 4
    End Enum
    Public Enum UserActionOnLoops
        allowloop = 1
        doNOTallowLoops = 2
        noLoopsFound = 3
        loopfoundNoMessage = 4
    End Enum

    Public Enum GripType
        downStreamPipeObvert = 1
        downStreamPipeInvert
        upStreamPipeObvert
        upStreamPipeInvert
        middlePipeObvert
        middlePipeInvert
    End Enum

    Public Enum GUIDSTuff
        read = 1
        write
        output
        removeGUID
    End Enum
    Public Enum HatchType
        fill = 1
        cut = 2
        equal = 3
    End Enum

    Public Enum plotAreaEnum
        Body = 0
        Head = 1

    End Enum

    ''' <summary>
    ''' generic to fromSurface are 0 to 3, and fromStrings is set to 5, so no member has the value
    ''' 4. blankBand to layers continue as 6 to 11.
    ''' </summary>
    Public Enum plotSectiontype
        generic = 0
        existing = 1
        design = 2
        fromSurface = 3

        fromStrings = 5
        blankBand = 6
        htDiff = 7
        offset = 8
        ardsurface = 9
        designcodes = 10
        layers = 11
    End Enum
    Public Enum messageOptions
        showmessage = 0
        storemessage = 1
        ignoremessage = 2
    End Enum
    Public Enum iniFunctionReturnCodes
        addAmendKeyAdded = 1
        addAmendItemAmended = 2
    End Enum
    Public Enum specifiedFlowDestination
        pitandpipe = 0
        pitOnly = 1
        pipeOnly = 2
    End Enum
    ''' <summary>
    ''' The names repeat those of specifiedFlowDestination with different values. pitandpipe is 3
    ''' here but 0 there, while pitOnly 1 and pipeonly 2 match, so converting between the two needs
    ''' more than a cast.
    ''' </summary>
    Public Enum PITspecifiedFlowType
        pitOnly = 1
        pipeonly = 2
        pitandpipe = 3
        specifiedFlowONLYforPipeDesign = 4
    End Enum

    Public Enum autocadobjects
        line = 1
        arc = 2
        circle = 3
        ellipse = 4
        lwpoly = 5
        polyline2d = 6
        polyline3d = 7
        point = 8
        text = 9
        mtext = 10
        blockreference = 11
        face = 12
    End Enum

    ''' <summary>
    ''' show is 1 and hide is -1, so negating either value gives the other.
    ''' </summary>
    Public Enum deleteDrawMode
        show = 1
        hide = -1
    End Enum

    Public Enum deleteDrawFlags
        ignore = 0
        drawAsDeleted = 1
        drawAsNormal = 2
    End Enum

    Public Enum createALignmentEnum
        newList = 1
        amendList = 2
        noAction = 3
    End Enum

    Public Enum binaryResult
        found = 1
        beforeStart = 2
        afterEnd = 3
        previousValue = 4
        noData = 5
    End Enum

    Public Enum profileRangeCheck
        Ignore = 0 'single sections etc
        plotUsingVC = 1
        plotUsingProfileExtents = 2
    End Enum

    ''' <summary>
    ''' checkLoop is the only member. A default-initialized variable of this type holds 0, which
    ''' names no member.
    ''' </summary>
    Public Enum profileForLoop
        checkLoop = 1
    End Enum

    Public Enum profileStartEndTag
        startPosition = 1
        endPosition = 2
    End Enum

    Public Enum plotSource
        plotpreview1 = 1
        plotlayout2 = 2
        userPick3 = 3
        fromProfileInModelSPaceManualAdd4 = 4
    End Enum

    Public Enum surfaceDataType
        section = 1
        fullprofile = 2
        sheetprofile = 3
    End Enum

    Public Enum modelManAddEditMode
        editMode = 1
        addmode = 2
    End Enum
    Public Enum modelManCommand
        addVC = 1
        BreakLine = 2
        excludeString = 3
        excludeVC = 4
        includeroadsection = 5
        excludeStrings = 6
    End Enum

    Public Enum checkingEnum
        chExistingSurface = 1
        chSurfaceStyle
        chExistingProfileStyle
        chDesignProfileStyle
        chProfileViewsstyle
        chProfileViewBandStyleSet
        chAlignStyleRoad
        chAlignStylesKerb
        chAlignLabelSetRoad
        chAlignLabelSetKerb

    End Enum
End Module

''' <summary>
''' Declared after End Module, leveltokeep is a top-level type rather than a member of modEnums.
''' invert is 1, and obvert, top and bottom follow as 2, 3 and 4.
''' </summary>
Public Enum leveltokeep
    invert = 1
    obvert
    top
    bottom
End Enum
