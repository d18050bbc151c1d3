' Stores and reloads the settings of an "other" profile line: layer, drawing id, code, alignment,
' offset, option and datum shift. It also plots that profile through the IMultiPlotting interface.
' plotProfileLine turns parentClass.profile into one polyline on the stored layer, cut at the left
' and right drawing limits held in localSetting. returnMaxMinVals walks the same points to report
' the level range inside those limits. passInSectionClasses must supply localSetting and
' globalSetting, and parentClass must be set, before either of them runs. drawTheDataNow then
' places plotobjects on the sheet, attaches extended data and adds the collection to the caller's
' list.
Option Compare Text

Public Class clsfrmProfileOther35Data
    Public txtsOtherLayer As String
    Public txtIDrawingID As Integer
    Public cboCode As String
    Public cboAlignment As String
    Public txtdOffset As Double
    Public optOffset As Integer
    Public txtdDatumShift As Double
''' <summary>
''' breakString reads these seven values from indices 1 to 7. Index 0 is left for the FID that the
''' outer makeString writes first, so the order here and there must stay in step.
''' </summary>
Public Function makeString() As String
Dim myString As New Text.StringBuilder()
Call appendItem(myString, Me.txtsOtherLayer)
Call appendItem(myString, Me.txtIDrawingID)
Call appendItem(myString, Me.cboCode)
Call appendItem(myString, Me.cboAlignment)
' G17 keeps the double exact on reload.
Call appendItem(myString, Me.txtdOffset.ToString("G17"))
Call appendItem(myString, Me.optOffset)
Call appendItem(myString, Me.txtdDatumShift.ToString("G17"))
Return myString.ToString()
End Function
''' <summary>
''' On Error Resume Next lets a shorter string load: each absent field skips its assignment and
''' keeps the current value. Val gives 0 for text with no leading number.
''' </summary>
Public Sub breakString(param As String)
Dim data() As String = Split(param, "|")
On Error Resume Next
txtsOtherLayer = data(1)
txtIDrawingID = Val(data(2))
cboCode = data(3)
cboAlignment = data(4)
txtdOffset = myUVal(data(5))
optOffset = Val(data(6))
txtdDatumShift = myUVal(data(7))
End Sub
End Class

