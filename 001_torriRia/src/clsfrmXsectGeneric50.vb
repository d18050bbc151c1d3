' Builds one cross-section band for a multi-band plot: it keeps the band's settings in newData,
' turns them into line and text entities in plotobjects, and hands those entities to the caller's
' plotting list. Which data the band draws is decided from optDataSource and cboAdvancedType by
' the is…/useGUID/PlotLineWork predicates. The section it reads comes from chainageData, chosen by
' surface1No. That section can be a normal surface or GUID data, and it may have points from the
' bands in mergeWith folded in; normalSurface and GUIDSurface fill it on first use and cache it in
' mergedSection. The caller sets up styles and frame first; drawTheDataNow then applies the sheet
' translation and passes plotobjects and any pending labels on. Option Compare Text makes the =,
' <> and Select Case string tests here case-insensitive.
Option Compare Text
Imports rendaRo.modMain
Imports devDept.Eyeshot.Entities
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Graphics
Imports devDept.Eyeshot.Translate
Imports System.ComponentModel
Imports csdControls.FAI
Imports devDept.Geometry
Imports rendaRo
Imports torriRia.modPublics
Imports System.Data.Common
Imports Teigha.DatabaseServices

Partial Public Class clsfrmXsectGeneric50
    Implements IMultiPlotting
    Implements IXsectCollect

    Private headingWidth As Double
    Private basicSettingsProfile As clsFrmProfilePlotCommonData ' currently set to nothing 
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Lower edge of the band frame; every vertical chainage line starts here.
    ''' </summary>
    Private bottomLineY As Double
    ''' <summary>
    ''' Upper edge of the band frame; the chainage figures and the uncranked verticals are placed
    ''' relative to it.
    ''' </summary>
    Private topLineY As Double
    Private datum As Double
    Public plotobjects As clsMyObjectCollection
    Private headingCLearance As Double
    Private _firstPlotted As Boolean

    Private _lastPlotted As Boolean
    Public newData As genericData
    Private _CurrentUsage As String

    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    Public thisMasking As List(Of clsFrmXsectPlotMask0)

    Private localOffsetList As List(Of clsfrmprofilePlotChainagePosition)
    Private firstTextOffset As clsfrmprofilePlotChainagePosition
    Private lastTextOffset As clsfrmprofilePlotChainagePosition

    Public bandlabelstyle As clsPlotDrawAllItems
    Public bandLineOnlyStyle As clsPlotDrawAllItems
    Public bandLeftLabelStyle As clsPlotDrawAllItems
    Public onSUrfaceLabelStyle As clsPlotDrawAllItems
    Public counterLocation As Integer
    Public labelscache As clsAutocadEntities
    ''' <summary>
    ''' Label collections waiting to be plotted; drawTheDataNow adds them to the output once and
    ''' then clears this field.
    ''' </summary>
    Private labelsPlotting As List(Of clsMyObjectCollection)


    Public topCranking As clsGeneralCranky5

    Public offsetstoplotForCombining As List(Of clsfrmprofilePlotChainagePosition)
    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    Public ruralText As New clsfrmxsectRural
    ''' <summary>
    ''' Per-chainage section store; both normalSurface and GUIDSurface index into it with
    ''' surface1No.
    ''' </summary>
    Public chainageData As clsUniversalDataSection0
    Public surface1No As Integer
    Public surface2No As Integer

    'get initial plotstyles for non banded sections
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        ' A figure height below 0.001 counts as unset and falls back to 1, so 0 gives 1 while 2.5
        ' is kept.
        Dim figureHeight As Double
        If newData.baseSettings.txtdFiguresHeight < 0.001 Then
            figureHeight = 1
        Else
            figureHeight = newData.baseSettings.txtdFiguresHeight
        End If
        ' The figure style carries the text height, the offsets above and below the line, the
        ' crank distances, the band height, and the figure layer and style.
        textStyle = New clsPlotDrawAllItems
        textStyle.addPlotSettings(figureHeight, basicSetting.data.txtDTextAboveBelowOffset, newData.baseSettings.txtDCrankDistance, newData.baseSettings.txtdTextDistFromCrank, _bandHeight, newData.baseSettings.cboFiguresLayer, newData.baseSettings.cboFiguresStyle, basicSetting.data.cboBasicLineWorkLayer)

        ' Zero text sizes and empty layer and style names make this style draw only line work, on
        ' the basic linework layer.
        lineOnlyStyle = New clsPlotDrawAllItems
        lineOnlyStyle.addPlotSettings(0, 0, newData.baseSettings.txtDCrankDistance, 0, bandHeight, "", "", basicSetting.data.cboBasicLineWorkLayer)
        ' Same text values as textStyle, but built through addPlotSettingsRight and without a
        ' linework layer.
        leftTextStyle = New clsPlotDrawAllItems
        leftTextStyle.addPlotSettingsRight(figureHeight, basicSetting.data.txtDTextAboveBelowOffset, newData.baseSettings.txtDCrankDistance, newData.baseSettings.txtdTextDistFromCrank, bandHeight, newData.baseSettings.cboFiguresLayer, newData.baseSettings.cboFiguresStyle)


        'check for styles with localsettings=true
        bandlabelstyle = zdat.localPlotItems.getstyle(newData.labelStyles.cboLabelStyle)
        ' Each band-specific style is looked up by the name chosen in the band's label settings.
        bandLeftLabelStyle = zdat.localPlotItems.getstyle(newData.labelStyles.cboLeftLabelStyle)
        bandLineOnlyStyle = zdat.localPlotItems.getstyle(newData.labelStyles.cboLineLabelStyle)
        onSUrfaceLabelStyle = zdat.localPlotItems.getstyle(newData.labelStyles.cboSUrfaceLabelStyle)
    End Sub
    Public Function makeString() As String Implements IMultiPlotting.makeString
        ' The FID prefix lets a stored line be matched to this band type, e.g.
        ' "sectionplotGeneric50|" followed by the data string.
        Dim line As String = newData.makestring()
        line = Me.FID & "|" & line
        Return line
    End Function
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        ' The whole string goes to newData unchanged; no FID prefix is removed here, although
        ' makeString adds one.
        newData.breakstring(param)

    End Sub
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            ' Fixed type identifier, used as the prefix in makeString.
            Return "sectionplotGeneric50"
        End Get
    End Property
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        'section Name
        'Surface name
        If newData.baseSettings.optDataSource = 100 Then
            Return "Profile Annotations"
        ElseIf newData.baseSettings.optDataSource = 101 Then
            Return "Profile Random Labels"
        End If
        Dim formstring As String
        Dim returnString As String = ""
        ' Generic fixed-type bands get "Generic" followed by two spaces in front of the caption.
        If newData.baseSettings.cboTypeIsFixed = plotSectiontype.generic Then
            returnString = "Generic"
            returnString = returnString & "  "
        End If
        ' For a standard source the caption is the selection plus the band name. With generic
        ' type, selection "EXISTING" and band "Ground", the result is "Generic  EXISTING Ground".
        Select Case newData.baseSettings.optDataSource
            Case 1
                formstring = newData.baseSettings.cboStandardSelection & " " & newData.baseSettings.txtsBandName
            Case Else
                ' Advanced sources take their caption from the matching sub-settings. An unknown
                ' type leaves formstring as Nothing, which & treats as empty text.
                Select Case newData.baseSettings.cboAdvancedType
                    Case "HTDIFF"
                        formstring = newData.htDiff.makeFormString
                    Case "BYLAY"
                        formstring = newData.dLayers.makeFormString
                    Case "BYSURF"
                        formstring = newData.dSUrface.makeFormString
                    Case "BYLINE"
                        formstring = newData.dRoadIndex.makeFormString
                End Select
        End Select
        Return returnString & formstring
    End Function
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        Dim aline As clsAutocadLine
        Dim crankOneY As Double
        Dim crankTwoY As Double

        ' Walks the sorted chainage positions and draws one vertical per position, either straight
        ' or cranked.
        For Each listitem As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In basicSettingsProfile.plotOffsetsSearchSortedDict
            With listitem.Value
                ' A position is cranked when its cranked and original x differ by more than 0.01,
                ' and this is done only for the last plotted band. It then gets three segments: up
                ' at the cranked x, a diagonal across to the original x, and up again to the
                ' position's maximum scaled y. With topLineY 50 and crank distances 2 and 5, the
                ' diagonal runs from y 52 to y 55.
                If Math.Abs(.crankedScalePosition - .originalScaledPosition) > 0.01 And lastPlotted Then
                    crankOneY = topLineY + basicSetting.data.txtDCrankingDistance1
                    crankTwoY = topLineY + basicSetting.data.txtdCrankingDistance2

                    'bottom part
                    aline = New clsAutocadLine
                    aline.x1 = .crankedScalePosition
                    aline.x2 = aline.x1
                    aline.y1 = bottomLineY
                    aline.y2 = crankOneY
                    aline.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(aline)
                    'crank
                    aline = New clsAutocadLine
                    aline.x1 = .crankedScalePosition
                    aline.y1 = crankOneY
                    aline.x2 = .originalScaledPosition
                    aline.y2 = crankTwoY
                    aline.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(aline)
                    'top  biy
                    aline = New clsAutocadLine
                    aline.x1 = .originalScaledPosition
                    aline.y1 = crankTwoY
                    aline.x2 = .originalScaledPosition
                    aline.y2 = .maximumScaledYValue
                    aline.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(aline)
                Else
                    ' An uncranked line stays at the cranked x. It reaches the maximum scaled y
                    ' only on the last plotted band; other bands stop at their own top line.
                    aline = New clsAutocadLine
                    aline.x1 = .crankedScalePosition
                    aline.x2 = aline.x1
                    aline.y1 = bottomLineY
                    If lastPlotted Then
                        aline.y2 = .maximumScaledYValue
                    Else
                        aline.y2 = topLineY
                    End If

                    aline.lineLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
                    plotobjects.linesADD(aline)
                End If
            End With
        Next

        'now add any text
        'new bit
        Dim dp As Integer = Val(newData.baseSettings.cboFiguresDecimal)
        ' Only the first position has preceedingblank set. Its figure goes to the right of its
        ' vertical with top alignment; all later figures go to the left with base alignment.
        Dim preceedingblank As Boolean = True
        Dim atext As clsAutocadText
        For Each aa As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In basicSettingsProfile.plotOffsetsSearchSortedDict
            'new text
            'are we below
            atext = New clsAutocadText
            If preceedingblank Then
                With aa.Value
                    atext.x = .crankedScalePosition + basicSettingsProfile.basicClass.data.txtDTextAboveBelowOffset
                    atext.verticalMode = TextVerticalMode.TextTop
                End With
            Else
                With aa.Value
                    atext.x = .crankedScalePosition - basicSettingsProfile.basicClass.data.txtDTextAboveBelowOffset
                    atext.verticalMode = TextVerticalMode.TextBase
                End With
            End If
            ' The text is rotated 90 degrees and right aligned, so each figure ends just below the
            ' top line and runs down the band.
            atext.y = topLineY - basicSettingsProfile.basicClass.data.txtDTextStartEndOffset
            ' The chainage is formatted to a width of 10 with dp decimals and then trimmed of
            ' padding.
            atext.text = Trim(myUtility.fPbFormat(aa.Value.actualChainage, 10, dp))
            atext.textSize = newData.baseSettings.txtdFiguresHeight
            atext.textAngle = 1.570796326794895
            atext.textStyle = newData.baseSettings.cboFiguresStyle
            atext.textLayer = newData.baseSettings.cboFiguresLayer
            atext.horizontalMode = TextHorizontalMode.TextRight
            plotobjects.text.Add(atext)
            preceedingblank = False
        Next

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        ' Headings and the horizontal frame are drawn only when the plot is banded.
        If plottedInBands = False Then Exit Sub
        ' Gathers the frame geometry, heading text and layers into one value object for
        ' drawHeadingAndFrame. Both the right offset and the maximum x are set to the profile's
        ' maximum plotted x.
        Dim headingszclass As New clsProfilePlotHeadingValues
        With headingszclass
            .headingWidth = headingWidth
            .headingCLearance = Me.headingCLearance
            .cboHeadingLayer = newData.baseSettings.cboHeadingLayer
            .cboHeadingStyle = newData.baseSettings.cboHeadingTextStyle
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = Me.plotobjects
            ._MaxXValue = Me.basicSettingsProfile.maximumXValuePlotted
            ._lastPlotted = _lastPlotted
            .txtSHeadingLine1 = newData.baseSettings.txtsHeadingLine1
            .txtSHeadingLine2 = newData.baseSettings.txtsHeadingLine2
            ._bandHeight = _bandHeight
            .txtDHeadingHeight = newData.baseSettings.txtdHeadingHeight
            .cboLineWorkLayer = basicSettingsProfile.basicClass.data.cboBasicLineWorkLayer
            .rightXOffset = basicSettingsProfile.maximumXValuePlotted
        End With
        ' The row and column of this band and the global heading and top settings decide where the
        ' shared routine puts the heading.
        drawHeadingAndFrame(headingszclass, globalSettings.headingsSetting, localSettings.rowNum, localSettings.columnNum, Me.globalSettings.topsettings)
    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub
    Public Sub New()
        ' The data, the entity collection and an empty mergeWith are created here. normalSurface
        ' and GUIDSurface read mergeWith.Count, so it must never be left unset.
        newData = New genericData()
        headingCLearance = profilePlotHeadingClearance
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
        mergeWith = New List(Of clsfrmXsectGeneric50)
    End Sub
    ''' <summary>
    ''' Gives a copied band an identifier of its own.
    ''' </summary>
    Public Sub resetGUID()
        newData.baseSettings.profileGUID = System.Guid.NewGuid.ToString
    End Sub
    Public Sub setupgeneric()
    End Sub
    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
        Return Nothing
    End Function
    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList
        Return Nothing
    End Function
    ''' <summary>
    ''' Collects the surface names this band reads into list, uppercased and trimmed, as both key
    ''' and value. " ground " and "GROUND" therefore end up as one entry.
    ''' </summary>
    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        Dim sName As String
        If newData.baseSettings.optDataSource = 1 Then
            sName = UCase$(Trim(newData.baseSettings.cboStandardSelection))
            If sName <> "" Then
                ' Besides listing the name, a standard source stores the surface number found for
                ' it. UseCodesFromSurface depends on that number later.
                newData.baseSettings.surfaceNo = zdat.mysurface.findSurface(newData.baseSettings.cboStandardSelection)
                If Not list.ContainsKey(sName) Then
                    list.Add(sName, sName)
                End If
            End If
        Else
            ' A height-difference band needs both of its surfaces, and a layer band needs its
            ' interpolation and alternate surfaces. Other advanced types add nothing here.
            If newData.baseSettings.cboAdvancedType = "HTDIFF" Then
                sName = UCase$(Trim(newData.htDiff.cboSurface1))
                If sName <> "" Then
                    If Not list.ContainsKey(sName) Then
                        list.Add(sName, sName)
                    End If
                End If

                sName = UCase$(Trim(newData.htDiff.cboSurface2))
                If sName <> "" Then
                    If Not list.ContainsKey(sName) Then
                        list.Add(sName, sName)
                    End If
                End If
            ElseIf newData.baseSettings.cboAdvancedType = "BYLAY" Then
                sName = UCase$(Trim(newData.dLayers.cboInterpolationSurface))
                If sName <> "" Then
                    If Not list.ContainsKey(sName) Then
                        list.Add(sName, sName)
                    End If
                End If
                sName = UCase$(Trim(newData.dLayers.cboALternateSurface))
                If sName <> "" Then
                    If Not list.ContainsKey(sName) Then
                        list.Add(sName, sName)
                    End If
                End If
            End If
        End If
    End Function
    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
        Return Nothing
    End Function
    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed
        Return Nothing
    End Function
    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
        Return Nothing
    End Function
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        ' Bands that draw no line work leave the ref values untouched and return False.
        If Not PlotLineWork() Then Exit Function
        ' The x range is the band's left and right drawing limits in world units.
        minx = localSettings.xleftDrawLines.world
        maxx = localSettings.xrightdrawlines.world
        If isLayer() Then
            Return True
        End If
        ' The y range is read from the section between minx and maxx. GUID data is used only for
        ' the advanced types that carry levels.
        If Not useGUID() Then
            normalSurface().section.yRange(miny, maxy, minx, maxx)
        Else
            If guidHasLevels() Then
                GUIDSurface.section.yRange(miny, maxy, minx, maxx)
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Cache shared by normalSurface and GUIDSurface. Whichever runs first fills it, and from then
    ''' on both return that same section.
    ''' </summary>
    Dim mergedSection As clsSectionWidth = Nothing
    ''' <summary>
    ''' Other bands whose points are folded into this band's section; a band that has its own merge
    ''' list is not merged.
    ''' </summary>
    Public mergeWith As List(Of clsfrmXsectGeneric50)
    Public Function normalSurface() As clsSectionWidth
        If mergedSection IsNot Nothing Then Return mergedSection
        ' On the first call the section comes from the normal surface data for surface1No; it is
        ' merged only when partners exist.
        mergedSection = chainageData.surfaceData(surface1No)
        If mergeWith.Count = 0 Then Return mergedSection
        mergeNow()
        Return mergedSection
    End Function
    Public Sub mergeNow()
        Dim basetype As String
        ' Layer bands hold their data as tagged points ("L"), while surface bands hold section
        ' points ("X"). Each partner is converted into the base band's form.
        If Me.isLayer Then
            basetype = "L"
        Else
            basetype = "X"
        End If
        For Each itm As clsfrmXsectGeneric50 In mergeWith
            ' Merging is one level deep: a partner that has partners of its own is skipped with a
            ' warning.
            If itm.mergeWith.Count = 0 Then
                Dim stype As String
                If itm.isLayer Then
                    stype = "L"
                Else
                    stype = "X"
                End If
                Select Case basetype
                    Case "L"
                        Select Case stype
                            Case "L"
                                ' Layer into layer: the partner's tagged points are appended as
                                ' they are, with no level filter.
                                For Each atag As clsTagsIntersection In itm.GUIDSurface.taggedpts
                                    mergedSection.taggedpts.Add(atag)
                                Next
                            Case "X"
                                ' Surface into layer: each section point, indexed from 1 to
                                ' ptCount, becomes a tag with its offset, level and design label.
                                ' A fresh clsTags is needed for the label.
                                Dim itmSurface As clsSectionWidth = itm.normalSurface()
                                For k As Integer = 1 To itmSurface.section.ptCount
                                    Dim atag As New clsTagsIntersection
                                    atag.tagclass = New clsTags
                                    mergedSection.taggedpts.Add(atag)
                                    With atag
                                        .offset = itmSurface.section.xsectCLS(k).offsetQZ
                                        .level = itmSurface.section.xsectCLS(k).levelQZ
                                        .isalignment = False
                                        .tagclass.tagText = itmSurface.section.xsectCLS(k).desLabelQZ
                                    End With
                                Next
                        End Select
                    Case "X" ' base is a surface - normal or Guid
                        'add the section of itm
                        Select Case stype
                            Case "L"
                                With itm.GUIDSurface
                                    For Each atag As clsTagsIntersection In .taggedpts
                                        ' Layer into surface: only tags with a real level become
                                        ' section points, carrying offset, level, intersection x/y
                                        ' and tag text. Levels at or below -1.0E+29 mark points
                                        ' without a level, like the -1.0E+30 used elsewhere.
                                        If atag.level > -1.0E+29 Then
                                            Dim itmQZ As New sectionTYPEQZ
                                            sectCheck(153) = 1
                                            itmQZ.offsetQZ = atag.offset
                                            itmQZ.levelQZ = atag.level
                                            itmQZ.Plot = "Y"
                                            itmQZ.xQZ = atag.xint
                                            itmQZ.yQZ = atag.yint
                                            itmQZ.desLabelQZ = atag.tagclass.tagText
                                            mergedSection.section.addPoint(itmQZ)
                                        End If
                                    Next
                                End With
                            Case "X"
                                'merge normalsurface
                                With itm.normalSurface()
                                    ' Surface into surface: every point of the partner with a real
                                    ' level is added directly.
                                    Dim q As Integer = .section.ptCount
                                    For k As Integer = 1 To q
                                        If .section.xsectCLS(k).levelQZ > -1.0E+29 Then
                                            mergedSection.section.addPoint(.section.xsectCLS(k))
                                        End If
                                    Next
                                End With
                        End Select
                End Select
            Else
                Dim errs As String = "Warning. Section Plotting. Cannot merge band with a band that also has merging"
                ' The warning names this band, not the partner that was refused.
                errs = errs & "  " & newData.baseSettings.txtsBandName
                Dim errmess As New clsErrorReport(errs, errorlevel.iswarning)
                globalErrorReporting.adderror(errmess)

            End If
        Next
        ' A section must exist before sorting. Merged points are appended in partner order, so the
        ' sort restores order along the section, and any exception it raises is caught so plotting
        ' can go on.
        If mergedSection.section Is Nothing Then
            mergedSection.section = New clsSection1
        End If
        Try
            mergedSection.section.sortXsect()
        Catch ex As Exception

        End Try
    End Sub

    Public Function GUIDSurface() As clsSectionWidth
        If Not mergedSection Is Nothing Then Return mergedSection
        ' Same caching and merging as normalSurface, but the first call takes the GUID data for
        ' surface1No.
        mergedSection = chainageData.guidData(surface1No)
        If mergeWith.Count = 0 Then Return mergedSection
        mergeNow()
        Return mergedSection
    End Function

    ''' <summary>
    ''' Of the advanced types that use GUID data, only BYSURF and BYLINE carry levels. BYLAY uses
    ''' GUID data (useGUID) but has no levels here, so returnMaxMinVals reads no y range for it.
    ''' </summary>
    Public Function guidHasLevels() As Boolean
        If newData.baseSettings.optDataSource = 2 Then
            If newData.baseSettings.cboAdvancedType = "BYSURF" Then Return True
            If newData.baseSettings.cboAdvancedType = "BYLINE" Then Return True
        End If
        Return False
    End Function

    Public Function useGUID() As Boolean
        If newData.baseSettings.optDataSource = 2 Then
            If newData.baseSettings.cboAdvancedType = "BYSURF" Then Return True
            If newData.baseSettings.cboAdvancedType = "BYLINE" Then Return True
            If newData.baseSettings.cboAdvancedType = "BYLAY" Then Return True
        End If
        Return False
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
        'For now the returnmaxmin vals don't do anything when the section is made with from, to, between x1 and x2.
    End Function
    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
    End Sub
    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    'for fixed and free
    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
        ' Only bands that draw line work can raise the shared maximum height.
        If PlotLineWork() = False Then Exit Sub
        Dim yval As Double
        Dim invertices As Integer
        If Not useGUID() Then
            ' The chainage is looked up as an offset on the section. A failed lookup gives
            ' -1.0E+30, which Math.Max then ignores.
            If normalSurface().section.FindLevelOnSection(position.actualChainage, yval, invertices) = False Then
                yval = -1.0E+30
            End If
        Else
            If GUIDSurface().section.FindLevelOnSection(position.actualChainage, yval, invertices) = False Then
                yval = -1.0E+30
            End If
        End If
        ' The position object collects the maximum over all bands. If it already holds 12.3, a
        ' level of 10.1 keeps 12.3, while a level of 14 raises it to 14.
        position.actualMaxYValue = Math.Max(position.actualMaxYValue, yval)
    End Sub

    '3rd band 1, 2, 3
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        With cornerAdjust
            ' The sheet translation is corner offset plus page offset plus the caller's offset
            ' plus the sheet's left position. It is applied the same way to the band and to every
            ' label collection.
            plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
            plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
        End With


        If labelsPlotting IsNot Nothing Then
            With cornerAdjust
                For Each aLabel As clsMyObjectCollection In labelsPlotting
                    aLabel.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
                    aLabel.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
                    Dim updateandtranslate As Boolean = False
                    ' Labels from profile-code sources, or whose set-out data starts "P-P", carry
                    ' absolute coordinates in their set-out text, so those coordinates must be
                    ' moved by the same translation.
                    If profilePlotCodeFound(newData.baseSettings.optDataSource) Then
                        updateandtranslate = True
                    ElseIf Mid(aLabel.setOutXData, 1, 3) = "P-P" Then
                        updateandtranslate = True
                    End If
                    If updateandtranslate Then
                        Dim outs As String = aLabel.setOutXData
                        ' The set-out text is split at "\G#@". Its second part starts "x|y|…", so
                        ' at least one "\G#@" and two "|" characters must be present.
                        Dim vals() As String = Split(outs, "\G#@")
                        Dim vals2() As String = Split(vals(1), "|")
                        ' Adds the translation to x and y. With translations 100 and 5,
                        ' "10|20|abc" becomes 110 and 25, formatted to 3 decimals, followed by
                        ' "|abc".
                        Dim xx As Double = myUVal(vals2(0)) + aLabel.xTrans
                        Dim yy As Double = myUVal(vals2(1)) + aLabel.yTrans
                        vals2(0) = Trim(myUtility.fPbFormat(xx, 12, 3))
                        vals2(1) = Trim(myUtility.fPbFormat(yy, 12, 3))
                        Dim cc As Integer = Len(vals(1))
                        Dim screwCounter As Integer = 0
                        Dim charat As Integer
                        ' Finds the second "|" so that everything from it onward is kept after the
                        ' rewritten x and y. If it is not found, charat stays 0, which Mid does
                        ' not accept as a start.
                        For h As Integer = 1 To cc
                            If Mid(vals(1), h, 1) = "|" Then
                                screwCounter = screwCounter + 1
                                If screwCounter = 2 Then
                                    charat = h
                                    Exit For
                                End If
                            End If
                        Next

                        vals(1) = vals2(0) & "|" & vals2(1) & Mid(vals(1), charat)
                        aLabel.setOutXData = vals(0) & "\G#@" & vals(1)
                    End If
                Next
            End With
            ' Labels go into the list before the band's own entities, which drawVCDetails relies
            ' on. The field is then cleared so a later call does not add them a second time.
            plotting.AddRange(labelsPlotting)
        End If
        labelsPlotting = Nothing
        ' The band's entities are tagged with the driveway ID and the drawing ID, and they are
        ' always the last item added.
        Dim xdata As New clsDriveXDATA(drivewayID, newData.baseSettings.txtIDrawingID)
        plotobjects.setOutXData = xdata.makeString
        plotting.Add(plotobjects)
    End Sub

    Public Sub drawVCDetails(xoffset As Double) Implements IXsectCollect.drawVCDetails
        Dim list As New List(Of clsMyObjectCollection)
        Dim cat As New clsFrmOriginAdjustments
        ' Uses zero y offset and default origin adjustments. The last list entry is this band's
        ' own entities and is removed, so only the pending labels reach the cache; the pending
        ' labels are used up by this call.
        drawTheDataNow(0, xoffset, 0, list, False, cat)
        list.RemoveAt(list.Count - 1)
        labelscache.drawSetOutObjects(list)
    End Sub

    Public Property distanceAboveDatum As Double Implements rendaRo.IMultiPlotting.distanceAboveDatum
        Get
            ' The band reports no height above datum, and values assigned to it are discarded.
            Return 0
        End Get
        Set(value As Double)
        End Set
    End Property
    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand
    End Sub
    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand
    End Sub
    ''' <summary>
    ''' Height-difference bands and ordinary standard selections allow interpolation; offset, blank,
    ''' layer and code bands do not. Each test needs a different source, so at most one of them can
    ''' be true.
    ''' </summary>
    Public Function allowInterpolation() As Boolean
        If isOffset() Then Return False
        If isBlank() Then Return False
        If isHeightDiff() Then Return True
        If isLayer() Then Return False
        If isCode() Then Return False
        Return True
    End Function
    Public Function PlotLineWork() As Boolean
        ' Line work needs a non-profile-code source and the draw-lines flag set to "1".
        ' Height-difference, layer, offset, blank and code bands are all excluded, which leaves
        ' surface or design selections and the BYSURF and BYLINE types.
        If profilePlotCodeFound(newData.baseSettings.optDataSource) Then Return False
        If newData.baseSettings.chkDrawLines <> "1" Then Return False
        If newData.baseSettings.optDataSource = 2 Then
            If newData.baseSettings.cboAdvancedType = "HTDIFF" Or newData.baseSettings.cboAdvancedType = "BYLAY" Then Return False
        End If
        If isOffset() Then Return False
        If isBlank() Then Return False
        If isCode() Then Return False
        If isLayer() Then Return False
        Return True
    End Function

    Public Function isHeightDiff() As Boolean
        If newData.baseSettings.optDataSource = 2 Then
            If newData.baseSettings.cboAdvancedType = "HTDIFF" Then Return True
        End If
        Return False
    End Function
    Public Function isDesign() As Boolean
        ' Bracketed names such as "[DESIGN]" are reserved entries in the standard selection. The
        ' other is…() tests check for "[CODES]", "[BLANK]" and "[OFFSETS]" the same way, after
        ' UCase.
        If newData.baseSettings.optDataSource = 1 Then
            If UCase$(newData.baseSettings.cboStandardSelection) = "[DESIGN]" Then
                Return True
            End If
        End If
        Return False
    End Function
    Public Function isCode() As Boolean
        If newData.baseSettings.optDataSource = 1 Then
            If UCase$(newData.baseSettings.cboStandardSelection) = "[CODES]" Then
                Return True
            End If
        End If
        Return False
    End Function
    Public Function isBlank() As Boolean
        If newData.baseSettings.optDataSource = 1 Then
            If UCase$(newData.baseSettings.cboStandardSelection) = "[BLANK]" Then
                Return True
            End If
        End If
        Return False
    End Function
    Public Function isLayer() As Boolean
        If newData.baseSettings.optDataSource = 2 Then
            If UCase$(newData.baseSettings.cboAdvancedType) = "BYLAY" Then
                Return True
            End If
        End If
        Return False
    End Function
    Public Function isOffset() As Boolean
        If newData.baseSettings.optDataSource = 1 Then
            If UCase$(newData.baseSettings.cboStandardSelection) = "[OFFSETS]" Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>True while no section has been passed in for this chainage.</summary>
    Public Function isundefined() As Boolean
        Return section Is Nothing
    End Function
    Public Function isCSDSurface() As Boolean
        If newData.baseSettings.optDataSource = 2 Then
            If newData.baseSettings.cboAdvancedType = "BYSURF" Then Return True
        End If
        Return False
    End Function
    Dim filteredSection As clsSection1
    Dim filterApplied As Boolean
    Dim genericWorkingSection As clsSection1
    Public codeLookUp As clsMXCodePair1
    Public crossFallData As clsfrmXsectPlotXfall1
    Public xfallsettingData As clsfrmxsectplotXfalls15Data
    Public plotEngineType As modEnums.plotEngineType
    Public profileChainageOffset As Double
    Public roadName As String
    Public chainageListName As String
    Private _editDateTime As String
    Private _bandLocation As Integer
    Private _drawDownTopLeaders As Boolean
    Private cboXFALLSetting As String
    Private tempHeight As Single
    Private xfCharacterHeight As Single
    Private textLayer As String
    Private lineLayer As String
    Private fontName As String
    Private maximumslope As Double
    Private cboXFallDecimalPlaces As String
    Private cboXFallTrailingZero As String
    Private cboXFallTrailingDecimal As String


    Public Function UseCodesFromSurface() As Boolean
        ' An advanced surface band takes its codes the same way, from the road models only.
        If isCSDSurface() Then Return {"DTMROAD", "DTMMODELMANAGER", "DTMAutoModel"}.Contains(zdat.mysurface.returnSource(newData.dSUrface.cboSUrface))
        ' For a standard source, codes come from the surface only if addSUrfaceToList has found a
        ' surface number and the type is fixed as fromSurface. In that case only surfaces built
        ' from a road model give True, and XML, form-built or unknown surfaces give False. The
        ' array Contains above compares text exactly, while this Select Case follows Option
        ' Compare Text.
        If newData.baseSettings.optDataSource = 1 Then
            If newData.baseSettings.surfaceNo <> 0 Then
                If newData.baseSettings.cboTypeIsFixed = plotSectiontype.fromSurface Then
                    Dim Surfacetype As String = zdat.mysurface.returnBuiltFrom(newData.baseSettings.surfaceNo)
                    Select Case Surfacetype
                        Case "DTMXML", "DTMFORM"
                            Return False
                        Case "DTMROAD", "DTMMODELMANAGER", "DTMAutoModel"
                            Return True
                        Case Else
                            Return False
                    End Select
                End If
            End If
        End If
        Return False
    End Function
End Class
