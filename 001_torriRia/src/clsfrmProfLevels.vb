' Plots one profile band and its annotations for a profile drawing, working through the
' IMultiPlotting interface. A caller hands in settings through passInSectionClasses and
' setCommonSettings, then loads the design profile (plotVC) or sampled profile points
' (profileData) through gatherProfileAndLevelDataDRIVEWAYS. Later calls read what earlier ones
' set. returnOffsets adds chainage positions, computeRowPositions and
' computeVCGradeAndLengPositions fix the Y rows, and the plot methods append lines, text and
' blocks to the shared plotobjects collection. drawTheDataNow then moves that collection to its
' page position and hands it out. Option Compare Text makes every string comparison and Select
' Case here ignore case, so "design vc" matches "Design VC".
Option Compare Text
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
''' <summary>
''' Holds the band's form settings as public fields, saves and restores them with makeString and
''' breakString, and turns them plus the profile data into drawing entities when the plotting
''' methods are called.
''' </summary>
Public Class clsfrmProfLevels
    Implements torriRia.IMultiPlotting
    ''' <summary>
    ''' Widest heading line in drawing units, set by computeHeadingTextWidth (0 when bands are
    ''' omitted) and passed to the heading frame so the band text starts clear of it.
    ''' </summary>
    Private headingWidth As Double
    ''' <summary>
    ''' Shared plot state set through setCommonSettings: start and end chainage, x scale, lowest
    ''' world X, top-line position, the search dictionary of chainage positions, and the polyline
    ''' and vc slots that plotProfileLine fills before it calls the elements.
    ''' </summary>
    Private commonSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Design profile set by gatherProfileAndLevelDataDRIVEWAYS; when it is present,
    ''' plotProfileLine takes the element path, and most level lookups use its getLevel and getIP
    ''' outputs.
    ''' </summary>
    Private plotVC As clsVCCopy
    ''' <summary>
    ''' Sampled profile used when plotVC is Nothing; interpolate and plotlines provide levels and
    ''' polylines from it.
    ''' </summary>
    Private profileData As clsProfilePlotOnePt1
    ''' <summary>
    ''' Search cursor kept between calls to maximumYatChainagePositions so that interpolation over
    ''' sorted chainages can resume where the last call stopped; a call with Nothing resets both to
    ''' 0.
    ''' </summary>
    Private startSearch As Integer
    Private nextSearch As Integer
    ''' <summary>
    ''' World extents gathered in gatherProfileAndLevelDataDRIVEWAYS from IP or hi/low points, end
    ''' levels and profileData, and reported by returnMaxMinVals.
    ''' </summary>
    Private worldDataRange As clsMaxMinVals
    ''' <summary>
    ''' Band height after the omit-bands rule has been applied; computeRowPositions adds it to
    ''' bottomLineY to get topLineY.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double

    ''' <summary>
    ''' Plotted Y of the band's lower and upper frame lines; the caller sets the bottom through
    ''' RowPositionBottom, and computeRowPositions derives the top from it.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    ''' <summary>
    ''' Offsets above positionOfTopLine for the grade row and the length row; -1.0E+30 means the row
    ''' is not drawn, and plotProfileLine tests for values above -1.0E+29.
    ''' </summary>
    Private _verticalDetailsGradeOffsetFromDatum As Double
    Private _verticalDetailsLengthOffsetFromDatum As Double
    ''' <summary>
    ''' Flags set by the caller; _lastPlotted decides whether vertical leaders run up to the profile
    ''' or stop at the band top.
    ''' </summary>
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean
    Private datum As Double
    ''' <summary>
    ''' Set to True by computeVCGradeAndLengPositions when the grade row or the length row gets a
    ''' position.
    ''' </summary>
    Private midbandPlottingIsUsed As Boolean
    ''' <summary>
    ''' Output collection for every line, text, polyline and block this band produces; it is created
    ''' once in New and passed to the caller in drawTheDataNow.
    ''' </summary>
    Private plotobjects As clsMyObjectCollection
    ''' <summary>
    ''' Gap between the heading and the frame, taken from profilePlotHeadingClearance in New.
    ''' </summary>
    Private headingCLearance As Double
    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    ''' <summary>
    ''' Sequence of tangent and VC elements built by createElementList: one tangent for each
    ''' consecutive IP pair, followed by a VC element when the later IP has a length; later methods
    ''' walk it in this order.
    ''' </summary>
    Private plotVCElementList As New List(Of IprofilePlotElements)
    ''' <summary>
    ''' Form values stored as strings or numbers; check flags use "1" and "0". Their order in
    ''' makeString and breakString is the storage format, so a new field must go at the same index
    ''' in both.
    ''' </summary>
    Public cboDecimals As String
    Public cboExistingSUrface As String
    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public cboLinesLayer As String
    Public cboOffsetAlignment As String
    Public cboOffsetCode As String
    Public cboProfileType As String
    Public cboTextLayer As String
    Public cboTextStyle As String
    Public cboVCSpecLineLayer As String
    Public cboVCTextLayerDefault As String
    Public cboVCTextStyleMidBands As String
    Public chkDrawTextInBands As String
    Public chkProfileLineWork As String
    Public chkVCDetails As String
    Public txtDFixedOffset As Double
    Public txtDHeadingHeight As Double
    Public txtDLineOffset As Double
    Public txtDMidBandAboveDatum As Double
    Public txtDRowHeight As Double
    Public txtDTextHeight As Double
    Public txtDVCMidBandTextHeight As Double
    Public txtDVCMidBankRowSpacing As Double
    Public txtIDrawingID As Integer
    Public txtSHeadingLine1 As String
    Public txtSHeadingLine2 As String
    Public txtSTextPrefix As String
    Public txtSTextSuffix As String
    Public cboContinuationArrow As String
    Public cboContinuationArrowLayer As String
    Public cboGradeLineLayer As String
    Public cboLengthLineLayer As String
    Public cboNormalArrow As String
    Public cboNormalArrowLayer As String
    Public cboRoadToUse As String
    Public txtDLineOffsetForDatumShift As Double
    Public txtDSuperEndCh As Double
    Public txtDSuperSTartCh As Double
    Public cboDisplayMethodLength As String
    Public cboGradeDisplayMethod As String
    Public cboUSNormalArrowBlock As String
    Public cboUSContArrowBlock As String
    Public cboUSNormalLayer As String
    Public cboUSContLayer As String
    Public gridItems As String
    ''' <summary>
    ''' Seven item grids saved after the fixed fields; the trailing digit gives each grid's slot in
    ''' the saved record, 1 to 7. Grid 1 feeds IP text and the IP-line check, 2 and 3 the grade and
    ''' length rows, 4 tangent grades, 5 VC start and end text, 6 hi/low text and 7 alignment start
    ''' and end text.
    ''' </summary>
    Public vcItemsIP1 As New List(Of clsFrmProfLevelsVC0)
    Public gradeItems2 As List(Of clsFrmProflevelsItemSelect)
    Public lengthItems3 As List(Of clsFrmProflevelsItemSelect)
    Public vcItemsTangent4 As List(Of clsFrmProfLevelsVC0)
    Public vcItemsStartEnd5 As List(Of clsFrmProfLevelsVC0)
    Public vcItemsHighLow6 As List(Of clsFrmProfLevelsVC0)
    Public vcalignStartEnd7 As List(Of clsFrmProfLevelsVC0)
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub

    ''' <summary>
    ''' Builds the saved record: FID at index 0, then 45 fields each followed by "|", then the
    ''' "\G#@" marker and seven grids each closed by "\G#@". Splitting the result on "\G#@" gives
    ''' the header at index 0 and grid n at index n, which breakString depends on.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim temp As String
        temp = FID & "|"
        temp = temp & cboDecimals & "|"
        temp = temp & cboExistingSUrface & "|"
        temp = temp & cboHeadingLayer & "|"
        temp = temp & cboHeadingStyle & "|"
        temp = temp & cboLinesLayer & "|"
        temp = temp & cboOffsetAlignment & "|"
        temp = temp & cboOffsetCode & "|"
        temp = temp & cboProfileType & "|"
        temp = temp & cboTextLayer & "|"
        temp = temp & cboTextStyle & "|"
        temp = temp & cboVCSpecLineLayer & "|"
        temp = temp & cboVCTextLayerDefault & "|"
        temp = temp & cboVCTextStyleMidBands & "|"
        temp = temp & chkDrawTextInBands & "|"
        temp = temp & chkProfileLineWork & "|"
        temp = temp & chkVCDetails & "|"
        ' CStr writes the numbers in the current culture's format, and breakString reads them back
        ' with Val.
        temp = temp & CStr(txtDFixedOffset) & "|"
        temp = temp & CStr(txtDHeadingHeight) & "|"
        temp = temp & CStr(txtDLineOffset) & "|"
        temp = temp & CStr(txtDMidBandAboveDatum) & "|"
        temp = temp & CStr(txtDRowHeight) & "|"
        temp = temp & CStr(txtDTextHeight) & "|"
        temp = temp & CStr(txtDVCMidBandTextHeight) & "|"
        temp = temp & CStr(txtDVCMidBankRowSpacing) & "|"
        temp = temp & CStr(txtIDrawingID) & "|"
        temp = temp & txtSHeadingLine1 & "|"
        temp = temp & txtSHeadingLine2 & "|"
        temp = temp & txtSTextPrefix & "|"
        temp = temp & txtSTextSuffix & "|"
        temp = temp & cboContinuationArrow & "|"
        temp = temp & cboContinuationArrowLayer & "|"
        temp = temp & cboGradeLineLayer & "|"
        temp = temp & cboLengthLineLayer & "|"
        temp = temp & cboNormalArrow & "|"
        temp = temp & cboNormalArrowLayer & "|"
        temp = temp & cboRoadToUse & "|"
        temp = temp & CStr(txtDLineOffsetForDatumShift) & "|"
        temp = temp & CStr(txtDSuperEndCh) & "|"
        temp = temp & CStr(txtDSuperSTartCh) & "|"
        temp = temp & cboDisplayMethodLength & "|"
        temp = temp & cboGradeDisplayMethod & "|"
        temp = temp & cboUSNormalArrowBlock & "|"
        temp = temp & cboUSContArrowBlock & "|"
        temp = temp & cboUSNormalLayer & "|"
        temp = temp & cboUSContLayer & "|"

        ' This first marker closes the header, so the IP grid lands at index 1 rather than being
        ' joined to the last header field.
        temp = temp & "\G#@"
        temp = temp & makeGridFlexVC(vcItemsIP1) & "\G#@"
        temp = temp & makeGridFlexGrades() & "\G#@"
        temp = temp & makeGridFLexLengths() & "\G#@"
        temp = temp & makeGridFlexVC(vcItemsTangent4) & "\G#@"
        temp = temp & makeGridFlexVC(vcItemsStartEnd5) & "\G#@"
        temp = temp & makeGridFlexVC(vcItemsHighLow6) & "\G#@"
        temp = temp & makeGridFlexVC(vcalignStartEnd7) & "\G#@"

        Return temp
    End Function
    ''' <summary>
    ''' Joins each length item's own string with "\#@" after every item; an empty list gives "",
    ''' which breakLengthFlex reads back as an empty list.
    ''' </summary>
    Public Function makeGridFLexLengths() As String
        makeGridFLexLengths = ""
        For Each it As clsFrmProflevelsItemSelect In lengthItems3
            makeGridFLexLengths = makeGridFLexLengths & it.makeStRing & "\#@"
        Next
    End Function
    ''' <summary>
    ''' Same scheme as makeGridFLexLengths, used for the grade items.
    ''' </summary>
    Public Function makeGridFlexGrades() As String
        makeGridFlexGrades = ""
        For Each it As clsFrmProflevelsItemSelect In gradeItems2
            makeGridFlexGrades = makeGridFlexGrades & it.makeStRing & "\#@"
        Next
    End Function
    ''' <summary>
    ''' Takes the list as a parameter so one routine serializes all five VC grids.
    ''' </summary>
    Public Function makeGridFlexVC(ByVal items As List(Of clsFrmProfLevelsVC0)) As String
        makeGridFlexVC = ""
        For Each it As clsFrmProfLevelsVC0 In items
            makeGridFlexVC = makeGridFlexVC & it.makeString & "\#@"
        Next
    End Function
    ''' <summary>
    ''' Reverses makeString: the record is split on "\G#@" into the header and the grids, then the
    ''' header is split on "|" into fields 1 to 45. Under On Error Resume Next, a shorter record
    ''' makes the out-of-range assignments fail quietly, so those fields keep their current values.
    ''' </summary>
    Public Sub breakString(ByVal data As String) Implements IMultiPlotting.breakString
        Dim str() As String
        Dim str1() As String
        str1 = Split(data, "\G#@")
        On Error Resume Next
        str = Split(str1(0), "|")
        ' Splitting the whole record still places the 45 header fields at indices 1 to 45, because
        ' they all come before the first grid marker; index 0 holds the FID, which is not checked.
        str = Split(data, "|")
        cboDecimals = str(1)
        cboExistingSUrface = str(2)
        cboHeadingLayer = str(3)
        cboHeadingStyle = str(4)
        cboLinesLayer = str(5)
        cboOffsetAlignment = str(6)
        cboOffsetCode = str(7)
        cboProfileType = str(8)
        cboTextLayer = str(9)
        cboTextStyle = str(10)
        cboVCSpecLineLayer = str(11)
        cboVCTextLayerDefault = str(12)
        cboVCTextStyleMidBands = str(13)
        chkDrawTextInBands = str(14)
        chkProfileLineWork = str(15)
        chkVCDetails = str(16)
        ' Val reads the leading number and returns 0 for blank or non-numeric text, so an empty
        ' numeric field becomes 0 and does not raise an error.
        txtDFixedOffset = Val(str(17))
        txtDHeadingHeight = Val(str(18))
        txtDLineOffset = Val(str(19))
        txtDMidBandAboveDatum = Val(str(20))
        txtDRowHeight = Val(str(21))
        txtDTextHeight = Val(str(22))
        txtDVCMidBandTextHeight = Val(str(23))
        txtDVCMidBankRowSpacing = Val(str(24))
        ' CInt rounds the Val result to the nearest integer, with halves going to the even one, so
        ' "4.5" gives 4.
        txtIDrawingID = CInt(Val(str(25)))
        txtSHeadingLine1 = str(26)
        txtSHeadingLine2 = str(27)
        txtSTextPrefix = str(28)
        txtSTextSuffix = str(29)
        cboContinuationArrow = str(30)
        cboContinuationArrowLayer = str(31)
        cboGradeLineLayer = str(32)
        cboLengthLineLayer = str(33)
        cboNormalArrow = str(34)
        cboNormalArrowLayer = str(35)
        cboRoadToUse = str(36)
        txtDLineOffsetForDatumShift = Val(str(37))
        txtDSuperEndCh = Val(str(38))
        txtDSuperSTartCh = Val(str(39))
        cboDisplayMethodLength = str(40)
        cboGradeDisplayMethod = str(41)
        cboUSNormalArrowBlock = str(42)
        cboUSContArrowBlock = str(43)
        cboUSNormalLayer = str(44)
        cboUSContLayer = str(45)
        ' The lists are recreated empty before the grids are read. If a grid index is missing, the
        ' failed call is skipped and the list stays empty rather than keeping items from an
        ' earlier load.
        lengthItems3 = New List(Of clsFrmProflevelsItemSelect)
        gradeItems2 = New List(Of clsFrmProflevelsItemSelect)
        vcItemsIP1 = New List(Of clsFrmProfLevelsVC0)
        vcItemsTangent4 = New List(Of clsFrmProfLevelsVC0)
        vcItemsStartEnd5 = New List(Of clsFrmProfLevelsVC0)
        vcItemsHighLow6 = New List(Of clsFrmProfLevelsVC0)
        vcalignStartEnd7 = New List(Of clsFrmProfLevelsVC0)
        ' The list is passed ByRef, so breakGridFlexVC can replace the field with the new list it
        ' builds.
        breakGridFlexVC(str1(1), vcItemsIP1)
        breakGradeFlex(str1(2))
        breakLengthFlex(str1(3))

        ' The grids are read by position, so slots 4 to 7 must match the order makeString writes
        ' them in.
        breakGridFlexVC(str1(4), vcItemsTangent4)
        breakGridFlexVC(str1(5), vcItemsStartEnd5)
        breakGridFlexVC(str1(6), vcItemsHighLow6)
        breakGridFlexVC(str1(7), vcalignStartEnd7)

    End Sub
    Public Sub breakLengthFlex(ByVal data As String)
        Dim s() As String
        Dim s1 As String
        s = Split(data, "\#@")
        lengthItems3 = New List(Of clsFrmProflevelsItemSelect)
        Dim item As clsFrmProflevelsItemSelect
        For Each s1 In s
            If Trim(s1) <> "" Then
                item = New clsFrmProflevelsItemSelect
                item.breakString(s1)
                lengthItems3.Add(item)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same parsing as breakLengthFlex, but it fills gradeItems2.
    ''' </summary>
    Public Sub breakGradeFlex(ByVal data As String)
        Dim s() As String
        Dim s1 As String
        s = Split(data, "\#@")
        gradeItems2 = New List(Of clsFrmProflevelsItemSelect)
        Dim item As clsFrmProflevelsItemSelect
        For Each s1 In s
            If Trim(s1) <> "" Then
                item = New clsFrmProflevelsItemSelect
                item.breakString(s1)
                gradeItems2.Add(item)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shared parser for the five VC grids; it assigns a new list to the ByRef argument, so the
    ''' caller's field points at the parsed items.
    ''' </summary>
    Public Sub breakGridFlexVC(ByVal data As String, ByRef items As List(Of clsFrmProfLevelsVC0))
        Dim s() As String
        Dim s1 As String
        s = Split(data, "\#@")
        items = New List(Of clsFrmProfLevelsVC0)
        Dim item As clsFrmProfLevelsVC0
        For Each s1 In s
            If Trim(s1) <> "" Then
                item = New clsFrmProfLevelsVC0
                item.breakString(s1)
                items.Add(item)
            End If
        Next
    End Sub
    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function
    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function
    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function
    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function
    ''' <summary>
    ''' Constant record tag that makeString writes as field 0.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "ProfileVC"
        End Get
    End Property
    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function
    ''' <summary>
    ''' Builds a one-line summary for the item list: "Profile " and the type, then details that
    ''' depend on the type. "Design VC" and unknown types add nothing. The offset types format
    ''' txtDFixedOffset, the alignment types resolve cboOffsetAlignment through myalign.guidstuffCH,
    ''' and the existing types name the surface.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        makeFormString = "Profile " & cboProfileType & "  "

        Select Case cboProfileType
            Case "Design VC"
            Case "Design Code"
                makeFormString = makeFormString & " Code " & cboOffsetCode
            Case "Design Offset"
                makeFormString = makeFormString & " Offset " & Trim(myUtility.fPbFormat(txtDFixedOffset, 10, 3))
            Case "Design Offset Alignment"
                makeFormString = makeFormString & "Align " & myalign.guidstuffCH(cboOffsetAlignment, GUIDSTuff.output)
            Case "Existing C.L."
                makeFormString = makeFormString & "Surface " & cboExistingSUrface
            Case "Existing Code"
                makeFormString = makeFormString & "Surface " & cboExistingSUrface & "  Code " & cboOffsetCode
            Case "Existing Offset"
                makeFormString = makeFormString & "Surface " & cboExistingSUrface & "  Offset " & Trim(myUtility.fPbFormat(txtDFixedOffset, 10, 3))
            Case "Existing Alignment"
                makeFormString = makeFormString & "Surface " & cboExistingSUrface & "  Align " & myalign.guidstuffCH(cboOffsetAlignment, GUIDSTuff.output)
            Case Else
        End Select

    End Function

    ''' <summary>
    ''' Draws a vertical leader at every chainage in the search dictionary, then a rotated level
    ''' label at each one. Nothing is drawn when bands are off. commonSettings must be set, because
    ''' the line layer and text offsets come from its basicClass.
    ''' </summary>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        If plottedInBands = False Then Exit Sub


        Dim line As clsAutocadLine
        Dim text As clsAutocadText

        Dim chainagesearch As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)

        ' Prefers the dictionary in commonSettings and uses the one in localSettings when the
        ' common one is absent.
        If commonSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            chainagesearch = commonSettings.plotOffsetsSearchSortedDict
        Else
            chainagesearch = localSettings.plotOffsetsSearchSortedDict
        End If
        Dim lowerpriority As Integer = 0
        Dim nextpriority As Integer
        Dim z As Double
        Dim lev As Double
        Dim istart As Integer
        Dim inext As Integer
        Dim drew As Boolean
        Dim interpolated As clsProfilePlotOnePt0
        ' Fills basicSetting from commonSettings.basicClass when it was never passed in; any
        ' exception is swallowed and basicSetting keeps its value, which the cranking distances
        ' below read.
        Try
            If basicSetting Is Nothing Then
                If commonSettings IsNot Nothing Then basicSetting = commonSettings.basicClass
            End If
        Catch ex As Exception
        End Try
        For Each nvalue In chainagesearch
            ' On the last band, a position whose cranked x differs from its original x by more
            ' than 0.01 gets a three-part dog-leg. For example, cranked x 100, original x 104,
            ' topLineY 50 and cranking distances 2 and 6 give (100,bottom)-(100,52), then
            ' (100,52)-(104,56), then (104,56) up to maximumScaledYValue.
            If Math.Abs(nvalue.Value.crankedScalePosition - nvalue.Value.originalScaledPosition) > 0.01 And lastPlotted = True Then
                Dim y1 As Double
                Dim y2 As Double
                y1 = topLineY + basicSetting.data.txtDCrankingDistance1
                y2 = topLineY + basicSetting.data.txtdCrankingDistance2
                line = New clsAutocadLine
                line.x1 = nvalue.Value.crankedScalePosition
                line.x2 = line.x1
                line.y1 = bottomLineY
                line.y2 = y1
                line.lineLayer = commonSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

                line = New clsAutocadLine
                line.x1 = nvalue.Value.crankedScalePosition
                line.y1 = y1
                line.x2 = nvalue.Value.originalScaledPosition
                line.y2 = y2
                line.lineLayer = commonSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

                line = New clsAutocadLine
                line.x1 = nvalue.Value.originalScaledPosition
                line.y1 = y2
                line.x2 = nvalue.Value.originalScaledPosition
                line.y2 = nvalue.Value.maximumScaledYValue
                line.lineLayer = commonSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)
            Else
                line = New clsAutocadLine
                line.x1 = nvalue.Value.crankedScalePosition
                line.x2 = line.x1
                line.y1 = bottomLineY
                ' Only the last band runs its leader up to the profile's maximum plotted Y; the
                ' other bands stop at their own top line.
                If lastPlotted = True Then
                    line.y2 = nvalue.Value.maximumScaledYValue
                Else
                    line.y2 = topLineY
                End If
                line.lineLayer = commonSettings.basicClass.data.cboBasicLineWorkLayer
                ' Skips a leader whose top is at or below -1000000, so a position without a usable
                ' maximum Y gets no line.
                If line.y2 > -1000000 Then
                    plotobjects.linesADD(line)
                End If
            End If
        Next

        Dim decimals As Integer
        ' Val("3") is 3.0 and is stored into an Integer, which sets how many decimals the labels
        ' get.
        decimals = Val(cboDecimals)
        Dim firsttext As Boolean
        firsttext = True
        lowerpriority = 0
        For Each ch As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In chainagesearch

            z = 0
            text = New clsAutocadText
            ' The first label sits to the right of its leader and is aligned by its top; every
            ' later label sits to the left and is aligned by its baseline.
            If firsttext = True Then
                text.x = ch.Value.crankedScalePosition + commonSettings.basicClass.data.txtDTextAboveBelowOffset
                text.verticalMode = TextVerticalMode.TextTop
            Else
                text.x = ch.Value.crankedScalePosition - commonSettings.basicClass.data.txtDTextAboveBelowOffset
                text.verticalMode = TextVerticalMode.TextBase
            End If

            ' Every label is right-aligned at topLineY minus txtDTextStartEndOffset and rotated a
            ' quarter turn, so its string runs down from that point into the band.
            text.y = topLineY - commonSettings.basicClass.data.txtDTextStartEndOffset
            ' Option Compare Text lets this match ignore case. For "Design VC", plotVC must exist.
            ' Other types use profileData when it is present, otherwise plotVC, otherwise the
            ' -1.0E+30 no-level marker.
            Select Case cboProfileType

                Case "Design VC"
                    plotVC.getLevel(ch.Value.actualChainage, z, lev, istart, inext, drew)
                Case Else
                    If profileData Is Nothing Then
                        If plotVC IsNot Nothing Then plotVC.getLevel(ch.Value.actualChainage, z, lev, istart, inext, drew) Else z = -1.0E+30
                    Else
                        ' lowerpriority carries the index found for the previous chainage into the
                        ' next call, because the dictionary is walked in sorted order and the
                        ' search can resume from there.
                        interpolated = profileData.interpolate(ch.Value.actualChainage, lowerpriority, nextpriority)
                        lowerpriority = nextpriority
                        If interpolated.nolevel Then
                            z = -1.0E+30
                        Else
                            z = interpolated.level
                        End If
                    End If
            End Select

            ' The -1.0E+30 marker fails this test, so positions without a level get a leader but
            ' no label.
            If z > -1.0E+29 Then
                text.text = Trim(myUtility.fPbFormat(z, 10, decimals))
                ' The prefix and suffix wrap the formatted level before removeUnder is applied to
                ' the whole string.
                text.text = removeUnder(txtSTextPrefix & text.text & txtSTextSuffix)
                text.textAngle = 1.570796326794895
                text.textStyle = cboTextStyle
                text.textLayer = cboTextLayer
                text.textSize = txtDTextHeight
                text.horizontalMode = TextHorizontalMode.TextRight
                plotobjects.text.Add(text)
            End If
            firsttext = False
        Next


    End Sub

    ''' <summary>
    ''' Packs the band geometry and heading text into clsProfilePlotHeadingValues and passes it to
    ''' drawHeadingAndFrame. The heading is always drawn, with no heading block and unrotated text.
    ''' globalSettings.topsettings is passed only when globalSettings exists.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        If plottedInBands = False Then Exit Sub

        Dim external As New clsProfilePlotHeadingValues
        With external

            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = cboHeadingLayer
            .cboHeadingStyle = cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ._MaxXValue = commonSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = Me.txtSHeadingLine1
            .txtSHeadingLine2 = txtSHeadingLine2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = txtDHeadingHeight
            .cboLineWorkLayer = commonSettings.basicClass.data.cboBasicLineWorkLayer
            ' The right edge of the frame is the largest plotted X recorded in commonSettings, the
            ' same value given as _MaxXValue.
            .rightXOffset = commonSettings.maximumXValuePlotted
            .chkdrawheading = "1"

        End With
        Dim x As New clsfrmxsectplotHeadings9
        x.cboHeadingBlock = ""
        x.chkRotateHeadingText = "0"
        x.formatData = New clsfrmxsectplotFormat24Data
        If globalSettings Is Nothing Then
            drawHeadingAndFrame(external, x, 1, 1, Nothing)
        Else
            drawHeadingAndFrame(external, x, 1, 1, globalSettings.topsettings)
        End If
    End Sub
    ''' <summary>
    ''' Draws the profile in one of two ways. Without plotVC, profileData produces polylines, and
    ''' only those with at least two vertices are kept. With plotVC, the element list is built, then
    ''' the profile polyline, the US annotations, the grade row and the length row are drawn.
    ''' </summary>
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
        If plotVC Is Nothing Then

            If profileData IsNot Nothing Then

                Dim polylines As New List(Of clsAutocadPolyLine)
                ' Converts the points using the global x and y scales, the first point's chainage
                ' as the X origin, the top-line position and the world datum level;
                ' profileData.plotPts must hold at least one point.
                profileData.plotlines(globalSettings.scalex, globalSettings.scaley, profileData.plotPts(0).chainage, localSettings.positionOfTopLine, localSettings.datumlevelWorld, cboLinesLayer, polylines)
                For Each l In polylines
                    If l.coords.Count >= 2 Then
                        plotobjects.updatePolyLines = True
                        plotobjects.polylines.Add(l)
                    End If
                Next
            End If

        Else

            ' The element list is built whenever either flag is on, because both the profile
            ' polyline and the US annotations read it.
            If chkProfileLineWork = "1" Or chkVCDetails = "1" Then
                createElementList()

            End If

            ' profile line
            If chkProfileLineWork = "1" Then
                ' A new polyline and plotVC are placed in commonSettings before each element's
                ' plot is called with it; the polyline is then added to the output on
                ' cboLinesLayer.
                commonSettings.polyLine = New clsAutocadPolyLine
                commonSettings.polyLine.polyLineLayer = cboLinesLayer
                commonSettings.vc = plotVC
                plotElements()
                plotobjects.updatePolyLines = True
                plotobjects.polylines.Add(commonSettings.polyLine)


                'draw US START AND END ALIGNMENT LINES HERE
                If zdat.plotFormatProfiles = "US" Then
                    plotIPToTangent()
                    Dim bottomoffset As Double
                    bottomoffset = 0
                    ' bottomoffset stays 0 when offset text is at "Bottom". Otherwise it is the
                    ' taller of the two grid text boxes; for example, y offsets 1 and 0.5, sizes
                    ' 2.5 and 2, and a start/end offset of 0.5 give max(4, 3) = 4.
                    Select Case basicSetting.data.cboOffsetTextLocation
                        'From the drop down
                        Case "Bottom"
                        Case Else
                            Dim box1 As Double
                            Dim box2 As Double
                            box1 = basicSetting.data.gridHM.txtdtextyoffset + basicSetting.data.gridHM.txtdTextSize + basicSetting.data.txtDTextStartEndOffset
                            box2 = basicSetting.data.gridHS.txtdtextyoffset + basicSetting.data.gridHS.txtdTextSize + basicSetting.data.txtDTextStartEndOffset
                            bottomoffset = Math.Max(box1, box2)
                    End Select
                    Dim alreadythere As Boolean
                    ' True when an active IP item asks for "IP: Draw Line"; the start and end
                    ' leaders and the IP text are then raised to leave room for that line.
                    alreadythere = checkforipline()
                    Dim theMaxVertialOffset As Double
                    plotStartEndVCText(bottomoffset, theMaxVertialOffset, alreadythere)


                    plotCurveText(bottomoffset, theMaxVertialOffset, alreadythere)

                    plotStartEndVCTextAlignment()
                    plothilowonVC()

                End If

            End If

            'plot normal and continuation arrow on profile line
            If _verticalDetailsGradeOffsetFromDatum > -1.0E+29 Then

                'vc grade line
                Dim arr1 As String
                Dim arr2 As String
                arr1 = cboNormalArrow
                arr2 = cboNormalArrow

                ' One grade segment for each pair of consecutive IPs, from IP ip-1 to IP ip, so
                ' the loop starts at 2 and draws nothing when there are fewer than two IPs.
                For ip As Integer = 2 To plotVC.getNumIps


                    Dim chainage1 As Double
                    Dim level1 As Double
                    Dim chainage2 As Double
                    Dim level2 As Double
                    Dim length2 As Double
                    Dim curveType As Integer

                    Dim ch1Altered As Boolean
                    Dim ch2Altered As Boolean
                    Dim grade2 As Double
                    Dim nextGrade As Double
                    plotVC.getIP(ip - 1, chainage1, level1, length2)
                    ' The second getIP call also fills curveType, grade2 and nextGrade; grade2 is
                    ' the value the grade labels below are built from.
                    plotVC.getIP(ip, chainage2, level2, length2, curveType, grade2, nextGrade)
                    ' Clipping applies only when the plot range has a positive width; inrange then
                    ' trims the chainages to the range and flags each trimmed end, and that end
                    ' gets the continuation arrow.
                    If commonSettings.endChainage - commonSettings.startChainage > 0.0001 Then
                        If inrange(chainage1, chainage2, ch1Altered, ch2Altered, commonSettings) = False Then Continue For
                        If ch1Altered = True Then
                            arr1 = cboContinuationArrow
                        Else
                            arr1 = cboNormalArrow
                        End If
                        If ch2Altered = True Then
                            arr2 = cboContinuationArrow
                        Else
                            arr2 = cboNormalArrow
                        End If
                    End If


                    ' draw lines
                    Dim z As Double = 0
                    Dim startx As Double
                    ' plotmm turns a world chainage into plotted x using the lowest world X and
                    ' the x scale; z is reset to 0 before each call.
                    startx = modStandardRoutines.plotmm(chainage1, z, commonSettings.lowestXValueWorld, commonSettings.xScale)
                    z = 0
                    Dim endx As Double
                    endx = modStandardRoutines.plotmm(chainage2, z, commonSettings.lowestXValueWorld, commonSettings.xScale)
                    Dim datumoffsety As Double
                    ' The row's plotted Y is the top-line position plus the offset found for the
                    ' grade row.
                    datumoffsety = commonSettings.positionOfTopLine + _verticalDetailsGradeOffsetFromDatum

                    Dim L As New clsAutocadLine
                    L.lineLayer = cboGradeLineLayer
                    L.x1 = startx
                    L.x2 = endx
                    L.y1 = datumoffsety
                    L.y2 = datumoffsety
                    plotobjects.linesADD(L)
                    plotobjects.updateLines = True

                    ' blocks
                    Dim bl As clsAutocadBlock
                    ' The end block sits at endx with angle 0 and the start block at startx turned
                    ' by pi, so the two arrows face opposite ways; both use cboNormalArrowLayer
                    ' even when a continuation arrow is chosen.
                    bl = New clsAutocadBlock
                    bl.name = arr2
                    bl.blockLayer = cboNormalArrowLayer
                    bl.angle = 0
                    bl.x = endx
                    bl.y = datumoffsety

                    plotobjects.blocks.Add(bl)


                    bl = New clsAutocadBlock
                    bl.name = arr1
                    bl.blockLayer = cboNormalArrowLayer
                    bl.angle = 3.14159265358979
                    bl.x = startx
                    bl.y = datumoffsety

                    plotobjects.blocks.Add(bl)

                    plotobjects.updateBlock = True

                    ' "Grade %" shows abs(grade2*100), so 0.025 gives 2.5. "Grade 1:" shows
                    ' 1/grade2 and keeps the sign, so -0.02 gives -50, and a grade within 0.0001
                    ' of zero shows "Flat". plotVCText then places up to two shown items.
                    If gradeItems2.Count >= 1 Then
                        For Each it As clsFrmProflevelsItemSelect In gradeItems2
                            Select Case it.item
                                Case "Grade %"
                                    it.createPlottedText(Math.Abs(grade2 * 100))
                                Case "Grade 1:"
                                    If Math.Abs(grade2) > 0.0001 Then
                                        Dim grade As Double

                                        grade = 1 / (grade2)
                                        it.createPlottedText(grade)
                                    Else
                                        it.plottedText = "Flat"
                                    End If
                            End Select
                        Next
                        plotVCText(gradeItems2, cboGradeDisplayMethod, startx, endx, datumoffsety)
                    End If
                Next
            End If
            ' vc length line
            If _verticalDetailsLengthOffsetFromDatum > -1.0E+29 Then
                ' One length segment for each IP whose length exceeds 0.001, spanning half the
                ' length either side of the IP; for example, IP 200 with length 60 spans 170 to
                ' 230. The first and last IPs are included here.
                For ip As Integer = 1 To plotVC.getNumIps
                    ' The arrow names are reset for each IP, so an IP that is not clipped always
                    ' gets normal arrows.
                    Dim arr1 As String
                    Dim arr2 As String
                    arr1 = cboNormalArrow
                    arr2 = cboNormalArrow

                    Dim chainage As Double
                    Dim level As Double
                    Dim length As Double
                    Dim curveType As Integer
                    Dim grade1 As Double
                    Dim grade2 As Double
                    plotVC.getIP(ip, chainage, level, length, curveType, grade1, grade2)
                    If length > 0.001 Then
                        Dim ch1 As Double
                        ch1 = chainage - (length * 0.5)

                        Dim ch2 As Double
                        ch2 = chainage + (length * 0.5)
                        Dim ch1Altered As Boolean
                        Dim ch2Altered As Boolean
                        If commonSettings.endChainage - commonSettings.startChainage > 0.0001 Then
                            If inrange(ch1, ch2, ch1Altered, ch2Altered, commonSettings) = False Then Continue For
                            If ch1Altered = True Then
                                arr1 = cboContinuationArrow
                            Else
                                arr1 = cboNormalArrow
                            End If
                            If ch2Altered = True Then
                                arr2 = cboContinuationArrow
                            Else
                                arr2 = cboNormalArrow
                            End If
                        End If


                        ' draw lines
                        Dim z As Double = 0
                        Dim startx As Double
                        startx = modStandardRoutines.plotmm(ch1, z, commonSettings.lowestXValueWorld, commonSettings.xScale)
                        z = 0
                        Dim endx As Double
                        endx = modStandardRoutines.plotmm(ch2, z, commonSettings.lowestXValueWorld, commonSettings.xScale)
                        Dim datumoffsety As Double
                        ' The length row sits at the top-line position plus its own offset, which
                        ' computeVCGradeAndLengPositions placed above the grade row.
                        datumoffsety = commonSettings.positionOfTopLine + _verticalDetailsLengthOffsetFromDatum

                        Dim l As New clsAutocadLine
                        l.lineLayer = cboLengthLineLayer
                        l.x1 = startx
                        l.x2 = endx
                        l.y1 = datumoffsety
                        l.y2 = datumoffsety
                        plotobjects.linesADD(l)
                        plotobjects.updateLines = True
                        ' blocks
                        Dim bl As clsAutocadBlock
                        bl = New clsAutocadBlock
                        bl.name = arr2
                        bl.blockLayer = cboNormalArrowLayer
                        bl.angle = 0
                        bl.x = endx
                        bl.y = datumoffsety

                        plotobjects.blocks.Add(bl)


                        bl = New clsAutocadBlock
                        bl.name = arr1
                        bl.blockLayer = cboNormalArrowLayer
                        bl.angle = 3.14159265358979
                        bl.x = startx
                        bl.y = datumoffsety

                        plotobjects.blocks.Add(bl)

                        plotobjects.updateBlock = True

                        ' text values
                        If lengthItems3.Count >= 1 Then
                            For Each it As clsFrmProflevelsItemSelect In lengthItems3
                                Select Case it.item
                                    Case "Length"
                                        it.createPlottedText(length)
                                    Case "Radius"
                                        Dim grade2change As Double
                                        ' The radius is the length divided by the absolute grade
                                        ' change; for example, length 60 with grades -0.02 and
                                        ' 0.03 gives 60/0.05 = 1200. A change of 0.0001 or less
                                        ' shows "_", which plotVCText prints as a space.
                                        grade2change = Math.Abs(grade2 - grade1)
                                        If Math.Abs(grade2change) > 0.0001 Then
                                            Dim radius As Double
                                            radius = length / grade2change
                                            it.createPlottedText(radius)
                                        Else
                                            it.plottedText = "_"
                                        End If
                                End Select
                            Next
                            plotVCText(lengthItems3, cboDisplayMethodLength, startx, endx, datumoffsety)
                        End If

                    End If


                Next

            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns False when the segment lies wholly before the start or after the end. Otherwise it
    ''' clamps each end into the range through ByRef and flags the ends it moved. For example, with
    ''' a range of 100 to 500, a segment from 80 to 520 becomes 100 to 500 with both flags True.
    ''' </summary>
    Private Function inrange(ByRef chainage1 As Double, ByRef chainage2 As Double, ByRef ch1Altered As Boolean, ByRef ch2altered As Boolean, ByVal plotsetting As clsFrmProfilePlotCommonData) As Boolean
        If chainage2 < plotsetting.startChainage Then Return False
        If chainage1 > plotsetting.endChainage Then Return False
        If chainage1 < plotsetting.startChainage Then
            chainage1 = plotsetting.startChainage
            ch1Altered = True
        Else
            ch1Altered = False
        End If
        If chainage2 > plotsetting.endChainage Then
            chainage2 = plotsetting.endChainage
            ch2altered = True
        Else
            ch2altered = False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Takes the first two items whose show is "1" into its(1) and its(2); index 0 is unused. One
    ''' item is placed above or below the row according to the method. Two items follow one of five
    ''' layouts, and an unknown method draws nothing. All text is centred on the segment midpoint,
    ''' with underscores replaced by spaces.
    ''' </summary>
    Private Sub plotVCText(ByVal textItems As List(Of clsFrmProflevelsItemSelect), ByVal cboGradeDisplayMethod As String, ByVal startCh As Double, ByVal endCh As Double, ByVal yPosition As Double)
        Dim its(2) As clsFrmProflevelsItemSelect
        Dim count As Integer = 0
        For Each t As clsFrmProflevelsItemSelect In textItems

            If t.show = "1" Then
                count = count + 1
                its(count) = t
                If count >= 2 Then Exit For
            End If
        Next
        If count = 0 Then Exit Sub
        Dim text As clsAutocadText
        Dim centralpos As Double
        centralpos = (startCh + endCh) * 0.5
        ' With one item, the three "above" methods put it one offset above the row on its
        ' baseline, and the two "below" methods put it one offset below, hanging from its top.
        If count = 1 Then

            Select Case cboGradeDisplayMethod
                Case "Above/Below", "Stack Above", "Side by Side Above"
                    text = New clsAutocadText
                    text.x = centralpos
                    text.y = yPosition + commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    text.textLayer = its(1).Layer
                    text.textStyle = its(1).style
                    text.textSize = its(1).textHt
                    text.horizontalMode = TextHorizontalMode.TextCenter
                    text.verticalMode = TextVerticalMode.TextBase
                    text.text = Replace(its(1).plottedText, "_", " ")
                    plotobjects.text.Add(text)
                    plotobjects.updateText = True
                Case "Stack Below", "Side by Side Below"
                    text = New clsAutocadText
                    text.x = centralpos
                    text.y = yPosition - commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    text.textLayer = its(1).Layer
                    text.textStyle = its(1).style
                    text.textSize = its(1).textHt
                    text.horizontalMode = TextHorizontalMode.TextCenter
                    text.verticalMode = TextVerticalMode.TextTop
                    text.text = Replace(its(1).plottedText, "_", " ")

                    plotobjects.text.Add(text)
                    plotobjects.updateText = True
            End Select
        Else

            Select Case cboGradeDisplayMethod
                ' The first item goes above the row and the second below it, each one offset away
                ' from the line.
                Case "Above/Below"
                    text = New clsAutocadText
                    text.x = centralpos
                    text.y = yPosition + commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    text.textLayer = its(1).Layer
                    text.textStyle = its(1).style
                    text.textSize = its(1).textHt
                    text.horizontalMode = TextHorizontalMode.TextCenter
                    text.verticalMode = TextVerticalMode.TextBase
                    text.text = Replace(its(1).plottedText, "_", " ")

                    plotobjects.text.Add(text)
                    plotobjects.updateText = True


                    'below
                    text = New clsAutocadText
                    text.x = centralpos
                    text.y = yPosition - commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    text.textLayer = its(2).Layer
                    text.textStyle = its(2).style
                    text.textSize = its(2).textHt
                    text.horizontalMode = TextHorizontalMode.TextCenter
                    text.verticalMode = TextVerticalMode.TextTop
                    text.text = Replace(its(2).plottedText, "_", " ")

                    plotobjects.text.Add(text)
                    plotobjects.updateText = True

                ' The second item is raised by the first item's height plus another offset; for
                ' example, row 50, offset 1 and height 2.5 put the first at 51 and the second at
                ' 54.5.
                Case "Stack Above"
                    text = New clsAutocadText
                    text.x = centralpos
                    text.y = yPosition + commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    text.textLayer = its(1).Layer
                    text.textStyle = its(1).style
                    text.textSize = its(1).textHt
                    text.horizontalMode = TextHorizontalMode.TextCenter
                    text.verticalMode = TextVerticalMode.TextBase
                    text.text = Replace(its(1).plottedText, "_", " ")

                    plotobjects.text.Add(text)
                    plotobjects.updateText = True


                    'stack top
                    text = New clsAutocadText
                    text.x = centralpos
                    text.y = yPosition + commonSettings.basicClass.data.txtDTextAboveBelowOffset + its(1).textHt + commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    text.textLayer = its(2).Layer
                    text.textStyle = its(2).style
                    text.textSize = its(2).textHt
                    text.horizontalMode = TextHorizontalMode.TextCenter
                    text.verticalMode = TextVerticalMode.TextBase
                    text.text = Replace(its(2).plottedText, "_", " ")

                    plotobjects.text.Add(text)
                    plotobjects.updateText = True

                ' Mirror of Stack Above: with the same numbers, the first item hangs from 49 and
                ' the second from 45.5.
                Case "Stack Below"
                    text = New clsAutocadText
                    text.x = centralpos
                    text.y = yPosition - commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    text.textLayer = its(1).Layer
                    text.textStyle = its(1).style
                    text.textSize = its(1).textHt
                    text.horizontalMode = TextHorizontalMode.TextCenter
                    text.verticalMode = TextVerticalMode.TextTop
                    text.text = Replace(its(1).plottedText, "_", " ")

                    plotobjects.text.Add(text)
                    plotobjects.updateText = True


                    'stack bottom
                    text = New clsAutocadText
                    text.x = centralpos
                    text.y = yPosition - commonSettings.basicClass.data.txtDTextAboveBelowOffset - its(1).textHt - commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    text.textLayer = its(2).Layer
                    text.textStyle = its(2).style
                    text.textSize = its(2).textHt
                    text.horizontalMode = TextHorizontalMode.TextCenter
                    text.verticalMode = TextVerticalMode.TextTop
                    text.text = Replace(its(2).plottedText, "_", " ")

                    plotobjects.text.Add(text)
                    plotobjects.updateText = True


                ' The first item is right-aligned and the second left-aligned at the same
                ' midpoint, so the pair meets at the centre of the segment with no gap between
                ' them.
                Case "Side by Side Above"
                    text = New clsAutocadText
                    text.x = centralpos
                    text.y = yPosition + commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    text.textLayer = its(1).Layer
                    text.textStyle = its(1).style
                    text.textSize = its(1).textHt
                    text.horizontalMode = TextHorizontalMode.TextRight
                    text.verticalMode = TextVerticalMode.TextBase
                    text.text = Replace(its(1).plottedText, "_", " ")

                    plotobjects.text.Add(text)
                    plotobjects.updateText = True


                    'right side
                    text = New clsAutocadText
                    text.x = centralpos
                    text.y = yPosition + commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    text.textLayer = its(2).Layer
                    text.textStyle = its(2).style
                    text.textSize = its(2).textHt
                    text.horizontalMode = TextHorizontalMode.TextLeft
                    text.verticalMode = TextVerticalMode.TextBase
                    text.text = Replace(its(2).plottedText, "_", " ")

                    plotobjects.text.Add(text)
                    plotobjects.updateText = True

                ' Same side-by-side split as above, but both items hang below the row from their
                ' tops.
                Case "Side by Side Below"
                    text = New clsAutocadText
                    text.x = centralpos
                    text.y = yPosition - commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    text.textLayer = its(1).Layer
                    text.textStyle = its(1).style
                    text.textSize = its(1).textHt
                    text.horizontalMode = TextHorizontalMode.TextRight
                    text.verticalMode = TextVerticalMode.TextTop
                    text.text = Replace(its(1).plottedText, "_", " ")

                    plotobjects.text.Add(text)
                    plotobjects.updateText = True

                    'right side
                    text = New clsAutocadText
                    text.x = centralpos
                    text.y = yPosition - commonSettings.basicClass.data.txtDTextAboveBelowOffset
                    text.textLayer = its(2).Layer
                    text.textStyle = its(2).style
                    text.textSize = its(2).textHt
                    text.horizontalMode = TextHorizontalMode.TextLeft
                    text.verticalMode = TextVerticalMode.TextTop
                    text.text = Replace(its(2).plottedText, "_", " ")

                    plotobjects.text.Add(text)
                    plotobjects.updateText = True


            End Select
        End If

    End Sub
    ''' <summary>
    ''' Calls each element's plot with commonSettings, in list order, so the profile polyline is
    ''' built from left to right.
    ''' </summary>
    Public Sub plotElements()
        For Each el In plotVCElementList
            el.plot(commonSettings)
        Next
    End Sub
    ''' <summary>
    ''' For each VC element, the element fills a polyline in world units, and every vertex is then
    ''' converted to plotted coordinates. Tangent elements that overlap the plot range produce grade
    ''' texts, which are placed and rotated to follow their tangent.
    ''' </summary>
    Public Sub plotIPToTangent()

        Dim polyline As clsAutocadPolyLine = Nothing
        Dim x1 As Double
        Dim y1 As Double
        Dim ptX As Double
        Dim ptY As Double
        For Each vcel In plotVCElementList
            If TypeOf (vcel) Is clsFrmVCElementVC Then
                Dim vc As clsFrmVCElementVC
                vc = CType(vcel, clsFrmVCElementVC)
                polyline = New clsAutocadPolyLine
                polyline.polyLineLayer = cboLinesLayer

                vc.plotIPToTangent(commonSettings, vcItemsTangent4, cboVCTextLayerDefault, cboVCTextStyleMidBands, txtDVCMidBandTextHeight, Nothing, polyline)

                ' Each vertex is replaced with a new Point2d built from the plotted x (from the
                ' lowest world X and x scale) and the plotted y (from the top-line position, the
                ' world datum and the y scale).
                If polyline.coords.Count > 0 Then
                    plotobjects.updatePolyLines = True
                    For z = 0 To polyline.coords.Count - 1
                        ptX = polyline.coords(z).X
                        ptY = 0
                        x1 = modStandardRoutines.plotmm(ptX, ptY, commonSettings.lowestXValueWorld, globalSettings.scalex)
                        ptY = polyline.coords(z).Y
                        y1 = modStandardRoutines.plotmm(ptY, commonSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                        polyline.coords(z) = New Point2d(x1, y1)
                    Next
                    plotobjects.polylines.Add(polyline)
                End If
            ElseIf TypeOf (vcel) Is clsFrmVCElementTangent Then
                ' ends and text for ends come here
                Dim tan As clsFrmVCElementTangent
                tan = CType(vcel, clsFrmVCElementTangent)
                ' A tangent is used only when its chainage span overlaps the plot range at all.
                If vcel.startChainage <= commonSettings.endChainage And vcel.endChainage >= commonSettings.startChainage Then

                    Dim grades As New List(Of clsAutocadText)
                    tan.plotTangentGrades(commonSettings, vcItemsTangent4, cboVCTextLayerDefault, cboVCTextStyleMidBands, txtDVCMidBandTextHeight, grades, polyline)

                    If grades.Count > 0 Then
                        Dim x2 As Double
                        Dim y2 As Double
                        Dim ang As Double
                        x1 = modStandardRoutines.plotmm(tan.x1, 0, commonSettings.lowestXValueWorld, globalSettings.scalex)
                        y1 = modStandardRoutines.plotmm(tan.y1, commonSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                        x2 = modStandardRoutines.plotmm(tan.x2, 0, commonSettings.lowestXValueWorld, globalSettings.scalex)
                        y2 = modStandardRoutines.plotmm(tan.y2, commonSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                        ' The tangent's plotted end points are passed to calcbearing, and the
                        ' result subtracted from pi/2 becomes the text angle, so every grade label
                        ' on that tangent shares its rotation.
                        ang = modPublics.myUtility.calcbearing(x1, y1, x2, y2)
                        ang = 1.570796326794895 - ang
                        For Each g In grades
                            g.x = modStandardRoutines.plotmm(g.x, 0, commonSettings.lowestXValueWorld, globalSettings.scalex)
                            ' Each text is moved into plotted units and lifted by
                            ' txtDTextAboveBelowOffset so that it clears the line.
                            g.y = modStandardRoutines.plotmm(g.y, commonSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley) + basicSetting.data.txtDTextAboveBelowOffset
                            g.textAngle = ang
                            plotobjects.text.Add(g)
                            plotobjects.updateText = True
                        Next
                    End If
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Works in two passes over the VC elements. The first pass measures every start and end text
    ''' with clsACW.textSize and returns the widest in maxtextlength. The second pass regenerates
    ''' and places the texts, rotated a quarter turn, along one common line above the border box.
    ''' Leader lines then run from the profile level up to that same height.
    ''' </summary>
    Public Sub plotStartEndVCText(ByVal adjustYPosition As Double, ByRef maxtextlength As Double, ByVal extendForIPLine As Boolean)
        maxtextlength = 0
        Dim starttext As List(Of clsAutocadText)
        Dim endtext As List(Of clsAutocadText)
        Dim startlines As New List(Of clsAutocadLine)
        Dim putline As Boolean

        Dim ltLev As Double
        Dim ltSection As Double
        Dim LtFE As Integer
        Dim ltNE As Integer
        Dim ltDrew As Boolean

        For Each vcel In plotVCElementList
            If TypeOf (vcel) Is clsFrmVCElementVC Then
                Dim vc As clsFrmVCElementVC
                vc = CType(vcel, clsFrmVCElementVC)
                ' A VC start or end counts when it lies within the plot range, with a tolerance of
                ' 0.001.
                If inBetweenWithTolerance(vc.startCh, commonSettings.startChainage, commonSettings.endChainage, 0.001) Then
                    starttext = New List(Of clsAutocadText)

                    vc.plotVCStart(commonSettings, vcItemsStartEnd5, cboVCTextLayerDefault, cboVCTextStyleMidBands, txtDVCMidBandTextHeight, starttext, putline, startlines)
                    If starttext.Count > 0 Then
                        Dim width As Double
                        Dim height As Double
                        For z = 0 To starttext.Count - 1
                            Dim t As clsAutocadText
                            t = starttext(z)
                            clsACW.textSize(t.text, t.textStyle, t.textSize, width, height)
                            maxtextlength = Math.Max(width, maxtextlength)
                            t = Nothing
                        Next
                    End If
                End If
                If inBetweenWithTolerance(vc.endCh, commonSettings.startChainage, commonSettings.endChainage, 0.001) Then
                    endtext = New List(Of clsAutocadText)
                    vc.plotVCEnd(commonSettings, vcItemsStartEnd5, cboVCTextLayerDefault, cboVCTextStyleMidBands, txtDVCMidBandTextHeight, endtext, startlines)
                    If endtext.Count > 0 Then
                        Dim width As Double
                        Dim height As Double
                        For z = 0 To endtext.Count - 1
                            Dim t As clsAutocadText
                            t = endtext(z)
                            clsACW.textSize(t.text, t.textStyle, t.textSize, width, height)
                            maxtextlength = Math.Max(width, maxtextlength)
                            t = Nothing
                        Next
                    End If
                End If
            End If
        Next
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        For Each vcel In plotVCElementList
            If TypeOf (vcel) Is clsFrmVCElementVC Then
                Dim vc As clsFrmVCElementVC
                vc = CType(vcel, clsFrmVCElementVC)
                If inBetweenWithTolerance(vc.startCh, commonSettings.startChainage, commonSettings.endChainage, 0.001) Then
                    starttext = New List(Of clsAutocadText)

                    vc.plotVCStart(commonSettings, vcItemsStartEnd5, cboVCTextLayerDefault, cboVCTextStyleMidBands, txtDVCMidBandTextHeight, starttext, putline, startlines)
                    If starttext.Count > 0 Then

                        ' The names are crossed here: y1 holds the plotted x of the VC start, and
                        ' x1 holds the shared text height, which is the border top plus offset,
                        ' adjustment and widest label.
                        y1 = modStandardRoutines.plotmm(vc.startCh, 0, commonSettings.lowestXValueWorld, globalSettings.scalex)
                        x1 = localSettings.USBorderBox3.plotted.upperRightY + basicSetting.data.txtDTextAboveBelowOffset + adjustYPosition + maxtextlength
                        For z = 0 To starttext.Count - 1
                            Dim t As clsAutocadText
                            t = starttext(z)
                            t.y = x1
                            t.textAngle = 1.570796326794895
                            ' Only the first two texts are positioned: the first goes one offset
                            ' left of the chainage with textLocation(3) and the second one offset
                            ' right with textLocation(9).
                            Select Case z
                                Case 0
                                    t.x = y1 - basicSetting.data.txtDTextAboveBelowOffset
                                    textLocation(3, t.horizontalMode, t.verticalMode)
                                Case 1
                                    t.x = y1 + basicSetting.data.txtDTextAboveBelowOffset
                                    textLocation(9, t.horizontalMode, t.verticalMode)
                            End Select
                            t = Nothing
                            plotobjects.text.Add(starttext(z))
                        Next
                    End If
                    If startlines.Count > 0 Then
                    End If
                End If

                If inBetweenWithTolerance(vc.endCh, commonSettings.startChainage, commonSettings.endChainage, 0.001) Then
                    endtext = New List(Of clsAutocadText)
                    vc.plotVCEnd(commonSettings, vcItemsStartEnd5, cboVCTextLayerDefault, cboVCTextStyleMidBands, txtDVCMidBandTextHeight, endtext, startlines)
                    If endtext.Count > 0 Then

                        y2 = modStandardRoutines.plotmm(vc.endCh, 0, commonSettings.lowestXValueWorld, globalSettings.scalex)
                        x2 = localSettings.USBorderBox3.plotted.upperRightY + basicSetting.data.txtDTextAboveBelowOffset + adjustYPosition + maxtextlength

                        For z = 0 To endtext.Count - 1
                            Dim t As clsAutocadText
                            t = endtext(z)
                            t.y = x2
                            t.textAngle = 1.570796326794895
                            Select Case z
                                Case 0
                                    t.x = y2 - basicSetting.data.txtDTextAboveBelowOffset
                                    textLocation(3, t.horizontalMode, t.verticalMode)
                                Case 1
                                    t.x = y2 + basicSetting.data.txtDTextAboveBelowOffset
                                    textLocation(9, t.horizontalMode, t.verticalMode)
                            End Select
                            t = Nothing
                            plotobjects.text.Add(endtext(z))
                        Next
                    End If

                End If
            End If
        Next

        Dim dbline As clsAutocadLine
        For Each dbline In startlines
            ' The level is read at the world chainage before dbline.x1 is converted, so the leader
            ' starts on the profile at that point.
            commonSettings.vc.getLevel(dbline.x1, ltLev, ltSection, LtFE, ltNE, ltDrew)
            ' scale 
            dbline.x1 = modStandardRoutines.plotmm(dbline.x1, 0, commonSettings.lowestXValueWorld, globalSettings.scalex)
            dbline.x2 = dbline.x1
            dbline.y1 = modStandardRoutines.plotmm(ltLev, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
            ' The leader top matches the text height used above, so leaders reach their labels;
            ' when an IP line is requested, they go two offsets higher.
            dbline.y2 = localSettings.USBorderBox3.plotted.upperRightY + maxtextlength + adjustYPosition + basicSetting.data.txtDTextAboveBelowOffset
            If extendForIPLine = True Then
                dbline.y2 += (2 * basicSetting.data.txtDTextAboveBelowOffset)
            End If
            plotobjects.lines.Add(dbline)
            plotobjects.updateLines = True
        Next

    End Sub
    ''' <summary>
    ''' Labels the start of the first element and the end of the last element from the active items
    ''' in vcalignStartEnd7: chainage text, level text or a full-height line. Items with chkMerge
    ''' "1" are added to the previous text. Texts too close to the border edge are packed inward one
    ''' after another.
    ''' </summary>
    Public Sub plotStartEndVCTextAlignment()
        Dim vc As IprofilePlotElements
        ' Expects at least one element, which createElementList provides once plotVC has two or
        ' more IPs.
        vc = plotVCElementList(0)
        Dim level As Double
        Dim sectionValue As Double
        Dim fsection As Integer
        Dim iNE As Integer
        Dim drew As Boolean
        Dim s As String
        Dim t As clsAutocadText
        Dim tprev As clsAutocadText = Nothing
        Dim l As clsAutocadLine
        Dim ltlines As New List(Of clsAutocadLine)
        Dim alltexts As List(Of clsAutocadText)


        Dim ltstartline As String
        Dim ltFirst As Double


        If inBetweenWithTolerance(vc.startChainage, commonSettings.startChainage, commonSettings.endChainage, 0.001) Then
            alltexts = New List(Of clsAutocadText)

            For Each vctext As clsFrmProfLevelsVC0 In vcalignStartEnd7
                If vctext.chkActive = "1" Then
                    s = ""
                    level = -1.0E+30
                    Select Case vctext.itemNo
                        Case "ALIGN: Start Sta", "ALIGN: Start Ch"
                            s = (vctext.prefix + Trim(CStr(myUtility.fPbFormat(vc.startChainage, 10, vctext.decimals))) + vctext.suffix)
                        Case "ALIGN: Start Elev", "ALIGN: Start Level"

                            commonSettings.vc.getLevel(vc.startChainage, level, sectionValue, fsection, iNE, drew)
                            s = (vctext.prefix + Trim(CStr(myUtility.fPbFormat(level, 10, vctext.decimals))) + vctext.suffix)
                        Case "ALIGN: Start Line"

                            l = New clsAutocadLine
                            l.x1 = vc.startChainage
                            l.x2 = vc.startChainage

                            If Trim(vctext.overRideLayer) <> "" Then
                                l.lineLayer = vctext.overRideLayer
                            Else
                                l.lineLayer = cboVCTextLayerDefault
                            End If
                            ltlines.Add(l)
                    End Select
                    If Trim(s) <> "" Then
                        If vctext.chkMerge = "1" And tprev IsNot Nothing Then
                            tprev.text = tprev.text & s
                        Else
                            t = New clsAutocadText
                            alltexts.Add(t)
                            t.text = s
                            ' A text built from a chainage item still needs a level for its y, so
                            ' the level is read here when the item did not set it.
                            If level < -1.0E+29 Then
                                commonSettings.vc.getLevel(vc.startChainage, level, sectionValue, fsection, iNE, drew)
                            End If

                            t.x = modStandardRoutines.plotmm(vc.startChainage, 0, commonSettings.lowestXValueWorld, globalSettings.scalex)
                            t.y = modStandardRoutines.plotmm(level, commonSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                            If Trim(vctext.overRideLayer) = "" Then
                                t.textLayer = cboVCTextLayerDefault
                            Else
                                t.textLayer = vctext.overRideLayer
                            End If
                            t.textStyle = cboVCTextStyleMidBands
                            If vctext.textHt > 0.0001 Then
                                t.textSize = vctext.textHt
                            Else

                                t.textSize = txtDVCMidBandTextHeight
                            End If
                            tprev = t

                        End If
                    End If
                End If
            Next
            'Alignment text here
            For z = 0 To alltexts.Count - 1
                If z = 0 Then
                    Dim cht As clsAutocadText
                    cht = alltexts(0)
                    ' MOVE applies when the first text is within one text size plus one offset of
                    ' the border's left edge. For example, x 3, left edge 0, size 2.5 and offset 1
                    ' give 3 < 3.5, and the texts are then placed at x 4 and 7.5.
                    If cht.x - localSettings.USBorderBox3.plotted.lowerleftX < cht.textSize + basicSetting.data.txtDTextAboveBelowOffset Then
                        ltstartline = "MOVE"
                        ltFirst = cht.x
                    Else
                        ltstartline = "STAY"
                    End If
                    cht = Nothing
                End If
                ' STAY puts the first text one offset to the left of the chainage and the second
                ' one offset to the right. MOVE packs every text to the right, each one offset
                ' past the previous text's height, because the texts are rotated.
                Select Case ltstartline
                    Case "STAY"
                        t = alltexts(z)
                        t.y += basicSetting.data.txtDTextStartEndOffset
                        t.textAngle = 1.570796326794895
                        Select Case z
                            Case 0
                                t.x -= basicSetting.data.txtDTextAboveBelowOffset
                                textLocation(1, t.horizontalMode, t.verticalMode)
                            Case 1
                                t.x += basicSetting.data.txtDTextAboveBelowOffset
                                textLocation(7, t.horizontalMode, t.verticalMode)
                        End Select
                        t = Nothing
                    Case "MOVE"
                        Dim chti As clsAutocadText
                        chti = alltexts(z)
                        chti.y += basicSetting.data.txtDTextStartEndOffset
                        chti.textAngle = 1.570796326794895
                        textLocation(7, chti.horizontalMode, chti.verticalMode)
                        ltFirst += basicSetting.data.txtDTextAboveBelowOffset
                        chti.x = ltFirst
                        ltFirst += chti.textSize
                        chti = Nothing
                End Select
                plotobjects.text.Add(alltexts(z))

            Next
        End If

        vc = plotVCElementList(plotVCElementList.Count - 1)
        If inBetweenWithTolerance(vc.endChainage, commonSettings.startChainage, commonSettings.endChainage, 0.001) Then
            alltexts = New List(Of clsAutocadText)
            For Each vctext As clsFrmProfLevelsVC0 In vcalignStartEnd7
                If vctext.chkActive = "1" Then
                    s = ""
                    level = -1.0E+30
                    Select Case vctext.itemNo
                        Case "ALIGN: End Sta", "ALIGN: End Ch"
                            s = (vctext.prefix + Trim(CStr(myUtility.fPbFormat(vc.endChainage, 10, vctext.decimals))) + vctext.suffix)
                        Case "ALIGN: End Level", "ALIGN: End Elev"

                            commonSettings.vc.getLevel(vc.endChainage, level, sectionValue, fsection, iNE, drew)
                            s = (vctext.prefix + Trim(CStr(myUtility.fPbFormat(level, 10, vctext.decimals))) + vctext.suffix)
                        Case "ALIGN: End Line"

                            l = New clsAutocadLine
                            l.x1 = vc.endChainage
                            l.x2 = vc.endChainage

                            If Trim(vctext.overRideLayer) <> "" Then
                                l.lineLayer = vctext.overRideLayer
                            Else
                                l.lineLayer = cboVCTextLayerDefault
                            End If
                            ltlines.Add(l)
                    End Select
                    If Trim(s) <> "" Then
                        If vctext.chkMerge = "1" And tprev IsNot Nothing Then
                            tprev.text = tprev.text & s
                        Else
                            t = New clsAutocadText
                            alltexts.Add(t)
                            t.text = s
                            If level < -1.0E+29 Then
                                commonSettings.vc.getLevel(vc.endChainage, level, sectionValue, fsection, iNE, drew)
                            End If

                            t.x = modStandardRoutines.plotmm(vc.endChainage, 0, commonSettings.lowestXValueWorld, globalSettings.scalex)
                            t.y = modStandardRoutines.plotmm(level, commonSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                            If Trim(vctext.overRideLayer) = "" Then
                                t.textLayer = cboVCTextLayerDefault
                            Else
                                t.textLayer = vctext.overRideLayer
                            End If
                            t.textStyle = cboVCTextStyleMidBands
                            If vctext.textHt > 0.0001 Then
                                t.textSize = vctext.textHt
                            Else
                                t.textSize = txtDVCMidBandTextHeight
                            End If
                            tprev = t

                        End If
                    End If
                End If
            Next
            For z = 0 To alltexts.Count - 1
                If z = 0 Then
                    Dim cht As clsAutocadText
                    cht = alltexts(0)
                    ' At the end, the distance is taken to the right edge of the border and the
                    ' texts are packed leftward, a mirror of the start case.
                    If Math.Abs(cht.x - localSettings.USBorderBox3.plotted.upperRightX) < cht.textSize + basicSetting.data.txtDTextAboveBelowOffset Then
                        ltstartline = "MOVE"
                        ltFirst = cht.x
                    Else
                        ltstartline = "STAY"
                    End If
                    cht = Nothing
                End If
                Select Case ltstartline
                    Case "STAY"
                        t = alltexts(z)
                        t.y += basicSetting.data.txtDTextStartEndOffset
                        t.textAngle = 1.570796326794895
                        Select Case z
                            Case 0
                                t.x -= basicSetting.data.txtDTextAboveBelowOffset
                                textLocation(1, t.horizontalMode, t.verticalMode)
                            Case 1
                                t.x += basicSetting.data.txtDTextAboveBelowOffset
                                textLocation(7, t.horizontalMode, t.verticalMode)
                        End Select
                        t = Nothing
                    Case "MOVE"
                        Dim chti As clsAutocadText
                        chti = alltexts(z)
                        chti.y += basicSetting.data.txtDTextStartEndOffset
                        chti.textAngle = 1.570796326794895
                        textLocation(1, chti.horizontalMode, chti.verticalMode)
                        ltFirst -= basicSetting.data.txtDTextAboveBelowOffset
                        chti.x = ltFirst
                        ltFirst -= chti.textSize
                        chti = Nothing

                End Select
                plotobjects.text.Add(alltexts(z))

            Next
        End If

        ' Alignment lines run the full height of the border box at the plotted chainage.
        If ltlines.Count > 0 Then
            Dim dbline As clsAutocadLine
            For Each dbline In ltlines
                Dim x1 As Double

                x1 = modStandardRoutines.plotmm(dbline.x1, 0, commonSettings.lowestXValueWorld, globalSettings.scalex)
                dbline.x1 = x1
                dbline.x2 = x1
                dbline.y1 = localSettings.USBorderBox3.plotted.lowerleftY
                dbline.y2 = localSettings.USBorderBox3.plotted.upperRightY

                plotobjects.lines.Add(dbline)
            Next
        End If
    End Sub
    ''' <summary>
    ''' For each VC element, asks plotVC for the hi/low point of its IP and skips the element when
    ''' the count is 0. Active vcItemsHighLow6 items become chainage, level, type text or a
    ''' full-height line at that point. The texts are placed the same way as the alignment-end
    ''' texts, but can pack either rightward or leftward.
    ''' </summary>
    Public Sub plothilowonVC()

        Dim vc As IprofilePlotElements
        vc = plotVCElementList(0)
        Dim level As Double
        Dim s As String
        Dim t As clsAutocadText
        Dim tprev As clsAutocadText = Nothing
        Dim l As clsAutocadLine
        Dim ltlines As List(Of clsAutocadLine)
        Dim alltexts As List(Of clsAutocadText)
        Dim firstgrade As Double
        Dim lastIpchainge As Double

        Dim ltstartline As String
        Dim ltFirst As Double
        Dim iplevel As Double
        Dim ipLineNo As Integer
        Dim numberOfHiLows As Integer
        Dim topHilowchainage As Double
        Dim tophilowlevel As Double
        For Each vcel In plotVCElementList
            If TypeOf (vcel) Is clsFrmVCElementVC Then
                Dim vcl As clsFrmVCElementVC
                vcl = CType(vcel, clsFrmVCElementVC)
                ipLineNo = vcl.ipNo
                commonSettings.vc.getIP(ipLineNo, lastIpchainge, iplevel, firstgrade, "A")

                commonSettings.vc.GetHiLow(ipLineNo, topHilowchainage, tophilowlevel, numberOfHiLows)
                If numberOfHiLows = 0 Then
                    Continue For
                End If
                alltexts = New List(Of clsAutocadText)
                ltlines = New List(Of clsAutocadLine)

                If inBetweenWithTolerance(topHilowchainage, commonSettings.startChainage, commonSettings.endChainage, 0.001) Then
                    'HILOW TEXT 
                    alltexts = New List(Of clsAutocadText)
                    For Each vctext As clsFrmProfLevelsVC0 In vcItemsHighLow6
                        If vctext.chkActive = "1" Then
                            s = ""
                            level = -1.0E+30
                            Select Case vctext.itemNo
                                Case "HILO: Sta", "HILO: Chn"
                                    s = (vctext.prefix + Trim(CStr(myUtility.fPbFormat(topHilowchainage, 10, vctext.decimals))) + vctext.suffix)
                                Case "HILO: Elev", "HILO: Level"
                                    s = (vctext.prefix + Trim(CStr(myUtility.fPbFormat(tophilowlevel, 10, vctext.decimals))) + vctext.suffix)
                                Case "HILO: Low Type"
                                    ' A count of 1 prints the "Low Type" item's prefix and suffix,
                                    ' a count of 2 prints the "High Type" item's; other counts
                                    ' leave s as "".
                                    Select Case numberOfHiLows
                                        Case 1
                                            s = (vctext.prefix + vctext.suffix)
                                        Case 2
                                            s = ""
                                    End Select
                                Case "HILO: High Type"
                                    Select Case numberOfHiLows
                                        Case 2
                                            s = (vctext.prefix + vctext.suffix)
                                        Case 1
                                            s = ""
                                    End Select
                                Case "HILO: Line"
                                    l = New clsAutocadLine
                                    l.x1 = topHilowchainage
                                    l.x2 = topHilowchainage

                                    If Trim(vctext.overRideLayer) <> "" Then
                                        l.lineLayer = vctext.overRideLayer
                                    Else
                                        l.lineLayer = cboVCTextLayerDefault
                                    End If
                                    ltlines.Add(l)
                            End Select
                            If Trim(s) <> "" Then
                                If vctext.chkMerge = "1" And tprev IsNot Nothing Then
                                    tprev.text = tprev.text & s
                                Else
                                    t = New clsAutocadText
                                    alltexts.Add(t)
                                    t.text = s

                                    t.x = modStandardRoutines.plotmm(topHilowchainage, 0, commonSettings.lowestXValueWorld, globalSettings.scalex)
                                    t.y = modStandardRoutines.plotmm(tophilowlevel, commonSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                                    If Trim(vctext.overRideLayer) = "" Then
                                        t.textLayer = cboVCTextLayerDefault
                                    Else
                                        t.textLayer = vctext.overRideLayer
                                    End If
                                    t.textStyle = cboVCTextStyleMidBands
                                    If vctext.textHt > 0.0001 Then
                                        t.textSize = vctext.textHt
                                    Else

                                        t.textSize = txtDVCMidBandTextHeight
                                    End If
                                    tprev = t

                                End If
                            End If
                        End If
                    Next
                    For z = 0 To alltexts.Count - 1
                        If z = 0 Then
                            Dim cht As clsAutocadText
                            cht = alltexts(0)

                            ' Near the left border edge the texts pack to the right; near the
                            ' right edge they pack to the left. Otherwise the first two sit either
                            ' side of the point.
                            If cht.x - localSettings.USBorderBox3.plotted.lowerleftX < cht.textSize + basicSetting.data.txtDTextAboveBelowOffset Then
                                ltstartline = "MOVERIGHT"
                                ltFirst = cht.x
                            ElseIf Math.Abs(cht.x - localSettings.USBorderBox3.plotted.upperRightX) < cht.textSize + basicSetting.data.txtDTextAboveBelowOffset Then
                                ltstartline = "MOVELEFT"
                                ltFirst = cht.x
                            Else
                                ltstartline = "STAY"
                            End If
                            cht = Nothing
                        End If
                        Select Case ltstartline
                            Case "STAY"
                                t = alltexts(z)
                                t.y += basicSetting.data.txtDTextStartEndOffset
                                t.textAngle = 1.570796326794895
                                Select Case z
                                    Case 0
                                        t.x -= basicSetting.data.txtDTextAboveBelowOffset
                                        textLocation(1, t.horizontalMode, t.verticalMode)
                                    Case 1
                                        t.x += basicSetting.data.txtDTextAboveBelowOffset
                                        textLocation(7, t.horizontalMode, t.verticalMode)
                                End Select
                                t = Nothing
                            Case "MOVERIGHT"
                                Dim chti As clsAutocadText
                                chti = alltexts(z)
                                chti.y += basicSetting.data.txtDTextStartEndOffset
                                chti.textAngle = 1.570796326794895
                                textLocation(7, chti.horizontalMode, chti.verticalMode)
                                ltFirst += basicSetting.data.txtDTextAboveBelowOffset
                                chti.x = ltFirst
                                ltFirst += chti.textSize
                                chti = Nothing
                            Case "MOVELEFT"
                                Dim chti As clsAutocadText
                                chti = alltexts(z)
                                chti.y += basicSetting.data.txtDTextStartEndOffset
                                chti.textAngle = 1.570796326794895
                                textLocation(1, chti.horizontalMode, chti.verticalMode)
                                ltFirst -= basicSetting.data.txtDTextAboveBelowOffset
                                chti.x = ltFirst
                                ltFirst -= chti.textSize
                                chti = Nothing
                        End Select
                        plotobjects.text.Add(alltexts(z))

                    Next
                End If
                If ltlines.Count > 0 Then
                    Dim dbline As clsAutocadLine
                    For Each dbline In ltlines
                        Dim x1 As Double

                        x1 = modStandardRoutines.plotmm(dbline.x1, 0, commonSettings.lowestXValueWorld, globalSettings.scalex)
                        dbline.x1 = x1
                        dbline.x2 = x1
                        dbline.y1 = localSettings.USBorderBox3.plotted.lowerleftY
                        dbline.y2 = localSettings.USBorderBox3.plotted.upperRightY

                        plotobjects.lines.Add(dbline)
                    Next
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' Returns True as soon as an active IP item is "IP: Draw Line"; the match ignores case because
    ''' of Option Compare Text.
    ''' </summary>
    Public Function checkforipline() As Boolean
        Dim item As clsFrmProfLevelsVC0
        For Each item In Me.vcItemsIP1
            If item.chkActive = "1" Then
                Select Case item.itemNo
                    Case "IP: Draw Line"
                        Return True
                End Select
            End If
        Next
        Return False

    End Function
    ''' <summary>
    ''' Stacks each in-range VC's IP text above the start and end labels and draws each VC's span
    ''' line there with end arrows. The line height is the border top plus the widest start or end
    ''' label, the adjustment and one offset, plus one more offset when an IP line is requested.
    ''' </summary>
    Public Sub plotCurveText(ByVal adjustYPosition As Double, ByVal maxtextlength As Double, ByVal iplinerequested As Boolean)
        Dim curvetext As List(Of clsAutocadText) = Nothing
        Dim alllines As New List(Of clsAutocadLine)
        Dim curvetaxtheight As Double
        curvetaxtheight = localSettings.USBorderBox3.plotted.upperRightY + maxtextlength + adjustYPosition + basicSetting.data.txtDTextAboveBelowOffset
        If iplinerequested = True Then
            curvetaxtheight += basicSetting.data.txtDTextAboveBelowOffset
        End If
        Dim ucc As Double
        ' The texts start one offset above the span line, so the stack never touches it.
        ucc = curvetaxtheight + basicSetting.data.txtDTextAboveBelowOffset
        Dim bl As clsAutocadBlock
        Dim arr1 As String
        Dim arr2 As String

        Dim blkLayer1 As String
        Dim blkLayer2 As String
        For Each vcel In plotVCElementList
            If TypeOf (vcel) Is clsFrmVCElementVC Then
                Dim vc As clsFrmVCElementVC
                vc = CType(vcel, clsFrmVCElementVC)
                If inBetweenWithTolerance(vc.ipChainage, commonSettings.startChainage, commonSettings.endChainage, 0.001) Then
                    curvetext = New List(Of clsAutocadText)
                    vc.plotCurveText(commonSettings, vcItemsIP1, cboVCTextLayerDefault, cboVCTextStyleMidBands, txtDVCMidBandTextHeight, curvetext, alllines)
                    If curvetext.Count > 0 Then
                        Dim x As Double
                        Dim y As Double
                        x = modStandardRoutines.plotmm(vc.ipChainage, 0, commonSettings.lowestXValueWorld, globalSettings.scalex)
                        y = ucc
                        ' The texts are walked from last to first, each one set above the previous
                        ' by its height plus an offset, so the first item ends up at the top. For
                        ' example, a base of 60, sizes of 2.5 and an offset of 1 give 60, 63.5,
                        ' 67.
                        For z = curvetext.Count - 1 To 0 Step -1
                            Dim t As clsAutocadText
                            t = curvetext(z)
                            t.x = x
                            t.y = y
                            y = y + t.textSize + basicSetting.data.txtDTextAboveBelowOffset
                            t.horizontalMode = TextHorizontalMode.TextCenter
                            t.verticalMode = TextVerticalMode.TextBottom
                            t = Nothing
                            plotobjects.text.Add(curvetext(z))
                        Next
                    End If
                ElseIf vcel.startChainage <= commonSettings.endChainage And vcel.endChainage >= commonSettings.startChainage Then
                    vc.plotCurveLine(commonSettings, vcItemsIP1, cboVCTextLayerDefault, cboVCTextStyleMidBands, txtDVCMidBandTextHeight, curvetext, alllines)

                End If
            End If
        Next
        Dim oneline As clsAutocadLine

        Dim newx As Double
        Dim continuestart As Boolean
        Dim continueend As Boolean

        For Each oneline In alllines
            ' inrange clamps the line's chainages in place and marks the clipped ends; those ends
            ' get the continuation block and layer.
            If inrange(oneline.x1, oneline.x2, continuestart, continueend, commonSettings) = False Then
                Continue For
            Else
                newx = modStandardRoutines.plotmm(oneline.x1, 0, commonSettings.lowestXValueWorld, globalSettings.scalex)
                oneline.x1 = newx
                newx = modStandardRoutines.plotmm(oneline.x2, 0, commonSettings.lowestXValueWorld, globalSettings.scalex)
                oneline.x2 = newx
                oneline.y1 = curvetaxtheight
                oneline.y2 = oneline.y1
                plotobjects.linesADD(oneline)
                plotobjects.updateLines = True
                ' The layer names are crossed: blkLayer2 belongs to the start arrow and blkLayer1
                ' to the end arrow.
                If continuestart = True Then
                    arr1 = cboUSContArrowBlock
                    blkLayer2 = cboUSContLayer
                Else
                    arr1 = cboUSNormalArrowBlock
                    blkLayer2 = cboUSNormalLayer
                End If
                If continueend = True Then
                    arr2 = cboUSContArrowBlock
                    blkLayer1 = cboUSContLayer
                Else
                    arr2 = cboUSNormalArrowBlock
                    blkLayer1 = cboUSNormalLayer
                End If
                bl = New clsAutocadBlock
                bl.name = arr2
                bl.blockLayer = blkLayer1

                bl.angle = 0
                bl.x = oneline.x2
                bl.y = oneline.y1

                plotobjects.blocks.Add(bl)


                bl = New clsAutocadBlock
                bl.name = arr1
                bl.blockLayer = blkLayer2
                bl.angle = 3.14159265358979
                bl.x = oneline.x1
                bl.y = oneline.y1

                plotobjects.blocks.Add(bl)

                plotobjects.updateBlock = True

            End If


        Next

    End Sub
    ''' <summary>
    ''' For each consecutive IP pair, adds a tangent from the earlier IP plus half its length to the
    ''' later IP minus half its length, with levels from getLevel. A VC element is added after it
    ''' when the later IP's length exceeds 0.001. The first and last IPs count as zero length. For
    ''' example, IPs at 0, 100 (length 40) and 250 give tangent 0-80, VC 80-120, tangent 120-250.
    ''' </summary>
    Private Sub createElementList()
        Dim secondWildCard As Double
        Dim firstWildCard As Double
        Dim startSection As Integer
        Dim inext As Integer
        Dim drew As Boolean
        Dim istart As Double

        Dim chainage As Double
        Dim ip1radius As Double
        Dim grade As Double
        Dim radius As Double
        Dim istart2 As Double
        Dim numipstorego As Integer = CInt(plotVC.getNumIps)
        Dim chAfterip1 As Double
        Dim chBeforeIp2 As Double
        For ip = 2 To numipstorego
            plotVC.getIP(ip - 1, chainage, grade, ip1radius)
            If ip = 2 Or ip1radius <= 0.001 Then
                ip1radius = 0
            End If

            ' istart receives the later IP's chainage, secondWildCard its level and radius its
            ' length, as used for ipChainage, ipLevel and the half-length offsets below.
            plotVC.getIP(ip, istart, secondWildCard, radius)
            If ip = numipstorego Or radius <= 0.001 Then
                radius = 0
            End If
            Dim thetan As New clsFrmVCElementTangent
            plotVCElementList.Add(thetan)
            chAfterip1 = chainage + (ip1radius * 0.5)

            chBeforeIp2 = istart - (radius * 0.5)
            thetan.x1 = chAfterip1
            thetan.x2 = chBeforeIp2
            plotVC.getLevel(chAfterip1, istart2, firstWildCard, startSection, inext, drew)
            thetan.y1 = istart2
            plotVC.getLevel(chBeforeIp2, istart2, firstWildCard, startSection, inext, drew)
            thetan.y2 = istart2
            If radius > 0.001 Then
                Dim vc As New clsFrmVCElementVC
                plotVCElementList.Add(vc)
                vc.startCh = chBeforeIp2
                vc.endCh = istart + (radius * 0.5)
                vc.ipChainage = istart
                vc.ipLevel = secondWildCard
                vc.ipNo = ip
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns False when no data was gathered, when there is neither a profile nor profile data,
    ''' or when plotVC has no IPs; otherwise it copies the gathered world extents out.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        If worldDataRange Is Nothing Then Return False
        If profileData Is Nothing And plotVC Is Nothing Then Return False
        If plotVC IsNot Nothing Then
            If plotVC.getNumIps = 0 Then Return False
        End If
        With worldDataRange
            minx = .xmin
            miny = .ymin
            maxx = .xMax
            maxy = .ymax

        End With
        Return True
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function
    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property

    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(ByVal value As Double)
            bottomLineY = value
        End Set
    End Property
    ''' <summary>
    ''' Stores the shared plot data that most plotting methods read; it must be set before them.
    ''' </summary>
    Public Sub setCommonSettings(ByVal mycommonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        commonSettings = mycommonSettings
    End Sub
    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    Public Sub New()

        cboRoadToUse = "(Current Road)"

        cboProfileType = "Design VC"

        chkDrawTextInBands = "1"
        chkProfileLineWork = "1"
        chkVCDetails = "1"
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
        gradeItems2 = New List(Of clsFrmProflevelsItemSelect)
        lengthItems3 = New List(Of clsFrmProflevelsItemSelect)

        vcItemsTangent4 = New List(Of clsFrmProfLevelsVC0)
        vcItemsStartEnd5 = New List(Of clsFrmProfLevelsVC0)
        vcItemsHighLow6 = New List(Of clsFrmProfLevelsVC0)
        vcalignStartEnd7 = New List(Of clsFrmProfLevelsVC0)

        cboDecimals = "3"
        cboExistingSUrface = ""
        cboHeadingLayer = "0"
        cboHeadingStyle = "Standard"
        cboLinesLayer = "0"
        cboOffsetAlignment = ""
        cboOffsetCode = ""
        cboProfileType = ""
        cboTextLayer = "0"
        cboTextStyle = "Standard"
        cboVCSpecLineLayer = "0"
        cboVCTextLayerDefault = "0"
        cboVCTextStyleMidBands = "Standard"
        txtDFixedOffset = 0.0#
        txtDHeadingHeight = 2.5#
        txtDLineOffset = 0.0#
        txtDMidBandAboveDatum = 15.0#
        txtDRowHeight = 0.0#
        txtDTextHeight = 2.5#
        txtDVCMidBandTextHeight = 2.5#
        txtDVCMidBankRowSpacing = 2.5#
        txtSHeadingLine1 = "Profile Data"
        txtSTextPrefix = ""
        txtSTextSuffix = ""
        cboContinuationArrow = ""
        cboContinuationArrowLayer = "0"
        cboGradeLineLayer = "0"
        cboLengthLineLayer = "0"
        cboNormalArrow = ""
        cboNormalArrowLayer = "0"

        cboRoadToUse = "(Current Road)"

        txtDLineOffsetForDatumShift = 0.0#
        txtDSuperEndCh = 0.0#
        txtDSuperSTartCh = 0.0#


        cboDisplayMethodLength = ""
        cboGradeDisplayMethod = ""

    End Sub
    Public Property drawingID() As Integer Implements torriRia.IMultiPlotting.drawingID
        Get
            Return txtIDrawingID
        End Get
        Set(ByVal value As Integer)
            txtIDrawingID = value
        End Set
    End Property
    ''' <summary>
    ''' Omitting bands forces a height of 0. Otherwise the band's own row height is used when it is
    ''' at least 0.0001, and the caller's default when it is not; for example, a row height of 0
    ''' with a default of 10 gives 10.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

        If basicSetting IsNot Nothing Then
            If basicSetting.data.chkOmitBands = "1" Then
                _bandHeight = 0
                Exit Sub
            End If
        End If

        If txtDRowHeight < 0.0001 Then
            _bandHeight = bandHeight
        Else
            _bandHeight = txtDRowHeight
        End If

    End Sub
    ''' <summary>
    ''' Measures both heading lines with clsACW.textSize in the heading style and keeps the wider
    ''' one. A blank line, or a height of 0.001 or less, skips the measurement and leaves that width
    ''' at 0.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

        If basicSetting IsNot Nothing Then
            If basicSetting.data.chkOmitBands = "1" Then
                headingWidth = 0
                Exit Sub
            End If
        End If

        Dim w1 As Double
        Dim w2 As Double
        Dim h1 As Double
        If Trim(txtSHeadingLine1) <> "" And txtDHeadingHeight > 0.001 Then
            clsACW.textSize(txtSHeadingLine1, cboHeadingStyle, txtDHeadingHeight, w1, h1)
        End If
        If Trim(txtSHeadingLine2) <> "" And txtDHeadingHeight > 0.001 Then
            clsACW.textSize(txtSHeadingLine2, cboHeadingStyle, txtDHeadingHeight, w2, h1)
        End If

        headingWidth = Math.Max(w1, w2)

    End Sub
    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property
    ''' <summary>
    ''' Stores the profile and profile data and gathers their world extents. Points outside the
    ''' localSettings draw-text limits are left out, and the levels at both limits are added. If the
    ''' limits cannot be read or are within 0.01 of each other, the range is treated as unbounded
    ''' (plus or minus 1.0E+30).
    ''' </summary>
    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
        plotVC = vc
        worldDataRange = New clsMaxMinVals

        Dim typical As Double
        Dim chainage As Double
        Dim left As Double

        Dim right As Double
        Dim drew As Boolean

        left = -1.0E+30
        right = 1.0E+30
        Try
            left = localSettings.xleftDrawText.world
            right = localSettings.xrightDrawText.world
        Catch ex As Exception
        End Try
        If Math.Abs(left - right) < 0.01 Then
            left = -1.0E+30
            right = 1.0E+30
        End If

        Dim x1 As Integer
        Dim section As Double
        Dim istart As Integer
        Dim next1 As Integer
        If vc Is Nothing = False Then

            If vc.getNumIps = 0 Then
                worldDataRange.maxMin(0, 0, 0)
            Else
                ' Each IP contributes its hi/low point when GetHiLow reports one, otherwise its
                ' own chainage and level, and only when it lies within the limits.
                For x1 = 1 To vc.getNumIps
                    Dim hi As Double
                    Dim low As Double
                    Dim numHilos As Integer
                    vc.GetHiLow(x1, hi, low, numHilos)
                    If numHilos <= 0 Then
                        vc.getIP(x1, chainage, typical)
                    Else
                        chainage = hi
                        typical = low
                    End If
                    If inBetweenWithTolerance(chainage, left, right, 0.001) Then
                        worldDataRange.maxMin(chainage, typical, 0.0#)
                    End If
                Next
            End If
            ' The profile level at each limit is added only when getLevel reports drew as False.
            vc.getLevel(left, typical, section, istart, next1, drew)
            If Not drew Then
                worldDataRange.maxMin(left, typical, 0.0#)
            End If
            vc.getLevel(right, typical, section, istart, next1, drew)
            If Not drew Then
                worldDataRange.maxMin(right, typical, 0.0#)
            End If
        End If
        profileData = profLines

        If profileData IsNot Nothing Then

            profileData.maxmin(worldDataRange)
        End If

    End Sub
    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            If basicSetting IsNot Nothing Then
                If basicSetting.data.chkOmitBands = "1" Then
                    _bandHeight = 0
                Else
                    _bandHeight = value
                End If
            Else
                _bandHeight = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Puts the top line one band height above the bottom line when text is drawn in bands and the
    ''' height is at least 0.002; otherwise the band collapses to zero height. For example, bottom
    ''' 100 and height 12 give top 112.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        If chkDrawTextInBands = "1" Then
            If _bandHeight < 0.002 Then
                topLineY = bottomLineY
            Else
                topLineY = bottomLineY + (_bandHeight)
            End If
        Else
            topLineY = bottomLineY
        End If
    End Sub
    ''' <summary>
    ''' Stacks the grade row and the length row above lastPosition and returns the new top. For
    ''' example, 20 with datum-to-grade 5 and grade-to-length 4 gives a grade row at 25, a length
    ''' row at 29, and returns 29. A row with no shown item is skipped and adds no space.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        computeVCGradeAndLengPositions = lastPosition
        midbandPlottingIsUsed = False
        _verticalDetailsGradeOffsetFromDatum = -1.0E+30
        _verticalDetailsLengthOffsetFromDatum = -1.0E+30

        ' Only "0" turns details off; both rows then stay at -1.0E+30 and lastPosition is returned
        ' unchanged.
        If chkVCDetails = "0" Then Exit Function

        Dim gradecount As Integer
        Dim lengthcount As Integer
        gradecount = 0
        For Each g As clsFrmProflevelsItemSelect In Me.gradeItems2
            If g.show = "1" Then
                gradecount = gradecount + 1
                Exit For
            End If
        Next
        If gradecount > 0 Then
            lastPosition = lastPosition + commonSettings.basicClass.data.txtDDatumToGrade
            _verticalDetailsGradeOffsetFromDatum = lastPosition
            midbandPlottingIsUsed = True
        End If
        lengthcount = 0
        For Each g As clsFrmProflevelsItemSelect In Me.lengthItems3
            If g.show = "1" Then
                lengthcount = lengthcount + 1
                Exit For
            End If
        Next
        If lengthcount > 0 Then
            lastPosition = lastPosition + commonSettings.basicClass.data.txtDGradeToLength
            _verticalDetailsLengthOffsetFromDatum = lastPosition
            midbandPlottingIsUsed = True
        End If

        Return lastPosition
    End Function
    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted

        Get
            Return _firstPlotted
        End Get
        Set(ByVal value As Boolean)
            _firstPlotted = value
        End Set


    End Property
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted

        Get
            Return _lastPlotted
        End Get
        Set(ByVal value As Boolean)
            _lastPlotted = value
        End Set


    End Property
    ''' <summary>
    ''' False when bands are omitted; otherwise True only when text in bands is switched on.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements torriRia.IMultiPlotting.plottedInBands
        Get
            If basicSetting IsNot Nothing Then
                If basicSetting.data.chkOmitBands = "1" Then
                    Return False
                End If
            End If
            If chkDrawTextInBands = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' For "Design VC" only, adds a priority-10 position at every IP and at both half-length ends
    ''' of each interior IP with length, then priority-0 positions at the driveway spacing. For
    ''' example, spacing 20 from 105 to 170 starts at 100 and adds 120, 140 and 160, stopping at
    ''' 180.
    ''' </summary>
    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets
        If cboProfileType = "Design VC" Then
            Dim chainage As Double
            Dim level As Double
            Dim length As Double
            Dim item As clsfrmprofilePlotChainagePosition
            Dim ipMax As Integer
            ipMax = plotVC.getNumIps
            For ip = 1 To ipMax
                plotVC.getIP(ip, chainage, level, length)
                item = New clsfrmprofilePlotChainagePosition(Me.txtIDrawingID)
                item.actualChainage = chainage
                item.priority = 10
                commonSettings.offsetListPlot.Add(item)
                If ip <> 1 And ip <> ipMax Then
                    If length > 0.001 Then
                        item = New clsfrmprofilePlotChainagePosition(Me.txtIDrawingID)
                        item.actualChainage = chainage - (length * 0.5)
                        item.priority = 10
                        commonSettings.offsetListPlot.Add(item)
                        item = New clsfrmprofilePlotChainagePosition(Me.txtIDrawingID)
                        item.actualChainage = chainage + (length * 0.5)
                        item.priority = 10
                        commonSettings.offsetListPlot.Add(item)

                    End If
                End If
            Next
            If commonSettings.drivewaySpacing > 0.01 Then
                Dim firstch As Double
                Dim ch As Double
                firstch = plotVC.firstChainageValue
                ch = Math.Floor(firstch / commonSettings.drivewaySpacing) * commonSettings.drivewaySpacing
                Dim lastch As Double
                lastch = plotVC.lastChainageValue
                firstch = firstch - commonSettings.drivewaySpacing
                Dim stop1 As Boolean = False
                Do While Not stop1
                    ch = ch + commonSettings.drivewaySpacing

                    If ch >= firstch Then
                        If ch < lastch Then
                            item = New clsfrmprofilePlotChainagePosition(Me.txtIDrawingID)

                            item.actualChainage = ch
                            item.priority = 0
                            commonSettings.offsetListPlot.Add(item)

                        Else
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If

    End Sub
    ''' <summary>
    ''' Raises a position's actualMaxYValue to the profile level there, taken from plotVC or else
    ''' from profileData, so leaders can reach the profile. A call with Nothing resets the search
    ''' cursor, and nothing happens unless profile line work is on.
    ''' </summary>
    Public Sub maximumYatChainagePositions(ByVal position As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
        If position Is Nothing Then
            startSearch = 0
            nextSearch = 0
            Exit Sub
        End If
        If chkProfileLineWork <> "1" Then Exit Sub
        Dim iFE As Integer
        Dim iNE As Integer
        Dim tempmaximum As Double
        Dim tempLev2 As Double
        Dim interpolated As clsProfilePlotOnePt0
        Dim o As Boolean
        If plotVC IsNot Nothing Then
            plotVC.getLevel(position.actualChainage, tempmaximum, tempLev2, iFE, iNE, o)
            If tempmaximum < -1.0E+29 Then
            End If
            position.actualMaxYValue = Math.Max(position.actualMaxYValue, tempmaximum)
        ElseIf profileData IsNot Nothing Then
            interpolated = profileData.interpolate(position.actualChainage, startSearch, nextSearch)

            If interpolated.nolevel Then
            Else
                position.actualMaxYValue = Math.Max(position.actualMaxYValue, interpolated.level)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Sets the collection's translation from the corner and page offsets and the caller's offsets,
    ''' plus the sheet origin when CurrentUsage is "X" or "P". It then attaches the xdata string for
    ''' this driveway and drawing, runs removeUnder over every text and adds the collection to the
    ''' output list.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawTitleBlock As Boolean, ByVal cornerAdjust As clsFrmOriginAdjustments) Implements torriRia.IMultiPlotting.drawTheDataNow
        If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
            With cornerAdjust

                Me.plotobjects.xTrans = (.xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft)
                Me.plotobjects.yTrans = (.yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft)

            End With
        Else

            With cornerAdjust

                Me.plotobjects.xTrans = (.xCornerOffset + .xPageOffset + xoffset)
                Me.plotobjects.yTrans = (.yCornerOffset + .yPageOffset + yoffset)

            End With

        End If
        Dim dta As clsDriveXDATA
        'make xdata here
        dta = New clsDriveXDATA(drivewayID, txtIDrawingID)
        plotobjects.setOutXData = dta.makeString
        For Each t As clsAutocadText In plotobjects.text
            t.text = removeUnder(t.text)
        Next

        plotting.Add(plotobjects)
    End Sub
    ''' <summary>
    ''' Returning Nothing from a Double property gives 0, and the setter discards the value.
    ''' </summary>
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum

        Get
            Return Nothing
        End Get
        Set(ByVal value As Double)
        End Set
    End Property
    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub
    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

        Return txtDTextHeight

    End Function
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub

    ''' <summary>
    ''' Same position list as the other overload, written into localSettings and using its driveway
    ''' spacing.
    ''' </summary>
    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

        If cboProfileType = "Design VC" Then
            Dim chainage As Double
            Dim level As Double
            Dim length As Double
            Dim item As clsfrmprofilePlotChainagePosition
            Dim ipMax As Integer
            ipMax = plotVC.getNumIps
            For ip = 1 To ipMax
                plotVC.getIP(ip, chainage, level, length)
                item = New clsfrmprofilePlotChainagePosition(Me.txtIDrawingID)
                item.actualChainage = chainage
                item.priority = 10
                localSettings.offsetListPlot.Add(item)
                If ip <> 1 And ip <> ipMax Then
                    If length > 0.001 Then
                        item = New clsfrmprofilePlotChainagePosition(Me.txtIDrawingID)
                        item.actualChainage = chainage - (length * 0.5)
                        item.priority = 10
                        localSettings.offsetListPlot.Add(item)
                        item = New clsfrmprofilePlotChainagePosition(Me.txtIDrawingID)
                        item.actualChainage = chainage + (length * 0.5)
                        item.priority = 10
                        localSettings.offsetListPlot.Add(item)
                    End If
                End If
            Next
            If localSettings.drivewayspacing > 0.01 Then
                Dim firstch As Double
                Dim ch As Double
                firstch = plotVC.firstChainageValue
                ch = Math.Floor(firstch / localSettings.drivewayspacing) * localSettings.drivewayspacing
                Dim lastch As Double
                lastch = plotVC.lastChainageValue
                firstch = firstch - localSettings.drivewayspacing
                Dim stop1 As Boolean = False
                Do While Not stop1
                    ch = ch + localSettings.drivewayspacing

                    If ch >= firstch Then
                        If ch < lastch Then
                            item = New clsfrmprofilePlotChainagePosition(Me.txtIDrawingID)

                            item.actualChainage = ch
                            item.priority = 0
                            localSettings.offsetListPlot.Add(item)
                        Else
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If


    End Sub
    ''' <summary>
    ''' Section version of the heading frame: no heading item and no right-edge offset are passed,
    ''' and globalSettings must be set, since its topsettings is read directly.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        If plottedInBands = False Then Exit Sub
        Dim external As New clsProfilePlotHeadingValues
        With external
            .headingWidth = headingWidth

            .headingCLearance = headingCLearance
            .cboHeadingLayer = cboHeadingLayer
            .cboHeadingStyle = cboHeadingStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects
            ._MaxXValue = commonSettings.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = txtSHeadingLine1
            .txtSHeadingLine2 = txtSHeadingLine2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = txtDHeadingHeight
            .cboLineWorkLayer = commonSettings.basicClass.data.cboBasicLineWorkLayer

        End With

        drawHeadingAndFrame(external, Nothing, 1, 1, globalSettings.topsettings)
    End Sub
    ''' <summary>
    ''' Section version of plotVerticalFrameAndText: it draws the same leaders without the -1000000
    ''' filter. Levels come from plotVC only, for "Design VC" and "Existing C.L.", and labels get no
    ''' prefix or suffix.
    ''' </summary>
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
        If plottedInBands = False Then Exit Sub
        Dim line As clsAutocadLine
        Dim text As clsAutocadText

        Dim chainagesearch As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)

        If commonSettings.plotOffsetsSearchSortedDict IsNot Nothing Then
            chainagesearch = commonSettings.plotOffsetsSearchSortedDict
        Else
            chainagesearch = localSettings.plotOffsetsSearchSortedDict
        End If
        Dim z As Double
        Dim lev As Double
        Dim istart As Integer
        Dim inext As Integer
        Dim drew As Boolean
        For Each nvalue In chainagesearch
            If Math.Abs(nvalue.Value.crankedScalePosition - nvalue.Value.originalScaledPosition) > 0.01 And lastPlotted = True Then
                Dim y1 As Double
                Dim y2 As Double
                y1 = topLineY + basicSetting.data.txtDCrankingDistance1
                y2 = topLineY + basicSetting.data.txtdCrankingDistance2
                line = New clsAutocadLine
                line.x1 = nvalue.Value.crankedScalePosition
                line.x2 = line.x1
                line.y1 = bottomLineY
                line.y2 = y1
                line.lineLayer = commonSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

                line = New clsAutocadLine
                line.x1 = nvalue.Value.crankedScalePosition
                line.y1 = y1
                line.x2 = nvalue.Value.originalScaledPosition
                line.y2 = y2
                line.lineLayer = commonSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)

                line = New clsAutocadLine
                line.x1 = nvalue.Value.originalScaledPosition
                line.y1 = y2
                line.x2 = nvalue.Value.originalScaledPosition
                line.y2 = nvalue.Value.maximumScaledYValue
                line.lineLayer = commonSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)
            Else
                line = New clsAutocadLine
                line.x1 = nvalue.Value.crankedScalePosition
                line.x2 = line.x1
                line.y1 = bottomLineY
                If lastPlotted = True Then
                    line.y2 = nvalue.Value.maximumScaledYValue
                Else
                    line.y2 = topLineY
                End If
                line.lineLayer = commonSettings.basicClass.data.cboBasicLineWorkLayer
                plotobjects.linesADD(line)
            End If
        Next

        Dim decimals As Integer
        decimals = Val(cboDecimals)
        Dim firsttext As Boolean
        firsttext = True

        For Each ch As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In chainagesearch
            z = 0
            text = New clsAutocadText
            If firsttext = True Then
                text.x = ch.Value.crankedScalePosition + commonSettings.basicClass.data.txtDTextAboveBelowOffset
                text.verticalMode = TextVerticalMode.TextTop
            Else
                text.x = ch.Value.crankedScalePosition - commonSettings.basicClass.data.txtDTextAboveBelowOffset
                text.verticalMode = TextVerticalMode.TextBase
            End If

            text.y = topLineY - commonSettings.basicClass.data.txtDTextStartEndOffset
            Select Case cboProfileType

                Case "Design VC"

                    plotVC.getLevel(ch.Value.actualChainage, z, lev, istart, inext, drew)
                Case "Design Code"
                Case "Design Offset"
                Case "Design Offset Alignment"
                Case "Existing C.L."
                    plotVC.getLevel(ch.Value.actualChainage, z, lev, istart, inext, drew)
                Case "Existing Code"
                Case "Existing Offset"
                Case "Existing Alignment"
            End Select
            If z > -1.0E+29 Then
                text.text = Trim(myUtility.fPbFormat(z, 10, decimals))
                text.textAngle = 1.570796326794895
                text.textStyle = cboTextStyle
                text.textLayer = cboTextLayer
                text.textSize = txtDTextHeight
                text.horizontalMode = TextHorizontalMode.TextRight
                plotobjects.text.Add(text)
            End If
            firsttext = False
        Next
    End Sub
    ''' <summary>
    ''' Stores the form basics, section and the global and local settings that the plotting and
    ''' offset methods read later.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettings = xsectGlobals
        localSettings = xsectlocal
        basicSetting = formBasics
    End Sub
    Private _CurrentUsage As String
    ''' <summary>
    ''' Usage code that drawTheDataNow checks: "X" and "P" add the sheet origin to the translation.
    ''' </summary>
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage

        Get
            Return _CurrentUsage
        End Get
        Set(ByVal value As String)
            _CurrentUsage = value
        End Set

    End Property
    ''' <summary>
    ''' Lists the eleven layer settings in a fixed order; duplicates and default "0" entries are
    ''' kept as they are.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

        Dim layer As New List(Of String)
        layer.Add(cboHeadingLayer)
        layer.Add(cboLinesLayer)
        layer.Add(cboTextLayer)
        layer.Add(cboVCSpecLineLayer)
        layer.Add(cboVCTextLayerDefault)
        layer.Add(cboContinuationArrowLayer)
        layer.Add(cboGradeLineLayer)
        layer.Add(cboLengthLineLayer)
        layer.Add(cboNormalArrowLayer)
        layer.Add(cboUSNormalLayer)
        layer.Add(cboUSContLayer)

        Return layer
    End Function

    Public Property dateTimeofEdit() As String Implements torriRia.IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property
    Private _editDateTime As String
    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum


    End Function
    Private _bandLocation As Integer
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(ByVal value As Integer)
            _bandLocation = value
        End Set
    End Property
    Public Function addXsectData(ByVal thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData


    End Function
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
    Private _drawDownTopLeaders As Boolean
    Public Property drawTopDownLeaders() As Boolean Implements torriRia.IMultiPlotting.drawTopDownLeaders


        Get
            Return _drawDownTopLeaders
        End Get
        Set(ByVal value As Boolean)
            _drawDownTopLeaders = value
        End Set


    End Property

    Public Function isActive() As Integer Implements IMultiPlotting.isActive

    End Function
    '--- IMultiPlotting ---
    Public Function imultiFunction3() As Integer Implements torriRia.IMultiPlotting.imultiFunction3

    End Function
    '--- IMultiPlotting ---
    Public Function imultiFunction4() As Integer Implements torriRia.IMultiPlotting.imultiFunction4

    End Function
    '--- IMultiPlotting ---
    Public Function imultiFunction5() As Integer Implements torriRia.IMultiPlotting.imultiFunction5

    End Function
    '--- IMultiPlotting ---
    Public Function imultiFunction6() As Integer Implements torriRia.IMultiPlotting.imultiFunction6

    End Function
    '--- IMultiPlotting ---
    Public Function imultiFunction7() As Integer Implements torriRia.IMultiPlotting.imultiFunction7

    End Function
    '--- IMultiPlotting ---
    Public Function imultiFunction8() As Integer Implements torriRia.IMultiPlotting.imultiFunction8

    End Function
    '--- IMultiPlotting ---
    Public Function imultiFunction9() As Integer Implements torriRia.IMultiPlotting.imultiFunction9

    End Function
    '--- IMultiPlotting ---
    Public Sub setUpClone(ByVal dataEntryObject As IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements torriRia.IMultiPlotting.setUpClone

    End Sub
    '--- IMultiPlotting ---
    Public Sub createPlotLists(ByVal globals As clsObjGlobals) Implements torriRia.IMultiPlotting.createPlotLists

    End Sub

    '--- IMultiPlotting ---
    Public Function returnPlotListName() As String Implements torriRia.IMultiPlotting.returnPlotListName

    End Function
End Class
