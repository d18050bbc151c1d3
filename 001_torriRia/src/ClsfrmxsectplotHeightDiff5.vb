' Builds one band of a cross-section plot that labels levels read from the heightValues section at
' each offset, and stores its settings as a pipe-delimited string. passInSectionClasses,
' setCommonSettings, setdefaultbandheight and computeRowPositions set up the shared settings and
' the band's top and bottom Y before anything is drawn. returnOffsets registers this band's
' offsets in the shared "Global" offset dictionary of localSettings.
' plotVerticalFrameAndTextSection then formats a label for each offset, hands the positions to
' plotandcrank and adds leader lines through drawverticals, collecting everything in
' labelsPlotting. drawTheDataNow applies the sheet translation to those objects and to
' plotobjects, passes them to the caller's list and clears labelsPlotting for the next sheet.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teigha.DatabaseServices

''' <summary>
''' Most state is shared references set from outside (basicSetting, globalSettings, localSettings,
''' heightValues). The only drawing state kept between calls is labelsPlotting, which the
''' band-drawing methods fill and drawTheDataNow empties.
''' </summary>
Public Class clsfrmxsectplotHeightDiff5
    Implements IMultiPlotting

    ''' <summary>
    ''' The three styles built here are what plotandcrank receives in
    ''' plotVerticalFrameAndTextSection, so this must run first, after passInSectionClasses (for
    ''' basicSetting) and after the band height is set, because bandHeight's current value is copied
    ''' into each style.
    ''' </summary>
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles
        Dim height As Double
        ' The text height falls back to 1 when the stored height is below 0.001. For example, 0
        ' gives 1 and 2.5 stays 2.5.
        If Me.data.txtDHeight < 0.001 Then
            height = 1
        Else
            height = Me.data.txtDHeight
        End If

        textStyle = New clsPlotDrawAllItems()
        textStyle.addPlotSettings(height, Me.basicSetting.data.txtDTextAboveBelowOffset, 0.0#, Me.basicSetting.data.txtDTextStartEndOffset, bandHeight, Me.data.cboTextLayer, Me.data.cboTextFont, Me.basicSetting.data.cboBasicLineWorkLayer)

        lineOnlyStyle = New clsPlotDrawAllItems()
        Dim nothing2 As Double
        ' The line-only style has zero text height and an empty text layer and font. nothing2 is
        ' an unassigned local, so it passes 0.
        lineOnlyStyle.addPlotSettings(0.0#, 0.0#, nothing2, 0.0#, bandHeight, "", "", Me.basicSetting.data.cboBasicLineWorkLayer)
        leftTextStyle = New clsPlotDrawAllItems()
        ' The left text style uses addPlotSettingsRight and takes no line-work layer argument,
        ' unlike the other two styles.
        leftTextStyle.addPlotSettingsRight(height, Me.basicSetting.data.txtDTextAboveBelowOffset, 0.0#, Me.basicSetting.data.txtDTextStartEndOffset, bandHeight, Me.data.cboTextLayer, Me.data.cboTextFont)

    End Sub

    ''' <summary>
    ''' Builds an upper-cased signature of the two surfaces and the offset and absolute flags,
    ''' separated by Zdat.cSep. The last two flags have no separator between them, so "1" and "0"
    ''' give "10".
    ''' </summary>
    Public Sub createLastSetting()

        Me.lastSetting = Me.data.cboSurface1 & Zdat.cSep & Me.data.cboSurface2 & Zdat.cSep
        Me.lastSetting &= Me.data.chkAbsoluteVALUE & Zdat.cSep
        Me.lastSetting &= Me.data.chkDesignOffsets & Zdat.cSep
        Me.lastSetting &= Me.data.chkOffsets2NDSurface & Zdat.cSep & Me.data.chkOffsetsFirstSurface & Me.data.chkUseAllOffsets

        Me.lastSetting = UCase$(Me.lastSetting)
    End Sub
    ''' <summary>
    ''' Field 0 is FID and fields 1 to 20 are read back by breakString at the same indexes, so any
    ''' change to the order here must be mirrored there.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim outval As String
        outval = Me.FID & "|"

        outval = outval & data.cboSurface1 & "|"
        outval = outval & data.cboSurface2 & "|"

        ' Heights are written with three decimals and no leading zero. For example, 0.25 becomes
        ' ".250", which Val reads back as 0.25.
        outval = outval & Trim(Format(Val(data.txtDHeight), "########.000")) & "|"

        outval = outval & data.cboTextFont & "|"
        outval = outval & data.cboTextLayer & "|"

        outval = outval & data.chkOffsetsFirstSurface & "|"
        outval = outval & data.chkOffsets2NDSurface & "|"
        outval = outval & Me.data.chkDesignOffsets & "|"
        outval = outval & Me.data.chkAbsoluteVALUE & "|"

        outval = outval & data.txtHeading1 & "|"

        outval = outval & Trim(Format(data.txtDHeadingTextHeight, "########.000")) & "|"

        outval = outval & data.cboHeadingTextFont & "|"
        outval = outval & data.cboHeadingTextLayer & "|"
        ' Str puts a leading space before a positive number (Str(1) is " 1"), so Trim removes it
        ' before storing.
        outval = outval & Trim(Str(data.optLeaders)) & "|"

        outval = outval & Me.data.cboDecimals & "|"
        outval = outval & Me.data.chkUseAllOffsets & "|"
        outval = outval & data.txtIDrawingID & "|"
        outval = outval & data.txtHeading2 & "|"
        outval = outval & data.txtDBandHeight & "|"
        ' Units is field 20 and has no trailing separator.
        outval = outval & Me.data.cboUnits

        Return outval

    End Function

    ''' <summary>
    ''' With On Error Resume Next, a shorter string from fewer fields raises an index error on each
    ''' missing index, and that assignment is skipped. The matching data fields keep their previous
    ''' values. Field 0 (the FID) is not read.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        On Error Resume Next

        Dim vals() As String
        vals = Split(param, "|")

        Me.data.cboSurface1 = Trim(vals(1))
        Me.data.cboSurface2 = Trim(vals(2))
        ' Val reads the leading number of the text, so a blank or non-numeric field gives 0.
        data.txtDHeight = Val(vals(3))

        Me.data.cboTextFont = Trim$(vals(4))
        Me.data.cboTextLayer = Trim$(vals(5))

        Me.data.chkOffsetsFirstSurface = Trim$(vals(6))
        Me.data.chkOffsets2NDSurface = Trim$(vals(7))
        Me.data.chkDesignOffsets = Trim$(vals(8))
        Me.data.chkAbsoluteVALUE = Trim$(vals(9))

        Me.data.txtHeading1 = Trim$(vals(10))
        Me.data.txtDHeadingTextHeight = Val(vals(11))
        Me.data.cboHeadingTextFont = Trim$(vals(12))
        Me.data.cboHeadingTextLayer = Trim$(vals(13))
        Me.data.optLeaders = Val(vals(14))
        Me.data.cboDecimals = Trim$(vals(15))
        Me.data.chkUseAllOffsets = Trim$(vals(16))

        Me.data.txtIDrawingID = Val(vals(17))
        Me.data.txtHeading2 = Trim$(vals(18))

        Me.data.txtDBandHeight = Val(vals(19))
        ' Units is the only text field stored without Trim.
        Me.data.cboUnits = vals(20)

        ' A blank unit, whether read here or already held when field 20 is missing, defaults to
        ' "Metres", which is formatted by the Case Else branch in plotVerticalFrameAndTextSection.
        If Trim$(Me.data.cboUnits) = "" Then
            Me.data.cboUnits = "Metres"
        End If


    End Sub

    ''' <summary>
    ''' Check boxes are encoded as "1" and "0", the same values the chk fields of data hold and that
    ''' the rest of the class compares against.
    ''' </summary>
    Public Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String
        If chkBox.Checked Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
    ''' <summary>
    ''' Only the exact text "1" ticks the box. "", "0", "True" or anything else clears it.
    ''' </summary>
    Public Sub SetCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function
    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    ''' <summary>
    ''' Adds both surface names upper-cased and trimmed as key and value. A name already in the
    ''' list, such as the same surface chosen twice, is not added again.
    ''' </summary>
    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList
        ' return list of surfaces used
        Dim testval As String
        testval = Trim(UCase(Me.data.cboSurface1))
        If list.ContainsKey(testval) = False Then
            list.Add(testval, testval)
        End If

        testval = Trim(UCase(Me.data.cboSurface2))
        If list.ContainsKey(testval) = False Then
            list.Add(testval, testval)
        End If

    End Function


    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
    End Function


    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
        End Get
        Set(ByVal value As Double)
        End Set
    End Property

    ''' <summary>
    ''' Adds one vertical leader polyline per offset that has a maximum Y value, running from the
    ''' band edge to that level. Each leader goes into labelsPlotting for translation in
    ''' drawTheDataNow and is registered with the group's cranking at its plotted X.
    ''' </summary>
    Sub drawverticals()
        Dim y1start As Double, y2start As Double
        Dim drawlines As Boolean
        Dim vrline As clsAutocadPolyLine

        drawlines = False

        ' A top band draws leaders only if it is the first band plotted and the global top
        ' settings ask for down leaders. Any other band location draws them only if it is the last
        ' band plotted.
        If Me.bandLocation = bandLocationEnum.top Then
            If Me.firstPlotted = False Then
                Exit Sub
            End If

            If (Me.globalSettings Is Nothing = False) Then
                If Me.globalSettings.topsettings Is Nothing = False Then
                    If Me.globalSettings.topsettings.chkDrawDownLeaders = "1" Then
                        drawlines = True
                    End If
                End If
            End If
        Else
            If Me.lastPlotted = False Then
                Exit Sub
            End If
        End If


        Dim profileplotting As clsOffsetGroup
        profileplotting = localSettings.plotOffsetsSearchSortedDict("", 0)
        Dim crked As Double

        If labelsPlotting Is Nothing = True Then
            labelsPlotting = New List(Of clsMyObjectCollection)
        End If

        Dim pd As clsPlotLayers21ItemKey
        Dim DriveXDATA As clsGeneralCranky0
        Dim listoverall As List(Of clsMyObjectCollection)

        Dim obj As clsMyObjectCollection
        Dim strData As String

        pd = New clsPlotLayers21ItemKey()
        pd.chainage = Me.localSettings.chainage
        ' pd is reused for every offset, and only its offset changes. Its makestring result is
        ' copied into strData before the next iteration changes it.
        pd.entityHandle = "L"
        pd.rowID = data.txtIDrawingID

        For Each Tempval In profileplotting.offsetGroup
            ' Positions whose actualMaxYValue is -1.0E+29 or lower are skipped, so no leader is
            ' drawn where there is no level.
            If Tempval.Value.actualMaxYValue > -1.0E+29 Then

                If bandLocation = bandLocationEnum.top Then
                    If drawlines = True Then
                        ' Max keeps each cranking step at least 0.001 below the band even if the
                        ' setting is zero or negative. For example, a setting of 0 gives y1start =
                        ' bottomLineY - 0.001.
                        y1start = bottomLineY - System.Math.Max(0.001, Me.basicSetting.data.txtDCrankingDistance1)
                        y2start = bottomLineY - System.Math.Max(0.001, Me.basicSetting.data.txtdCrankingDistance2)
                        crked = plotmm(Tempval.Value.actualChainage, 0.0, 0.0, Me.globalSettings.scalex)
                        pd.offset = Tempval.Value.actualChainage

                        ' The top-band XData ends with "T" after an empty field. The bottom-band
                        ' version below leaves that field off.
                        strData = "LR-XB|" & data.txtIDrawingID & "|" & pd.makestring() & "||T"

                        vrline = New clsAutocadPolyLine()
                        vrline.addNextPoint(crked, bottomLineY)
                        vrline.addNextPoint(crked, y1start)
                        vrline.addNextPoint(crked, y2start)
                        ' The last vertex is the plotted height of the offset's maximum Y, using
                        ' the local top line position, the world datum and the global Y scale.
                        vrline.addNextPoint(crked, plotmm(Tempval.Value.actualMaxYValue, Me.localSettings.positionOfTopLine, Me.localSettings.datumlevelWorld, Me.globalSettings.scaley))

                        vrline.polyLineLayer = basicSetting.data.cboBasicLineWorkLayer

                        obj = New clsMyObjectCollection()
                        obj.updatePolyLines = True
                        obj.polylines.Add(vrline)
                        obj.setOutXData = strData

                        ' Each leader gets its own one-item list, so addPlotGroup registers one
                        ' object per plotted X.
                        listoverall = New List(Of clsMyObjectCollection)
                        listoverall.Add(obj)
                        labelsPlotting.Add(obj)

                        profileplotting.cranking.addPlotGroup(crked, listoverall, False, 1)

                    Else
                        ' don't draw anything 
                    End If

                Else
                    ' For bands that are not at the top, the leader starts at the band's top line
                    ' and the cranking steps go upward, each at least 0.001.
                    y1start = topLineY + System.Math.Max(0.001, Me.basicSetting.data.txtDCrankingDistance1)
                    y2start = topLineY + System.Math.Max(0.001, Me.basicSetting.data.txtdCrankingDistance2)
                    crked = plotmm(Tempval.Value.actualChainage, 0.0, 0.0, Me.globalSettings.scalex)
                    pd.offset = Tempval.Value.actualChainage

                    strData = "LR-XB|" & data.txtIDrawingID & "|" & pd.makestring() & "||"

                    vrline = New clsAutocadPolyLine()
                    vrline.addNextPoint(crked, topLineY)
                    vrline.addNextPoint(crked, y1start)
                    vrline.addNextPoint(crked, y2start)
                    vrline.addNextPoint(crked, plotmm(Tempval.Value.actualMaxYValue, Me.localSettings.positionOfTopLine, Me.localSettings.datumlevelWorld, Me.globalSettings.scaley))

                    vrline.polyLineLayer = basicSetting.data.cboBasicLineWorkLayer

                    obj = New clsMyObjectCollection()
                    obj.updatePolyLines = True
                    obj.polylines.Add(vrline)
                    obj.setOutXData = strData

                    listoverall = New List(Of clsMyObjectCollection)

                    listoverall.Add(obj)
                    labelsPlotting.Add(obj)

                    profileplotting.cranking.addPlotGroup(crked, listoverall, False, 1)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' The translation is the sum of the corner offset, the page offset, the caller's offset and
    ''' the sheet's left corner. For example, 10 + 5 + 100 + 2 gives xTrans = 117. The same
    ''' translation is applied to plotobjects and to every collected label.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawtitleblock As Boolean, ByVal cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

        Dim DriveXDATA As clsDriveXDATA

        Dim mc1 As clsFrmOriginAdjustments
        mc1 = cornerAdjustments
        plotobjects.xTrans = mc1.xCornerOffset + mc1.xPageOffset + xoffset + localSettings.sheetforxy.xleft
        plotobjects.yTrans = mc1.yCornerOffset + mc1.yPageOffset + yoffset + localSettings.sheetforxy.yleft
        mc1 = Nothing

        If labelsPlotting Is Nothing = False Then
            Dim mc2 As clsFrmOriginAdjustments = cornerAdjustments


            For Each obj As clsMyObjectCollection In labelsPlotting
                obj.xTrans = mc2.xCornerOffset + mc2.xPageOffset + xoffset + localSettings.sheetforxy.xleft
                obj.yTrans = mc2.yCornerOffset + mc2.yPageOffset + yoffset + localSettings.sheetforxy.yleft
            Next
            mc2 = Nothing

            ' Labels are appended before plotobjects, so they come earlier in the caller's list.
            plotting.AddRange(labelsPlotting)
        End If
        ' Clearing labelsPlotting stops a later call from adding the same labels twice. The next
        ' band-drawing pass creates a new list.
        labelsPlotting = Nothing

        DriveXDATA = New clsDriveXDATA(drivewayID, CInt(Me.data.txtIDrawingID))

        ' plotobjects is tagged with XData made from the caller's driveway ID and this item's
        ' drawing ID.
        Me.plotobjects.setOutXData = DriveXDATA.makeString()
        plotting.Add(plotobjects)
    End Sub

    ''' <summary>
    ''' This fixed identifier is written as field 0 by makeString.
    ''' </summary>
    Public ReadOnly Property FID() As String Implements IMultiPlotting.FID
        Get
            Return "sectionPlotHtDiff5"
        End Get
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS


    End Sub


    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    ''' <summary>
    ''' The trailing space is part of the returned title.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Return "Height Differences "
    End Function

    Public Sub maximumYatChainagePositions(ByVal position As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions
    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame


    End Sub


    ''' <summary>
    ''' Draws the heading text and the horizontal frame for this band into plotobjects, so they are
    ''' translated and output with it in drawTheDataNow. setCommonSettings must already have
    ''' supplied basicSettingsProfile, because its maximum X is read here.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
        ' plot the horizontal frame etc
        If Me.plottedInBands = False Then
            Exit Sub
        End If

        Dim plotheadingvalues As New clsProfilePlotHeadingValues

        With plotheadingvalues
            .headingWidth = headingWidth
            .headingCLearance = headingCLearance
            .cboHeadingLayer = Me.data.cboHeadingTextLayer
            .cboHeadingStyle = Me.data.cboHeadingTextFont
            .bottomLineY = bottomLineY
            .topLineY = topLineY
            .plotobjects = plotobjects

            ._MaxXValue = basicSettingsProfile.maximumXValuePlotted
            ._lastPlotted = Me._lastPlotted
            .txtSHeadingLine1 = Me.data.txtHeading1
            .txtSHeadingLine2 = Me.data.txtHeading2
            ._bandHeight = Me._bandHeight
            .txtDHeadingHeight = Me.data.txtDHeadingTextHeight
            .cboLineWorkLayer = Me.basicSetting.data.cboBasicLineWorkLayer
            ' The frame spans the plotted left and right limits of the text area from
            ' localSettings.
            .leftxoffset = Me.localSettings.xleftDrawText.plotted
            .rightXOffset = Me.localSettings.xrightDrawText.plotted
        End With

        ' Without global settings, the heading and frame are drawn with no headings setting and no
        ' top settings.
        If Me.globalSettings Is Nothing = False Then
            modSectionProfileDrawing.drawHeadingAndFrame(plotheadingvalues, Me.globalSettings.headingsSetting, Me.localSettings.rowNum, Me.localSettings.columnNum, Me.globalSettings.topsettings)
        Else
            modSectionProfileDrawing.drawHeadingAndFrame(plotheadingvalues, Nothing, Me.localSettings.rowNum, Me.localSettings.columnNum, Nothing)
        End If


    End Sub


    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub


    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine


    End Sub


    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub


    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand


    End Sub


    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
    End Sub

    ''' <summary>
    ''' For each offset in the shared "Global" group, this builds the label text from heightValues
    ''' and sets the position's plot mode. It then calls plotandcrank to lay everything out into
    ''' labelsPlotting, and finally adds the leaders.
    ''' </summary>
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
        ' plot the vertical frame before each surface level, chainage is plottedroutinely

        ' actual data is inserted into the appropriate
        ' row and column

        If Me.plottedInBands = False Then
            Exit Sub
        End If

        ' When bands are omitted, setdefaultbandheight makes the band height 0, which also ends
        ' here.
        If Me.bandHeight < 0.001 Then
            Exit Sub
        End If

        ' can we plot anything
        If Me.plottedInBands = False Then
            Exit Sub
        End If

        If Me.bandHeight < 0.001 Then
            Exit Sub
        End If


        ' get a list of offsets to plot
        Dim profOffsets As clsOffsetGroup
        profOffsets = Me.localSettings.plotOffsetsSearchSortedDict("Global", 1)

        Dim position As clsfrmprofilePlotChainagePosition


        Dim allvalues As New List(Of clsfrmprofilePlotChainagePosition)
        ' Capacity is preset to the group size plus one before the positions are copied into a
        ' list.
        allvalues.Capacity = profOffsets.offsetGroup.Count + 1


        For Each value As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In profOffsets.offsetGroup
            allvalues.Add(value.Value)
        Next

        ' now we have all values we are going to plot get the vertical plotting for each one
        Dim decimals As Integer
        ' Val of a blank decimals setting gives 0 decimals.
        decimals = Val(data.cboDecimals)

        If Me.labelsPlotting Is Nothing = True Then
            labelsPlotting = New List(Of clsMyObjectCollection)
        End If

        Dim sectionPlotList As List(Of clsMyObjectCollection)
        sectionPlotList = New List(Of clsMyObjectCollection)

        Dim driveID As Integer

        driveID = Me.data.txtIDrawingID
        Dim surface As clsSection1

        surface = heightValues

        If Me.bandHeight > 0.001 Then
            For Each position In allvalues

                ' Each position's previous text is cleared first, so positions outside the text
                ' range end up as line only with nothing to draw.
                position.toplot.Clear()
                position.plotmode = whatToPlot.plotlineonly

                ' Only positions that pass inBetweenWithTolerance against the left and right text
                ' limits in world units, with 0.001 tolerance, get a label.
                If inBetweenWithTolerance(position.actualChainage, Me.localSettings.xleftDrawText.world, Me.localSettings.xrightDrawText.world, 0.001) Then

                    Dim myheight As Double
                    Dim ocode As Integer
                    ' If the lookup fails, ocode is forced to 0. A found level with ocode 0 is
                    ' treated the same way, so the position gets an empty label.
                    If surface.FindLevelOnSection(position.actualChainage, myheight, ocode) Then
                    Else
                        ocode = 0
                    End If


                    Dim textval As String
                    If ocode = 0 Then
                        ' An empty label is still added below, so the position keeps its text slot
                        ' and its plot mode but shows nothing.
                        textval = ""

                    Else
                        ' This flag only changes the metres output. For example, -0.125 is
                        ' formatted as 0.125.
                        If data.chkAbsoluteVALUE = "1" Then
                            myheight = System.Math.Abs(myheight)
                        End If

                        Dim jj As Integer
                        ' Under Option Compare Text this match ignores case, so "MM" and "Cm" also
                        ' match. Any other unit, including the default "Metres", goes to Case Else
                        ' and uses cboDecimals.
                        Select Case Me.data.cboUnits
                            Case "mm"
                                Try
                                    ' Both mm and cm output use the absolute value, so they never
                                    ' show a sign, whatever chkAbsoluteVALUE holds. For example,
                                    ' 0.1237 m gives 0.1237 * 1000 = 123.7, and CInt
                                    ' turns that into 124. If the scaled value is too large for
                                    ' Integer, CInt throws and the text falls back to metres with
                                    ' the chosen decimals, prefixed by "* ".
                                    jj = CInt(System.Math.Abs(myheight) * 1000.0)
                                    textval = Trim(myUtility.fPbFormat(jj, 10, -1))
                                Catch ex As Exception
                                    ' something wrong 
                                    textval = "* " & Trim(myUtility.fPbFormat(myheight, 12, decimals))
                                End Try

                            Case "cm"
                                Try
                                    ' For example, 0.1237 m gives 0.1237 * 100 = 12.37,
                                    ' which shows as 12. The same overflow fallback as for mm
                                    ' applies.
                                    jj = CInt(System.Math.Abs(myheight) * 100.0)
                                    textval = Trim(myUtility.fPbFormat(jj, 10, -1))
                                Catch ex As Exception
                                    ' something wrong 
                                    textval = "* " & Trim(myUtility.fPbFormat(myheight, 12, decimals))
                                End Try


                            Case Else
                                textval = Trim(myUtility.fPbFormat(myheight, 12, decimals))
                        End Select

                    End If
                    ' The label text is wrapped in a clsTextAndSet and becomes the only entry in
                    ' the position's toplot list.
                    Dim aLevel As New clsTextAndSet(textval, "T", "S")
                    position.toplot.Add(aLevel)
                    ' A position within 0.001 of the left text limit is marked as the first
                    ' column. For example, with the limit at -10.0, an offset of -10.0004 gets
                    ' plotlinetextFirst.
                    If Math.Abs(position.actualChainage - Me.localSettings.xleftDrawText.world) < 0.001 Then
                        position.plotmode = whatToPlot.plotlinetextFirst
                    Else
                        position.plotmode = whatToPlot.plotlinetextnormal
                    End If
                End If

            Next

            ' plotandcrank receives both band edges, the three styles from
            ' createDefaultLabelStyles, the crank distance and the prepared positions, and adds
            ' its output to labelsPlotting.
            plotandcrank("Global", topLineY, bottomLineY, labelsPlotting, basicSetting, globalSettings, localSettings, data.txtIDrawingID, labelscache, leftTextStyle, lineOnlyStyle, textStyle, data.txtdCrankDistance, "Default", allvalues, 0.0)
        End If
        ' Leaders are added after the labels and go into the same labelsPlotting list.
        drawverticals()

    End Sub


    ''' <summary>
    ''' Writes one vertical text per section point whose offset is a key in the sorted offset
    ''' dictionary, and places it at that position's cranked X. The text is rotated π/2 radians and
    ''' right-justified at topLineY less the start offset, so it reads upward and ends at that
    ''' point.
    ''' </summary>
    Private Sub plotstuff(ByVal asection As clsSection1)
        If asection Is Nothing = True Then
            Exit Sub
        End If

        Dim x As Double

        Dim cPt As Integer
        Dim xi As clsAutocadLine
        Dim decimals As Integer
        decimals = Val(data.cboDecimals)

        Dim plotted1st As Boolean
        Dim strkey As String

        Dim firstOffset As Double = 0.0
        ' Takes the first entry of the sorted dictionary. If the dictionary is empty, firstOffset
        ' stays 0.
        For Each bb In localSettings.plotOffsetsSearchSortedDict()
            firstOffset = bb.Value.actualChainage
            Exit For
        Next

        ' Section points are indexed from 1 to ptCount. Only the first point can get the
        ' first-column placement, because plotted1st is reset at the end of every iteration.
        If Math.Abs(firstOffset - asection.xsectCLS(1).offsetQZ) < 0.001 Then
            plotted1st = True
        Else
            plotted1st = False
        End If
        For cPt = 1 To asection.ptCount
            strkey = clsACW.makeProfileKey(asection.xsectCLS(cPt).offsetQZ)
            If localSettings.plotOffsetsSearchSortedDict().ContainsKey(strkey) Then
                Dim item As clsfrmprofilePlotChainagePosition

                item = localSettings.plotOffsetsSearchSortedDict(strkey)


                Dim cText As New clsAutocadText
                ' The first-column text sits to the right of the position and is aligned by its
                ' top. All other text sits to the left and is aligned by its baseline.
                If plotted1st = True Then
                    cText.x = item.crankedScalePosition + basicSetting.data.txtDTextAboveBelowOffset
                    cText.verticalMode = TextVerticalMode.TextTop
                Else
                    cText.x = item.crankedScalePosition - basicSetting.data.txtDTextAboveBelowOffset
                    cText.verticalMode = TextVerticalMode.TextBase
                End If


                cText.y = topLineY - basicSetting.data.txtDTextStartEndOffset

                x = asection.xsectCLS(cPt).levelQZ

                cText.text = Trim(myUtility.fPbFormat(x, 10, decimals))
                cText.textSize = data.txtDHeight
                cText.textAngle = 1.570796326794895
                cText.textStyle = Me.data.cboTextFont
                cText.textLayer = Me.data.cboTextLayer
                cText.horizontalMode = TextHorizontalMode.TextRight
                Me.plotobjects.text.Add(cText)

            End If
            plotted1st = False
        Next

    End Sub

    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

    End Function


    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function


    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    ''' <summary>
    ''' This list is rebuilt on every call to returnOffsets and holds this band's candidate
    ''' positions before they are merged into the shared dictionary.
    ''' </summary>
    Private localOffsetList As List(Of clsfrmprofilePlotChainagePosition)

    ''' <summary>
    ''' Collects the heightValues points inside the text range and adds positions at the right and
    ''' left limits if they are not already present. It then merges everything into the "Global"
    ''' sorted dictionary of localSettings, which plotVerticalFrameAndTextSection later reads back.
    ''' </summary>
    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

        Dim position As clsfrmprofilePlotChainagePosition
        Dim priority As Integer = 0
        localOffsetList = New List(Of clsfrmprofilePlotChainagePosition)

        For k As Integer = 1 To heightValues.ptCount
            If inBetweenWithTolerance(heightValues.xsectCLS(k).offsetQZ, localSettings.xleftDrawText.world, localSettings.xrightDrawText.world, 0.001) Then
                position = New clsfrmprofilePlotChainagePosition(CInt(data.txtIDrawingID))
                position.actualChainage = heightValues.xsectCLS(k).offsetQZ




                ' Both branches assign 0, because the local priority is 0.
                If Math.Abs(position.actualChainage) < 0.001 Then
                    position.priority = priority
                Else
                    position.priority = 0
                End If


                localOffsetList.Add(position)

            End If
        Next
        ' If no point lies in the text range, nothing is added, not even the end positions.
        Dim ending As Integer = localOffsetList.Count - 1
        If ending < 0 Then
            Exit Sub
        End If
        Dim posEnd As clsfrmprofilePlotChainagePosition
        ' An end position is added when the last collected point is more than 0.001 from the right
        ' limit. For example, with the limit at 15 and the last point at 14.2, a position at 15 is
        ' added. The left end is appended after it, so the list is not in offset order. The sorted
        ' dictionary orders the positions by key.
        If Math.Abs(localOffsetList(ending).actualChainage - localSettings.xrightDrawText.world) > 0.001 Then
            ' add in last position
            posEnd = New clsfrmprofilePlotChainagePosition(-9)
            posEnd.actualChainage = localSettings.xrightDrawText.world
            posEnd.priority = priority
            localOffsetList.Add(posEnd)

        End If

        If Math.Abs(localOffsetList(0).actualChainage - localSettings.xleftDrawText.world) > 0.001 Then
            ' add in first position
            posEnd = New clsfrmprofilePlotChainagePosition(-9)
            posEnd.actualChainage = localSettings.xleftDrawText.world
            posEnd.priority = priority
            localOffsetList.Add(posEnd)

        End If


        Dim posdict As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        posdict = localSettings.plotOffsetsSearchSortedDict("Global", True)
        Dim key As String

        ' Priority 10 positions are merged before priority 0 ones. A key already in the
        ' dictionary, from another band or an earlier pass, is never replaced.
        For Each posVal In localOffsetList
            If posVal.priority = 10 Then
                key = posVal.makeKey()
                If posdict.ContainsKey(key) = False Then
                    posdict.Add(key, posVal)
                End If
            End If
        Next

        For Each posVal In localOffsetList
            If posVal.priority = 0 Then
                key = posVal.makeKey()
                If posdict.ContainsKey(key) = False Then
                    posdict.Add(key, posVal)
                End If
            End If
        Next


    End Sub

    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

        Return 0.0

    End Function


    ''' <summary>
    ''' The incoming position is returned unchanged, so this band takes no space in that layout
    ''' pass.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function

    ''' <summary>
    ''' Stores the shared settings references. Every method that reads basicSetting, globalSettings
    ''' or localSettings depends on this having been called. sectionlist is not kept.
    ''' </summary>
    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        Me.globalSettings = xsectGlobals
        Me.localSettings = xsectlocal
        Me.basicSetting = formBasics
    End Sub


    Private headingWidth As Double
    Private basicSettingsProfile As clsFrmProfilePlotCommonData
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' bottomLineY and topLineY are the band's lower and upper edges in plot units. They are set
    ''' through RowPositionBottom, RowPositionTop and computeRowPositions.
    ''' </summary>
    Private bottomLineY, topLineY, datum As Double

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

    Public plotobjects As clsMyObjectCollection


    Private headingCLearance As Double
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean

    Public section As clsSection2
    Public basicSetting As clsfrmProfBasics
    Public globalSettings As clsXsectGlobals1
    Public localSettings As clsXsectLocal2
    ''' <summary>
    ''' Filled by plotVerticalFrameAndTextSection and drawverticals, and handed over and reset to
    ''' Nothing by drawTheDataNow.
    ''' </summary>
    Private labelsPlotting As List(Of clsMyObjectCollection)


    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight

        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property


    ''' <summary>
    ''' The top edge is the bottom edge plus the band height, or equal to it when the band is under
    ''' 0.002. For example, a bottom of 50 and a band of 12 give a top of 62. The bottom edge must
    ''' be set first.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If

    End Sub


    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        Me.basicSettingsProfile = commonSettings

    End Sub

    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get

            Return Me.data.txtIDrawingID
        End Get
        Set(ByVal Value As Integer)
            Me.data.txtIDrawingID = Value
        End Set
    End Property


    ''' <summary>
    ''' Omitted bands give 0. Otherwise this item's own band height is used if it is at least
    ''' 0.0001, and the caller's default is used if not. For example, an own height of 0 with a
    ''' default of 10 gives 10, and an own height of 8 gives 8.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

        If Me.basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0.0
        Else
            If Me.data.txtDBandHeight < 0.0001 Then
                _bandHeight = bandHeight
            Else
                _bandHeight = Me.data.txtDBandHeight
            End If
        End If

    End Sub
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

        Dim lenH1, lenH2 As Double, nothing3 As Double
        Dim nothing4 As Double


        ' The heading width is the wider of the two measured heading lines. A line that is blank,
        ' or a text height of 0.001 or less, contributes 0. Omitted bands give a width of 0.
        If Me.basicSetting.data.chkOmitBands = "1" Then
            Me.headingWidth = 0.0
        Else
            If Trim(Me.data.txtHeading1) <> "" And Me.data.txtDHeadingTextHeight > 0.001 Then
                clsACW.textSize(Me.data.txtHeading1, Me.data.cboHeadingTextFont, Me.data.txtDHeadingTextHeight, nothing3, nothing4)
                lenH1 = nothing3
            End If

            If Trim(Me.data.txtHeading2) <> "" And Me.data.txtDHeadingTextHeight > 0.001 Then
                clsACW.textSize(Me.data.txtHeading2, Me.data.cboHeadingTextFont, Me.data.txtDHeadingTextHeight, lenH2, nothing4)
            End If

            Me.headingWidth = System.Math.Max(lenH1, lenH2)
        End If
    End Sub


    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return Me.headingWidth
        End Get
        Set(ByVal Value As Double)
            Me.headingWidth = Value
        End Set
    End Property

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
    ''' Bands are plotted unless chkOmitBands is exactly "1".
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            If Me.basicSetting.data.chkOmitBands = "1" Then

                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Creates the settings holder that breakString and makeString use, and the object collection
    ''' that collects this band's headings and frame and is flagged to update lines and text.
    ''' </summary>
    Public Sub New()
        data = New clsfrmxsectplotHeightDiff5Data()
        Me.plotobjects = New clsMyObjectCollection

        Me.plotobjects.updateLines = True
        Me.plotobjects.updateText = True

        Me.headingCLearance = profilePlotHeadingClearance
    End Sub

    Private _CurrentUsage As String
    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        ' for models
        Get
            Return _CurrentUsage

        End Get
        Set(ByVal value As String)
            _CurrentUsage = value
        End Set
    End Property

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
    End Function

    Private _editDateTime As String
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(ByVal value As String)
            _editDateTime = value
        End Set
    End Property

    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    Private _bandLocation As Integer
    ''' <summary>
    ''' drawverticals compares this with bandLocationEnum.top to choose the leader direction and the
    ''' firstPlotted or lastPlotted rule.
    ''' </summary>
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get

            Return _bandLocation
        End Get
        Set(ByVal iBand As Integer)
            _bandLocation = iBand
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
    ''' <summary>
    ''' drawverticals decides on top-band leaders from globalSettings.topsettings, not from this
    ''' property.
    ''' </summary>
    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders

        End Get
        Set(ByVal value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property


    Public Function isActive() As Integer Implements IMultiPlotting.isActive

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

    ''' <summary>
    ''' Holds the stored settings. Its txtIDrawingID is also used as the drawing ID in XData and in
    ''' the offset positions.
    ''' </summary>
    Public data As clsfrmxsectplotHeightDiff5Data

    Public lastSetting As String
    Public surface1List As List(Of clsSection1), surface2List As List(Of clsSection1)
    Public surface1 As clsFrmXsectPlotWidthsCalcs, surface2 As clsFrmXsectPlotWidthsCalcs
    Public storedSection As clsSectionWidth
    Public counterlocation As Integer


    Public htSections As List(Of clsSection1)
    Public surf1ForOffsets As clsSection1, surf2ForOffsets As clsSection1
    ''' <summary>
    ''' The section whose offsets and levels drive this band. It must be set before returnOffsets or
    ''' plotVerticalFrameAndTextSection runs.
    ''' </summary>
    Public heightValues As clsSection1

    Public lineOnlyStyle As clsPlotDrawAllItems
    Public textStyle As clsPlotDrawAllItems
    Public leftTextStyle As clsPlotDrawAllItems
    ''' <summary>
    ''' Passed to plotandcrank together with labelsPlotting.
    ''' </summary>
    Public labelscache As clsAutocadEntities

    Public currentSetting As String
    Public surface1Setting As String, surface2Setting As String


    Public dsSUrface1 As Dictionary(Of String, Object), dsSUrface2 As Dictionary(Of String, Object)
    Public dsHtDiff As Dictionary(Of String, clsHtDiffSections)

    Public Sub setUpClone(ByVal dataEntryObject As IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
    End Function
End Class
