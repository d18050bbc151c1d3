' Plots one road profile as a single polyline in a multi-band profile drawing, and holds that
' plot's form settings. setUpClone must run first: it sets parent, loads the profile points
' between the parent's start and end chainages into plotList, and copies band geometry and form
' values from a data-entry object. drawTheDataNow then calls plotSections, which converts each
' point to plot millimetres with computePlottedDataZeroLocation. It offsets the points by the
' insert point and vertical shift, and adds the resulting polyline together with a dictionary tag.
' Form values live in the formvar list, and their position in that list defines the text layout
' that makeString writes and breakString reads back.
Option Compare Text
Imports TD_Mgd
Imports TD_Mgd.TD_EllalixStandards
Imports TD_Mgd.CTDFile.ITDFile


Public Class clsObjProfileDesign1
    Implements IMultiPlotting

    Private _bandHeight As Double
    Private _bottomYValue As Double
    ''' <summary>
    ''' Assigned only in the constructor, so whether the band has no height is fixed for the
    ''' object's life.
    ''' </summary>
    Private _noBand As Boolean
    Private _PlotTypeID As Integer
    ''' <summary>
    ''' These storage objects are also referenced from formvar, so a value set through formvar(i) is
    ''' the same value read through the named field.
    ''' </summary>
    Public cboLayer As New clsDataStorage("cboLayer", "", modEnums.controltype.combo)
    Public cboChainageList As New clsDataStorage("cboChainageList", "", modEnums.controltype.combo)
    Public cboLabelStyle As New clsDataStorage("cboLabelStyle", "", modEnums.controltype.combo)
    Public chkOmitPoly As New clsDataStorage("chkOmitPoly", "", modEnums.controltype.check)
    Public chkOmitLABELs As New clsDataStorage("chkOmitLABELs", "", modEnums.controltype.check)
    Public chkInActive As New clsDataStorage("chkInActive", "", modEnums.controltype.check)
    Public txtVShift As New clsDataStorage("txtVShift", "", modEnums.controltype.textbox)
    ''' <summary>
    ''' Not shown on the form; it holds drawingID as text, so the band number travels with the other
    ''' form values when serialized.
    ''' </summary>
    Public bandID As New clsDataStorage("", "", modEnums.controltype.nonformItem)
    Public formvar As New List(Of clsDataStorage)
    Public savedString As String
    Public parent As clsObjPlotItems1
    ''' <summary>
    ''' Raw profile points in data units (x along the profile, y as level); setUpClone fills this
    ''' list, and computePlottedDataZeroLocation and returnMaxMinVals read it.
    ''' </summary>
    Public plotList As New List(Of clsXYPoint)
    ''' <summary>
    ''' Rebuilt from scratch on every computePlottedDataZeroLocation call, pairing each raw point
    ''' with its converted plot position.
    ''' </summary>
    Public actualPlottedData As New List(Of sectionTYPEQZ)
    Public chainagelist As clsChainageKeyList1
    Public chlist As List(Of clsCHMSection2)
    ''' <summary>
    ''' The entry whose settings were cloned; it is assigned only in setUpClone, and drawTheDataNow
    ''' reads its inactive flag rather than this object's own flag.
    ''' </summary>
    Public dataEntryObject As clsObjProfileDesign1
    ''' <summary>
    ''' An empty local chainage-list name falls back to the global setting, so a blank combo means
    ''' "use the road's global chainage list".
    ''' </summary>
    Public Sub createPlotLists(Globals As clsObjGlobals)
        If Trim(cboChainageList.text) = "" Then
            Me.chainagelist = drawingData.surfaceData.returnchainagelist(Globals.roadName, Globals.cboChainageList)
        Else
            chainagelist = drawingData.surfaceData.returnchainagelist(Globals.roadName, cboChainageList.text)
        End If
        ' Both branches store chainagelist before this line, so chlist is always derived from
        ' whichever list was selected.
        chlist = chainagelist.returnChainages(True)
    End Sub
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return _bandHeight
        End Get
        Set(value As Double)
            _bandHeight = value
        End Set
    End Property
    Public Property bottomYValue As Double
        Get
            Return _bottomYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property
    ''' <summary>
    ''' Derived, not stored: with bottomYValue 10 and bandHeight 15 this returns 25, and changing
    ''' either input moves the top.
    ''' </summary>
    Public ReadOnly Property topYValue As Double
        Get
            Return bottomYValue + Me.bandHeight
        End Get
    End Property
    Public ReadOnly Property noband As Boolean
        Get
            Return _noBand
        End Get
    End Property
    ''' <summary>
    ''' setID is not used here; FID is always "1" because _PlotTypeID is fixed at 1.
    ''' </summary>
    Sub New(bandsetting As Boolean, setID As Integer)
        Me._noBand = bandsetting
        If Me.noband Then
            _bandHeight = 0.0
        End If
        Me._PlotTypeID = 1
        ' The order of these Add calls sets the field order for makeString and breakString: index
        ' 0 is bandID, 1 is cboLayer, and so on up to 7 for txtVShift. Reordering the calls
        ' changes how saved strings are read back.
        formvar.Add(bandID)
        formvar.Add(cboLayer)
        formvar.Add(cboChainageList)
        formvar.Add(cboLabelStyle)
        formvar.Add(chkOmitPoly)
        formvar.Add(chkOmitLABELs)
        formvar.Add(chkInActive)
        formvar.Add(txtVShift)
    End Sub
    ''' <summary>
    ''' Positions are computed relative to the band's zero location; the insert point and vertical
    ''' shift are added later in plotSections.
    ''' </summary>
    Public Sub computePlottedDataZeroLocation()
        actualPlottedData.Clear()
        Dim yout As Double
        Dim xout As Double
        For Each Pt In Me.plotList
            ' x is measured from the data's minimum x and scaled by the global horizontal scale,
            ' so the point with the smallest x plots at the band's left edge.
            xout = modStandardRoutines.plotmm(Pt.x, 0, Me.parent.locals3.maxminOfData4.xmin, Me.parent.globals2.xScale)
            ' y is measured from the datum elevation, scaled by the vertical scale, and placed
            ' relative to the parent's top band position in millimetres.
            yout = modStandardRoutines.plotmm(Pt.y, Me.parent.topbandInMM5, Me.parent.locals3.datumElevation, Me.parent.globals2.yScale)
            Dim atype As New sectionTYPEQZ
            sectCheck(160) = 1
            ' The raw offset and level are kept next to the plotted coordinates, so later code can
            ' use either without converting back.
            atype.offsetQZ = Pt.x
            atype.levelQZ = Pt.y
            atype.xQZ = xout
            atype.yQZ = yout
            actualPlottedData.Add(atype)
        Next
    End Sub
    ''' <summary>
    ''' Produces one polyline on the layer chosen in cboLayer. Each point is the insert point, plus
    ''' the converted position, plus txtVShift in the y direction.
    ''' </summary>
    Public Sub plotSections(plotting As clsMyObjectCollection)
        Dim plinfo As Double
        Dim baseinfo As Double
        Dim basex As Double = Me.parent.locals3.insertPoint.x
        Dim basey As Double = Me.parent.locals3.insertPoint.y
        Dim apl As New clsAutocadPolyLine
        apl.polyLineLayer = Me.cboLayer.text

        ' The polyline is added to the collection before its points are filled in by the loop
        ' below.
        plotting.polylines.Add(apl)
        computePlottedDataZeroLocation()
        For setup = 0 To Me.actualPlottedData.Count - 1
            ' Note thatthe basic data of plotlist doe snto take account of basex or basey storing as a form variable.
            apl.addNextPoint(basex + Me.actualPlottedData(setup).xQZ, basey + Me.actualPlottedData(setup).yQZ + Me.txtVShift.Value)
        Next
        ' The dictionary tags the drawn object as the surface line of a road profile, so it can be
        ' linked back to this band.
        plotting.dictionaryData = Me.adddictionary(modEnums.DictionaryDraw.roadProfile4, modEnums.objectELement.surfaceLine1)

    End Sub
    ''' <summary>
    ''' Fills the tag with the element kind, the parent's road dictionary ID and profile number,
    ''' this band's drawingID and its FID. Together these identify which plot item drew the object.
    ''' </summary>
    Public Function adddictionary(atype As modEnums.DictionaryDraw, element As modEnums.objectELement) As clsDictionaryDraw
        Dim adict As New clsDictionaryDraw(atype)
        adict._drawingElement9.text = element
        adict._RoadID7.text = Me.parent.locals3.roadDictID
        adict._profileID6.text = Me.parent.locals3.profileNumber
        adict._bandItem10.text = Me.drawingID
        adict._classID11.text = Me.FID


        Return adict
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
    ''' Fields are split on "|" and matched to formvar by position. A blank field leaves that value
    ''' unchanged, and fields past the end of formvar are ignored. For example, "3|Road||" sets
    ''' bandID to 3 and cboLayer to Road, and keeps the current cboChainageList.
    ''' </summary>
    Public Sub breakString(param As String) Implements IMultiPlotting.breakString
        Dim br() = Split(param, "|")
        For i = 0 To UBound(br)
            If Trim(br(i)) <> "" Then
                If i < Me.formvar.Count Then
                    formvar(i).setTextAndCompute(br(i), 0)
                End If
            End If
        Next i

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
    ''' Reading uses Val, so non-numeric text in bandID gives 0 instead of an error; writing stores
    ''' the integer as text.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return CInt(Val(bandID.text))
        End Get
        Set(value As Integer)
            bandID.text = value
        End Set
    End Property

    ''' <summary>
    ''' Needs setUpClone to have run first, because it reads dataEntryObject and plotSections uses
    ''' parent. An inactive entry adds nothing to plotting.
    ''' </summary>
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
        If Me.dataEntryObject.chkInActive.text = "1" Then Exit Sub
        Dim pl As New clsMyObjectCollection
        ' Marks this collection as one whose polylines are to be updated.
        pl.updatePolyLines = True

        Me.plotSections(pl)
        plotting.Add(pl)
    End Sub
    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders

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
    ''' Maps the check box text to an integer flag: "1" (inactive) returns 0, and any other text
    ''' returns 1.
    ''' </summary>
    Public Function isActive() As Integer Implements IMultiPlotting.isActive
        If chkInActive.text = "1" Then Return 0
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
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim unused As Integer = -9999
        Dim docType As String = "Design"
        Return GETTEXT(unused, docType)
    End Function


    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim sb As New System.Text.StringBuilder
        sb.Append(Me.FID)
        sb.Append("/*\")
        For Each formv In Me.formvar
            appendItem(sb, formv.text)
        Next
        Return sb.ToString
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

    ''' <summary>
    ''' Only widens the bounds passed in, so the caller must seed them, for example with large
    ''' positive mins and large negative maxes. An empty plotList leaves them unchanged, and no
    ''' value is returned explicitly.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        For Each pt In plotList
            minx = Math.Min(minx, pt.x)
            miny = Math.Min(miny, pt.y)
            maxx = Math.Max(maxx, pt.x)
            maxy = Math.Max(maxy, pt.y)
        Next
    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return Me.bottomYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property

    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return Me.topYValue
        End Get
        Set(value As Double)
            ' Setting the top changes bandHeight, not the bottom, so set RowPositionBottom first.
            ' With bottom 10, setting the top to 25 gives a bandHeight of 15.
            bandHeight = value - RowPositionBottom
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
    ''' <summary>
    ''' Copies state from the data-entry object into this plotting instance. The order matters:
    ''' parent must be set before the lines below that read its globals and chainage range.
    ''' </summary>
    Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parentEntry As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

        parent = parentEntry
        ' The profile is looked up by a key built from the parent's road name, then cut to the
        ' parent's start and end chainage range.
        Dim zkey As New clsProfileKeyPlottedVC(Me.parent.globals2.roadName)
        Dim ppl As clsProfile = drawingData.surfaceData.returnProfile(zkey)
        plotList = ppl.returnProfileOverRange(parent.locals3.startchainage, parent.locals3.endChainage)
        ' bandHeight is copied before bottomYValue, but both are stored directly, so topYValue
        ' reflects the source once both are set.
        Me.bandHeight = dataEntryObjectPassedIn.bandHeight
        Me.bottomYValue = dataEntryObjectPassedIn.RowPositionBottom

        Dim split1 = Split(dataEntryObjectPassedIn.makeString, "/*\")
        breakString(split1(1))
        Me.dataEntryObject = dataEntryObjectPassedIn
    End Sub
    Private Sub IMultiPlotting_createPlotLists(Globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
        createPlotLists(Globals)
    End Sub

    ''' <summary>
    ''' Returns this object's own chainage-list name, which can be blank even when createPlotLists
    ''' fell back to the global list.
    ''' </summary>
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
        Return Me.cboChainageList.text
    End Function
End Class