Public Class clsfrmProfileOther35
    Implements IMultiPlotting
    ''' <summary>
    ''' Persisted settings; the drawingID property reads and writes txtIDrawingID here.
    ''' </summary>
    Public data As clsfrmProfileOther35Data
    Public basicSetting As clsfrmProfBasics
    Public globalSetting As clsXsectGlobals1
    Public localSetting As clsXsectLocal2
    Public Sub New()
        ' Collects everything this plotter draws; drawTheDataNow hands it to the caller.
        plotobjects = New clsMyObjectCollection
        plotobjects.updatePolyLines = True
        data = New clsfrmProfileOther35Data
    End Sub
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

    Private headingWidth As Double
    Private basicSettings As clsFrmProfilePlotCommonData
    Private _bandHeight As Double
    ''' <summary>
    ''' The setter stores 0 whatever value is passed, matching plottedInBands returning False.
    ''' </summary>
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = 0
        End Set
    End Property
    Private _datumLevel As Double
    Private bottomLineY, topLineY, datum As Double
    Public plotobjects As clsMyObjectCollection

    Private headingCLearance As Double

    Private _firstPlotted As Boolean
    Private _CurrentUsage As String

    Public profile As List(Of clsXYPoint)
    Public dateAndTimeOfEdit As String
    Public dateAndTimeOfCalculations As String

    Private _bandLocation As Integer
    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function

    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        data.breakString(param)
    End Sub

    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        headingWidth = 0
    End Sub
    ''' <summary>
    ''' Setting the top equal to the bottom gives this row zero height.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        topLineY = bottomLineY

    End Sub
    Public Function computeVCGradeAndLengPositions(lastDistanceFromDatum As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

    End Function
    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get
            Return _CurrentUsage
        End Get
        Set(value As String)
            _CurrentUsage = value
        End Set
    End Property

    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get

        End Get
        Set(value As String)

        End Set
    End Property

    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get

        End Get
        Set(value As Double)

        End Set
    End Property

    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return data.txtIDrawingID
        End Get
        Set(value As Integer)
            data.txtIDrawingID = value
        End Set
    End Property
    ''' <summary>
    ''' Adds plotobjects to the caller's list as the same instance, not a copy made here, so later
    ''' changes to it show in that list.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        Dim myX As clsDriveXDATA
        Dim cornerAdjust1 As clsFrmOriginAdjustments
        ' Option Compare Text makes "x" and "p" match too. For these usages the sheet's left x and
        ' y are added. Example: corner 10, page 100, xoffset 5 and sheet xleft 20 give xTrans 135;
        ' any other usage gives 115.
        If _CurrentUsage = "X" Or _CurrentUsage = "P" Then
            cornerAdjust1 = cornerAdjust
            plotobjects.xTrans = cornerAdjust1.xCornerOffset + cornerAdjust1.xPageOffset + xoffset + localSetting.sheetforxy.xleft
            plotobjects.yTrans = cornerAdjust1.yCornerOffset + cornerAdjust1.yPageOffset + yoffset + localSetting.sheetforxy.yleft
            cornerAdjust1 = Nothing
        Else
            Dim cornerAdjust2 As clsFrmOriginAdjustments = cornerAdjust
            plotobjects.xTrans = cornerAdjust2.xCornerOffset + cornerAdjust2.xPageOffset + xoffset
            plotobjects.yTrans = cornerAdjust2.yCornerOffset + cornerAdjust2.yPageOffset + yoffset
            cornerAdjust2 = Nothing
        End If


        ' The extended data joins the driveway id and the stored drawing id, and is attached to
        ' the whole collection.
        myX = New clsDriveXDATA(drivewayID, data.txtIDrawingID)
        plotobjects.setOutXData = myX.makeString
        For Each itxt In plotobjects.text
            itxt.text = removeUnder(itxt.text)
        Next
        plotting.Add(plotobjects)
    End Sub

    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' Identifies this plot type in saved text; makeString writes it first.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return "sectionplotProfOther"
        End Get
    End Property

    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(value As Boolean)
            _firstPlotted = value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get
            Return headingWidth
        End Get
        Set(value As Double)
            headingWidth = value
        End Set
    End Property

    Public Function imultiFunction11() As Integer Implements IMultiPlotting.iMultiFunction11

    End Function

    Public Function imultiFunction12() As Integer Implements IMultiPlotting.iMultiFunction12

    End Function

    Public Function imultiFunction13() As Integer Implements IMultiPlotting.iMultiFunction13

    End Function

    Public Function imultiFunction14() As Integer Implements IMultiPlotting.iMultiFunction14

    End Function

    Public Function imultiFunction15() As Integer Implements IMultiPlotting.iMultiFunction15

    End Function

    Public Function imultiFunction16() As Integer Implements IMultiPlotting.iMultiFunction16

    End Function

    Public Function imultiFunction17() As Integer Implements IMultiPlotting.iMultiFunction17

    End Function

    Public Function imultiFunction18() As Integer Implements IMultiPlotting.iMultiFunction18

    End Function

    Public Function imultiFunction19() As Integer Implements IMultiPlotting.iMultiFunction19

    End Function

    Public Function isActive() As Integer Implements IMultiPlotting.isActive

    End Function

    Public Function imultiFunction3() As Integer Implements IMultiPlotting.iMultiFunction3

    End Function

    Public Function imultiFunction4() As Integer Implements IMultiPlotting.iMultiFunction4

    End Function

    Public Function imultiFunction5() As Integer Implements IMultiPlotting.iMultiFunction5

    End Function

    Public Function imultiFunction6() As Integer Implements IMultiPlotting.iMultiFunction6

    End Function

    Public Function imultiFunction7() As Integer Implements IMultiPlotting.iMultiFunction7

    End Function

    Public Function imultiFunction8() As Integer Implements IMultiPlotting.iMultiFunction8

    End Function

    Public Function imultiFunction9() As Integer Implements IMultiPlotting.iMultiFunction9

    End Function

    Private _lastPlotted As Boolean
    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(value As Boolean)
            _lastPlotted = value
        End Set
    End Property

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString

        Return "Other Profile " & data.txtsOtherLayer
    End Function

    ''' <summary>
    ''' The output is the FID followed by the data fields, which is the whole string that
    ''' breakString later receives.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim myString As New Text.StringBuilder
        appendItem(myString, Me.FID)
        myString.Append(data.makeString)
        Return myString.ToString
    End Function

    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub
    ''' <summary>
    ''' Its profile list, not this object's own profile field, is what plotProfileLine and
    ''' returnMaxMinVals read.
    ''' </summary>
    Public parentClass As clsfrmProfileOther35
    ''' <summary>
    ''' Keeps the basic, global and local settings for later plotting and level-range calls.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        basicSetting = formBasics
        globalSetting = xsectGlobals
        localSetting = xsectlocal
    End Sub
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    ''' <summary>
    ''' Walks the points in order. For each segment it adds the crossing at the left limit, then the
    ''' point itself if it lies within the limits, then the crossing at the right limit. Example: x
    ''' values 0, 10 and 30 with limits 4 and 20 give plotted x 4, 10 and 20, and the walk stops at
    ''' 30. The points must ascend in x for this cut to hold.
    ''' </summary>
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

        Dim newPolyLine As New clsAutocadPolyLine
        newPolyLine.polyLineLayer = data.txtsOtherLayer
        With parentClass.profile
            Dim lastptPlotted As Int32 = .Count - 1
            Dim actafter As Double
            Dim xplot, yplot As Double
            For n1 = 0 To lastptPlotted
                If n1 <> lastptPlotted Then
                    If inBetweenWithTolerance(localSetting.xleftDrawLines.world, .Item(n1).x, .Item(n1 + 1).x, 0.001) Then

                        actafter = myUtility.RoadPtsInterpolate(.Item(n1).x, .Item(n1).y, .Item(n1 + 1).x, .Item(n1 + 1).y, localSetting.xleftDrawLines.world)
                        ' X is measured from the left limit with the horizontal scale. Y is
                        ' measured from the datum level with the vertical scale, placed relative
                        ' to the top line position.
                        xplot = plotmm(localSetting.xleftDrawLines.world, 0, localSetting.xleftDrawLines.world, globalSetting.scalex)
                        yplot = plotmm(actafter, localSetting.positionOfTopLine, localSetting.datumlevelWorld, globalSetting.scaley)
                        ' The datum shift is added after scaling, so it is in plotted units, not
                        ' world units.
                        newPolyLine.addNextPoint(xplot, yplot + data.txtdDatumShift)
                    End If
                End If

                If inBetweenWithTolerance(.Item(n1).x, localSetting.xleftDrawLines.world, localSetting.xrightdrawlines.world, 0.001) Then
                    xplot = plotmm(.Item(n1).x, 0, localSetting.xleftDrawLines.world, globalSetting.scalex)
                    yplot = plotmm(.Item(n1).y, localSetting.positionOfTopLine, localSetting.datumlevelWorld, globalSetting.scaley)
                    newPolyLine.addNextPoint(xplot, yplot + data.txtdDatumShift)
                End If

                If n1 <> lastptPlotted Then
                    If inBetweenWithTolerance(localSetting.xrightdrawlines.world, .Item(n1).x, .Item(n1 + 1).x, 0.001) Then
                        actafter = myUtility.RoadPtsInterpolate(.Item(n1).x, .Item(n1).y, .Item(n1 + 1).x, .Item(n1 + 1).y, localSetting.xrightdrawlines.world)
                        xplot = plotmm(localSetting.xrightdrawlines.world, 0, localSetting.xleftDrawLines.world, globalSetting.scalex)
                        yplot = plotmm(actafter, localSetting.positionOfTopLine, localSetting.datumlevelWorld, globalSetting.scaley)
                        newPolyLine.addNextPoint(xplot, yplot + data.txtdDatumShift)
                    End If
                End If

                ' A point past the right limit ends the walk; its right-limit crossing, if any,
                ' was already added.
                If .Item(n1).x > localSetting.xrightdrawlines.world Then Exit For
            Next
        End With
        ' Each call appends one more polyline to the collection.
        plotobjects.polylines.Add(newPolyLine)
    End Sub

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
        ' Section plotting reuses the profile routine.
        Call plotProfileLine()
    End Sub

    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get
            Return False
        End Get

    End Property

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection


    End Sub
    ''' <summary>
    ''' Returns False and sets miny to the 1e30 sentinel.
    ''' </summary>
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
        returnDatum = False

        miny = 1.0E+30


    End Function

    ''' <summary>
    ''' The only layer reported is the stored profile layer.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers
        Dim mylist As New List(Of String)
        mylist.Add(data.txtsOtherLayer)
        Return mylist
    End Function
    ''' <summary>
    ''' Uses the same cut as plotProfileLine but records only levels: points within the limits and
    ''' interpolated crossings at either limit. It returns True once any level is found. minx and
    ''' maxx stay at their ±1e30 sentinels. If nothing lies within the limits, miny stays 1e30 and
    ''' maxy stays -1e30.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        returnMaxMinVals = False
        Dim actafter As Double
        minx = 1.0E+30
        maxx = -minx
        miny = 1.0E+30
        maxy = -miny
        With parentClass.profile
            Dim lastptPlotted As Int32 = .Count - 1
            For n1 = 0 To lastptPlotted

                If inBetweenWithTolerance(.Item(n1).x, localSetting.xleftDrawLines.world, localSetting.xrightdrawlines.world, 0.001) Then
                    returnMaxMinVals = True
                    miny = Math.Min(miny, .Item(n1).y)
                    maxy = Math.Max(maxy, .Item(n1).y)
                End If

                If n1 <> lastptPlotted Then
                    If inBetweenWithTolerance(localSetting.xleftDrawLines.world, .Item(n1).x, .Item(n1 + 1).x, 0.001) Then
                        actafter = myUtility.RoadPtsInterpolate(.Item(n1).x, .Item(n1).y, .Item(n1 + 1).x, .Item(n1 + 1).y, localSetting.xleftDrawLines.world)
                        miny = Math.Min(miny, actafter)
                        maxy = Math.Max(maxy, actafter)
                        returnMaxMinVals = True
                    End If
                    If inBetweenWithTolerance(localSetting.xrightdrawlines.world, .Item(n1).x, .Item(n1 + 1).x, 0.001) Then
                        actafter = myUtility.RoadPtsInterpolate(.Item(n1).x, .Item(n1).y, .Item(n1 + 1).x, .Item(n1 + 1).y, localSetting.xrightdrawlines.world)
                        miny = Math.Min(miny, actafter)
                        maxy = Math.Max(maxy, actafter)
                        returnMaxMinVals = True
                    End If
                End If

                ' Leaving here keeps the range and result gathered so far.
                If .Item(n1).x > localSetting.xrightdrawlines.world Then

                    Exit Function

                End If
            Next
        End With

    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function
    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub
    ''' <summary>
    ''' Backs bottomLineY, which computeRowPositions copies into the top.
    ''' </summary>
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(value As Double)
            bottomLineY = value
        End Set
    End Property


    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(value As Double)
            topLineY = value
        End Set
    End Property
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub
    ''' <summary>
    ''' Both paths leave the band height at 0 whatever value is passed, matching the bandHeight
    ''' setter.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        If basicSetting IsNot Nothing Then
            If basicSetting.data.chkOmitBands = "1" Then
                _bandHeight = 0
                Exit Sub
            End If
        End If
        _bandHeight = 0
    End Sub
    Public Sub setUpData() Implements IMultiPlotting.setUpData

    End Sub
    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function
    Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub
    Public Sub createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class
