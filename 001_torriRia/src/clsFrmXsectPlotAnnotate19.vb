' Draws dimension-style annotations on a cross-section plot and acts as one IMultiPlotting plot
' item. Each label spec in globalSettings names two codes; the code finds both on the design
' section, draws a horizontal line with arrows and end bars between them, and labels it with the
' horizontal distance, the crossfall percentage, or both. passInSectionClasses supplies the
' section and settings objects. returnMaxMinVals must run before plotHeadingsAndHorFrameSection:
' it sets the shared spacing fields, yStartPlotting and addAnnotation, and the plot method exits
' while addAnnotation is False. drawTheDataNow then moves the filled plotobjects collection onto
' the page and hands it on; breakString and makeString persist the user settings as a
' pipe-delimited string, and Option Compare Text makes this file's string comparisons
' case-insensitive.
Option Compare Text
#Region "Imports"
#End Region
Public Class clsFrmXsectPlotAnnotate19
    Implements IMultiPlotting

#Region "Declarations"

    ''' <summary>
    ''' Set to zero by computeHeadingTextWidth and exposed through HeadingTextWidthValue.
    ''' </summary>
    Private headingWidth As Double

    ''' <summary>
    ''' Stored by setCommonSettings.
    ''' </summary>
    Private basicSettingsProfile As clsFrmProfilePlotCommonData

    ''' <summary>
    ''' Height of band for plotting
    ''' </summary>
    ''' <remarks></remarks>
    Private _bandHeight As Double

    ''' <summary>
    ''' Level value in model units for vertical frame
    ''' </summary>
    ''' <remarks></remarks>
    Private _datumLevel As Double

    ''' <summary>
    ''' Y coordinate value at bottom to use and output at the end
    ''' </summary>
    ''' <remarks></remarks>
    Private bottomLineY As Double

    ''' <summary>
    ''' Y coordinate value at top to use and output at the end
    ''' </summary>
    ''' <remarks></remarks>
    Private topLineY As Double

    ''' <summary>
    ''' Variable to hold datum level application is based upon
    ''' </summary>
    ''' <remarks></remarks>
    Private datum As Double

    ''' <summary>
    ''' List of annotations applicable to this section
    ''' </summary>
    ''' <remarks></remarks>
    Public annotateList As List(Of clsfrmXsectPlotXfall1)

    Public lastannotatelistSettings As String

    ''' <summary>
    ''' Must be set before this item can plot. Outside the first grid cell, an empty differences
    ''' collection also stops both returnMaxMinVals and the plot method.
    ''' </summary>
    Public annotateData As clsfrmXsectPlotXfall1

    ''' <summary>
    ''' Collection of plottable objects
    ''' </summary>
    ''' <remarks></remarks>
    Public plotobjects As clsMyObjectCollection

    ''' <summary>
    ''' Clearance between side of ta band and a heading by gap between frame lines
    ''' </summary>
    ''' <remarks></remarks>
    Private headingCLearance As Double

    ''' <summary>
    ''' Boolean value to show that this profile has been used up in terms of headings
    ''' </summary>
    ''' <remarks></remarks>
    Private _firstPlotted As Boolean


    ''' <summary>
    ''' Backing field for lastPlotted.
    ''' </summary>
    Private _lastPlotted As Boolean


    ''' <summary>
    ''' Assigned in passInSectionClasses. Its design part supplies the positions of the left and
    ''' right codes (findCODE). Its design and existing parts both supply levels
    ''' (FindLevelOnSection).
    ''' </summary>
    Public section As clsSection2

    Public basicSetting As clsfrmProfBasics

    ''' <summary>
    ''' Supplies LabelSpecData (read from index 1 upward), the x and y scales, decimal settings,
    ''' highLineNo and the optional xfallAdjustment used when a label doesn't fit.
    ''' </summary>
    Public globalSettings As clsXsectGlobals1

    ''' <summary>
    ''' Supplies the top-line position, the world datum level, the grid cell (columnNum and rowNum)
    ''' and the sheet origin used in drawTheDataNow.
    ''' </summary>
    Public localSettings As clsXsectLocal2


    ''' <summary>
    ''' User settings that makeString writes out and breakString reads back.
    ''' </summary>
    Public data As clsFrmXsectPlotAnnotate19Data

    Private _CurrentUsage As String

    Private _editDateTime As String

#End Region

#Region "IMultiPlotting"

    ''' <summary>
    ''' Empty body, so the call returns False, the default for Boolean. Other empty Boolean
    ''' functions here likewise return False, and the empty Integer functions return 0.
    ''' </summary>
    Public Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Public Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Public Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Public Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    ''' <summary>
    ''' bits(0) holds the FID that makeString writes first, so the fields start at index 1. A string
    ''' with fewer than eight pieces raises an index error. For
    ''' "sectionPlotAnnotation19|A|P|L1|L2|S|2.5|4|" this gives cboSelPlotSectionAnnotate "A",
    ''' heading height 2.5 and drawing ID 4.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim bits() As String = Split(param, "|")
        With data
            .cboSelPlotSectionAnnotate = Trim(bits(1))

            .cboSelPlotAnnotatePosition = Trim(bits(2))

            .cboLineLayer = Trim(bits(3))
            .cboHeadingLayer = Trim(bits(4))

            .cboHeadingStyle = Trim(bits(5))
            ' Val always reads "." as the decimal point, which matches the invariant-culture text
            ' makeString writes. Non-numeric text becomes 0.
            .txtDHeadingHeight = Val(bits(6))
            .txtIDrawingID = Val(bits(7))
        End With

    End Sub

    ''' <summary>
    ''' Get returns 0 and Set discards the value.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
        End Get
        Set(ByVal value As Double)
        End Set
    End Property

    ''' <summary>
    ''' All drawing coordinates stay relative. Here the translation is the sum of the corner offset,
    ''' the page offset, the caller's offset and the sheet origin, on each axis.
    ''' </summary>
    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawtitleblock As Boolean, ByVal cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim nextLine As Integer


        With cornerAdjustments
            plotobjects.xTrans = .xCornerOffset + .xPageOffset + xoffset + localSettings.sheetforxy.xleft
            plotobjects.yTrans = .yCornerOffset + .yPageOffset + yoffset + localSettings.sheetforxy.yleft
        End With

        ' Tags the collection with extended data built from the driveway ID and the stored drawing
        ' ID.
        Dim xdat As New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = xdat.makeString()
        ' Appends this item's single plotobjects collection, so everything drawn earlier into it
        ' goes out together.
        plotting.Add(plotobjects)

    End Sub

    ''' <summary>
    ''' Type key that makeString writes as the first field of the persisted string.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "sectionPlotAnnotation19"
        End Get
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Return "Annotations " & Me.data.cboSelPlotSectionAnnotate
    End Function

    ''' <summary>
    ''' Writes the FID and then seven fields, each followed by "|", in the order breakString reads
    ''' them back.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim res As String = FID & "|"
        With Me
            res = res & .data.cboSelPlotSectionAnnotate & "|"
            res = res & .data.cboSelPlotAnnotatePosition & "|"
            res = res & .data.cboLineLayer & "|"
            res = res & .data.cboHeadingLayer & "|"
            res = res & .data.cboHeadingStyle & "|"
            ' Invariant culture keeps "." as the decimal separator whatever the machine locale, so
            ' breakString's Val can parse it.
            res = res & .data.txtDHeadingHeight.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
            res = res & .data.txtIDrawingID & "|"
        End With
        Return res
    End Function

    Public Sub maximumYatChainagePositions(ByVal position As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub

    ''' <summary>
    ''' These fields are set by returnMaxMinVals and read by plotHeadingsAndHorFrameSection, so that
    ''' call order matters. highlinelevel is the plotted top of the annotation stack;
    ''' textLenModifier scales measured text widths and is set to 1.
    ''' </summary>
    Private highlinelevel As Double, textLenModifier As Double
    ''' <summary>
    ''' Spacing distances from zdat.myU.Value and the level that the annotation stack is measured
    ''' from.
    ''' </summary>
    Private plot2_5mm, plot10mm, annotateLevel As Double
    Private plot5mm As Double
    ''' <summary>
    ''' Gap between a dimension line and its text, taken from the plot clearance settings.
    ''' </summary>
    Private plot0_5mm As Double
    Private startY, yoffset As Double
    ''' <summary>
    ''' Plotted y of the first annotation line (lineNo 1). Each later line sits one plot10mm higher.
    ''' </summary>
    Private yStartPlotting As Double
    ''' <summary>
    ''' Cleared at the start of returnMaxMinVals and set True only on its success path.
    ''' </summary>
    Private addAnnotation As Boolean

    ''' <summary>
    ''' Draws one dimension per label-spec entry, stacking the entries on up to ten lines above
    ''' yStartPlotting. It relies on the spacing fields and yStartPlotting left by a successful
    ''' returnMaxMinVals.
    ''' </summary>
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection


        If Trim(data.cboSelPlotSectionAnnotate) = "" Then Exit Sub

        ' An upper bound of 0 means only the unused index 0 exists, because the loop below starts
        ' at 1.
        If UBound(globalSettings.LabelSpecData) = 0 Then Exit Sub


        If annotateData Is Nothing Then Exit Sub

        If addAnnotation = False Then Exit Sub

        textLenModifier = 1

        If Trim(data.cboSelPlotSectionAnnotate) = "" Then Exit Sub

        If UBound(globalSettings.LabelSpecData) = 0 Then Exit Sub

        ' The first grid cell (column 1, row 1) always goes on. Any other cell needs at least one
        ' entry in annotateData.differences.
        If localSettings.columnNum = 1 And localSettings.rowNum = 1 Then

        Else

            If annotateData.differences.Count = 0 Then
                Exit Sub
            End If
        End If

        Dim leftx As Double, rightx As Double
        Dim lefty As Double, righty As Double, level As Double
        Dim leftCode As String, rightCode As String
        Dim plottedLeftX As Double, plottedRightX As Double
        Dim newtex As String
        Dim i As Integer, ok As Boolean, heightReduction As Double
        Dim elev(2) As Double
        Dim levelChain As Double, deltaxbit As Double
        Dim invert As Boolean
        Dim deltaybit As Double
        Dim differences As Integer
        Dim fallpc As Double
        Dim headPos As Integer, lineNumber As Integer
        Dim nearestPowerValue As Double, nextLine As Double
        Dim textWidth As Double, length As Double, plottedWidth As Double
        Dim textHeight As Single, displaySetting As String
        Dim measuredHeight As Double
        Dim computedAngle As Double
        Dim textAngle As Double
        Dim textJust As String
        Dim fontStyle As String, layer As String, headlayer As String
        Dim textheight2 As Single
        Dim setting As String
        Dim lineToPlot, headToPlot As clsAutocadLine
        Dim arrow As New clsArrow
        Dim leftbit As Double, rightbit As Double
        Dim xoffset As Double
        Dim textBaseX As Double
        Dim textBaseY As Double
        Dim frameAdjustmentNeeded As Boolean
        Dim adjustMarginX As Double, adjustMarginY As Double
        Dim adjustFontAngle As Double
        Dim adjustAlign As Integer, adjustRot As Integer, adjustSur As Integer

        ' The arrow uses the line layer and the default arrow angle (converted from degrees to
        ' radians), size and style.
        With arrow
            .setParameters(Me.data.cboLineLayer, fDegToRadians(zdat.myDefaults.txtDArrowAngle), zdat.myDefaults.txtDArrowSize, zdat.myDefaults.cboProfileArrow)
        End With

        layer = data.cboLineLayer
        fontStyle = data.cboHeadingStyle
        headlayer = data.cboHeadingLayer
        arrow.setlimits(-100000, 100000)
        setting = data.cboSelPlotAnnotatePosition

        ' An empty position setting is treated as the ts(204) choice, the same fallback
        ' returnMaxMinVals uses.
        If Trim(setting) = "" Then setting = ts(204).U

        textheight2 = data.txtDHeadingHeight

        ' A zero or non-numeric decimal setting is written back into globalSettings as 3 for
        ' distances and 2 for crossfalls, so the change outlasts this call.
        If myUVal(globalSettings.comboDecimalsDist) = 0 Then globalSettings.comboDecimalsDist = "3"
        If myUVal(globalSettings.comboDecimalsXFall) = 0 Then globalSettings.comboDecimalsXFall = "2"
        Dim decimalsDist As Integer = myUVal(globalSettings.comboDecimalsDist)
        Dim decimalsXfall As Integer = myUVal(globalSettings.comboDecimalsXFall)

        ' Each entry is matched against lineNumber 1 to 10. An entry is therefore drawn at most
        ' once, and only when its lineNo lies in that range.
        For headPos = 1 To UBound(globalSettings.LabelSpecData)
            For lineNumber = 1 To 10

                ' textHeight goes to returnTextSettings below, so it starts each entry again from
                ' the configured heading height.
                textHeight = textheight2

                If globalSettings.LabelSpecData(headPos).lineNo = lineNumber Then

                    With globalSettings.LabelSpecData(headPos)
                        ' Example: with yStartPlotting 110 and plot10mm 10, an entry with lineNo 3
                        ' is drawn at y 130.
                        nextLine = yStartPlotting + (lineNumber - 1) * plot10mm

                        ' If either code is missing from the design section, the entry is skipped
                        ' entirely; nothing is drawn for it.
                        If section.design.findCODE(.leftCode, leftx, lefty) = False Then GoTo skip
                        If section.design.findCODE(.rightCode, rightx, righty) = False Then GoTo skip
                        rightbit = 0
                        leftbit = 0
                        ' Converts the model x to plotted x at scalex. The two middle arguments
                        ' are zero here, while the level calculation in returnMaxMinVals passes
                        ' the top-line position and datum in them.
                        plottedLeftX = plotmm(leftx, rightbit, leftbit, globalSettings.scalex)
                        leftbit = 0
                        rightbit = 0
                        plottedRightX = plotmm(rightx, leftbit, rightbit, globalSettings.scalex)

                        lineToPlot = New clsAutocadLine(plottedLeftX, nextLine, plottedRightX, nextLine, layer)
                        plotobjects.linesADD(lineToPlot)
                        ' The two arrows point in opposite directions (1 and -1), one at each end
                        ' of the line.
                        arrow.PlotArrow(plotobjects, plottedLeftX, nextLine, 1)
                        arrow.PlotArrow(plotobjects, plottedRightX, nextLine, -1)

                        'off end bars
                        lineToPlot = New clsAutocadLine(plottedLeftX, nextLine - plot2_5mm, plottedLeftX, nextLine + plot2_5mm, layer)
                        plotobjects.linesADD(lineToPlot)
                        lineToPlot = New clsAutocadLine(plottedRightX, nextLine - plot2_5mm, plottedRightX, nextLine + plot2_5mm, layer)
                        plotobjects.linesADD(lineToPlot)

                        ' Distance and crossfall come from model values, not plotted ones. Both
                        ' are unsigned, so the label does not show which way the level falls.
                        ' Example: left (0, 10.00) and right (4, 9.90) give length 4 and fallpc
                        ' 0.1 / 4 × 100 = 2.5.
                        length = Math.Abs(leftx - rightx)
                        ' Two codes at the same x would divide by zero, so the crossfall is shown
                        ' as 0.
                        If length = 0 Then
                            fallpc = 0
                        Else
                            fallpc = Math.Abs(lefty - righty) / length * 100#
                        End If

                        i = 23

                        ' The entry's Display value picks the labels. ts(211) puts the distance
                        ' above the line and ts(230) puts the crossfall above. ts(212) puts the
                        ' distance above and the crossfall below, and ts(213) does the reverse.
                        ' Any other value leaves the line and arrows unlabelled.
                        Select Case UCase(.Display)
                            Case ts(211).U
                                newtex = Trim(myUtility.fPbFormat(length, 10, decimalsDist))
                                ' Measures the label in the heading style and height, so the label
                                ' can be tested against the plotted span.
                                Call clsACW.textSize(newtex, data.cboHeadingStyle, data.txtDHeadingHeight, textWidth, measuredHeight)
                                textWidth = textWidth * textLenModifier

                                ' Text that is narrower than the plotted span is centred on it.
                                ' Otherwise it is drawn only when xfallAdjustment exists,
                                ' chkUseForDimensions is "1" and returnTextSettings reports no
                                ' frame adjustment; in every other case the label is dropped.
                                If Math.Abs(textWidth) < Math.Abs(plottedRightX - plottedLeftX) Then
                                    Call VdToACText(plotobjects, fontStyle, newtex, (plottedLeftX + plottedRightX) / 2, nextLine + plot0_5mm, textheight2, acAlignmentCenter, 0, 7, 0, headlayer)
                                Else

                                    If globalSettings.xfallAdjustment Is Nothing Then
                                    Else
                                        If globalSettings.xfallAdjustment.chkUseForDimensions = "1" Then
                                            ' length now holds the plotted span passed to
                                            ' returnTextSettings. fallpc was already computed, so
                                            ' reusing length here doesn't change the crossfall.
                                            length = Math.Abs(plottedRightX - plottedLeftX)
                                            textAngle = 0
                                            Call globalSettings.xfallAdjustment.returnTextSettings(length, textWidth, textHeight, textJust, adjustMarginX, adjustMarginY, textAngle, frameAdjustmentNeeded, adjustAlign, adjustRot)
                                            If frameAdjustmentNeeded = True Then
                                            Else
                                                ' The fallback placement offsets the midpoint by the
                                                ' returned margins and uses the returned height,
                                                ' alignment, rotation and angle (converted to
                                                ' radians).
                                                Call VdToACText(plotobjects, fontStyle, newtex, (plottedLeftX + plottedRightX) / 2 + adjustMarginX, nextLine + plot0_5mm + adjustMarginY, textHeight, adjustAlign, adjustRot, 7, fDegToRadians(textAngle), textJust)
                                            End If
                                        Else
                                        End If
                                    End If
                                End If
                            Case ts(230).U
                                newtex = Trim(myUtility.fPbFormat(fallpc, 10, decimalsXfall)) & "%"

                                Call clsACW.textSize(newtex, data.cboHeadingStyle, data.txtDHeadingHeight, textWidth, measuredHeight)
                                textWidth = textWidth * textLenModifier
                                If Math.Abs(textWidth) < Math.Abs(plottedRightX - plottedLeftX) Then
                                    Call VdToACText(plotobjects, fontStyle, newtex, (plottedLeftX + plottedRightX) / 2, nextLine + plot0_5mm, textheight2, acAlignmentCenter, 0, 7, 0, headlayer)
                                Else
                                    If globalSettings.xfallAdjustment Is Nothing Then
                                    Else
                                        If globalSettings.xfallAdjustment.chkUseForDimensions = "1" Then
                                            length = Math.Abs(plottedRightX - plottedLeftX)
                                            textAngle = 0
                                            Call globalSettings.xfallAdjustment.returnTextSettings(length, textWidth, textHeight, textJust, adjustMarginX, adjustMarginY, textAngle, frameAdjustmentNeeded, adjustAlign, adjustRot)
                                            If frameAdjustmentNeeded = True Then
                                            Else
                                                Call VdToACText(plotobjects, fontStyle, newtex, (plottedLeftX + plottedRightX) / 2 + adjustMarginX, nextLine + plot0_5mm + adjustMarginY, textHeight, adjustAlign, adjustRot, 7, fDegToRadians(textAngle), textJust)
                                            End If
                                        Else
                                        End If

                                    End If
                                End If
                            Case ts(212).U
                                newtex = Trim(myUtility.fPbFormat(length, 10, decimalsDist))
                                Call clsACW.textSize(newtex, data.cboHeadingStyle, data.txtDHeadingHeight, textWidth, measuredHeight)
                                textWidth = textWidth * textLenModifier

                                If Math.Abs(textWidth) < Math.Abs(plottedRightX - plottedLeftX) Then
                                    Call VdToACText(plotobjects, fontStyle, newtex, (plottedLeftX + plottedRightX) / 2, nextLine + plot0_5mm, textheight2, acAlignmentCenter, 0, 7, 0, headlayer)
                                Else
                                    If globalSettings.xfallAdjustment Is Nothing Then
                                    Else
                                        If globalSettings.xfallAdjustment.chkUseForDimensions = "1" Then
                                            length = Math.Abs(plottedRightX - plottedLeftX)
                                            textAngle = 0
                                            Call globalSettings.xfallAdjustment.returnTextSettings(length, textWidth, textHeight, textJust, adjustMarginX, adjustMarginY, textAngle, frameAdjustmentNeeded, adjustAlign, adjustRot)
                                            If frameAdjustmentNeeded = True Then
                                            Else
                                                Call VdToACText(plotobjects, fontStyle, newtex, (plottedLeftX + plottedRightX) / 2 + adjustMarginX, nextLine + plot0_5mm + adjustMarginY, textHeight, adjustAlign, adjustRot, 7, fDegToRadians(textAngle), textJust)
                                            End If
                                        Else
                                        End If
                                    End If
                                End If

                                newtex = Trim(myUtility.fPbFormat(fallpc, 10, decimalsXfall)) & "%"

                                Call clsACW.textSize(newtex, data.cboHeadingStyle, data.txtDHeadingHeight, textWidth, measuredHeight)
                                textWidth = textWidth * textLenModifier

                                If Math.Abs(textWidth) < Math.Abs(plottedRightX - plottedLeftX) Then
                                    ' This below-line label is offset downward by plot0_5mm and
                                    ' uses alignment value 3 instead of 0.
                                    Call VdToACText(plotobjects, fontStyle, newtex, (plottedLeftX + plottedRightX) / 2, nextLine - plot0_5mm, textheight2, acAlignmentCenter, 3, 7, 0, headlayer)
                                Else
                                    If globalSettings.xfallAdjustment Is Nothing Then
                                    Else
                                        If globalSettings.xfallAdjustment.chkUseForDimensions = "1" Then
                                            length = Math.Abs(plottedRightX - plottedLeftX)
                                            textAngle = 0
                                            Call globalSettings.xfallAdjustment.returnTextSettings(length, textWidth, textHeight, textJust, adjustMarginX, adjustMarginY, textAngle, frameAdjustmentNeeded, adjustAlign, adjustRot)
                                            If frameAdjustmentNeeded = True Then
                                            Else
                                                ' For this below-line label the vertical margin is
                                                ' subtracted, mirroring the above-line case.
                                                Call VdToACText(plotobjects, fontStyle, newtex, (plottedLeftX + plottedRightX) / 2 + adjustMarginX, nextLine - plot0_5mm - adjustMarginY, textHeight, adjustAlign, adjustRot, 7, fDegToRadians(textAngle), textJust)
                                            End If
                                        Else
                                        End If

                                    End If
                                End If

                            Case ts(213).U

                                newtex = Trim(myUtility.fPbFormat(length, 10, decimalsDist))
                                Call clsACW.textSize(newtex, data.cboHeadingStyle, data.txtDHeadingHeight, textWidth, measuredHeight)
                                textWidth = textWidth * textLenModifier

                                If Math.Abs(textWidth) < Math.Abs(plottedRightX - plottedLeftX) Then
                                    ' Distance below the line for ts(213), placed like the
                                    ' crossfall label in ts(212).
                                    Call VdToACText(plotobjects, fontStyle, newtex, (plottedLeftX + plottedRightX) / 2, nextLine - plot0_5mm, textheight2, acAlignmentCenter, 3, 7, 0, headlayer)
                                Else
                                    If globalSettings.xfallAdjustment Is Nothing Then
                                    Else
                                        If globalSettings.xfallAdjustment.chkUseForDimensions = "1" Then
                                            length = Math.Abs(plottedRightX - plottedLeftX)
                                            textAngle = 0
                                            Call globalSettings.xfallAdjustment.returnTextSettings(length, textWidth, textHeight, textJust, adjustMarginX, adjustMarginY, textAngle, frameAdjustmentNeeded, adjustAlign, adjustRot)
                                            If frameAdjustmentNeeded = True Then
                                            Else
                                                Call VdToACText(plotobjects, fontStyle, newtex, (plottedLeftX + plottedRightX) / 2 + adjustMarginX, nextLine + plot0_5mm + adjustMarginY, textHeight, adjustAlign, adjustRot, 7, fDegToRadians(textAngle), textJust)
                                            End If
                                        Else
                                        End If
                                    End If
                                End If

                                newtex = Trim(myUtility.fPbFormat(fallpc, 10, decimalsXfall)) & "%"

                                Call clsACW.textSize(newtex, data.cboHeadingStyle, data.txtDHeadingHeight, textWidth, measuredHeight)
                                textWidth = textWidth * textLenModifier

                                If Math.Abs(textWidth) < Math.Abs(plottedRightX - plottedLeftX) Then
                                    Call VdToACText(plotobjects, fontStyle, newtex, (plottedLeftX + plottedRightX) / 2, nextLine + plot0_5mm, textheight2, acAlignmentCenter, 0, 7, 0, headlayer)
                                Else
                                    If globalSettings.xfallAdjustment Is Nothing Then
                                    Else
                                        If globalSettings.xfallAdjustment.chkUseForDimensions = "1" Then
                                            length = Math.Abs(plottedRightX - plottedLeftX)
                                            textAngle = 0
                                            Call globalSettings.xfallAdjustment.returnTextSettings(length, textWidth, textHeight, textJust, adjustMarginX, adjustMarginY, textAngle, frameAdjustmentNeeded, adjustAlign, adjustRot)
                                            If frameAdjustmentNeeded = True Then
                                            Else
                                                Call VdToACText(plotobjects, fontStyle, newtex, (plottedLeftX + plottedRightX) / 2 + adjustMarginX, nextLine + plot0_5mm + adjustMarginY, textHeight, adjustAlign, adjustRot, 7, fDegToRadians(textAngle), textJust)
                                            End If
                                        Else
                                        End If

                                    End If
                                End If

                        End Select

                    End With
