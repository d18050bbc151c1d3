''' <summary>
''' One band of a profile or cross-section plot: its settings, layout position and the routines that
''' plot it.
''' </summary>
Public Interface IMultiPlotting
    ''' <summary>
    ''' Many members here match IxsectiCAD in name and signature, so a class that implements both
    ''' can bind one method to both through a single Implements clause that lists the two.
    ''' </summary>
    Property bandHeight As Double
    Property bandLocation As Integer
    Property CurrentUsage As String
    Property dateTimeofEdit As String
    Property distanceAboveDatum As Double
    Property drawingID As Integer
    Property drawTopDownLeaders As Boolean
    ReadOnly Property FID As String
    Property firstPlotted As Boolean
    Property HeadingTextWidthValue As Double
    Property lastPlotted As Boolean
    ReadOnly Property plottedInBands As Boolean
    Property RowPositionBottom As Double
    Property RowPositionTop As Double
    ''' <summary>
    ''' The three add functions take a Dictionary(Of String, String), so a name is held once as a
    ''' key however many bands use it. Each function also returns a Boolean.
    ''' </summary>
    Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean
    Function addLayerToList(list As Dictionary(Of String, String)) As Boolean
    Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean
    ''' <summary>
    ''' IXsectCollect declares the same addXsectData signature, so a band and the items it collects
    ''' can be handed the same list.
    ''' </summary>
    Function addXsectData(thelist As List(Of IXsectCollect)) As Integer
    Function alignmentUsed(surfaceName As String) As Boolean
    Function bandVerticalTextHeight() As Double
    Sub breakString(param As String)
    Sub computeHeadingTextWidth()
    Sub computeRowPositions()
    ''' <summary>
    ''' Takes a distance from datum and returns a Double of the same kind, so a caller can pass one
    ''' band's result into the next call.
    ''' </summary>
    Function computeVCGradeAndLengPositions(lastDistanceFromDatum As Double) As Double
    Sub createDefaultLabelStyles()
    Sub createPlotLists(globals As clsObjGlobals)
    Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments)
    Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1)
    ''' <summary>
    ''' Sixteen parameterless Integer functions are declared, 3 to 9 and 11 to 19, and each
    ''' implementing class must supply every one of them.
    ''' </summary>
    Function imultiFunction11() As Integer
    Function imultiFunction12() As Integer
    Function imultiFunction13() As Integer
    Function imultiFunction14() As Integer
    Function imultiFunction15() As Integer
    Function imultiFunction16() As Integer
    Function imultiFunction17() As Integer
    Function imultiFunction18() As Integer
    Function imultiFunction19() As Integer
    Function imultiFunction3() As Integer
    Function imultiFunction4() As Integer
    Function imultiFunction5() As Integer
    Function imultiFunction6() As Integer
    Function imultiFunction7() As Integer
    Function imultiFunction8() As Integer
    Function imultiFunction9() As Integer
    ''' <summary>
    ''' Returns an Integer, not a Boolean.
    ''' </summary>
    Function isActive() As Integer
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
    ''' Only miny is ByRef, so minx and maxx are inputs and miny is the one bound the implementer
    ''' can write back.
    ''' </summary>
    Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean
    Function returnLayers() As List(Of String)
    ''' <summary>
    ''' All four bounds are ByRef, and the Boolean return lets the implementer say whether it set
    ''' them. returnMaxMinValsScaled has the same shape.
    ''' </summary>
    Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean
    Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean
    ''' <summary>
    ''' Overloaded with the next line. Visual Basic picks the overload by argument types: local
    ''' cross-section settings with a flag here, common profile settings there.
    ''' </summary>
    Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean)
    Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData)
    Function returnPlotListName() As String
    Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData)
    Sub setdefaultbandheight(bandHeight As Double)
    ''' <summary>
    ''' Takes another IMultiPlotting and its parent entry.
    ''' </summary>
    Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parentEntry As clsObjPlotItems1)
    Sub setUpData()
    Function surfaceUsed(surfaceName As String) As Boolean
End Interface
