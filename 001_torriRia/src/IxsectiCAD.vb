''' <summary>
''' The settings of a cross-section volumes band as read from its form.
''' </summary>
Public Interface IxsectiCAD
    ''' <summary>
    ''' Most members match IMultiPlotting in name and signature. This interface adds readCheckBox
    ''' and SetCheckBox. It lacks several IMultiPlotting members, among them the imultiFunction set,
    ''' setUpClone and returnDatum.
    ''' </summary>
    Property bandHeight As Double
    Property distanceAboveDatum As Double
    Property drawingID As Integer
    ReadOnly Property FID As String
    Property firstPlotted As Boolean
    Property HeadingTextWidthValue As Double
    Property lastPlotted As Boolean
    ReadOnly Property plottedInBands As Boolean
    Property RowPositionBottom As Double
    Property RowPositionTop As Double
    ''' <summary>
    ''' Uses the fully qualified Dictionary name, which is the same type as the Dictionary used in
    ''' IMultiPlotting.
    ''' </summary>
    Function addAlignmentToList(list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean
    Function addLayerToList(list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean
    Function addSUrfaceToList(list As System.Collections.Generic.Dictionary(Of String, String)) As Boolean
    Function alignmentUsed(surfaceName As String) As Boolean
    Function bandVerticalTextHeight() As Double
    Sub breakString(param As String)
    Sub computeHeadingTextWidth()
    Sub computeRowPositions()
    ''' <summary>
    ''' The parameter is named lastPosition here and lastDistanceFromDatum in IMultiPlotting.
    ''' Parameter names do not affect whether one method can implement both.
    ''' </summary>
    Function computeVCGradeAndLengPositions(lastPosition As Double) As Double
    Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments)
    Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1)
    Function layerUsed(surfaceName As String) As Boolean
    Function makeFormString() As String
    Function makeString() As String
    Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData)
    Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage)
    Sub plotHeadingsAndHorFrame()
    Sub plotHeadingsAndHorFrameSection()
    Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection))
    Sub plotProfileLine()
    Sub plotSectionLine()
    Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection))
    Sub plotVerticalFrameAndText()
    Sub plotVerticalFrameAndTextSection()
    ''' <summary>
    ''' Gives a check box's state as a String, and SetCheckBox takes that same String form back.
    ''' </summary>
    Function readCheckBox(ByRef chkBox As CheckBox) As String
    Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean
    Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean
    ''' <summary>
    ''' Declared in the opposite order from IMultiPlotting, which has no effect on overload
    ''' resolution.
    ''' </summary>
    Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData)
    Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean)
    ''' <summary>
    ''' chkBox is ByRef even though CheckBox is a reference type, so the implementer could replace
    ''' the caller's reference as well as change the box. value is also ByRef.
    ''' </summary>
    Sub SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
    Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData)
    Sub setdefaultbandheight(bandHeight As Double)
    Sub setUpData()
    Function surfaceUsed(surfaceName As String) As Boolean
End Interface
