' Draws a profile grid as CAD geometry: vertical chainage lines and horizontal level lines, each
' with optional tick marks and numeric labels, all added as polylines, lines and text to a
' clsMyObjectCollection. User settings live in clsDataStorage fields that the constructor also
' lists in formvar, and that list's order is the field order makeString writes and breakString
' reads back. roundChainages must run before drawing, because it alone sets leftLim, rightLim and
' the vertical line lists. lowYValue may run next to snap the level range to grid values.
' plotSections, reached through drawTheDataNow, then emits the geometry. Coordinates come from the
' parent's insert point, data extents, datum elevation, scales and topbandInMM5, passed through
' plotmm.
Option Compare Text
Imports torriRia.modGeneralBandDeclarations
Imports System.Text
''' <summary>
''' Serves as one IMultiPlotting item under a clsObjPlotItems1 parent; of the interface members, the
''' ones that carry logic are drawTheDataNow, makeString, breakString, setUpClone, makeFormString,
''' isActive, drawingID, FID and the row-position and bandHeight properties.
''' </summary>
Public Class clsObjProfileGrid3
    Implements IMultiPlotting
    Private _bandHeight As Double
    ''' <summary>
    ''' The getter returns 0 and the setter stores 0 whatever value arrives, so topYValue always
    ''' equals bottomYValue, and the height copied in setUpClone does not change this instance.
    ''' </summary>
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return 0
        End Get
        Set(value As Double)
            _bandHeight = 0
        End Set
    End Property
    Private _bottomYValue As Double
    Public Property bottomYValue As Double
        Get
            Return _bottomYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property
    ''' <summary>
    ''' Bottom plus bandHeight; since bandHeight reads as 0, a bottom of 40 gives a top of 40.
    ''' </summary>
    Public ReadOnly Property topYValue As Double
        Get
            Return _bottomYValue + bandHeight
        End Get
    End Property
    ''' <summary>
    ''' Starts True and nothing in this class changes it, so the constructor's check always zeroes
    ''' _bandHeight.
    ''' </summary>
    Private _noBand As Boolean = True
    Public ReadOnly Property noband As Boolean
        Get
            Return _noBand
        End Get
    End Property

    ''' <summary>
    ''' Set to 3 in the constructor and exposed as the FID text "3", which makeString writes as its
    ''' header and adddictionary stores as the class id.
    ''' </summary>
    Private _PlotTypeID As Integer
    ''' <summary>
    ''' The ...HM and ...HS settings feed the vertical chainage lines and their labels
    ''' (createVerticalLineList, plotVerticals), and the ...VM and ...VS settings feed the
    ''' horizontal level lines (createHorizontalLineList, plotHorizontals); the M-suffixed set
    ''' applies to the major list and the S-suffixed set to the minor list. Numbers are read through
    ''' .Value; layers, styles and combo choices through .text.
    ''' </summary>
    Public cboTextRotateHM As clsDataStorage
    Public txtdtextyoffsetHM As clsDataStorage
    Public txtdtextxoffsetHM As clsDataStorage
    Public cboDecimalsHM As clsDataStorage
    Public txtdTickHM As clsDataStorage
    Public cboTickLayerHM As clsDataStorage
    Public txtdIntervalHM As clsDataStorage
    Public cboGridLineLayerHM As clsDataStorage
    Public cboTextLayerHM As clsDataStorage
    Public cboTextStyleHM As clsDataStorage
    Public txtdTextSizeHM As clsDataStorage
    Public cboTextRotateHS As clsDataStorage
    Public txtdtextyoffsetHS As clsDataStorage
    Public txtdtextxoffsetHS As clsDataStorage
    Public cboDecimalsHS As clsDataStorage
    Public txtdTickHS As clsDataStorage
    Public cboTickLayerHS As clsDataStorage
    Public txtdIntervalHS As clsDataStorage
    Public cboGridLineLayerHS As clsDataStorage
    Public cboTextLayerHS As clsDataStorage
    Public cboTextStyleHS As clsDataStorage
    Public txtdTextSizeHS As clsDataStorage
    Public cboTextRotateVM As clsDataStorage
    Public txtdtextyoffsetVM As clsDataStorage
    Public txtdtextxoffsetVM As clsDataStorage
    Public cboDecimalsVM As clsDataStorage
    Public txtdTickVM As clsDataStorage
    Public cboTickLayerVM As clsDataStorage
    Public txtdIntervalVM As clsDataStorage
    Public cboGridLineLayerVM As clsDataStorage
    Public cboTextLayerVM As clsDataStorage
    Public cboTextStyleVM As clsDataStorage
    Public txtdTextSizeVM As clsDataStorage
    Public cboTextRotateVS As clsDataStorage
    Public txtdtextyoffsetVS As clsDataStorage
    Public txtdtextxoffsetVS As clsDataStorage
    Public cboDecimalsVS As clsDataStorage
    Public txtdTickVS As clsDataStorage
    Public cboTickLayerVS As clsDataStorage
    Public txtdIntervalVS As clsDataStorage
    Public cboGridLineLayerVS As clsDataStorage
    Public cboTextLayerVS As clsDataStorage
    Public cboTextStyleVS As clsDataStorage
    Public txtdTextSizeVS As clsDataStorage
    Public chkHOmitGridInPaddedRegion As clsDataStorage
    Public optHClipToHighest As clsDataStorage
    Public optHClipToExisting As clsDataStorage
    Public optHNoClipping As clsDataStorage
    Public chkVOmitGridInPaddedRegion As clsDataStorage
    Public optVClipToHighest As clsDataStorage
    Public optVClipToExisting As clsDataStorage
    Public optVNoClipping As clsDataStorage
    ''' <summary>
    ''' The pad settings widen the raw range before grid values are generated: left and right pads
    ''' in roundChainages, below and above pads in lowYValue and plotSections.
    ''' </summary>
    Public txtdGridPadRight As clsDataStorage
    Public txtdGridPadLeft As clsDataStorage
    Public txtdGridPadBelowLowest As clsDataStorage
    Public txtDGridPadAboveHighest As clsDataStorage
    Public txtdGridBorderRight As clsDataStorage
    Public txtdGridBorderLeft As clsDataStorage
    Public txtdGridBorderBelowLowest As clsDataStorage
    Public txtdGridBorderAboveHighest As clsDataStorage
    ''' <summary>
    ''' cboHorizontalGridLocation picks where chainage labels go in plotVerticals; the four rounding
    ''' combos give the majorminRounding modes passed to clsACW.createMajorMinorLists for the two
    ''' ends of each range.
    ''' </summary>
    Public cboHorizontalGridLocation As clsDataStorage
    Public cboOffsetTextLocation As clsDataStorage
    Public cbolowrounding As clsDataStorage
    Public cbohighrounding As clsDataStorage
    Public cboStartRounding As clsDataStorage
    Public cboEndRounding As clsDataStorage
    ''' <summary>
    ''' Justification codes as read by the label routines: 2 gives left-aligned text, 3
    ''' right-aligned, and any other value centred.
    ''' </summary>
    Public cboLevelMajorJust As clsDataStorage
    Public cboLevelMinorJust As clsDataStorage
    Public cboChainMajorJust As clsDataStorage
    Public cboChainMinorJust As clsDataStorage

    ''' <summary>
    ''' Second set of offsets and justifications, applied after the first label pass.
    ''' plotHorizontals uses the VM/VS...Bottom offsets and Level...Right justifications for the
    ''' left-edge level labels; plotVerticals uses the HM/HS...Right offsets and Chain...Top
    ''' justifications for the top chainage labels.
    ''' </summary>
    Public txtdtextxoffsetVMBottom As clsDataStorage
    Public txtdtextyoffsetVMBottom As clsDataStorage
    Public txtdtextxoffsetVSBottom As clsDataStorage
    Public txtdtextyoffsetVSBottom As clsDataStorage
    Public txtdtextxoffsetHMRight As clsDataStorage
    Public txtdtextyoffsetHMRight As clsDataStorage
    Public txtdtextxoffsetHSRight As clsDataStorage
    Public txtdtextyoffsetHSRight As clsDataStorage
    Public cboChainMajorJustTop As clsDataStorage
    Public cboChainMinorJustTop As clsDataStorage
    Public cboLevelMajorJustRight As clsDataStorage
    Public cboLevelMinorJustRight As clsDataStorage

    ''' <summary>
    ''' Holds the drawingID as text; it is a non-form item and sits at index 0 of formvar, so it is
    ''' the first serialized field.
    ''' </summary>
    Public bandID As clsDataStorage

    ''' <summary>
    ''' Position matters: breakString assigns the Nth "|"-separated field to formvar(N), so
    ''' reordering or inserting entries shifts every stored string onto different settings, while
    ''' adding at the end keeps older strings mapping as before.
    ''' </summary>
    Public formvar As List(Of clsDataStorage)

    Public savedString As String
    Public parent As clsObjPlotItems1

    ''' <summary>
    ''' Filled by passInData from a clsSection1.
    ''' </summary>
    Public plotList As List(Of sectionTYPEQZ)
    Public actualPlottedData As List(Of sectionTYPEQZ)

    ''' <summary>
    ''' Clears the list and copies entries 1 through ptCount of xsectCLS, which is indexed from 1; a
    ''' ptCount of 0 leaves the list empty.
    ''' </summary>
    Public Sub passInData(data As clsSection1)
        plotList.Clear()
        For i = 1 To data.ptCount
            plotList.Add(data.xsectCLS(i))
        Next i
    End Sub
    ''' <summary>
    ''' Chainage limits of the grid. Only roundChainages sets them, first padded and then snapped to
    ''' the outermost grid values; every horizontal line spans from leftLim to rightLim, and level
    ''' labels anchor at one of them.
    ''' </summary>
    Dim leftLim As Double
    Dim rightLim As Double
    ''' <summary>
    ''' Level limits of the grid, set either by lowYValue (snapped to grid values) or by
    ''' plotSections (padded only); vertical lines run from lowY to highY, and chainage labels
    ''' anchor at one of them.
    ''' </summary>
    Dim lowY As Double
    Dim highY As Double
    ''' <summary>
    ''' This class never constructs these four lists; they are only handed to
    ''' clsACW.createMajorMinorLists and sorted right after. lowestvalue and highestvalue take the
    ''' first and last entries as the extremes, which holds only when clsGridLType sorts by value
    ''' ascending.
    ''' </summary>
    Private minorlistH As List(Of clsGridLType)
    Private majorlistH As List(Of clsGridLType)
    Private minorlistVert As List(Of clsGridLType)
    Private majorlistVert As List(Of clsGridLType)
    ''' <summary>
    ''' Set by lowYValue so that plotSections keeps its snapped lowY, highY and horizontal lists
    ''' instead of recomputing them; nothing in this class sets it back to False.
    ''' </summary>
    Public lowValueCalled As Boolean = False

    ''' <summary>
    ''' Each setting is created with its control name, empty text and control kind; justification
    ''' combos also get the horizontalJust16 list. Defaults are applied next, and then every setting
    ''' is registered in formvar in serialization order.
    ''' </summary>
    Public Sub New(bandsetting As Boolean, setID As Integer)
        If noband Then _bandHeight = 0
        _PlotTypeID = 3
        plotList = New List(Of sectionTYPEQZ)
        actualPlottedData = New List(Of sectionTYPEQZ)
        cboTextRotateHM = New clsDataStorage("cboTextRotateHM", "", modEnums.controltype.combo)
        txtdtextyoffsetHM = New clsDataStorage("txtdtextyoffsetHM", "", modEnums.controltype.textbox)
        txtdtextxoffsetHM = New clsDataStorage("txtdtextxoffsetHM", "", modEnums.controltype.textbox)
        cboDecimalsHM = New clsDataStorage("cboDecimalsHM", "", modEnums.controltype.combo)
        txtdTickHM = New clsDataStorage("txtdTickHM", "", modEnums.controltype.textbox)
        cboTickLayerHM = New clsDataStorage("cboTickLayerHM", "", modEnums.controltype.combo)
        txtdIntervalHM = New clsDataStorage("txtdIntervalHM", "", modEnums.controltype.textbox)
        cboGridLineLayerHM = New clsDataStorage("cboGridLineLayerHM", "", modEnums.controltype.combo)
        cboTextLayerHM = New clsDataStorage("cboTextLayerHM", "", modEnums.controltype.combo)
        cboTextStyleHM = New clsDataStorage("cboTextStyleHM", "", modEnums.controltype.combo)
        txtdTextSizeHM = New clsDataStorage("txtdTextSizeHM", "", modEnums.controltype.textbox)
        cboTextRotateHS = New clsDataStorage("cboTextRotateHS", "", modEnums.controltype.combo)
        txtdtextyoffsetHS = New clsDataStorage("txtdtextyoffsetHS", "", modEnums.controltype.textbox)
        txtdtextxoffsetHS = New clsDataStorage("txtdtextxoffsetHS", "", modEnums.controltype.textbox)
        cboDecimalsHS = New clsDataStorage("cboDecimalsHS", "", modEnums.controltype.combo)
        txtdTickHS = New clsDataStorage("txtdTickHS", "", modEnums.controltype.textbox)
        cboTickLayerHS = New clsDataStorage("cboTickLayerHS", "", modEnums.controltype.combo)
        txtdIntervalHS = New clsDataStorage("txtdIntervalHS", "", modEnums.controltype.textbox)
        cboGridLineLayerHS = New clsDataStorage("cboGridLineLayerHS", "", modEnums.controltype.combo)
        cboTextLayerHS = New clsDataStorage("cboTextLayerHS", "", modEnums.controltype.combo)
        cboTextStyleHS = New clsDataStorage("cboTextStyleHS", "", modEnums.controltype.combo)
        txtdTextSizeHS = New clsDataStorage("txtdTextSizeHS", "", modEnums.controltype.textbox)
        cboTextRotateVM = New clsDataStorage("cboTextRotateVM", "", modEnums.controltype.combo)
        txtdtextyoffsetVM = New clsDataStorage("txtdtextyoffsetVM", "", modEnums.controltype.textbox)
        txtdtextxoffsetVM = New clsDataStorage("txtdtextxoffsetVM", "", modEnums.controltype.textbox)
        cboDecimalsVM = New clsDataStorage("cboDecimalsVM", "", modEnums.controltype.combo)
        txtdTickVM = New clsDataStorage("txtdTickVM", "", modEnums.controltype.textbox)
        cboTickLayerVM = New clsDataStorage("cboTickLayerVM", "", modEnums.controltype.combo)
        txtdIntervalVM = New clsDataStorage("txtdIntervalVM", "", modEnums.controltype.textbox)
        cboGridLineLayerVM = New clsDataStorage("cboGridLineLayerVM", "", modEnums.controltype.combo)
        cboTextLayerVM = New clsDataStorage("cboTextLayerVM", "", modEnums.controltype.combo)
        cboTextStyleVM = New clsDataStorage("cboTextStyleVM", "", modEnums.controltype.combo)
        txtdTextSizeVM = New clsDataStorage("txtdTextSizeVM", "", modEnums.controltype.textbox)
        cboTextRotateVS = New clsDataStorage("cboTextRotateVS", "", modEnums.controltype.combo)
        txtdtextyoffsetVS = New clsDataStorage("txtdtextyoffsetVS", "", modEnums.controltype.textbox)
        txtdtextxoffsetVS = New clsDataStorage("txtdtextxoffsetVS", "", modEnums.controltype.textbox)
        cboDecimalsVS = New clsDataStorage("cboDecimalsVS", "", modEnums.controltype.combo)
        txtdTickVS = New clsDataStorage("txtdTickVS", "", modEnums.controltype.textbox)
        cboTickLayerVS = New clsDataStorage("cboTickLayerVS", "", modEnums.controltype.combo)
        txtdIntervalVS = New clsDataStorage("txtdIntervalVS", "", modEnums.controltype.textbox)
        cboGridLineLayerVS = New clsDataStorage("cboGridLineLayerVS", "", modEnums.controltype.combo)
        cboTextLayerVS = New clsDataStorage("cboTextLayerVS", "", modEnums.controltype.combo)
        cboTextStyleVS = New clsDataStorage("cboTextStyleVS", "", modEnums.controltype.combo)
        txtdTextSizeVS = New clsDataStorage("txtdTextSizeVS", "", modEnums.controltype.textbox)
        'clipping Settings H
        chkHOmitGridInPaddedRegion = New clsDataStorage("chkHOmitGridInPaddedRegion", "", modEnums.controltype.check)
        optHClipToHighest = New clsDataStorage("optHClipToHighest", "", modEnums.controltype.radio)
        optHClipToExisting = New clsDataStorage("optHClipToExisting", "", modEnums.controltype.radio)
        optHNoClipping = New clsDataStorage("optHNoClipping", "", modEnums.controltype.radio)
        'clipping Settings V
        chkVOmitGridInPaddedRegion = New clsDataStorage("chkVOmitGridInPaddedRegion", "", modEnums.controltype.check)
        optVClipToHighest = New clsDataStorage("optVClipToHighest", "", modEnums.controltype.radio)
        optVClipToExisting = New clsDataStorage("optVClipToExisting", "", modEnums.controltype.radio)
        optVNoClipping = New clsDataStorage("optVNoClipping", "", modEnums.controltype.radio)
        txtdGridPadRight = New clsDataStorage("txtdGridPadRight", "", modEnums.controltype.textbox)
        txtdGridPadLeft = New clsDataStorage("txtdGridPadLeft", "", modEnums.controltype.textbox)
        txtdGridPadBelowLowest = New clsDataStorage("txtdGridPadBelowLowest", "", modEnums.controltype.textbox)
        txtDGridPadAboveHighest = New clsDataStorage("txtDGridPadAboveHighest", "", modEnums.controltype.textbox)
        txtdGridBorderRight = New clsDataStorage("txtdGridBorderRight", "", modEnums.controltype.textbox)
        txtdGridBorderLeft = New clsDataStorage("txtdGridBorderLeft", "", modEnums.controltype.textbox)
        txtdGridBorderBelowLowest = New clsDataStorage("txtdGridBorderBelowLowest", "", modEnums.controltype.textbox)
        txtdGridBorderAboveHighest = New clsDataStorage("txtdGridBorderAboveHighest", "", modEnums.controltype.textbox)
        cboHorizontalGridLocation = New clsDataStorage("cboHorizontalGridLocation", "", modEnums.controltype.combo)
        cboOffsetTextLocation = New clsDataStorage("cboOffsetTextLocation", "", modEnums.controltype.combo)
        cbolowrounding = New clsDataStorage("cbolowrounding", "", modEnums.controltype.combo)
        cbohighrounding = New clsDataStorage("cbohighrounding", "", modEnums.controltype.combo)
        cboStartRounding = New clsDataStorage("cboStartRounding", "", modEnums.controltype.combo)
        cboEndRounding = New clsDataStorage("cboEndRounding", "", modEnums.controltype.combo)
        'text justification Levels Vermajor/minor 
        cboLevelMajorJust =
            New clsDataStorage("cboLevelMajorJust", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.horizontalJust16)
        cboLevelMinorJust =
            New clsDataStorage("cboLevelMinorJust", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.horizontalJust16)
        'text justification Chainge Vermajor/minor 
        cboChainMajorJust =
            New clsDataStorage("cboChainMajorJust", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.horizontalJust16)
        cboChainMinorJust =
            New clsDataStorage("cboChainMinorJust", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.horizontalJust16)

        txtdtextxoffsetVMBottom = New clsDataStorage("txtdtextxoffsetVMBottom", "", modEnums.controltype.textbox)
        txtdtextyoffsetVMBottom = New clsDataStorage("txtdtextyoffsetVMBottom", "", modEnums.controltype.textbox)
        txtdtextxoffsetVSBottom = New clsDataStorage("txtdtextxoffsetVSBottom", "", modEnums.controltype.textbox)
        txtdtextyoffsetVSBottom = New clsDataStorage("txtdtextyoffsetVSBottom", "", modEnums.controltype.textbox)
        txtdtextxoffsetHMRight = New clsDataStorage("txtdtextxoffsetHMRight", "", modEnums.controltype.textbox)
        txtdtextyoffsetHMRight = New clsDataStorage("txtdtextyoffsetHMRight", "", modEnums.controltype.textbox)
        txtdtextxoffsetHSRight = New clsDataStorage("txtdtextxoffsetHSRight", "", modEnums.controltype.textbox)
        txtdtextyoffsetHSRight = New clsDataStorage("txtdtextyoffsetHSRight", "", modEnums.controltype.textbox)

        ' Replaces the two chainage justification objects created above with fresh ones, so
        ' formvar and the setTextAndCompute(4, 4) defaults below refer to these later instances.
        cboChainMajorJust =
            New clsDataStorage("cboChainMajorJust", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.horizontalJust16)
        cboChainMinorJust =
            New clsDataStorage("cboChainMinorJust", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.horizontalJust16)

        cboChainMajorJustTop =
            New clsDataStorage("cboChainMajorJustTop", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.horizontalJust16)
        cboChainMinorJustTop =
            New clsDataStorage("cboChainMinorJustTop", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.horizontalJust16)

        cboLevelMajorJustRight =
            New clsDataStorage("cboLevelMajorJustRight", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.horizontalJust16)
        cboLevelMinorJustRight =
            New clsDataStorage("cboLevelMinorJustRight", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.horizontalJust16)

        ' Defaults traced through the label code: level labels beside the right edge use code 2
        ' (left-aligned, reading away from the grid), the left-edge ones use code 3
        ' (right-aligned), and chainage labels top and bottom use 4, which falls to the centred
        ' case.
        cboLevelMajorJust.setTextAndCompute(2, 2)
        cboLevelMinorJust.setTextAndCompute(2, 2)

        cboLevelMajorJustRight.setTextAndCompute(3, 3)
        cboLevelMinorJustRight.setTextAndCompute(3, 3)

        cboChainMajorJust.setTextAndCompute(4, 4)
        cboChainMinorJust.setTextAndCompute(4, 4)

        cboChainMajorJustTop.setTextAndCompute(4, 4)
        cboChainMinorJustTop.setTextAndCompute(4, 4)

        ' An empty control name and the nonformItem kind mark this as data carried only in the
        ' serialized string.
        bandID = New clsDataStorage("", "", modEnums.controltype.nonformItem)

        formvar = New List(Of clsDataStorage)
        formvar.Add(bandID)
        formvar.Add(cboTextRotateHM)
        formvar.Add(txtdtextyoffsetHM)
        formvar.Add(txtdtextxoffsetHM)
        formvar.Add(cboDecimalsHM)
        formvar.Add(txtdTickHM)
        formvar.Add(cboTickLayerHM)
        formvar.Add(txtdIntervalHM)
        formvar.Add(cboGridLineLayerHM)
        formvar.Add(cboTextLayerHM)
        formvar.Add(cboTextStyleHM)
        formvar.Add(txtdTextSizeHM)
        formvar.Add(cboTextRotateHS)
        formvar.Add(txtdtextyoffsetHS)
        formvar.Add(txtdtextxoffsetHS)
        formvar.Add(cboDecimalsHS)
        formvar.Add(txtdTickHS)
        formvar.Add(cboTickLayerHS)
        formvar.Add(txtdIntervalHS)
        formvar.Add(cboGridLineLayerHS)
        formvar.Add(cboTextLayerHS)
        formvar.Add(cboTextStyleHS)
        formvar.Add(txtdTextSizeHS)
        formvar.Add(cboTextRotateVM)
        formvar.Add(txtdtextyoffsetVM)
        formvar.Add(txtdtextxoffsetVM)
        formvar.Add(cboDecimalsVM)
        formvar.Add(txtdTickVM)
        formvar.Add(cboTickLayerVM)
        formvar.Add(txtdIntervalVM)
        formvar.Add(cboGridLineLayerVM)
        formvar.Add(cboTextLayerVM)
        formvar.Add(cboTextStyleVM)
        formvar.Add(txtdTextSizeVM)
        formvar.Add(cboTextRotateVS)
        formvar.Add(txtdtextyoffsetVS)
        formvar.Add(txtdtextxoffsetVS)
        formvar.Add(cboDecimalsVS)
        formvar.Add(txtdTickVS)
        formvar.Add(cboTickLayerVS)
        formvar.Add(txtdIntervalVS)
        formvar.Add(cboGridLineLayerVS)
        formvar.Add(cboTextLayerVS)
        formvar.Add(cboTextStyleVS)
        formvar.Add(txtdTextSizeVS)
        formvar.Add(chkHOmitGridInPaddedRegion)
        formvar.Add(optHClipToHighest)
        formvar.Add(optHClipToExisting)
        formvar.Add(optHNoClipping)
        formvar.Add(chkVOmitGridInPaddedRegion)
        formvar.Add(optVClipToHighest)
        formvar.Add(optVClipToExisting)
        formvar.Add(optVNoClipping)
        formvar.Add(txtdGridPadRight)
        formvar.Add(txtdGridPadLeft)
        formvar.Add(txtdGridPadBelowLowest)
        formvar.Add(txtDGridPadAboveHighest)
        formvar.Add(txtdGridBorderRight)
        formvar.Add(txtdGridBorderLeft)
        formvar.Add(txtdGridBorderBelowLowest)
        formvar.Add(txtdGridBorderAboveHighest)
        formvar.Add(cboHorizontalGridLocation)
        formvar.Add(cboOffsetTextLocation)
        formvar.Add(cbolowrounding)
        formvar.Add(cbohighrounding)
        formvar.Add(cboStartRounding)
        formvar.Add(cboEndRounding)
        formvar.Add(cboLevelMajorJust)
        formvar.Add(cboLevelMinorJust)
        formvar.Add(cboChainMajorJust)
        formvar.Add(cboChainMinorJust)
        formvar.Add(txtdtextxoffsetVMBottom)
        formvar.Add(txtdtextyoffsetVMBottom)
        formvar.Add(txtdtextxoffsetVSBottom)
        formvar.Add(txtdtextyoffsetVSBottom)
        formvar.Add(txtdtextxoffsetHMRight)
        formvar.Add(txtdtextyoffsetHMRight)
        formvar.Add(txtdtextxoffsetHSRight)
        formvar.Add(txtdtextyoffsetHSRight)
        formvar.Add(cboChainMajorJustTop)
        formvar.Add(cboChainMinorJustTop)
        formvar.Add(cboLevelMajorJustRight)
        formvar.Add(cboLevelMinorJustRight)
    End Sub
    ''' <summary>
    ''' call lowYValue first if you want to use the datum
    ''' </summary>
    ''' <param name="plotting"></param>
    ''' <remarks></remarks>
    Public Sub plotSections(plotting As clsMyObjectCollection)
        ' When lowYValue has not run, the range is only padded here, not snapped to grid values.
        ' With datumSetBy 0 the lower pad is subtracted from the datum, otherwise the datum is
        ' used as is. When maxSetFromRangeFOrm is True the data maximum is used without the upper
        ' pad. Example: datum 100, lower pad 2, ymax 112, upper pad 3 gives lowY 98 and highY 115.
        If lowValueCalled = False Then
            If parent.locals3.datumSetBy = 0 Then
                lowY = parent.locals3.datumElevation - txtdGridPadBelowLowest.Value
            Else
                lowY = parent.locals3.datumElevation
            End If
            If parent.locals3.maxSetFromRangeFOrm = True Then
                highY = parent.locals3.maxminOfData4.ymax
            Else
                highY = parent.locals3.maxminOfData4.ymax + txtDGridPadAboveHighest.Value
            End If
            ' Keeps the range from inverting: lowY 98 with highY 95 becomes highY 98.0001, so the
            ' list builder always gets high above low.
            If highY < lowY Then highY = lowY + 0.0001
            createHorizontalLineList()
            ' Sorting puts the extremes at the ends of each list, which is where lowestvalue and
            ' highestvalue look.
            minorlistH.Sort()
            majorlistH.Sort()
        End If


        ' Debug.Print writes only in debug builds and does not affect the plot.
        Debug.Print(leftLim & "  " & rightLim)
        Debug.Print(lowY & "  " & highY)
        ' Both passes also read minorlistVert, majorlistVert, leftLim and rightLim, which come
        ' only from roundChainages, so that call must come before this one.
        plotHorizontals(plotting)


        plotVerticals(plotting)
        ' Tags the collection with a dictionary record naming the road, profile, band id and class
        ' id, so the drawn objects can be traced back to this grid item.
        plotting.dictionaryData = adddictionary(modEnums.DictionaryDraw.roadProfile4, modEnums.objectELement.grid3)
    End Sub


    ''' <summary>
    ''' Builds the level lists from the padded range, then snaps lowY to the lowest generated grid
    ''' value. Example: datum 100 and lower pad 2 give 98; if the lowest list entry is 95, lowY
    ''' becomes 95 and that is returned for the caller to use as the datum. The lower pad is always
    ''' subtracted here, whatever datumSetBy holds.
    ''' </summary>
    Public Function lowYValue() As Double
        lowY = parent.locals3.datumElevation - txtdGridPadBelowLowest.Value
        highY = parent.locals3.maxminOfData4.ymax + txtDGridPadAboveHighest.Value
        If highY < lowY Then highY = lowY + 0.0001
        createHorizontalLineList()
        minorlistH.Sort()
        majorlistH.Sort()
        ' highY is first set to the highest grid value and then adjusted below, so the top can sit
        ' on a grid line or above it.
        lowY = lowestvalue(minorlistH, majorlistH)
        highY = highestvalue(minorlistH, majorlistH)
        ' With maxSetFromRangeFOrm True the unpadded data maximum wins even if it is below the top
        ' grid value; otherwise the larger of the top grid value and the padded maximum is kept,
        ' e.g. max(120, 112 + 3) = 120.
        If parent.locals3.maxSetFromRangeFOrm = True Then
            highY = parent.locals3.maxminOfData4.ymax
        Else
            highY = Math.Max(highY, parent.locals3.maxminOfData4.ymax + txtDGridPadAboveHighest.Value)
        End If
        ' From here on plotSections skips its own range calculation and reuses these values and
        ' lists.
        lowValueCalled = True
        ' Recomputes the same minimum already stored in lowY, so the return value and lowY agree.
        Return lowestvalue(minorlistH, majorlistH)

    End Function
    ''' <summary>
    ''' Pads the chainage range, builds the vertical line lists, then snaps the limits to the
    ''' outermost grid values. Example: start 1000, end 1350 and pads of 5 give 995 and 1355; if the
    ''' lists then run from 990 to 1360, leftLim becomes 990 and rightLim 1360.
    ''' </summary>
    Public Sub roundChainages(startch As Double, endch As Double)
        leftLim = startch - txtdGridPadLeft.Value
        rightLim = endch + txtdGridPadRight.Value
        createVerticalLineList()
        minorlistVert.Sort()
        majorlistVert.Sort()
        leftLim = lowestvalue(minorlistVert, majorlistVert)
        rightLim = highestvalue(minorlistVert, majorlistVert)
    End Sub

    ''' <summary>
    ''' Returns 0 until roundChainages has run.
    ''' </summary>
    Public Function returnLowCh() As Double
        Return leftLim
    End Function
    Public Function returnHiCh() As Double
        Return rightLim
    End Function

    ''' <summary>
    ''' Returns the smaller of the two first entries, e.g. minors starting at 95.5 and majors at 95
    ''' give 95. If one list is empty the other's first entry is used; if both are empty, majors(0)
    ''' raises ArgumentOutOfRangeException, so at least one list must hold a value.
    ''' </summary>
    Public Function lowestvalue(minors As List(Of clsGridLType), majors As List(Of clsGridLType)) As Double
        If minors.Count = 0 Then Return majors(0).value
        If majors.Count = 0 Then Return minors(0).value
        Return Math.Min(minors(0).value, majors(0).value)
    End Function
    ''' <summary>
    ''' Mirror of lowestvalue using the last entries; counts minus one give the last index, and a
    ''' negative index marks an empty list that is skipped. Both lists empty raises
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Function highestvalue(minors As List(Of clsGridLType), majors As List(Of clsGridLType)) As Double
        Dim mincounter As Integer = minors.Count - 1
        Dim mincounter2 As Integer = majors.Count - 1
        If mincounter < 0 Then Return majors(mincounter2).value
        If mincounter2 < 0 Then Return minors(mincounter).value
        Return Math.Max(minors(mincounter).value, majors(mincounter2).value)
    End Function

    ''' <summary>
    ''' Level lists use the VM interval for majors and the VS interval for minors. Rounding modes
    ''' come from Val of the combo text cast to majorminRounding, so empty text gives mode 0. It
    ''' reads the current lowY and highY, which must be set beforehand, and passes 500 as the last
    ''' argument where the chainage lists pass 1000.
    ''' </summary>
    Public Sub createHorizontalLineList()
        Dim major As Double = txtdIntervalVM.Value
        Dim minor As Double = txtdIntervalVS.Value
        Dim lowV As Double = lowY
        Dim highV As Double = highY
        Dim startLowRounding As majorminRounding = Val(cbolowrounding.text)
        Dim startHighRounding As majorminRounding = Val(cbohighrounding.text)
        clsACW.createMajorMinorLists(lowV, startLowRounding, highV, startHighRounding, minor, major, minorlistH, majorlistH, 500)
    End Sub
    ''' <summary>
    ''' Chainage counterpart of createHorizontalLineList, using the HM and HS intervals, the start
    ''' and end rounding combos and the current leftLim and rightLim.
    ''' </summary>
    Public Sub createVerticalLineList()
        Dim major As Double = txtdIntervalHM.Value
        Dim minor As Double = txtdIntervalHS.Value
        Dim leftV As Double = leftLim
        Dim rightV As Double = rightLim
        Dim startLowRounding As majorminRounding = Val(cboStartRounding.text)
        Dim startHighRounding As majorminRounding = Val(cboEndRounding.text)
        clsACW.createMajorMinorLists(leftV, startLowRounding, rightV, startHighRounding, minor, major, minorlistVert, majorlistVert, 1000)
    End Sub
    ''' <summary>
    ''' Draws minor then major vertical lines on their own layers, then builds one label setting for
    ''' each list from the HM and HS fields and places the labels at the bottom, top or both,
    ''' according to cboHorizontalGridLocation.
    ''' </summary>
    Public Sub plotVerticals(plotting As clsMyObjectCollection)

        createvERTICALlINES(minorlistVert, plotting, cboGridLineLayerHS.text)
        createvERTICALlINES(majorlistVert, plotting, cboGridLineLayerHM.text)

        Dim major As New textPlot
        With major
            .ticksize = txtdTickHM.Value
            .ticklay = cboTickLayerHM.text
            .textHt = txtdTextSizeHM.Value
            .decimals = Val(cboDecimalsHM.text)
            .textlay = cboTextLayerHM.text
            .textStyle = cboTextStyleHM.text
            .rotate = myUVal(cboTextRotateHM.text)
            .xoff = txtdtextxoffsetHM.Value
            .yoff = txtdtextyoffsetHM.Value
            .textJust = cboChainMajorJust.Value
        End With
        Dim minor As New textPlot
        With minor
            .ticksize = txtdTickHS.Value
            .ticklay = cboTickLayerHS.text
            .textHt = txtdTextSizeHS.Value
            .decimals = Val(cboDecimalsHS.text)
            .textlay = cboTextLayerHS.text
            .textStyle = cboTextStyleHS.text
            .rotate = myUVal(cboTextRotateHS.text)
            .xoff = txtdtextxoffsetHS.Value
            .yoff = txtdtextyoffsetHS.Value
            .textJust = cboChainMinorJust.Value
        End With
        ' The combo text is converted with Val and CInt and compared against gridTextPosition; a
        ' value matching no case draws the grid lines but no chainage ticks or labels.
        Select Case CInt(Val(cboHorizontalGridLocation.text))
            Case gridTextPosition.bottom
                plotvERTICALtEXT(-1, minor, minorlistVert, plotting)
                plotvERTICALtEXT(-1, major, majorlistVert, plotting)
            ' Same as bottom, except that useBandBottom anchors the labels at lowY with a 0 offset
            ' instead of topbandInMM5.
            Case gridTextPosition.botbands5
                plotvERTICALtEXT(-1, minor, minorlistVert, plotting, True)
                plotvERTICALtEXT(-1, major, majorlistVert, plotting, True)
            ' The top pass overwrites the offsets and justification on the same major and minor
            ' objects before plotting, so it uses the ...Right offsets and ...Top justifications.
            Case gridTextPosition.top

                With major
                    .xoff = txtdtextxoffsetHMRight.Value
                    .yoff = txtdtextyoffsetHMRight.Value
                    .textJust = cboChainMajorJustTop.Value
                End With
                With minor

                    .xoff = txtdtextxoffsetHSRight.Value
                    .yoff = txtdtextyoffsetHSRight.Value
                    .textJust = cboChainMinorJustTop.Value
                End With
                plotvERTICALtEXT(1, major, majorlistVert, plotting)
                plotvERTICALtEXT(1, minor, minorlistVert, plotting)
            ' The bottom labels must be plotted before the With blocks below, because those blocks
            ' change the shared major and minor settings for the top pass.
            Case gridTextPosition.topandbot
                plotvERTICALtEXT(-1, minor, minorlistVert, plotting)
                plotvERTICALtEXT(-1, major, majorlistVert, plotting)
                With major
                    .xoff = txtdtextxoffsetHMRight.Value
                    .yoff = txtdtextyoffsetHMRight.Value
                    .textJust = cboChainMajorJustTop.Value
                End With
                With minor

                    .xoff = txtdtextxoffsetHSRight.Value
                    .yoff = txtdtextyoffsetHSRight.Value
                    .textJust = cboChainMinorJustTop.Value
                End With
                plotvERTICALtEXT(1, major, majorlistVert, plotting)
                plotvERTICALtEXT(1, minor, minorlistVert, plotting)
            Case gridTextPosition.topandBotBands4
                plotvERTICALtEXT(-1, minor, minorlistVert, plotting, True)
                plotvERTICALtEXT(-1, major, majorlistVert, plotting, True)
                With major
                    .xoff = txtdtextxoffsetHMRight.Value
                    .yoff = txtdtextyoffsetHMRight.Value
                    .textJust = cboChainMajorJustTop.Value
                End With
                With minor

                    .xoff = txtdtextxoffsetHSRight.Value
                    .yoff = txtdtextyoffsetHSRight.Value
                    .textJust = cboChainMinorJustTop.Value
                End With
                plotvERTICALtEXT(1, major, majorlistVert, plotting)
                plotvERTICALtEXT(1, minor, minorlistVert, plotting)
        End Select

    End Sub
    ''' <summary>
    ''' Draws minor then major horizontal lines, then labels every level twice: first beside the
    ''' right edge (side 1) with the default offsets and justifications, then beside the left edge
    ''' (side -1) after switching to the ...Bottom offsets and ...Right justifications.
    ''' </summary>
    Public Sub plotHorizontals(plotting As clsMyObjectCollection)
        createHorizontalLines(minorlistH, plotting, cboGridLineLayerVS.text)
        createHorizontalLines(majorlistH, plotting, cboGridLineLayerVM.text)

        Dim major As New textPlot
        With major
            .ticksize = txtdTickVM.Value
            .ticklay = cboTickLayerVM.text
            .textHt = txtdTextSizeVM.Value
            .decimals = Val(cboDecimalsVM.text)
            .textlay = cboTextLayerVM.text
            .textStyle = cboTextStyleVM.text
            .rotate = myUVal(cboTextRotateVM.text)
            .xoff = txtdtextxoffsetVM.Value
            .yoff = txtdtextyoffsetVM.Value
            .textJust = cboLevelMajorJust.Value
        End With
        Dim minor As New textPlot
        With minor
            .ticksize = txtdTickVS.Value
            .ticklay = cboTickLayerVS.text
            .textHt = txtdTextSizeVS.Value
            .decimals = Val(cboDecimalsVS.text)
            .textlay = cboTextLayerVS.text
            .textStyle = cboTextStyleVS.text
            .rotate = myUVal(cboTextRotateVS.text)
            .xoff = txtdtextxoffsetVS.Value
            .yoff = txtdtextyoffsetVS.Value
            .textJust = cboLevelMinorJust.Value
        End With

        ' The right-edge pass must come first because the With blocks that follow change the
        ' shared settings for the left-edge pass.
        plotHText(1, major, majorlistH, plotting)
        plotHText(1, minor, minorlistH, plotting)
        With major
            .xoff = txtdtextxoffsetVMBottom.Value
            .yoff = txtdtextyoffsetVMBottom.Value
            .textJust = cboLevelMajorJustRight.Value
        End With
        With minor
            .xoff = txtdtextxoffsetVSBottom.Value
            .yoff = txtdtextyoffsetVSBottom.Value
            .textJust = cboLevelMinorJustRight.Value
        End With
        plotHText(-1, major, majorlistH, plotting)
        plotHText(-1, minor, minorlistH, plotting)
    End Sub

    ''' <summary>
    ''' side picks the anchor: positive uses rightLim, otherwise leftLim, converted to drawing X
    ''' from the data's xmin. tx holds each label's drawing Y and ty the X end of the tick or text.
    ''' Example: anchor X 50, ticksize 2, side -1 gives a tick from 50 to 48 and text at 48 plus
    ''' xoff.
    ''' </summary>
    Private Sub plotHText(side As Double, textSet As textPlot, values As List(Of clsGridLType), plotting As clsMyObjectCollection)
        Dim insptX As Double = parent.locals3.insertPoint.x
        Dim insptY As Double = parent.locals3.insertPoint.y
        Dim px As Double, py As Double, tx As Double, ty As Double
        If side > 0 Then
            px = insptX + plotmm(rightLim, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
        Else
            px = insptX + plotmm(leftLim, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
        End If

        Dim innertext As clsAutocadText
        For Each item As clsGridLType In values
            ' Entries of type anyOldValue3 get no tick or label, including the first and last
            ' entries, which createHorizontalLines still draws as lines.
            If item.gType <> gridLines.anyOldValue3 Then
                tx = insptY + plotmm(item.value, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
                ' Ticks and text switch off separately when their size is 0 or negative; the text
                ' position still includes ticksize, so the label stays clear of where the tick
                ' would be.
                If textSet.ticksize > 0 Then
                    ty = px + side * textSet.ticksize
                    Dim inline As New clsAutocadLine
                    inline.x1 = px
                    inline.x2 = ty
                    inline.y1 = tx
                    inline.y2 = tx
                    inline.lineLayer = textSet.ticklay
                    plotting.lines.Add(inline)
                End If
                If textSet.textHt > 0 Then
                    innertext = New clsAutocadText
                    plotting.text.Add(innertext)
                    ty = px + textSet.xoff + side * textSet.ticksize
                    innertext.x = ty
                    innertext.y = tx + textSet.yoff
                    innertext.textLayer = textSet.textlay
                    innertext.textSize = textSet.textHt
                    ' Formats the level with fPbFormat at width 12 and the chosen decimals, then
                    ' trims the padding.
                    innertext.text = Trim(myUtility.fPbFormat(item.value, 12, textSet.decimals))
                    innertext.textStyle = textSet.textStyle
                    ' Rotation is stored in degrees and converted to radians for the text entity.
                    innertext.textAngle = fDegToRadians(textSet.rotate)
                    innertext.verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBase
                    Select Case textSet.textJust
                        Case 2
                            innertext.horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextLeft
                        Case 3
                            innertext.horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextRight
                        Case Else
                            innertext.horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextCenter
                    End Select

                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' LOCATION works like side in plotHText, but on the Y axis: positive anchors at highY with a
    ''' tick going up, otherwise at lowY with a tick going down. useBandBottom changes only the
    ''' bottom anchor's offset from topbandInMM5 to 0.
    ''' </summary>
    Private Sub plotvERTICALtEXT(LOCATION As Double, textSet As textPlot, values As List(Of clsGridLType), plotting As clsMyObjectCollection, Optional useBandBottom As Boolean = False)
        Dim px As Double, py As Double, tx As Double, ty As Double
        Dim insptX As Double = parent.locals3.insertPoint.x
        Dim insptY As Double = parent.locals3.insertPoint.y
        If LOCATION > 0 Then
            py = insptY + plotmm(highY, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
        Else
            If useBandBottom = True Then
                py = insptY + plotmm(lowY, 0, parent.locals3.datumElevation, parent.globals2.yScale)
            Else
                py = insptY + plotmm(lowY, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
            End If
        End If
        Dim innertext As clsAutocadText


        For Each item As clsGridLType In values
            If item.gType <> gridLines.anyOldValue3 Then
                ' tx is the label's drawing X, taken from the chainage relative to the data's
                ' xmin.
                tx = insptX + plotmm(item.value, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
                If textSet.ticksize > 0 Then
                    ' Example: anchor Y 20, LOCATION -1, ticksize 3 gives a tick from 20 down to
                    ' 17, and the text is placed at 17 plus yoff.
                    ty = py + LOCATION * textSet.ticksize
                    Dim inline As New clsAutocadLine
                    inline.x1 = tx
                    inline.x2 = tx
                    inline.y1 = py
                    inline.y2 = ty
                    inline.lineLayer = textSet.ticklay
                    plotting.lines.Add(inline)
                End If

                If textSet.textHt > 0 Then
                    innertext = New clsAutocadText
                    plotting.text.Add(innertext)
                    ty = py + textSet.yoff + LOCATION * textSet.ticksize
                    innertext.x = tx + textSet.xoff
                    innertext.y = ty
                    innertext.textLayer = textSet.textlay
                    innertext.textSize = textSet.textHt
                    innertext.text = makeChString(item.value, "", "", "", textSet.decimals)
                    ' Drops one leading "0" character from the formatted chainage, e.g. "0123.5"
                    ' becomes "123.5"; only the first character is tested and removed.
                    If Mid(innertext.text, 1, 1) = "0" Then innertext.text = Mid(innertext.text, 2)
                    innertext.textStyle = textSet.textStyle
                    innertext.textAngle = fDegToRadians(textSet.rotate)
                    ' Top labels sit on their baseline above the anchor, while bottom labels use
                    ' TextTop so they hang below it.
                    If LOCATION > 0 Then
                        innertext.verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBase
                    Else
                        innertext.verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextTop
                    End If

                    Select Case textSet.textJust
                        Case 2
                            innertext.horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextLeft
                        Case 3
                            innertext.horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextRight
                        Case Else
                            innertext.horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextCenter
                    End Select

                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Emits one two-point polyline per chainage, running from lowY to highY. The first and last
    ''' entries are always drawn so the grid has both outer edges; interior entries of type
    ''' anyOldValue3 are skipped. A one-entry list still draws its single line, and an empty list
    ''' draws nothing.
    ''' </summary>
    Sub createvERTICALlINES(listofvals As List(Of clsGridLType), plotting As clsMyObjectCollection, layer As String)
        Dim insptX As Double = parent.locals3.insertPoint.x
        Dim insptY As Double = parent.locals3.insertPoint.y

        Dim lastIndex As Integer = listofvals.Count - 1
        Dim listVal As clsGridLType
        Dim px As Double, py As Double
        For index1 As Integer = 0 To listofvals.Count - 1
            If index1 > 0 And index1 < lastIndex Then
                If listofvals(index1).gType = gridLines.anyOldValue3 Then Continue For
            End If
            listVal = listofvals(index1)
            Dim newline As New clsAutocadPolyLine
            newline.polyLineLayer = layer
            plotting.polylines.Add(newline)
            px = insptX + plotmm(listVal.value, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
            py = insptY + plotmm(lowY, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
            newline.addNextPoint(px, py)
            py = insptY + plotmm(highY, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
            newline.addNextPoint(px, py)
        Next index1
    End Sub
    ''' <summary>
    ''' Emits one two-point polyline per level, running from leftLim to rightLim at that level's Y.
    ''' The same rule as the vertical lines applies: ends always drawn, interior anyOldValue3
    ''' entries skipped.
    ''' </summary>
    Sub createHorizontalLines(listofvals As List(Of clsGridLType), plotting As clsMyObjectCollection, layer As String)
        Dim xinsptX As Double = parent.locals3.insertPoint.x
        Dim xinsptY As Double = parent.locals3.insertPoint.y

        Dim lastIndex As Integer = listofvals.Count - 1
        Dim listVal As clsGridLType
        Dim px As Double, py As Double
        For index1 As Integer = 0 To listofvals.Count - 1
            If index1 > 0 And index1 < lastIndex Then
                If listofvals(index1).gType = gridLines.anyOldValue3 Then Continue For
            End If
            listVal = listofvals(index1)
            Dim newline As New clsAutocadPolyLine
            newline.polyLineLayer = layer
            plotting.polylines.Add(newline)
            px = xinsptX + plotmm(leftLim, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
            py = xinsptY + plotmm(listVal.value, parent.topbandInMM5, parent.locals3.datumElevation, parent.globals2.yScale)
            newline.addNextPoint(px, py)
            px = xinsptX + plotmm(rightLim, 0, parent.locals3.maxminOfData4.xmin, parent.globals2.xScale)
            newline.addNextPoint(px, py)
        Next index1


    End Sub

    ''' <summary>
    ''' Fills the dictionary record from the parent's road and profile ids, drawingID (from bandID)
    ''' and FID ("3"), with the element and draw-type enums given by the caller.
    ''' </summary>
    Public Function adddictionary(atype As modEnums.DictionaryDraw, element As modEnums.objectELement) As clsDictionaryDraw
        Dim myItem As New clsDictionaryDraw(atype)
        myItem._drawingElement9.text = element
        myItem._RoadID7.text = parent.locals3.roadDictID
        myItem._profileID6.text = parent.locals3.profileNumber
        myItem._bandItem10.text = Me.drawingID
        myItem._classID11.text = Me.FID
        Return myItem
    End Function

    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function
    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function
    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function
    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function
    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function
    ''' <summary>
    ''' Splits on "|" and gives field N to formvar(N). Example: "7|1|2.5" sets bandID to "7",
    ''' cboTextRotateHM to "1" and txtdtextyoffsetHM to "2.5". Blank or whitespace fields leave that
    ''' setting unchanged, and fields beyond formvar.Count are ignored.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim parts() As String = Split(param, "|", -1, CompareMethod.Text)
        For index1 As Integer = 0 To UBound(parts)
            If Trim(parts(index1)) <> "" Then
                If index1 < formvar.Count Then formvar(index1).setTextAndCompute(parts(index1), 0)
            End If
        Next index1
    End Sub
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

    End Sub
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

    End Sub
    Public Function computeVCGradeAndLengPositions(lastDistanceFromDatum As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

    End Function
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub
    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
    ''' <summary>
    ''' Stored as text in bandID; Val turns non-numeric or empty text into 0, and the setter writes
    ''' the plain integer string.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return CInt(Val(bandID.text))
        End Get
        Set(value As Integer)
            bandID.text = CStr(value)
        End Set
    End Property
    ''' <summary>
    ''' Creates a fresh collection with polyline, text and line updates enabled, draws the whole
    ''' grid into it through plotSections, and appends it to the caller's list.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim newCollection As New clsMyObjectCollection
        newCollection.updatePolyLines = True
        newCollection.updateText = True
        newCollection.updateLines = True
        plotSections(newCollection)
        plotting.Add(newCollection)
    End Sub
    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
    ''' <summary>
    ''' Reads _PlotTypeID as text, so it is "3" for every instance.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return CStr(_PlotTypeID)
        End Get
    End Property
    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub
    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
    Public Function imultiFunction11() As Integer Implements IMultiPlotting.imultiFunction11

    End Function
    Public Function imultiFunction12() As Integer Implements IMultiPlotting.imultiFunction12

    End Function
    Public Function imultiFunction13() As Integer Implements IMultiPlotting.imultiFunction13

    End Function
    Public Function imultiFunction14() As Integer Implements IMultiPlotting.imultiFunction14

    End Function
    Public Function imultiFunction15() As Integer Implements IMultiPlotting.imultiFunction15

    End Function
    Public Function imultiFunction16() As Integer Implements IMultiPlotting.imultiFunction16

    End Function
    Public Function imultiFunction17() As Integer Implements IMultiPlotting.imultiFunction17

    End Function
    Public Function imultiFunction18() As Integer Implements IMultiPlotting.imultiFunction18

    End Function
    Public Function imultiFunction19() As Integer Implements IMultiPlotting.imultiFunction19

    End Function
    ''' <summary>
    ''' Reports a constant 1.
    ''' </summary>
    Public Function isActive() As Integer Implements IMultiPlotting.isActive
        Return 1
    End Function
    Public Function imultiFunction3() As Integer Implements IMultiPlotting.imultiFunction3

    End Function
    Public Function imultiFunction4() As Integer Implements IMultiPlotting.imultiFunction4

    End Function
    Public Function imultiFunction5() As Integer Implements IMultiPlotting.imultiFunction5

    End Function
    Public Function imultiFunction6() As Integer Implements IMultiPlotting.imultiFunction6

    End Function
    Public Function imultiFunction7() As Integer Implements IMultiPlotting.imultiFunction7

    End Function
    Public Function imultiFunction8() As Integer Implements IMultiPlotting.imultiFunction8

    End Function
    Public Function imultiFunction9() As Integer Implements IMultiPlotting.imultiFunction9

    End Function
    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function
    ''' <summary>
    ''' Returns the caption that GETTEXT resolves for "Grid" with the -9999 argument.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        makeFormString = GETTEXT(-9999, "Grid")
    End Function
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim builder As New StringBuilder
        builder.Append(FID)
        builder.Append("/*\")
        For Each item As clsDataStorage In formvar
            appendItem(builder, item.text)
        Next
        Return builder.ToString
    End Function
    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

    End Sub
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub
    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get

        End Get
    End Property
    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

    End Sub
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function
    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub
    ''' <summary>
    ''' Reads and writes the same bottom value as bottomYValue.
    ''' </summary>
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns topYValue (bottom plus a zero height), and the setter writes the bottom
    ''' value, so both row positions track one stored number.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

    End Sub
    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub
    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function
    Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parentEntry As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
        bandHeight = dataEntryObjectPassedIn.bandHeight
        bottomYValue = dataEntryObjectPassedIn.RowPositionBottom
        parent = parentEntry
        Dim parts() As String = Split(dataEntryObjectPassedIn.makeString(), "/*\", -1, CompareMethod.Text)
        breakString(parts(1))
    End Sub
    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

    ''' <summary>
    ''' Label settings for one pass of ticks and text; the plot routines fill it from form settings
    ''' and then mutate it between the first and second label passes.
    ''' </summary>
    Private Class textPlot
        Public ticksize As Double
        Public ticklay As String
        Public textHt As Double
        Public decimals As Integer
        Public textlay As String
        Public textStyle As String
        Public rotate As Double
        Public xoff As Double
        Public yoff As Double
        Public textJust As Integer
    End Class
End Class