skip:
                End If
            Next lineNumber
        Next headPos

    End Sub

    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As System.Collections.Generic.List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub

    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As System.Collections.Generic.List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    ''' <summary>
    '''  Procedure to plot frame line including text size and datum level
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

    End Sub

    ''' <summary>
    '''  Procedure to plot frame line including text size and datum level
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    ''' <summary>
    ''' Prepares the shared plotting state and reports the top of the annotations through maxy, in
    ''' model units. minx, miny and maxx are left untouched. It returns True, and sets
    ''' addAnnotation, only when every guard and the level lookup succeed. Each early exit returns
    ''' False, the default value.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Dim setting As String


        ' Cleared first so that a failed setup also stops a later plot call.
        addAnnotation = False
        Dim levelPosition As Integer

        If Trim(data.cboSelPlotSectionAnnotate) = "" Then Return False

        If UBound(globalSettings.LabelSpecData) = 0 Then Return False


        If annotateData Is Nothing Then Return False

        If localSettings.columnNum = 1 And localSettings.rowNum = 1 Then

        Else

            If annotateData.differences.Count = 0 Then
                Return False
            End If
        End If

        ' Spacing distances used by the plot method for line pitch (plot10mm), top clearance
        ' (plot5mm) and end-bar half length (plot2_5mm).
        plot10mm = zdat.myU.Value(10, 0.4)
        plot5mm = zdat.myU.Value(5, 0.2)
        plot2_5mm = zdat.myU.Value(2.5, 0.1)


        plot0_5mm = zdat.plotClearances.plotDistanceAboveLine
        highlinelevel = 0
        textLenModifier = 1

        If Trim(data.cboSelPlotSectionAnnotate) = "" Then GoTo skip

        If UBound(globalSettings.LabelSpecData) = 0 Then GoTo skip

        If localSettings.columnNum = 1 And localSettings.rowNum = 1 Then

        Else

            If annotateData.differences.Count = 0 Then
                GoTo skip
            End If
        End If

        startY = localSettings.positionOfTopLine
        yoffset = localSettings.datumlevelWorld

        setting = data.cboSelPlotAnnotatePosition


        If Trim(setting) = "" Then setting = ts(204).U


        ' ts(204) takes the design level from FindLevelOnSection, and a failed lookup abandons the
        ' setup. ts(209) uses the higher of the design and existing levels without checking either
        ' lookup. Any other setting keeps annotateLevel from an earlier call, or 0 on the first
        ' call.
        Select Case UCase(setting)
            Case ts(204).U
                If section.design.FindLevelOnSection(0, annotateLevel, levelPosition) = False Then GoTo skip
            Case ts(209).U

                Dim highestDesign As Double
                Dim highestExisting As Double
                ' Set very low so that, if the lookup leaves it unchanged, it cannot win Math.Max.
                highestDesign = -1.0E+30
                If section.design.FindLevelOnSection(0, highestDesign, levelPosition) = False Then

                Else
                End If

                If section.existing.FindLevelOnSection(0, highestExisting, levelPosition) = False Then

                Else
                End If

                annotateLevel = Math.Max(highestDesign, highestExisting)

        End Select

        startY = localSettings.positionOfTopLine
        yoffset = localSettings.datumlevelWorld


        ' The stack starts one plot10mm above the plotted level. highlinelevel adds one plot10mm
        ' per further line up to highLineNo, plus plot5mm. Example: plotted level 100, plot10mm
        ' 10, plot5mm 5 and highLineNo 3 give lines at 110, 120 and 130 and a highlinelevel of
        ' 135.
        highlinelevel = plotmm(annotateLevel, startY, yoffset, globalSettings.scaley) + plot10mm + (globalSettings.highLineNo - 1) * plot10mm + plot5mm
        yStartPlotting = plotmm(annotateLevel, startY, yoffset, globalSettings.scaley) + plot10mm
        ' The same added height is converted back to model units by multiplying by scaley and
        ' added to the model level.
        maxy = annotateLevel + (plot10mm + (globalSettings.highLineNo - 1) * plot10mm + plot5mm) * globalSettings.scaley

        addAnnotation = True

        Return True
skip:
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function

    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub

    Public Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

#End Region

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        ' This item reserves no vertical text height in the bands.
        Return 0.0
    End Function

    Public Function computeVCGradeAndLengPositions(ByVal lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        ' Returns the position it was given, so this item takes up no space in that layout.
        Return lastPosition
    End Function


    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettings = xsectGlobals
        localSettings = xsectlocal
        basicSetting = formBasics

    End Sub

    ''' <summary>
    ''' Top y of this row. computeRowPositions derives it from RowPositionBottom and bandHeight.
    ''' </summary>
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

    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(ByVal value As Double)
            _bandHeight = value
        End Set
    End Property

    ''' <summary>
    ''' A band height below 0.002 counts as no band, so the row top equals its bottom. Example:
    ''' bottom 20 and band 5 give top 25.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
        'determines top pos of this row if no band plotting for other rows (others will use heading Height

        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If

    End Sub

    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettingsProfile = commonSettings
    End Sub

    ''' <summary>
    ''' Reads and writes the stored drawing ID directly, so makeString persists the value and
    ''' drawTheDataNow's extended data uses it.
    ''' </summary>
    Public Property drawingID() As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(ByVal value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' The bandHeight argument is not applied. The stored band height is only forced to 0 when the
    ''' basic settings have chkOmitBands set to "1"; otherwise it stays as it was.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

        If basicSetting.data.chkOmitBands = "1" Then
            _bandHeight = 0.0
        Else

        End If

    End Sub

    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        headingWidth = 0
    End Sub

    Public Property HeadingTextWidthValue() As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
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
    ''' Reports that this item is not drawn inside the bands.
    ''' </summary>
    Public ReadOnly Property plottedInBands() As Boolean Implements IMultiPlotting.plottedInBands
        Get
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Creates the drawing collection (with line and text updating switched on) and an empty
    ''' settings object. The section and settings objects still have to come from
    ''' passInSectionClasses before plotting.
    ''' </summary>
    Sub New()
        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
        data = New clsFrmXsectPlotAnnotate19Data
    End Sub

    Public Property CurrentUsage() As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(ByVal value As String)
            _CurrentUsage = value
        End Set
    End Property

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers


    End Function


    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub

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

    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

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

    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function

End Class
