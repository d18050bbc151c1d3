' Holds the settings for placing profile viewports into drawing layouts and builds layout names
' from them. The settings are a list of named form values plus a list of selection items.
' makestringIOBJ turns both lists into one delimited string and breakstringIOBJ turns it back. The
' private IMultiPlotting members forward to these, so both interfaces share one format, and
' setUpClone copies another entry by passing its string through the same reader. Band height
' always reads as zero, and every row position shares one stored Y value.
Option Compare Text

Public Class clsAssignProfileLayout10
    Implements IObjectPlan
    Implements IMultiPlotting

    '10 and 11 are pointers to older FID plot items as this is a new group
    Public cboItem1 As clsDataStorage
    Public cboItem2 As clsDataStorage
    Public optTopAndBottom As clsDataStorage
    Public optStacked As clsDataStorage
    Public txtTotalHeight As clsDataStorage
    Public txtLeftOffset As clsDataStorage

    Public txtGap As clsDataStorage
    Public txtTopOffset As clsDataStorage
    Public txtBottomOffset As clsDataStorage
    Public chkUseExisting As clsDataStorage
    Public optCompute As clsDataStorage
    Public optPrompt As clsDataStorage
    Public txtAddleft As clsDataStorage
    Public txtAddRight As clsDataStorage
    Public cboExistingLayouts As clsDataStorage
    Public optTwoLayouts As clsDataStorage
    Public cboItem2Location As clsDataStorage
    Public optOneLayout As clsDataStorage
    Public cboItem1Location As clsDataStorage
    Public cboDecimals As clsDataStorage
    Public optAlways As clsDataStorage
    Public optOnlyCreate As clsDataStorage
    ''' <summary>
    ''' Order matters here: makestringIOBJ writes these values by position and breakstringIOBJ reads
    ''' them back by position, so inserting or reordering entries shifts every value after that
    ''' point in strings already saved.
    ''' </summary>
    Public formvar As List(Of clsDataStorage)
    'disconnected from autocad - no need to create viewport in autocad drawing (used in Civil 3d)
    Public location As Integer
    Public fromTop As Boolean

    Public bandID As clsDataStorage

    'controls creation of the line/beziers etc etc
    Public parent As clsObjPlotItems1

    Public plotList As List(Of sectionTYPEQZ)
    Public actualPlottedData As List(Of sectionTYPEQZ)

    ''' <summary>
    ''' Builds the name part by part from the selection items in list order, with chainages
    ''' formatted to the chosen number of decimals. The ByRef usesChainages tells the caller whether
    ''' the start or end chainage went into the name.
    ''' </summary>
    Public Function createLayoutName1(ByVal startch As Double, ByVal endch As Double, ByVal roadID As Integer, ByVal profileID As Integer, ByVal GUIDroadname As String, ByRef usesChainages As Boolean) As String
        Dim sb As New System.Text.StringBuilder
        ' Val turns non-numeric text into 0, so only a blank entry falls back to 3 decimals; text
        ' such as "x" gives 0 decimals.
        Dim numdecimals As Integer = CInt(Val(cboDecimals.text))
        If Trim(cboDecimals.text) = "" Then numdecimals = 3
        usesChainages = False
        Dim done As Boolean = False
        'finds the user named road name
        Dim roadname As String = roadBridge.nameForGradingGUID(GUIDroadname)

        ' With no selection items the name has a fixed form: the Profile text from GETTEXT, a
        ' space, the road name, a dash and the profile ID, e.g. road Main and profile 2 end in
        ' "Main-2".
        If selection.Count = 0 Then
            Return GETTEXT(-9999, "Profile") & " " & roadname & "-" & CStr(profileID)
        End If

        ' Each item's numeric item value picks which part to add. Its addText, trimmed and passed
        ' through removeUnder, follows that part. Items whose value matches no case add nothing.
        For i = 0 To selection.Count - 1

            Select Case CInt(Val(selection(i).item))

                Case viewportSetUp.addRoadName6
                    sb.Append(roadname)
                    sb.Append(removeUnder(Trim(selection(i).addText)))
                Case viewportSetUp.addtext7
                    sb.Append(removeUnder(Trim(selection(i).addText)))
                Case viewportSetUp.addstartCh8
                    sb.Append(Trim(myUtility.fPbFormat(startch, 10, numdecimals)))

                    sb.Append(removeUnder(Trim(selection(i).addText)))
                    usesChainages = True
                Case viewportSetUp.addendCH9
                    sb.Append(Trim(myUtility.fPbFormat(endch, 10, numdecimals)))
                    usesChainages = True
                    sb.Append(removeUnder(Trim(selection(i).addText)))
                ' Names the plotted items from the two combos, where 1 is profile and 2 is plan.
                ' Item1 1 with item2 2 gives "Profile/Plan". A blank item1 with item2 2 gives
                ' "/Plan", because the slash belongs to the second part.
                Case viewportSetUp.plotteditems10
                    If Val(cboItem1.text) = 2 Then
                        sb.Append("Plan")
                    ElseIf Val(cboItem1.text) = 1 Then
                        sb.Append("Profile")
                    End If
                    If Val(cboItem2.text) = 2 Then
                        sb.Append("/")
                        sb.Append("Plan")
                    ElseIf Val(cboItem2.text) = 1 Then
                        sb.Append("/")
                        sb.Append("Profile")
                    End If
                    sb.Append(removeUnder(Trim(selection(i).addText)))
                Case viewportSetUp.addprofileNumber11
                    sb.Append(profileID)
                    sb.Append(removeUnder(Trim(selection(i).addText)))
                    ' Records that the profile ID is already in the name so it is not appended a
                    ' second time at the end.
                    done = True
                Case viewportSetUp.addroadID12
                    sb.Append(roadID)
                    sb.Append(removeUnder(Trim(selection(i).addText)))

            End Select
        Next

        ' Without chainages or an explicit profile number, the profile ID is appended last so that
        ' profiles of one road still get different names. E.g. with only a road ID part, road 4
        ' and profile 2 give a name ending in "42".
        If usesChainages = False Then
            If done = False Then
                sb.Append(profileID)
            End If
        End If


        Return sb.ToString

    End Function

    ''' <summary>
    ''' Puts the item in the second slot, blanks the first and selects the top-and-bottom option.
    ''' bottomSet is the mirror: it fills the first slot and selects stacked. Each clears the other
    ''' radio so only one option reads "1".
    ''' </summary>
    Public Sub topSet(ByVal Item As String)
        cboItem1.text = ""
        cboItem2.text = Item
        optStacked.text = ""
        optTopAndBottom.text = "1"
    End Sub
    Public Sub bottomSet(ByVal item As String)
        cboItem1.text = item
        cboItem2.text = ""
        optStacked.text = "1"
        optTopAndBottom.text = ""
    End Sub


    Public Sub New(ByVal bandsetting As Boolean, ByVal setID As Integer)
        ' _noBand is initialised to True and field initialisers run before this body, so the band
        ' height always starts at 0.
        If noband = True Then
            _bandHeight = 0
        End If
        ' fidIOBJ returns this plot type, and FID writes it as text at the head of each saved
        ' string.
        _PlotTypeID = 10

        cboItem1 = New clsDataStorage("cboItem1", "", controltype.combo)
        cboItem2 = New clsDataStorage("cboItem2", "", controltype.combo)
        optTopAndBottom = New clsDataStorage("optTopAndBottom", "", controltype.radio)
        optStacked = New clsDataStorage("optStacked", "", controltype.radio)
        txtTotalHeight = New clsDataStorage("txtTotalHeight", "", controltype.textbox)
        txtLeftOffset = New clsDataStorage("txtLeftOffset", "", controltype.textbox)
        txtGap = New clsDataStorage("txtGap", "", controltype.textbox)
        txtTopOffset = New clsDataStorage("txtTopOffset", "", controltype.textbox)
        txtBottomOffset = New clsDataStorage("txtBottomOffset", "", controltype.textbox)
        chkUseExisting = New clsDataStorage("chkUseExisting", "", controltype.check)
        optCompute = New clsDataStorage("optCompute", "", controltype.radio)
        optPrompt = New clsDataStorage("optPrompt", "", controltype.radio)
        txtAddleft = New clsDataStorage("txtAddleft", "", controltype.textbox)
        txtAddRight = New clsDataStorage("txtAddRight", "", controltype.textbox)
        cboExistingLayouts = New clsDataStorage("cboExistingLayouts", "", controltype.combo)
        optTwoLayouts = New clsDataStorage("optTwoLayouts", "", controltype.radio)
        optOneLayout = New clsDataStorage("optOneLayout", "", controltype.radio)
        cboItem2Location = New clsDataStorage("cboItem2Location", "", controltype.combo)
        cboItem1Location = New clsDataStorage("cboItem1Location", "", controltype.combo)
        cboDecimals = New clsDataStorage("cboDecimals", "", controltype.combo)
        optAlways = New clsDataStorage("optAlways", "", controltype.radio)
        optOnlyCreate = New clsDataStorage("optOnlyCreate", "", controltype.radio)
        ' bandID is not a form control, but it sits last in formvar, so it is saved and restored
        ' with the form values; drawingID reads and writes it.
        bandID = New clsDataStorage("", "", controltype.nonformItem)
        formvar = New List(Of clsDataStorage) From {cboItem1, cboItem2, optTopAndBottom, optStacked, txtTotalHeight,
                                                    txtLeftOffset, txtGap, txtTopOffset, txtBottomOffset, chkUseExisting,
                                                    optCompute, optPrompt, txtAddleft, txtAddRight, cboExistingLayouts, optTwoLayouts, optOneLayout, cboItem2Location, cboItem1Location,
                                                    cboDecimals, optAlways, optOnlyCreate, bandID}
    End Sub
    Public Property itemIDIOBJ As Integer Implements IObjectPlan.itemIDIOBJ
        Get

        End Get
        Set(value As Integer)

        End Set
    End Property

    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get

        End Get
        Set(value As String)

        End Set
    End Property

    ''' <summary>
    ''' The getter always returns 0 and the setter stores 0, so this entry takes no vertical space
    ''' and topYValue always equals bottomYValue.
    ''' </summary>
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get
            Return 0
        End Get
        Set(value As Double)
            _bandHeight = 0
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

    Public ReadOnly Property topYValue As Double
        Get
            Return _bottomYValue + bandHeight
        End Get
    End Property

    Dim _noBand As Boolean = True
    Public ReadOnly Property noband As Boolean
        Get
            Return _noBand
        End Get
    End Property
    Private _bandHeight As Double
    Private _PlotTypeID As Integer


    ''' <summary>
    ''' RowPositionTop, RowPositionBottom and bottomYValue all read and write the same
    ''' _bottomYValue, so setting any one of them moves the other two.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return _bottomYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property
    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return _bottomYValue
        End Get
        Set(value As Double)
            _bottomYValue = value
        End Set
    End Property
    Private _bottomYValue As Double
    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get

        End Get
        Set(value As Double)
        End Set
    End Property

    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get

        End Get
    End Property

    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get

        End Get
        Set(value As Double)

        End Set
    End Property

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
        Get

        End Get
        Set(value As String)

        End Set
    End Property

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get

        End Get
        Set(value As Integer)

        End Set
    End Property


    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return Nothing
        End Get
        Set(value As Boolean)
        End Set
    End Property

    Public Sub readIOBJ(specifiedfile As String) Implements IObjectPlan.readIOBJ


    End Sub

    Public Sub readIOBJ(data() As String) Implements IObjectPlan.readIOBJ


    End Sub

    Public Sub writeIOBJ(specifiedfile As String) Implements IObjectPlan.writeIOBJ


    End Sub

    ''' <summary>
    ''' Accepts either a full saved string with the FID prefix or only the part after it, which is
    ''' what setUpClone passes. The form part fills formvar by position and the rest rebuilds
    ''' selection. All splits are case-insensitive.
    ''' </summary>
    Public Sub breakstringIOBJ(data As String) Implements IObjectPlan.breakstringIOBJ
        ' Drops the FID prefix written by makestringIOBJ, keeping the text after the first marker.
        If InStr(data, "/*\", CompareMethod.Text) > 0 Then
            Dim pdata() As String = Split(data, "/*\", -1, CompareMethod.Text)
            data = pdata(1)
        End If
        'there is both selections and form data
        Dim html() As String = Split(data, "\G#@", -1, CompareMethod.Text)
        'these are the select items
        Dim onerow() As String
        onerow = Split(html(0), "|", -1, CompareMethod.Text)

        ' A shorter stored row leaves the trailing formvar entries with their current values, and
        ' fields beyond the end of formvar are ignored. computeValue(0) runs after each text is
        ' set.
        For i = 0 To formvar.Count - 1
            If i <= UBound(onerow) Then
                formvar(i).text = onerow(i)
                formvar(i).computeValue(0)
            End If
        Next
        ' selection is emptied first, so afterwards it holds only what the string describes. A
        ' string with no \G#@ part has no html(1); the exception is caught and selection stays
        ' empty.
        selection.Clear()
        Try

            Dim onesect() As String = Split(html(1), "\#@", -1, CompareMethod.Text)
            Dim item As clsProfileLayoutSelect10
            For Each ask In onesect
                ' The \#@ written after every item leaves an empty last piece, which this check
                ' skips.
                If Trim(ask) <> "" Then
                    item = New clsProfileLayoutSelect10
                    item.breakstring(ask)
                    selection.Add(item)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Public Sub redrawIOBJ(vp As List(Of clsARDViewport), scaleOUT As Double, updateflag As Boolean, removeEdits As Boolean, specifiedList As List(Of IlabelsPlot), singleDraw As Boolean) Implements IObjectPlan.redrawIOBJ
    End Sub
    'for deleting an item
    Public Sub deleteitemIOBJ(itemnum As Integer) Implements IObjectPlan.deleteitemIOBJ
        'not used

    End Sub
    'for updating an item
    Public Sub redrawOneIOBJ(itemnum As Integer) Implements IObjectPlan.redrawOneIOBJ

    End Sub
    'for adding an item to the description
    Public Sub addCopyToDescriptionIOBJ() Implements IObjectPlan.addCopyToDescriptionIOBJ
        'not used

    End Sub

    Public Function makestringIOBJ() As String Implements IObjectPlan.makestringIOBJ
        Dim sb As New Text.StringBuilder
        sb.Append(FID)
        sb.Append("/*\")
        For Each dataitem In formvar
            appendItem(sb, dataitem.text)
        Next
        sb.Append("\G#@")
        'the select boxes
        For Each ob As clsProfileLayoutSelect10 In selection
            sb.Append(ob.makestring)
            sb.Append("\#@")
        Next
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Returns only the translated title from GETTEXT; none of the settings are included.
    ''' </summary>
    Public Function makeformstringIOBJ() As String Implements IObjectPlan.makeformstringIOBJ
        Dim sb As New Text.StringBuilder

        Dim mine As String

        mine = GETTEXT(-9999, "Profile Viewports in Layouts")

        sb.Append(mine)

        Return sb.ToString
    End Function

    Public Function fidIOBJ() As Integer Implements IObjectPlan.fidIOBJ
        Return _PlotTypeID
    End Function


    Public Function isdeletedIOBJ() As Boolean Implements IObjectPlan.isdeletedIOBJ
        'not used
        Return Nothing

    End Function

    ''' <summary>
    ''' These private members let IMultiPlotting callers use the same string format as the
    ''' IObjectPlan members they forward to.
    ''' </summary>
    Private Sub breakString1(param As String) Implements IMultiPlotting.breakString
        breakstringIOBJ(param)
    End Sub

    Private Function makeString1() As String Implements IMultiPlotting.makeString
        Return makestringIOBJ()
    End Function

    Private Function makeFormString1() As String Implements IMultiPlotting.makeFormString
        Return makeformstringIOBJ()
    End Function

    'not used
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions
    End Sub
    'not used
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
    End Sub
    'not used
    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
    End Sub
    'not used
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine
    End Sub
    'not used
    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection
    End Sub
    'not used
    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection
    End Sub
    'not used
    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine
    End Sub
    'not used
    Public Sub setUpData() Implements IMultiPlotting.setUpData
    End Sub

    'not used
    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawtitleblock As Boolean, cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow
    End Sub

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed
        Return Nothing

    End Function

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed


    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed
        Return Nothing

    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList


    End Function

    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function


    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList
        Return Nothing

    End Function

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum
        Return Nothing

    End Function

    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return Nothing

    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return Nothing

    End Function


    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub

    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight

    End Sub

    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

    End Sub

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets


    End Sub

    Public Sub maximumYatChainagePositions(position As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    Public Function computeVCGradeAndLengPositions(lastDistanceFromDatum As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

    End Function

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand


    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand


    End Sub

    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function


    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses


    End Sub

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub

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
    Public Function isActive() As Integer Implements IMultiPlotting.isActive

    End Function

    Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parentEntry As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
        bandHeight = dataEntryObjectPassedIn.bandHeight
        bottomYValue = dataEntryObjectPassedIn.RowPositionBottom
        parent = parentEntry
        Dim sp() As String = Split(dataEntryObjectPassedIn.makeString, "/*\", -1, CompareMethod.Text)
        breakstringIOBJ(sp(1))
    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
    'uses the bandID field in an unusual way finding out which line on the profile to use
    Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            ' Blank or non-numeric bandID text reads as 0 through Val. The setter stores the
            ' number as text, so it persists with the form values.
            Return CInt(Val(bandID.text))
        End Get
        Set(value As Integer)
            bandID.text = CStr(value)
        End Set
    End Property

    Public plotType As plotSource

    ''' <summary>
    ''' breakstringIOBJ fills this list and makestringIOBJ writes it; its order sets the order of
    ''' the parts in createLayoutName1.
    ''' </summary>
    Public selection As New List(Of clsProfileLayoutSelect10)

    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            Return CStr(_PlotTypeID)
        End Get
    End Property

    Public layOutName As String
End Class
