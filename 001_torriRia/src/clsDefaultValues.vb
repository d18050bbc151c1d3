' Holds the job or global default settings for roads, kerbs, profiles, alignments, surfaces and
' display options, and moves them between memory, a line-per-value text layout and another
' instance. The constructor blanks every string field and then calls Class_Initialize_Renamed,
' which sets the real starting values and creates the nested settings objects. writeToDisk appends
' each value to a list of strings in one fixed order, and readFromDisk reads them back in exactly
' that order, so the two methods together define the saved layout. readFromDisk first loads
' NewDefaultSettings.txt, because checkDefault uses it to fill blank entries.
' setJobDefaultsToGlobalDefaults copies a global instance into a job instance, and isGlobal stops
' setDrainageFactors from writing zdat for the global copy. With Option Compare Text, "=" and
' Select Case comparisons of strings in this file ignore case.
Option Compare Text
Imports torriRia.modEnums


Public Class clsDefaultValues
 

    ''' <summary>
    ''' Holds the lines of NewDefaultSettings.txt for checkDefault to scan. It stays Nothing until
    ''' readDefaultsFromFile runs, so that call must come before any checkDefault call; readFromDisk
    ''' makes it first.
    ''' </summary>
    Dim newDefaultLookup As List(Of String)

    ''' <summary>
    ''' One row of the road or kerb lookup table. It is saved as the single text
    ''' "roadName,assemblyName,RoadLogic", and findRoadName and findKerbName match on roadName.
    ''' </summary>
    Private Structure roadDefTYPE
        Public roadName As String
        Public assemblyName As String
        Public RoadLogic As String
    End Structure

    ''' <summary>
    ''' Both objects are saved as one packed line through makeARDString and restored with
    ''' breakString. setJobDefaultsToGlobalDefaults copies them the same way, so each instance keeps
    ''' its own objects.
    ''' </summary>
    Public crossSectionUse As torriRia.clsDefaultsSectionsCheckBox
    Public layerNames As torriRia.clsDefaultsLayerNames

    Public mUpdateVGEWhenWindowCloses As String
    Public mCurbTemplate As String
    Public mCurbSpacing As Double
    Public mCurbLeftSwatheWidth As Double
    Public mCurbRightSwatheWidth As Double
    Public mCurbSubGrade As String
    Public mRoadTemplate As String 'SAVES THE filename
    Public mRoadSubgrade As String
    Public mRoadTangentSpacing As Double
    Public mRoadArcSpacing As Double
    Public mRoadSpiralSpacing As Double
    Public mDescription As String
    Public mexistingSUrface As String
    Public mRoadAssembly As String
    Public mKerbAssembly As String
    Public mKerbLogicFlag As String
    Public mRoadLogicFlag As String
    Public mAlignmentSite As String
    ''' <summary>
    ''' Set by the constructor. When True, setDrainageFactors returns at once and leaves the zdat
    ''' drainage values alone.
    ''' </summary>
    Public isGlobal As Boolean 

    ''' <summary>
    ''' Both tables are 1-based: every loop runs from 1 to UBound, so slot 0 is never filled or read
    ''' and UBound equals the record count. ReDim to 0 therefore means an empty table.
    ''' </summary>
    Dim kerbDefaults() As roadDefTYPE
    Dim rdefaults() As roadDefTYPE
    ''' <summary>
    ''' Name endings checked by stringIsIgnored, also 1-based with the count in UBound.
    ''' Class_Initialize_Renamed starts it with one entry, "_SUBBASE".
    ''' </summary>
    Dim extensionToIgnore() As String

    Public mTPOffsetLineWidth As Double
    Public mMatchingDistance As Double
    Public mRadius As Double
    Public mStartExtension As Double
    Public mDefaultKerbDirection As String
    Public mUnits As String
    Public mStartIncrement As Double
    Public mTestTimes As Integer
    Public mKerbAcceptanceTolerance As Double
    Public mleadInLength As Double
    Public mSearchRadius As Double
    Public mEaseLength As Double
    Public mEaseVCLength As Double
    ''' <summary>
    ''' mAddEase holds Yes or No text. mFillEase and mCutEase hold text in memory but are saved
    ''' through cboTsEaseSettings.subsNumber and turned back by subsText when read.
    ''' </summary>
    Public mAddEase As String
    Public mFillEase As String
    Public mCutEase As String
    Public mLeftSwatheWidth As Double
    Public mRightSwatheWidth As Double
    Public mExistingProfileStyle As String
    Public mExistingProfileLayer As String
    Public mDesignProfileStyle As String
    Public mDesignProfileLayer As String
    Public mProfileViewsstyle As String
    Public mProfileViewBandStyleSet As String
    Public mProfileViewLayer As String
    Public mAlignStylesCDSC3D As String
    Public mAlignStylesKerbC3D As String
    Public mAlignStyleRoadC3D As String
    Public mALignLabelSetCDS As String
    Public mAlignLabelSetKerb As String
    Public mAlignLabelSetRoad As String
    Public mAlignmentLayerPrefix As String
    Public mKerbMatchingCode As String
    Public mKerbMatchingThroughRoad As String
    Public mshowdesign As Integer
    Public mshowgrades As Integer
    Public mshowhilo As Integer
    Public mSHowNS As Integer
    Public mshowStations As Integer
    Public mshowLevelDiff As Integer
    Public mCrestKValue As Double
    Public mSagKValue As Double
    Public mMaxGrade As Double
    Public mminGrade As Double
    Public mGradeTextHeight As Integer
    Public mLevelsTextHeight As Integer
    Public mDisplayArea As Integer
    Public mMeshRefinement As String
    Public mCurbTiming As Integer
    Public mRoadTiming As Integer
    Public mSlopeForEaseCut As Double
    Public mSlopeForEaseFill As Double
    Public mSurfaceStyleC3D As String
    Public mMaxTriangleSideLength As Double
    Public mMaxKerbMove As Double
    Public mCheckCorridorWithEveryCommand As String
    Public mSave3dPolyLinesInModel As String
    Public mSaveCounter As Integer
    Public mDesignProfileName As String
    Public mExistingProfileName As String
    ''' <summary>
    ''' Both are saved through the cboTsCorridorSUbgrade and cboTsCorridorCompute subsNumber calls
    ''' and restored with subsText. A blank saved line falls back to ts(85).u or ts(84).u, the same
    ''' values the constructor uses.
    ''' </summary>
    Public mCorridorSubgradeState As String
    Public mCorridorComputeMethod As String
    Public mDisplayListName As String
    Public mCountryName As String
    Public vgeShowEnvelopes As Integer
    Public vgeShowShift As Integer
    Public vgeShowVolumes As Integer
    Public vgeShowXsectText As Integer
    Public vgeUseResheetLevelDifferences As Integer
    Public modelCheckShowMessage As Integer
    Public kerbSubgradeTemplate As String
    Public mXsectFilterAmount As Double
    Public mUseExtractedSectionsForBatter As String
    Public buildOwnDtm As String
    ''' <summary>
    ''' Saved through cboTsErrors.subsNumber and restored with cboTsErrors.subsText, like the ease
    ''' and corridor settings.
    ''' </summary>
    Public mErrorReporting As String
    Public txtKerbFaceSlope As Double
    ''' <summary>
    ''' Saved as the text "1" or "0". On read, "0" or a blank line gives False and any other text
    ''' gives True.
    ''' </summary>
    Public showFormNumber As Boolean
    Public VCPlotSpacings As Double
    ''' <summary>
    ''' Saved as its integer value and turned back into the enum by cboTsArrows.checkNumber when
    ''' read.
    ''' </summary>
    Public cboProfileArrow As arrowTypeEnum
    Public txtArcChord As Double
    Public optVariations As Integer
    Public chkShowListingsMessage As String
    Public chkVGEPipes As String
    Public txtDPipeBandWidth As Double
    Public chkDeleteSurfaceBeforeModelling As String
    Public cboArrowSymbol As String
    Public txtDArrowSize As Double
    Public txtDArrowAngle As Double
    Public txtDTangentCheckTolerance As Double
    Public txtDNewSearchTolerance As Double
    Public cboNewModelColourFile As String
    Public cboAlternateModelColours As String
    Public cboVGEColourSettings As String
    Public alignmentTempFrameLayer As String
    ''' <summary>
    ''' Each colour record is saved right after its layer name as text from stringColours and parsed
    ''' back with splitColour. A blank saved colour keeps the colour readFromDisk sets just before
    ''' reading.
    ''' </summary>
    Public alignmentTempFrameColour1 As modStructFromRoads.myColourRec
    Public alignmentTempAlignmentTangentLayer As String
    Public alignmentTempAlignmentTangentColour2 As modStructFromRoads.myColourRec
    Public alignmentTempAlignmentArcLayer As String
    Public alignmentTempAlignmentArcColour3 As modStructFromRoads.myColourRec
    Public alignmentTempAlignmentSpiralLayer As String
    Public alignmentTempAlignmentSpiralColour4 As modStructFromRoads.myColourRec
    Public alignmentTangentLayer As String
    Public alignmentTangentColour5 As modStructFromRoads.myColourRec
    Public alignmentArcLayer As String
    Public alignmentArcColour6 As modStructFromRoads.myColourRec
    Public alignmentSpiralLayer As String
    Public alignmentSpiralColour7 As modStructFromRoads.myColourRec
    Public alignmentFrameLineWeight As Teigha.DatabaseServices.LineWeight
    Public alignmentTempLineWeight As Teigha.DatabaseServices.LineWeight
    Public mAlignStylesRoadAUTOCAD As String
    Public mAlignStylesKerbAUTOCAD As String
    Public mAlignStylesCDSAUTOCAD As String
    Public mSurfaceStyleAUTOCAD As String
    Public chkShowAllTriangles As String
    Public txtSCHFAnnoP As String
    Public txtSCHFAnnoS As String
    Public txtSCHFAnnoSym As String
    Public txtSCHFSetoutP As String
    Public txtSCHFSetoutS As String
    Public txtSCHFSetoutSym As String
    ''' <summary>
    ''' Kept at 0.1 or more: both writeToDisk and readFromDisk raise smaller values to 0.1.
    ''' </summary>
    Public txtDMinimumTangentSpacing As Double
    Public cboAlignStyleOther As String
    Public cboAlignmentDefaultColourSetting As String
    Public chkUseModelTransparency As String
    Public txtDTranspDrawingLayers As Integer
    Public txtDTranspOtherModels As Integer
    Public txtdTranspModelSurface As Integer
    Public cboPlanDraw As String
    Public cboBuildModels As String
    Public cboSurfaceStyleAUTOCADTotalModel As String
    Public cboSurfaceStyleAUTOCADVGE As String
    Public cboSurfaceStyleAUTOCADBM As String
    ''' <summary>
    ''' Each of these three objects is saved as one line through makeSTring and restored with
    ''' breakString. Class_Initialize_Renamed must create them, because readFromDisk and
    ''' setJobDefaultsToGlobalDefaults call breakString on them straight away.
    ''' </summary>
    Public pointMonitorSettings As clsPointMonitorSettings
    Public SectionLinesSettings As clsSectionLinesSettings
    Public FileCopyTimesSettings As clsFileCopyTimesSettings
    ''' <summary>
    ''' These are the last two values in the saved layout. readFromDisk sets both to 1000 before
    ''' reading them.
    ''' </summary>
    Public txtmaxCuts As Integer
    Public txtmaxHeightDiff As Double

    ''' <summary>
    ''' Trims and upper-cases before comparing, so " metric " counts as metric. Any other text,
    ''' including a blank mUnits, gives False. isImperial is simply the opposite, so an unrecognised
    ''' unit counts as imperial there.
    ''' </summary>
    Public Function isMetric() As Boolean
        If Trim(UCase(mUnits)) = "METRIC" Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function isImperial() As Boolean
        Return Not isMetric()
    End Function

    ''' <summary>
    ''' Reads one line and turns it into a number with Val, which parses only the leading numeric
    ''' part: "12.5m" gives 12.5 and "abc" gives 0. Errors are resumed, so a failing statement is
    ''' skipped and the next one runs.
    ''' </summary>
    Private Sub readIn(ByRef fnum As clsMyFileRead, ByRef value As Double)
        On Error Resume Next

        Dim a As String
        a = fnum.lineInput
        value = Val(a)

    End Sub

    ''' <summary>
    ''' Order matters here. First every string is set to "" so that none is Nothing. Then
    ''' Class_Initialize_Renamed overwrites most of them with real defaults. Fields it does not
    ''' touch, such as kerbSubgradeTemplate, buildOwnDtm, mErrorReporting,
    ''' mUseExtractedSectionsForBatter and mSurfaceStyleAUTOCAD, stay "" until they are read or
    ''' copied.
    ''' </summary>
    Sub New(ByVal dGlobal As Boolean)

        mUpdateVGEWhenWindowCloses = ""
        mCurbTemplate = ""
        mCurbSubGrade = ""
        mRoadTemplate = ""
        mRoadSubgrade = ""
        mDescription = ""
        mexistingSUrface = ""
        mRoadAssembly = ""
        mKerbAssembly = ""
        mKerbLogicFlag = ""
        mRoadLogicFlag = ""
        mAlignmentSite = ""
        mDefaultKerbDirection = ""
        mUnits = ""
        mAddEase = ""
        mFillEase = ""
        mCutEase = ""
        mExistingProfileStyle = ""
        mExistingProfileLayer = ""
        mDesignProfileStyle = ""
        mDesignProfileLayer = ""
        mProfileViewsstyle = ""
        mProfileViewBandStyleSet = ""
        mProfileViewLayer = ""
        mAlignStylesCDSC3D = ""
        mAlignStylesKerbC3D = ""
        mAlignStyleRoadC3D = ""
        mALignLabelSetCDS = ""
        mAlignLabelSetKerb = ""
        mAlignLabelSetRoad = ""
        mAlignmentLayerPrefix = ""
        mKerbMatchingCode = ""
        mKerbMatchingThroughRoad = ""
        mMeshRefinement = ""
        mSurfaceStyleC3D = ""
        mCheckCorridorWithEveryCommand = ""
        mSave3dPolyLinesInModel = ""
        mDesignProfileName = ""
        mExistingProfileName = ""
        mCorridorSubgradeState = ""
        mCorridorComputeMethod = ""
        mDisplayListName = ""
        mCountryName = ""


        'STUFF in roadMain dialog 
        kerbSubgradeTemplate = ""
        mUseExtractedSectionsForBatter = ""
        buildOwnDtm = ""
        mErrorReporting = ""
        chkShowListingsMessage = ""

        chkVGEPipes = ""
        chkDeleteSurfaceBeforeModelling = ""
        cboArrowSymbol = ""
        cboNewModelColourFile = ""
        cboAlternateModelColours = ""
        cboVGEColourSettings = ""
        alignmentTempFrameLayer = ""
        alignmentTempAlignmentTangentLayer = ""
        alignmentTempAlignmentArcLayer = ""
        alignmentTempAlignmentSpiralLayer = ""
        alignmentTangentLayer = ""
        alignmentArcLayer = ""
        alignmentSpiralLayer = ""
        mAlignStylesRoadAUTOCAD = ""
        mAlignStylesKerbAUTOCAD = ""
        mAlignStylesCDSAUTOCAD = ""
        mSurfaceStyleAUTOCAD = ""
        chkShowAllTriangles = ""
        txtSCHFAnnoP = ""
        txtSCHFAnnoS = ""
        txtSCHFAnnoSym = ""
        txtSCHFSetoutP = ""
        txtSCHFSetoutS = ""
        txtSCHFSetoutSym = ""

        ' Runs after the blanking, so its values win wherever both assign the same field.
        Call Class_Initialize_Renamed()
        ' isGlobal is set last; setDrainageFactors checks it, and readFromDisk and writeToDisk
        ' call that method later.
        isGlobal = dGlobal

    End Sub

    ''' <summary>
    ''' No default is assigned anywhere in this class, so both hold 0 until readFromDisk reads them
    ''' with readDouble or they are copied from a global instance.
    ''' </summary>
    Public mKerbCut As Double
    Public mKerbFill As Double

 
    ''' <summary>
    ''' Sets the working defaults and creates the nested objects. With On Error Resume Next, a
    ''' statement that fails, for example one of the ts lookups, is skipped and the rest still run,
    ''' leaving that field at its blank or zero value.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        On Error Resume Next
        crossSectionUse = New torriRia.clsDefaultsSectionsCheckBox
        layerNames = New torriRia.clsDefaultsLayerNames
        ' The road and kerb tables start empty (UBound 0). extensionToIgnore is sized 1 so that
        ' its single entry sits in slot 1, where the 1-based loops will find it.
        ReDim rdefaults(0)
        ReDim kerbDefaults(0)
        ReDim extensionToIgnore(1)
        extensionToIgnore(1) = "_SUBBASE"

        mDescription = "Description"
        mexistingSUrface = "NS"
        mRoadAssembly = ""
        mKerbAssembly = ""
        mKerbLogicFlag = "Yes"
        mRoadLogicFlag = "Yes"

        mTPOffsetLineWidth = 20
        mMatchingDistance = 5
        mRadius = 10
        mStartExtension = 0
        mDefaultKerbDirection = "CW"
        mUnits = "Metric"
        mStartIncrement = 3
        ' mTestTimes is an Integer, so the value 100.0 is stored as 100.
        mTestTimes = 100.0#
        mKerbAcceptanceTolerance = 0.0001
        mSearchRadius = 50

        mEaseLength = 20
        mEaseVCLength = 20
        mAddEase = "No"
        mFillEase = ts(92).t
        mCutEase = ts(92).t

        mLeftSwatheWidth = 20
        mRightSwatheWidth = 20

        mExistingProfileStyle = "Standard"
        mExistingProfileLayer = "0"
        mDesignProfileStyle = "Standard"
        mDesignProfileLayer = "0"
        mProfileViewsstyle = "Standard"
        mProfileViewBandStyleSet = "Standard"
        mProfileViewLayer = "0"
        mAlignStylesCDSC3D = "Standard"
        mAlignStylesKerbC3D = "Standard"
        mAlignStyleRoadC3D = "Standard"
        mALignLabelSetCDS = "Standard"
        mAlignLabelSetKerb = "Standard"
        mAlignLabelSetRoad = "Standard"
        mAlignmentLayerPrefix = "ARD-"
        mKerbMatchingCode = "EB"
        mKerbMatchingThroughRoad = "EB"
        mAlignmentSite = "ARD-Curbs"
        mleadInLength = 30

        mCurbTemplate = "Curb"
        mCurbSpacing = 1.0#
        mCurbLeftSwatheWidth = 10
        mCurbRightSwatheWidth = 10
        mCurbSubGrade = ""

        mRoadTemplate = "One"
        mRoadSubgrade = ""
        mRoadTangentSpacing = 10
        mRoadArcSpacing = 10
        mRoadSpiralSpacing = 10
        mshowdesign = 0
        mshowgrades = 0
        mshowhilo = 0
        mSHowNS = 0
        mshowStations = 1
        mshowLevelDiff = 0
        mCrestKValue = 64
        mSagKValue = 16
        mMaxGrade = 10
        mminGrade = 1
        mGradeTextHeight = 12
        mLevelsTextHeight = 12
        mDisplayArea = 30
        mMeshRefinement = "Equal spacing side road CL"
        mCurbTiming = 200
        mRoadTiming = 200

        mSlopeForEaseCut = -3.0#
        mSlopeForEaseFill = -3.0#
        mSurfaceStyleC3D = "Standard"
        mUpdateVGEWhenWindowCloses = "Yes"
        mMaxTriangleSideLength = 0.0#
        mMaxKerbMove = 0.05
        mCheckCorridorWithEveryCommand = "No"
        mSave3dPolyLinesInModel = "No"
        mSaveCounter = 0
        mDesignProfileName = "Design"
        mExistingProfileName = "Existing"
        ' The corridor states start from entries of the ts table. readFromDisk falls back to the
        ' same two entries when their saved lines are blank.
        mCorridorSubgradeState = ts(85).u
        mCorridorComputeMethod = ts(84).u
        mDisplayListName = "ALL"
        mCountryName = "Australia"


        'STUFF in roadMain dialog 
        cboProfileArrow = arrowTypeEnum.twoLines
        txtArcChord = 0.01
        optVariations = 1
        txtDMinimumTangentSpacing = 5
        chkShowListingsMessage = "Y"
        vgeUseResheetLevelDifferences = 0
        chkVGEPipes = "0"
        txtDPipeBandWidth = 20
        chkDeleteSurfaceBeforeModelling = "1"
        cboArrowSymbol = "None"
        txtDArrowSize = 3
        txtDArrowAngle = 90
        txtDTangentCheckTolerance = 60
        txtDNewSearchTolerance = 10
        cboNewModelColourFile = ""
        cboAlternateModelColours = ""
        cboVGEColourSettings = ""
        alignmentTempFrameLayer = ""
        ' In this method all seven alignment colours start cyan. readFromDisk later resets the
        ' temporary frame colour to yellow and the three temporary alignment colours to green
        ' before it reads the saved colours.
        makecyan(alignmentTempFrameColour1)
        alignmentTempAlignmentTangentLayer = ""
        makecyan(alignmentTempAlignmentTangentColour2)
        alignmentTempAlignmentArcLayer = ""
        makecyan(alignmentTempAlignmentArcColour3)
        alignmentTempAlignmentSpiralLayer = ""
        makecyan(alignmentTempAlignmentSpiralColour4)
        alignmentTangentLayer = ""
        makecyan(alignmentTangentColour5)
        alignmentArcLayer = ""
        makecyan(alignmentArcColour6)
        alignmentSpiralLayer = ""
        makecyan(alignmentSpiralColour7)
        txtSCHFAnnoP = ""
        txtSCHFAnnoS = ""
        txtSCHFAnnoSym = ""
        txtSCHFSetoutP = ""
        txtSCHFSetoutS = ""
        txtSCHFSetoutSym = ""
        chkShowAllTriangles = "0"
        mAlignStylesRoadAUTOCAD = "Standard"
        mAlignStylesKerbAUTOCAD = "Standard"
        mAlignStylesCDSAUTOCAD = "Standard"
        cboPlanDraw = ""
        cboBuildModels = ""
        ' These must exist before readFromDisk or setJobDefaultsToGlobalDefaults runs, because
        ' both call breakString on them.
        pointMonitorSettings = New clsPointMonitorSettings
        SectionLinesSettings = New clsSectionLinesSettings
        FileCopyTimesSettings = New clsFileCopyTimesSettings
    End Sub

    ''' <summary>
    ''' Resizes the caller's array, which is passed ByRef, to the table's bound and fills slots 1 to
    ''' UBound with comma-joined records; slot 0 is left unset. For example, the record
    ''' ("Main","AsmA","Yes") becomes "Main,AsmA,Yes". A comma inside any field would shift the
    ''' fields when passInRoadData splits the line again.
    ''' </summary>
    Public Sub returnRoadData(ByRef data() As String)

        ReDim data(UBound(rdefaults))
        Dim i As Integer
        For i = 1 To UBound(rdefaults)
            With rdefaults(i)
                Dim temp As String
                temp = .roadName & "," & .assemblyName & "," & .RoadLogic
                data(i) = temp
            End With
        Next i

    End Sub

    ''' <summary>
    ''' Same as returnRoadData, but for kerbDefaults; passInKerbData reverses it.
    ''' </summary>
    Public Sub returnKerbData(ByRef data() As String)

        ReDim data(UBound(kerbDefaults))
        Dim i As Integer
        For i = 1 To UBound(kerbDefaults)
            With kerbDefaults(i)
                Dim temp As String
                temp = .roadName & "," & .assemblyName & "," & .RoadLogic
                data(i) = temp
            End With
        Next i

    End Sub
    Public Sub passInRoadData(ByRef data() As String)
        'called from main modules  eventually to resave road data in job from tserver section

        ReDim rdefaults(UBound(data))
        Dim i As Integer
        For i = 1 To UBound(data)
            With rdefaults(i)
                Dim brokenString() As String
                brokenString = Split(data(i), ",")
                On Error Resume Next
                .roadName = brokenString(0)
                .assemblyName = brokenString(1)
                .RoadLogic = brokenString(2)

            End With
        Next i

    End Sub


    ''' <summary>
    ''' Mirror of passInRoadData for kerbDefaults, with the same 1-based layout and the same
    ''' handling of short lines.
    ''' </summary>
    Public Sub passInKerbData(ByRef data() As String)
        'called from main modules  eventually to resave road data in job from tserver section

        ReDim kerbDefaults(UBound(data))
        Dim i As Integer
        For i = 1 To UBound(data)
            With kerbDefaults(i)
                Dim brokenString() As String
                brokenString = Split(data(i), ",")
                On Error Resume Next
                .roadName = brokenString(0)
                .assemblyName = brokenString(1)
                .RoadLogic = brokenString(2)

            End With
        Next i

    End Sub

    ''' <summary>
    ''' Appends every setting as one entry in the order readFromDisk expects, so any change here
    ''' needs the same change there. Each table is written as a count line followed by that many
    ''' entries; an empty table writes "0" and nothing after it. Some settings go through
    ''' translation or packing helpers before they are written.
    ''' </summary>
    Public Sub writeToDisk(ByRef fnum As List(Of String))
        filePutASC(fnum, mDescription)
        filePutASC(fnum, mexistingSUrface)
        filePutASC(fnum, mRoadAssembly)
        filePutASC(fnum, mKerbAssembly)
        filePutASC(fnum, mKerbLogicFlag)
        filePutASC(fnum, mRoadLogicFlag)

        Dim i As Integer
        Dim data() As String

        ' returnRoadData sizes data again itself. UBound(data) then equals the record count, which
        ' is written first so that the reader knows how many lines follow.
        ReDim data(UBound(rdefaults))
        returnRoadData(data)
        filePutASC(fnum, UBound(data))
        For i = 1 To UBound(data)
            filePutASC(fnum, data(i))
        Next i

        ReDim data(UBound(kerbDefaults))
        returnKerbData(data)
        filePutASC(fnum, UBound(data))
        For i = 1 To UBound(data)
            filePutASC(fnum, data(i))
        Next i

        ' The ignore list uses the same count-then-items layout; for the constructor default this
        ' writes "1" and then "_SUBBASE".
        filePutASC(fnum, UBound(extensionToIgnore))
        For i = 1 To UBound(extensionToIgnore)
            filePutASC(fnum, extensionToIgnore(i))
        Next i

        filePutASC(fnum, mTPOffsetLineWidth)
        filePutASC(fnum, mMatchingDistance)
        filePutASC(fnum, mRadius)
        filePutASC(fnum, mStartExtension)
        filePutASC(fnum, mDefaultKerbDirection)
        filePutASC(fnum, mUnits)
        filePutASC(fnum, mStartIncrement)
        filePutASC(fnum, mTestTimes)
        filePutASC(fnum, mKerbAcceptanceTolerance)
        filePutASC(fnum, mSearchRadius)
        filePutASC(fnum, mEaseLength)
        filePutASC(fnum, mEaseVCLength)
        filePutASC(fnum, mAddEase)
        ' Stores the number that cboTsEaseSettings gives for the fill and cut text, not the text
        ' itself. readFromDisk turns it back with subsText.
        filePutASC(fnum, cboTsEaseSettings.subsNumber(mFillEase))
        filePutASC(fnum, cboTsEaseSettings.subsNumber(mCutEase))
        filePutASC(fnum, mLeftSwatheWidth)
        filePutASC(fnum, mRightSwatheWidth)
        filePutASC(fnum, mExistingProfileStyle)
        filePutASC(fnum, mExistingProfileLayer)
        filePutASC(fnum, mDesignProfileStyle)
        filePutASC(fnum, mDesignProfileLayer)
        filePutASC(fnum, mProfileViewsstyle)
        filePutASC(fnum, mProfileViewBandStyleSet)
        filePutASC(fnum, mProfileViewLayer)
        filePutASC(fnum, mAlignStylesCDSC3D)
        filePutASC(fnum, mAlignStylesKerbC3D)
        filePutASC(fnum, mAlignStyleRoadC3D)
        filePutASC(fnum, mALignLabelSetCDS)
        filePutASC(fnum, mAlignLabelSetKerb)
        filePutASC(fnum, mAlignLabelSetRoad)
        filePutASC(fnum, mAlignmentLayerPrefix)
        filePutASC(fnum, mKerbMatchingCode)
        filePutASC(fnum, mKerbMatchingThroughRoad)
        filePutASC(fnum, mAlignmentSite)
        filePutASC(fnum, mleadInLength)
        filePutASC(fnum, mCurbTemplate)
        filePutASC(fnum, mCurbSpacing)
        filePutASC(fnum, mCurbLeftSwatheWidth)
        filePutASC(fnum, mCurbRightSwatheWidth)
        filePutASC(fnum, mCurbSubGrade)
        filePutASC(fnum, mRoadTemplate)
        filePutASC(fnum, mRoadSubgrade)
        filePutASC(fnum, mRoadTangentSpacing)
        filePutASC(fnum, mRoadArcSpacing)
        filePutASC(fnum, mRoadSpiralSpacing)
        filePutASC(fnum, mshowdesign)
        filePutASC(fnum, mshowgrades)
        filePutASC(fnum, mshowhilo)
        filePutASC(fnum, mSHowNS)
        filePutASC(fnum, mshowStations)
        filePutASC(fnum, mshowLevelDiff)
        filePutASC(fnum, mCrestKValue)
        filePutASC(fnum, mSagKValue)
        filePutASC(fnum, mMaxGrade)
        filePutASC(fnum, mminGrade)
        filePutASC(fnum, mGradeTextHeight)
        filePutASC(fnum, mLevelsTextHeight)

        filePutASC(fnum, mDisplayArea)
        filePutASC(fnum, mMeshRefinement)
        filePutASC(fnum, mCurbTiming)
        filePutASC(fnum, mRoadTiming)
        filePutASC(fnum, mSlopeForEaseCut)
        filePutASC(fnum, mSlopeForEaseFill)
        filePutASC(fnum, mSurfaceStyleC3D)
        filePutASC(fnum, mUpdateVGEWhenWindowCloses)
        filePutASC(fnum, mMaxTriangleSideLength)
        filePutASC(fnum, mMaxKerbMove)
        filePutASC(fnum, mCheckCorridorWithEveryCommand)
        filePutASC(fnum, mSave3dPolyLinesInModel)
        filePutASC(fnum, mSaveCounter)
        filePutASC(fnum, mDesignProfileName)
        filePutASC(fnum, mExistingProfileName)
        ' Same number-for-text swap as the ease settings, using the two corridor lookups.
        filePutASC(fnum, cboTsCorridorSUbgrade.subsNumber(mCorridorSubgradeState))
        filePutASC(fnum, cboTsCorridorCompute.subsNumber(mCorridorComputeMethod))
        filePutASC(fnum, mDisplayListName)

        filePutASC(fnum, mCountryName)
        filePutASC(fnum, vgeShowEnvelopes)
        filePutASC(fnum, vgeShowShift)
        filePutASC(fnum, vgeShowVolumes)
        filePutASC(fnum, vgeShowXsectText)
        filePutASC(fnum, modelCheckShowMessage)
        filePutASC(fnum, kerbSubgradeTemplate)
        filePutASC(fnum, mKerbCut)
        filePutASC(fnum, mKerbFill)

         
        ' Each nested settings object is packed into one line so that it takes a single slot in
        ' the layout. readFromDisk unpacks it with breakString at the same position.
        Dim stringV As String
        stringV = crossSectionUse.makeARDString
        filePutASC(fnum, stringV)
        filePutASC(fnum, buildOwnDtm)


        stringV = layerNames.makeARDString
        filePutASC(fnum, stringV)
        filePutASC(fnum, mXsectFilterAmount)
        filePutASC(fnum, mUseExtractedSectionsForBatter)
        filePutASC(fnum, cboTsErrors.subsNumber(mErrorReporting))
        filePutASC(fnum, txtKerbFaceSlope)

        ' The Boolean is written as "1" or "0" so the reader can test the text directly.
        If showFormNumber = True Then
            Call filePutASC(fnum, "1")
        Else
            Call filePutASC(fnum, "0")
        End If
        Call filePutASC(fnum, VCPlotSpacings)
        ' The arrow type is saved as its integer value.
        filePutASC(fnum, CInt(cboProfileArrow))
        filePutASC(fnum, txtArcChord)
        filePutASC(fnum, optVariations)
        filePutASC(fnum, chkShowListingsMessage)
        Call filePutASC(fnum, vgeUseResheetLevelDifferences)
        Call filePutASC(fnum, chkVGEPipes)
        Call filePutASC(fnum, txtDPipeBandWidth)
        Call filePutASC(fnum, chkDeleteSurfaceBeforeModelling)
        Call filePutASC(fnum, cboArrowSymbol)
        Call filePutASC(fnum, txtDArrowSize)
        Call filePutASC(fnum, txtDArrowAngle)
        Call filePutASC(fnum, txtDTangentCheckTolerance)
        Call filePutASC(fnum, txtDNewSearchTolerance)
        Call filePutASC(fnum, cboNewModelColourFile)
        Call filePutASC(fnum, cboVGEColourSettings)
        Call filePutASC(fnum, alignmentTempFrameLayer)
        Call filePutASC(fnum, stringColours(alignmentTempFrameColour1))
        Call filePutASC(fnum, alignmentTempAlignmentTangentLayer)
        Call filePutASC(fnum, stringColours(alignmentTempAlignmentTangentColour2))
        Call filePutASC(fnum, alignmentTempAlignmentArcLayer)
        Call filePutASC(fnum, stringColours(alignmentTempAlignmentArcColour3))
        Call filePutASC(fnum, alignmentTempAlignmentSpiralLayer)
        Call filePutASC(fnum, stringColours(alignmentTempAlignmentSpiralColour4))
        Call filePutASC(fnum, alignmentTangentLayer)
        Call filePutASC(fnum, stringColours(alignmentTangentColour5))
        Call filePutASC(fnum, alignmentArcLayer)
        Call filePutASC(fnum, stringColours(alignmentArcColour6))
        Call filePutASC(fnum, alignmentSpiralLayer)
        Call filePutASC(fnum, stringColours(alignmentSpiralColour7))
        Call filePutASC(fnum, txtSCHFAnnoP)
        Call filePutASC(fnum, txtSCHFAnnoS)
        Call filePutASC(fnum, txtSCHFAnnoSym)
        Call filePutASC(fnum, txtSCHFSetoutP)
        Call filePutASC(fnum, txtSCHFSetoutS)
        Call filePutASC(fnum, txtSCHFSetoutSym)
        ' Raises the field itself, not just the saved value, so a spacing of 0 becomes 0.1 both in
        ' the file and in memory.
        If txtDMinimumTangentSpacing < 0.1 Then txtDMinimumTangentSpacing = 0.1
        Call filePutASC(fnum, txtDMinimumTangentSpacing)
        Call filePutASC(fnum, chkShowAllTriangles)
        Call filePutASC(fnum, mAlignStylesRoadAUTOCAD)
        Call filePutASC(fnum, mAlignStylesKerbAUTOCAD)
        Call filePutASC(fnum, mAlignStylesCDSAUTOCAD)
        Call filePutASC(fnum, mSurfaceStyleAUTOCAD)
        Call filePutASC(fnum, cboAlignStyleOther)
        Call filePutASC(fnum, cboAlignmentDefaultColourSetting)
        Call filePutASC(fnum, chkUseModelTransparency)
        Call filePutASC(fnum, txtDTranspDrawingLayers)
        Call filePutASC(fnum, txtDTranspOtherModels)
        Call filePutASC(fnum, txtdTranspModelSurface)
        Call filePutASC(fnum, cboPlanDraw)
        Call filePutASC(fnum, cboBuildModels)
        Call filePutASC(fnum, cboAlternateModelColours)
        Call filePutASC(fnum, cboSurfaceStyleAUTOCADTotalModel)
        Call filePutASC(fnum, cboSurfaceStyleAUTOCADVGE)
        Call filePutASC(fnum, cboSurfaceStyleAUTOCADBM)
        Call filePutASC(fnum, pointMonitorSettings.makeSTring)
        Call filePutASC(fnum, SectionLinesSettings.makeSTring)
        Call filePutASC(fnum, FileCopyTimesSettings.makeSTring)

        Call filePutASC(fnum, txtmaxCuts.ToString)
        ' "G17" writes enough digits for the Double to read back exactly. For example, 0.1 is
        ' written as 0.10000000000000001.
        Call filePutASC(fnum, txtmaxHeightDiff.ToString("G17"))


        ' Saving also refreshes the zdat drainage values from the current mUnits, unless this is
        ' the global instance.
        Call setDrainageFactors()
    End Sub

    ''' <summary>
    ''' Reads values in exactly the order writeToDisk wrote them. It first loads the
    ''' NewDefaultSettings.txt lookup that checkDefault uses further down. Until the first On Error
    ''' Resume Next, an error in the header, tables or ignore list goes back to the caller.
    ''' </summary>
    Public Sub readFromDisk(ByRef fnum As torriRia.clsMyFileRead)


        Call readDefaultsFromFile()

        mDescription = fnum.lineInput
        mexistingSUrface = fnum.lineInput
        mRoadAssembly = fnum.lineInput
        mKerbAssembly = fnum.lineInput
        mKerbLogicFlag = fnum.lineInput
        mRoadLogicFlag = fnum.lineInput

        Dim x As Integer
        Dim i As Integer
        Dim data() As String


        Dim temp As String
        temp = fnum.lineInput
        ' The count line is parsed with Val and then CInt. "3" reads the next three lines as
        ' records, and a blank line gives 0, so no lines are read and the table becomes empty.
        x = CInt(Val(temp))

        ' ReDim Preserve also works on the unallocated array. For the kerb block it resizes the
        ' array left over from the road block, so UBound(data) equals the kerb count and
        ' passInKerbData takes only the kerb lines; slots 1 to x are overwritten.
        ReDim Preserve data(x)

        For i = 1 To x
            data(i) = fnum.lineInput
        Next i
        Call passInRoadData(data)

        temp = fnum.lineInput
        x = CInt(Val(temp))

        ReDim Preserve data(x)

        For i = 1 To x
            data(i) = fnum.lineInput
        Next i
        Call passInKerbData(data)

        temp = fnum.lineInput
        x = CInt(Val(temp))

        ' The saved count replaces the constructor's list. A count of 0 leaves only slot 0, so
        ' stringIsIgnored then matches nothing.
        ReDim Preserve extensionToIgnore(x)

        For i = 1 To x
            extensionToIgnore(i) = fnum.lineInput
        Next i

        ' From here on, any statement that fails is skipped and reading continues with the next
        ' statement. A numeric field whose assignment fails keeps its earlier value.
        On Error Resume Next
        temp = fnum.lineInput
        mTPOffsetLineWidth = Val(temp)
        temp = fnum.lineInput
        mMatchingDistance = Val(temp)
        temp = fnum.lineInput
        mRadius = Val(temp)
        temp = fnum.lineInput
        mStartExtension = Val(temp)
        mDefaultKerbDirection = fnum.lineInput
        mUnits = fnum.lineInput

        temp = fnum.lineInput
        mStartIncrement = Val(temp)
        temp = fnum.lineInput
        ' mTestTimes is an Integer, so the Double from Val is rounded half to even ("100.5" gives
        ' 100). A value outside the Integer range fails the assignment, which is skipped, and the
        ' field keeps its earlier value.
        mTestTimes = Val(temp)
        temp = fnum.lineInput
        mKerbAcceptanceTolerance = Val(temp)
        temp = fnum.lineInput
        mSearchRadius = Val(temp)
        temp = fnum.lineInput
        mEaseLength = Val(temp)
        temp = fnum.lineInput
        mEaseVCLength = Val(temp)
        mAddEase = fnum.lineInput
        mFillEase = fnum.lineInput
        mCutEase = fnum.lineInput

        ' Turns the saved ease numbers back into their text form, reversing subsNumber in
        ' writeToDisk.
        mFillEase = cboTsEaseSettings.subsText(mFillEase)
        mCutEase = cboTsEaseSettings.subsText(mCutEase)

        temp = fnum.lineInput
        mLeftSwatheWidth = Val(temp)
        temp = fnum.lineInput
        mRightSwatheWidth = Val(temp)
        mExistingProfileStyle = fnum.lineInput
        mExistingProfileLayer = fnum.lineInput
        mDesignProfileStyle = fnum.lineInput
        mDesignProfileLayer = fnum.lineInput
        mProfileViewsstyle = fnum.lineInput
        mProfileViewBandStyleSet = fnum.lineInput
        mProfileViewLayer = fnum.lineInput
        mAlignStylesCDSC3D = fnum.lineInput
        mAlignStylesKerbC3D = fnum.lineInput
        mAlignStyleRoadC3D = fnum.lineInput
        mALignLabelSetCDS = fnum.lineInput
        mAlignLabelSetKerb = fnum.lineInput
        mAlignLabelSetRoad = fnum.lineInput
        mAlignmentLayerPrefix = fnum.lineInput
        mKerbMatchingCode = fnum.lineInput
        mKerbMatchingThroughRoad = fnum.lineInput
        mAlignmentSite = fnum.lineInput

        On Error Resume Next
        temp = fnum.lineInput
        mleadInLength = Val(temp)
        mCurbTemplate = fnum.lineInput
        temp = fnum.lineInput
        mCurbSpacing = Val(temp)
        temp = fnum.lineInput
        mCurbLeftSwatheWidth = Val(temp)
        temp = fnum.lineInput
        mCurbRightSwatheWidth = Val(temp)
        mCurbSubGrade = fnum.lineInput
        mRoadTemplate = fnum.lineInput
        mRoadSubgrade = fnum.lineInput
        temp = fnum.lineInput
        mRoadTangentSpacing = Val(temp)
        temp = fnum.lineInput
        mRoadArcSpacing = Val(temp)
        temp = fnum.lineInput
        mRoadSpiralSpacing = Val(temp)
        temp = fnum.lineInput
        mshowdesign = Val(temp)
        temp = fnum.lineInput
        mshowgrades = Val(temp)
        temp = fnum.lineInput
        mshowhilo = Val(temp)
        temp = fnum.lineInput
        mSHowNS = Val(temp)
        temp = fnum.lineInput
        mshowStations = Val(temp)
        temp = fnum.lineInput
        mshowLevelDiff = Val(temp)
        temp = fnum.lineInput
        mCrestKValue = Val(temp)
        temp = fnum.lineInput
        mSagKValue = Val(temp)
        temp = fnum.lineInput
        mMaxGrade = Val(temp)
        temp = fnum.lineInput
        mminGrade = Val(temp)
        temp = fnum.lineInput
        mGradeTextHeight = Val(temp)
        temp = fnum.lineInput
        mLevelsTextHeight = Val(temp)

        temp = fnum.lineInput
        mDisplayArea = Val(temp)
        mMeshRefinement = fnum.lineInput
        temp = fnum.lineInput
        mCurbTiming = Val(temp)
        temp = fnum.lineInput
        mRoadTiming = Val(temp)
        temp = fnum.lineInput
        mSlopeForEaseCut = Val(temp)
        temp = fnum.lineInput
        mSlopeForEaseFill = Val(temp)
        mSurfaceStyleC3D = fnum.lineInput
        mUpdateVGEWhenWindowCloses = fnum.lineInput
        temp = fnum.lineInput
        mMaxTriangleSideLength = Val(temp)
        temp = fnum.lineInput
        mMaxKerbMove = Val(temp)
        mCheckCorridorWithEveryCommand = fnum.lineInput
        mSave3dPolyLinesInModel = fnum.lineInput
        temp = fnum.lineInput
        mSaveCounter = Val(temp)
        mDesignProfileName = fnum.lineInput
        mExistingProfileName = fnum.lineInput
        mCorridorSubgradeState = fnum.lineInput
        ' A blank saved line falls back to the ts entry before subsText converts the saved number
        ' back to text.
        If Trim(mCorridorSubgradeState) = "" Then mCorridorSubgradeState = ts(85).u
        mCorridorSubgradeState = cboTsCorridorSUbgrade.subsText(mCorridorSubgradeState)
        mCorridorComputeMethod = fnum.lineInput
        If Trim(mCorridorComputeMethod) = "" Then mCorridorComputeMethod = ts(84).u
        mCorridorComputeMethod = cboTsCorridorCompute.subsText(mCorridorComputeMethod)
        mDisplayListName = fnum.lineInput
        ' Blank display-list and country lines fall back to "ALL" and "Australia", the same values
        ' the constructor uses.
        If Trim(mDisplayListName) = "" Then mDisplayListName = "ALL"
        mCountryName = fnum.lineInput
        If Trim(mCountryName) = "" Then mCountryName = "Australia"
        temp = fnum.lineInput
        vgeShowEnvelopes = Val(temp)
        temp = fnum.lineInput
        vgeShowShift = Val(temp)
        temp = fnum.lineInput
        vgeShowVolumes = Val(temp)
        temp = fnum.lineInput
        vgeShowXsectText = Val(temp)
        temp = fnum.lineInput
        modelCheckShowMessage = Val(temp)

        kerbSubgradeTemplate = fnum.lineInput
        ' These two values are read with fnum.readDouble instead of lineInput and Val.
        mKerbCut = fnum.readDouble
        mKerbFill = fnum.readDouble



        temp = fnum.lineInput
        ' Each packed line is handed to breakString, which restores the nested object's own
        ' values.
        crossSectionUse.breakString(temp)
        buildOwnDtm = fnum.lineInput
        temp = ""
        temp = fnum.lineInput
        layerNames.breakString(temp)
        mXsectFilterAmount = fnum.readDouble
        mUseExtractedSectionsForBatter = fnum.lineInput
        mErrorReporting = fnum.lineInput
        mErrorReporting = cboTsErrors.subsText(mErrorReporting)
        temp = fnum.lineInput
        txtKerbFaceSlope = Val(temp)
        ' A slope of 0, which is also what Val gives for a blank or non-numeric line, is replaced
        ' by 20.
        If txtKerbFaceSlope = 0 Then txtKerbFaceSlope = 20
        temp = fnum.lineInput
        temp = Trim(temp)
        ' Only "0" or a blank line gives False; any other text, such as "1" or "Yes", gives True
        ' through the 0 or 1 assigned.
        If temp = "0" Or temp = "" Then
            showFormNumber = 0
        Else
            showFormNumber = 1
        End If
        temp = fnum.lineInput
        VCPlotSpacings = Val(temp)
        ' The text put into temp before each read matters only when the read statement fails and
        ' is skipped. Then the preset text is parsed instead; for example, a failed arc-chord read
        ' leaves "0.01", so txtArcChord becomes 0.01.
        temp = "1"
        temp = fnum.lineInput
        Dim p As Integer
        p = Val(temp)
        ' Turns the saved integer back into an arrowTypeEnum through cboTsArrows.checkNumber.
        cboProfileArrow = cboTsArrows.checkNumber(p)

        temp = "0.01"
        temp = fnum.lineInput
        txtArcChord = Val(temp)
        temp = "1"
        temp = fnum.lineInput


        optVariations = Val(temp)
        chkShowListingsMessage = fnum.lineInput
        ' A blank line falls back to "Y", the constructor default.
        If Trim(chkShowListingsMessage) = "" Then chkShowListingsMessage = "Y"
        temp = "0"
        temp = fnum.lineInput

        vgeUseResheetLevelDifferences = Val(temp)
        chkVGEPipes = fnum.lineInput
        temp = "20."
        temp = fnum.lineInput
        txtDPipeBandWidth = Val(temp)
        temp = "1"
        temp = fnum.lineInput
        ' A blank line leaves chkDeleteSurfaceBeforeModelling at its previous value, which is "1"
        ' from the constructor.
        If Trim(temp) = "" Then
        Else
            chkDeleteSurfaceBeforeModelling = temp
        End If
        On Error Resume Next
        temp = "None"
        temp = fnum.lineInput
        cboArrowSymbol = temp
        temp = "3."
        temp = fnum.lineInput
        txtDArrowSize = Val(temp)
        temp = "90."
        temp = fnum.lineInput
        txtDArrowAngle = Val(temp)
        temp = "60."
        temp = fnum.lineInput
        txtDTangentCheckTolerance = Val(temp)
        ' Assigning the Double 10 to the string temp stores "10", which is used if the next read
        ' is skipped.
        temp = 10.0#
        temp = fnum.lineInput
        txtDNewSearchTolerance = Val(temp)
        temp = ""

        temp = fnum.lineInput
        cboNewModelColourFile = temp
        ' A blank colour-file line falls back to the cboNewModelColours entry from
        ' NewDefaultSettings.txt, or to "" if no line in that file contains the name.
        If Trim(cboNewModelColourFile) = "" Then
            cboNewModelColourFile = checkDefault("cboNewModelColours", "")
        End If
        temp = ""
        temp = fnum.lineInput
        cboVGEColourSettings = temp

        ' The colours are reset here so that a blank saved colour gives a known value: the
        ' temporary frame is yellow, the temporary tangent, arc and spiral are green, and the
        ' final three are cyan.
        makeYellow(alignmentTempFrameColour1)
        makeGreen(alignmentTempAlignmentTangentColour2)
        makeGreen(alignmentTempAlignmentArcColour3)
        makeGreen(alignmentTempAlignmentSpiralColour4)
        makecyan(alignmentTangentColour5)
        makecyan(alignmentArcColour6)
        makecyan(alignmentSpiralColour7)

        ' Each of the seven pairs is a layer-name line followed by a colour line. Only a non-blank
        ' colour line replaces the reset colour.
        fileGetASC(fnum, alignmentTempFrameLayer)
        Dim temp2 As String
        fileGetASC(fnum, temp2)
        If temp2 <> "" Then
            alignmentTempFrameColour1 = splitColour(temp2)
        End If

        fileGetASC(fnum, alignmentTempAlignmentTangentLayer)
        fileGetASC(fnum, temp2)
        If temp2 <> "" Then
            alignmentTempAlignmentTangentColour2 = splitColour(temp2)
        End If

        fileGetASC(fnum, alignmentTempAlignmentArcLayer)
        fileGetASC(fnum, temp2)
        If temp2 <> "" Then
            alignmentTempAlignmentArcColour3 = splitColour(temp2)
        End If

        fileGetASC(fnum, alignmentTempAlignmentSpiralLayer)
        fileGetASC(fnum, temp2)
        If temp2 <> "" Then
            alignmentTempAlignmentSpiralColour4 = splitColour(temp2)
        End If

        fileGetASC(fnum, alignmentTangentLayer)
        fileGetASC(fnum, temp2)
        If temp2 <> "" Then
            alignmentTangentColour5 = splitColour(temp2)
        End If

        fileGetASC(fnum, alignmentArcLayer)
        fileGetASC(fnum, temp2)
        If temp2 <> "" Then
            alignmentArcColour6 = splitColour(temp2)
        End If

        fileGetASC(fnum, alignmentSpiralLayer)
        fileGetASC(fnum, temp2)
        If temp2 <> "" Then
            alignmentSpiralColour7 = splitColour(temp2)
        End If
        fileGetASC(fnum, txtSCHFAnnoP)
        fileGetASC(fnum, txtSCHFAnnoS)
        fileGetASC(fnum, txtSCHFAnnoSym)
        fileGetASC(fnum, txtSCHFSetoutP)
        fileGetASC(fnum, txtSCHFSetoutS)
        fileGetASC(fnum, txtSCHFSetoutSym)
        temp = ""
        temp = fnum.lineInput

        ' A blank line keeps the current spacing, 5 from the constructor. The clamp then raises
        ' anything below 0.1, so a saved 0.05 becomes 0.1.
        If temp <> "" Then
            txtDMinimumTangentSpacing = Val(temp)
        End If
        If txtDMinimumTangentSpacing < 0.1 Then txtDMinimumTangentSpacing = 0.1

        fileGetASC(fnum, chkShowAllTriangles)
        fileGetASC(fnum, mAlignStylesRoadAUTOCAD)
        fileGetASC(fnum, mAlignStylesKerbAUTOCAD)
        fileGetASC(fnum, mAlignStylesCDSAUTOCAD)
        fileGetASC(fnum, mSurfaceStyleAUTOCAD)
        ' Blank style names fall back to "Standard". The surface style falls back to the lookup
        ' file or to mSurfaceStyleC3D, which was read earlier in this method.
        If mAlignStylesRoadAUTOCAD = "" Then mAlignStylesRoadAUTOCAD = "Standard"
        If mAlignStylesKerbAUTOCAD = "" Then mAlignStylesKerbAUTOCAD = "Standard"
        If mAlignStylesCDSAUTOCAD = "" Then mAlignStylesCDSAUTOCAD = "Standard"
        If mSurfaceStyleAUTOCAD = "" Then mSurfaceStyleAUTOCAD = checkDefault("cboSurfaceStyleAUTOCAD", mSurfaceStyleC3D)
        fileGetASC(fnum, cboAlignStyleOther)
        fileGetASC(fnum, cboAlignmentDefaultColourSetting)
        fileGetASC(fnum, chkUseModelTransparency)
        If Trim(chkUseModelTransparency) = "" Then chkUseModelTransparency = checkDefault("chkUseModelTransparency", "1")
        fileGetASC(fnum, txtDTranspDrawingLayers)
        ' A transparency of 0 counts as unset. With no matching lookup line, Val("75") gives 75.
        If txtDTranspDrawingLayers = 0 Then txtDTranspDrawingLayers = Val(checkDefault("txtDTranspDrawingLayers", "75"))
        fileGetASC(fnum, txtDTranspOtherModels)
        fileGetASC(fnum, txtdTranspModelSurface)
        fileGetASC(fnum, cboPlanDraw)
        ' checkDefault returns "Automatic" when no line matches. So the "Manual" fallbacks below
        ' apply only when a matching lookup line has a blank second field.
        If Trim(cboPlanDraw) = "" Then cboPlanDraw = checkDefault("cboPlanDraw", "Automatic")
        fileGetASC(fnum, cboBuildModels)
        If Trim(cboBuildModels) = "" Then cboBuildModels = checkDefault("cboBuildModels", "Automatic")
        If Trim(cboPlanDraw) = "" Then cboPlanDraw = "Manual"

        If Trim(cboBuildModels) = "" Then cboBuildModels = "Manual"

        fileGetASC(fnum, cboAlternateModelColours)
        ' Falls back to cboNewModelColourFile, so that field must be resolved first, which happens
        ' above.
        If Trim(cboAlternateModelColours) = "" Then cboAlternateModelColours = checkDefault("cboAlternateModelColours", cboNewModelColourFile)
        fileGetASC(fnum, cboSurfaceStyleAUTOCADTotalModel)
        fileGetASC(fnum, cboSurfaceStyleAUTOCADVGE)
        fileGetASC(fnum, cboSurfaceStyleAUTOCADBM)
        ' These three fall back to mSurfaceStyleAUTOCAD, which is resolved a few lines up; that
        ' order must stay.
        If Trim(cboSurfaceStyleAUTOCADTotalModel) = "" Then cboSurfaceStyleAUTOCADTotalModel = checkDefault("cboSurfaceStyleAUTOCADTotalModel", mSurfaceStyleAUTOCAD)
        If Trim(cboSurfaceStyleAUTOCADVGE) = "" Then cboSurfaceStyleAUTOCADVGE = checkDefault("cboSurfaceStyleAUTOCADVGE", mSurfaceStyleAUTOCAD)
        If Trim(cboSurfaceStyleAUTOCADBM) = "" Then cboSurfaceStyleAUTOCADBM = checkDefault("cboSurfaceStyleAUTOCADBM", mSurfaceStyleAUTOCAD)

        Dim settingText As String
        ' One string is reused for the three packed nested settings, read in the same order
        ' writeToDisk wrote them.
        settingText = ""
        Call fileGetASC(fnum, settingText)
        Call pointMonitorSettings.breakString(settingText)
        Call fileGetASC(fnum, settingText)
        Call SectionLinesSettings.breakString(settingText)
        Call fileGetASC(fnum, settingText)
        Call FileCopyTimesSettings.breakString(settingText)

        ' Presets for the last two values. They stay at 1000 if the reads are skipped under Resume
        ' Next.
        txtmaxCuts = 1000
        txtmaxHeightDiff = 1000.0
        fileGetASC(fnum, txtmaxCuts)
        fileGetASC(fnum, txtmaxHeightDiff)
        ' After loading, the zdat drainage values follow the loaded mUnits, unless this is the
        ' global instance.
        Call setDrainageFactors()
    End Sub

    ''' <summary>
    ''' Sets the zdat drainage conversion factors, default sizes and unit labels from mUnits. The
    ''' global instance changes nothing. mUnits is compared without trimming, and case is ignored,
    ''' so "IMPERIAL" gets the imperial set (factor 12, "(in)", "(f)"), while every other value,
    ''' including blank, gets the metric set (1000, "(mm)", "(m)").
    ''' </summary>
    Public Sub setDrainageFactors()
        If isGlobal = True Then Exit Sub
        If mUnits = "Imperial" Then
            zdat.drDepthCOnvert = 12
            zdat.drDefaultDiameter = "12"
            zdat.drDefaultClearance = "4"
            zdat.drPlanPlotConvert = 12
            zdat.drDefaultMMText = "(in)"
            zdat.drDefaultMetreText = "(f)"
        Else
            zdat.drDepthCOnvert = 1000
            zdat.drDefaultDiameter = "300"
            zdat.drDefaultClearance = "100"
            zdat.drDefaultMMText = "(mm)"
            zdat.drDefaultMetreText = "(m)"
            zdat.drPlanPlotConvert = 1000
        End If
    End Sub

    ''' <summary>
    ''' Searches the road table for a name without regard to case, and the first match wins, so
    ''' later duplicates are never returned. For example, "main" finds "Main,AsmA,Yes" and returns
    ''' AsmA and Yes. With no match, it returns the job-wide mRoadAssembly and mRoadLogicFlag.
    ''' </summary>
    Public Sub findRoadName(ByRef name As String, ByRef assemblyName As String, ByRef logicFlag As String)

        Dim i As Integer
        For i = 1 To UBound(rdefaults)
            If UCase(name) = UCase(rdefaults(i).roadName) Then
                assemblyName = rdefaults(i).assemblyName
                logicFlag = rdefaults(i).RoadLogic
                Exit Sub
            End If
        Next i

        assemblyName = mRoadAssembly
        logicFlag = mRoadLogicFlag

    End Sub

    ''' <summary>
    ''' Kerb version of findRoadName. It uses kerbDefaults and falls back to mKerbAssembly and
    ''' mKerbLogicFlag.
    ''' </summary>
    Public Sub findKerbName(ByRef name As String, ByRef assemblyName As String, ByRef logicFlag As String)

        Dim i As Integer
        For i = 1 To UBound(kerbDefaults)
            If UCase(name) = UCase(kerbDefaults(i).roadName) Then
                assemblyName = kerbDefaults(i).assemblyName
                logicFlag = kerbDefaults(i).RoadLogic
                Exit Sub
            End If
        Next i

        assemblyName = mKerbAssembly
        logicFlag = mKerbLogicFlag

    End Sub
    ''' <summary>
    ''' Copies the settings field by field from globalClass into this instance. The nested objects
    ''' are copied by packing the global one and unpacking into this instance's own object. The road
    ''' and kerb tables, extensionToIgnore and isGlobal are not assigned here, and
    ''' setDrainageFactors is not called.
    ''' </summary>
    Public Sub setJobDefaultsToGlobalDefaults(ByRef globalClass As clsDefaultValues)
        'could be used at the start of a new job
        'or when reading an old job for new icons which may be out of sync with job defaults value
        Dim temp As String
        Dim jdsectionList() As String
        With globalClass
            mexistingSUrface = .mexistingSUrface
            mRoadAssembly = .mRoadAssembly
            mKerbAssembly = .mKerbAssembly
            mKerbLogicFlag = .mKerbLogicFlag
            mRoadLogicFlag = .mRoadLogicFlag
            mDescription = .mDescription

            mTPOffsetLineWidth = .mTPOffsetLineWidth
            mMatchingDistance = .mMatchingDistance
            mRadius = .mRadius
            mStartExtension = .mStartExtension
            mDefaultKerbDirection = .mDefaultKerbDirection
            mUnits = .mUnits
            mStartIncrement = .mStartIncrement
            mTestTimes = .mTestTimes
            mKerbAcceptanceTolerance = .mKerbAcceptanceTolerance
            mSearchRadius = .mSearchRadius
            mEaseLength = .mEaseLength
            mEaseVCLength = .mEaseVCLength

            mAddEase = .mAddEase
            mFillEase = .mFillEase
            mCutEase = .mCutEase
            mLeftSwatheWidth = .mLeftSwatheWidth
            mRightSwatheWidth = .mRightSwatheWidth
            mExistingProfileStyle = .mExistingProfileStyle
            mExistingProfileLayer = .mExistingProfileLayer
            mDesignProfileStyle = .mDesignProfileStyle
            mDesignProfileLayer = .mDesignProfileLayer
            mProfileViewsstyle = .mProfileViewsstyle
            mProfileViewBandStyleSet = .mProfileViewBandStyleSet
            mProfileViewLayer = .mProfileViewLayer
            mAlignStylesCDSC3D = .mAlignStylesCDSC3D
            mAlignStylesKerbC3D = .mAlignStylesKerbC3D
            mAlignStyleRoadC3D = .mAlignStyleRoadC3D
            mALignLabelSetCDS = .mALignLabelSetCDS
            mAlignLabelSetKerb = .mAlignLabelSetKerb
            mAlignLabelSetRoad = .mAlignLabelSetRoad
            mAlignmentLayerPrefix = .mAlignmentLayerPrefix
            mKerbMatchingCode = .mKerbMatchingCode
            mKerbMatchingThroughRoad = .mKerbMatchingThroughRoad
            mAlignmentSite = .mAlignmentSite

            ReDim jdsectionList(0)
            mleadInLength = .mleadInLength
            mCurbTemplate = .mCurbTemplate
            mCurbSpacing = .mCurbSpacing
            mCurbLeftSwatheWidth = .mCurbLeftSwatheWidth
            mCurbRightSwatheWidth = .mCurbRightSwatheWidth
            mCurbSubGrade = .mCurbSubGrade
            mRoadTemplate = .mRoadTemplate
            mRoadSubgrade = .mRoadSubgrade
            mRoadTangentSpacing = .mRoadTangentSpacing
            mRoadArcSpacing = .mRoadArcSpacing
            mRoadSpiralSpacing = .mRoadSpiralSpacing
            mshowdesign = .mshowdesign
            mshowgrades = .mshowgrades
            mshowhilo = .mshowhilo
            mSHowNS = .mSHowNS
            mshowStations = .mshowStations
            mshowLevelDiff = .mshowLevelDiff
            mCrestKValue = .mCrestKValue
            mSagKValue = .mSagKValue
            mMaxGrade = .mMaxGrade
            mminGrade = .mminGrade
            mGradeTextHeight = .mGradeTextHeight
            mLevelsTextHeight = .mLevelsTextHeight
            mDisplayArea = .mDisplayArea
            mMeshRefinement = .mMeshRefinement
            mCurbTiming = .mCurbTiming
            mRoadTiming = .mRoadTiming
            mSlopeForEaseCut = .mSlopeForEaseCut
            mSlopeForEaseFill = .mSlopeForEaseFill
            mSurfaceStyleC3D = .mSurfaceStyleC3D
            mUpdateVGEWhenWindowCloses = .mUpdateVGEWhenWindowCloses
            mMaxTriangleSideLength = .mMaxTriangleSideLength
            mMaxKerbMove = .mMaxKerbMove
            mCheckCorridorWithEveryCommand = .mCheckCorridorWithEveryCommand
            mSave3dPolyLinesInModel = .mSave3dPolyLinesInModel
            mSaveCounter = .mSaveCounter
            mDesignProfileName = .mDesignProfileName
            mExistingProfileName = .mExistingProfileName
            mCorridorSubgradeState = .mCorridorSubgradeState
            mCorridorComputeMethod = .mCorridorComputeMethod
            mDisplayListName = .mDisplayListName
            mCountryName = .mCountryName

            modelCheckShowMessage = .modelCheckShowMessage
            kerbSubgradeTemplate = .kerbSubgradeTemplate
            mKerbFill = .mKerbFill
            mKerbCut = .mKerbCut
            temp = .crossSectionUse.makeArdString
            Call crossSectionUse.breakString(temp)
            buildOwnDtm = .buildOwnDtm

            temp = .layerNames.makeArdString
            Call layerNames.breakString(temp)
            mXsectFilterAmount = .mXsectFilterAmount
            mUseExtractedSectionsForBatter = .mUseExtractedSectionsForBatter
            mErrorReporting = .mErrorReporting
            txtKerbFaceSlope = .txtKerbFaceSlope
            showFormNumber = .showFormNumber
            VCPlotSpacings = .VCPlotSpacings
            vgeShowEnvelopes = .vgeShowEnvelopes
            vgeShowShift = .vgeShowShift
            vgeShowVolumes = .vgeShowVolumes
            vgeShowXsectText = .vgeShowXsectText

            cboProfileArrow = .cboProfileArrow
            txtArcChord = .txtArcChord
            optVariations = .optVariations
            chkShowListingsMessage = .chkShowListingsMessage
            vgeUseResheetLevelDifferences = .vgeUseResheetLevelDifferences
            chkVGEPipes = .chkVGEPipes
            txtDPipeBandWidth = .txtDPipeBandWidth
            chkDeleteSurfaceBeforeModelling = .chkDeleteSurfaceBeforeModelling
            cboArrowSymbol = .cboArrowSymbol
            txtDArrowSize = .txtDArrowSize
            txtDArrowAngle = .txtDArrowAngle
            txtDTangentCheckTolerance = .txtDTangentCheckTolerance
            txtDNewSearchTolerance = .txtDNewSearchTolerance
            cboNewModelColourFile = .cboNewModelColourFile
            cboAlternateModelColours = .cboAlternateModelColours
            cboVGEColourSettings = .cboVGEColourSettings
            alignmentTempFrameLayer = .alignmentTempFrameLayer
            alignmentTempFrameColour1 = .alignmentTempFrameColour1
            alignmentTempAlignmentTangentLayer = .alignmentTempAlignmentTangentLayer
            alignmentTempAlignmentTangentColour2 = .alignmentTempAlignmentTangentColour2
            alignmentTempAlignmentArcLayer = .alignmentTempAlignmentArcLayer
            alignmentTempAlignmentArcColour3 = .alignmentTempAlignmentArcColour3
            alignmentTempAlignmentSpiralLayer = .alignmentTempAlignmentSpiralLayer
            alignmentTempAlignmentSpiralColour4 = .alignmentTempAlignmentSpiralColour4
            alignmentTangentLayer = .alignmentTangentLayer
            alignmentTangentColour5 = .alignmentTangentColour5
            alignmentArcLayer = .alignmentArcLayer
            alignmentArcColour6 = .alignmentArcColour6
            alignmentSpiralLayer = .alignmentSpiralLayer
            alignmentSpiralColour7 = .alignmentSpiralColour7
            txtSCHFAnnoP = .txtSCHFAnnoP
            txtSCHFAnnoS = .txtSCHFAnnoS
            txtSCHFAnnoSym = .txtSCHFAnnoSym
            txtSCHFSetoutP = .txtSCHFSetoutP
            txtSCHFSetoutS = .txtSCHFSetoutS
            txtSCHFSetoutSym = .txtSCHFSetoutSym
            txtDMinimumTangentSpacing = .txtDMinimumTangentSpacing
            chkShowAllTriangles = .chkShowAllTriangles
            mAlignStylesRoadAUTOCAD = .mAlignStylesRoadAUTOCAD
            mAlignStylesKerbAUTOCAD = .mAlignStylesKerbAUTOCAD
            mAlignStylesCDSAUTOCAD = .mAlignStylesCDSAUTOCAD
            mSurfaceStyleAUTOCAD = .mSurfaceStyleAUTOCAD
            cboSurfaceStyleAUTOCADBM = .cboSurfaceStyleAUTOCADBM
            cboSurfaceStyleAUTOCADTotalModel = .cboSurfaceStyleAUTOCADTotalModel
            cboSurfaceStyleAUTOCADVGE = .cboSurfaceStyleAUTOCADVGE
            cboAlignStyleOther = .cboAlignStyleOther
            cboAlignmentDefaultColourSetting = .cboAlignmentDefaultColourSetting
            chkUseModelTransparency = .chkUseModelTransparency
            txtDTranspDrawingLayers = .txtDTranspDrawingLayers
            txtDTranspOtherModels = .txtDTranspOtherModels
            txtdTranspModelSurface = .txtdTranspModelSurface
            cboPlanDraw = .cboPlanDraw
            cboBuildModels = .cboBuildModels
            temp = .pointMonitorSettings.makeSTring
            Call pointMonitorSettings.breakString(temp)

            temp = .SectionLinesSettings.makeSTring
            Call SectionLinesSettings.breakString(temp)

            temp = .FileCopyTimesSettings.makeSTring
            Call FileCopyTimesSettings.breakString(temp)

        End With

    End Sub


    ''' <summary>
    ''' Chooses between the two values by upper-cased mUnits, without trimming. Any unit other than
    ''' METRIC or IMPERIAL leaves the result at the Double default, 0.
    ''' </summary>
    Public Function defaultDub(ByRef metricV As Double, ByRef imperialV As Double) As Double
        Select Case UCase(mUnits)
        Case "METRIC"
            defaultDub = metricV
        Case "IMPERIAL"
            defaultDub = imperialV
        Case Else

        End Select
    End Function

    ''' <summary>
    ''' Unlike the numeric versions, the result starts as metricV, so an unrecognised or blank
    ''' mUnits returns the metric text.
    ''' </summary>
    Public Function defaultStr(ByRef metricV As String, ByRef imperialV As String) As String
        defaultStr = metricV
        Select Case UCase(mUnits)
        Case "METRIC"
            defaultStr = metricV
        Case "IMPERIAL"
            defaultStr = imperialV
        Case Else

        End Select
    End Function

    ''' <summary>
    ''' Integer version of defaultDub; an unrecognised unit returns 0.
    ''' </summary>
    Public Function defaultLong(ByRef metricV As Integer, ByRef imperialV As Integer) As Integer
        Select Case UCase(mUnits)
        Case "METRIC"
            defaultLong = metricV
        Case "IMPERIAL"
            defaultLong = imperialV
        Case Else

        End Select
    End Function

    ''' <summary>
    ''' Same selection as defaultLong, returning 0 for an unrecognised unit.
    ''' </summary>
    Public Function defaultInteger(ByRef metricV As Integer, ByRef imperialV As Integer) As Integer
        Select Case UCase(mUnits)
        Case "METRIC"
            defaultInteger = metricV
        Case "IMPERIAL"
            defaultInteger = imperialV
        Case Else

        End Select
    End Function

    ''' <summary>
    ''' In the "SINGLESTRINGSAVE" mode a string is ignored only if it equals an entry. In any other
    ''' mode, a string that contains an entry is ignored. With "_SUBBASE", "ROAD_SUBBASE" is ignored
    ''' only in the second mode. An empty list always gives False.
    ''' </summary>
    Public Function stringIsIgnored(ByRef tempString As String) As Boolean
        Dim loopC As Integer
        Select Case gPb.ignoreMethod
        Case "SINGLESTRINGSAVE"
            For loopC = 1 To UBound(extensionToIgnore)
                If tempString = extensionToIgnore(loopC) Then
                    stringIsIgnored = True
                    Exit Function
                End If
            Next loopC
        Case Else
            For loopC = 1 To UBound(extensionToIgnore)
                If InStr(tempString, extensionToIgnore(loopC)) > 0 Then
                    stringIsIgnored = True
                    Exit Function
                End If
            Next loopC
        End Select
        stringIsIgnored = False
    End Function

    ''' <summary>
    ''' Passes the answer straight through from the layer-names object.
    ''' </summary>
    Public Function invalidLayerEntry() As Boolean
        invalidLayerEntry = layerNames.invalidEntry
    End Function

    ''' <summary>
    ''' Always replaces the lookup with a new list. If the file is missing, the list stays empty and
    ''' every checkDefault call returns its fallback.
    ''' </summary>
    Public Sub readDefaultsFromFile()
        Dim aname As String
        aname = pbFixed(zdat.filePaths.commonFolder) & "NewDefaultSettings.txt"
        Me.newDefaultLookup = New List(Of String)
        If PBFileExists(aname) = False Then
            Exit Sub
        End If
        Dim data() As String
        data = System.IO.File.ReadAllLines(aname)
        Me.newDefaultLookup.AddRange(data)
    End Sub


    ''' <summary>
    ''' Upper-cases the item name and returns the second comma field of the first line that contains
    ''' it anywhere. For example, "cboPlanDraw,Manual" gives "Manual". Because this is a substring
    ''' test, a name such as cboSurfaceStyleAUTOCAD also matches lines for longer names like
    ''' cboSurfaceStyleAUTOCADVGE, so the line order in the file decides the result.
    ''' </summary>
    Public Function checkDefault(ByVal itemName As String, ByVal defaultsetting As String) As String
        itemName = UCase(itemName)
        For Each aline As String In Me.newDefaultLookup
            If InStr(UCase(aline), itemName) > 0 Then
                'TEXTSIZE,Metric,12,Imperial,7
                Dim brokenItems() As String
                brokenItems = Split(aline, ",")

                ' A matching line with no comma makes index 1 fall outside the array and throws.
                ' In readFromDisk that error is resumed, so the assignment is skipped.
                Return (brokenItems(1))
            End If
        Next
        ' Reached when no line contains the name, including when the file was missing and the list
        ' is empty.
        Return defaultsetting
    End Function

End Class
