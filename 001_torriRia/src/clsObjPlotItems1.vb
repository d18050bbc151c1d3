' Manages the ordered list of plot items that make up one profile, together with its page
' settings, and moves them between memory, a per-road settings file and drawing output. The
' constructor loads the road's own file, or else a standard metric or imperial profile, and falls
' back to a default settings item and scales item. computeMaxMInValues sets the data extents and
' datum in locals3, which draw then needs to convert the x extents into plotted units before each
' item draws itself. computeTopBand records the top band height that items and totalHeightPlotted
' read. readData and writeData use one line per item, with the page settings line first.
Option Compare Text
Public Class clsObjPlotItems1

    ''' <summary>
    ''' Items in plotting and file order; the band lines and the top band height both depend on this
    ''' order.
    ''' </summary>
    Public plotItems1 As List(Of IMultiPlotting)
    Public pageSetting As clsObjPageSettings
    Public globals2 As clsObjGlobals
    Public locals3 As clsObjLocals
    ''' <summary>
    ''' Top of the last item's band, set by computeTopBand; items pass it when placing plotted y
    ''' values, and totalHeightPlotted starts from it.
    ''' </summary>
    Public topbandInMM5 As Double
    ''' <summary>
    ''' Returns y measured from the insertion point when x lies within the plotted span (insertion x
    ''' plus leftScaled to insertion x plus rightScaled, with tolerance 0.001); otherwise it returns
    ''' -10000000.0 as a no-hit value. For example, insertion y 50 and y 80 inside the span give 30.
    ''' </summary>
    Function checkselectInModelSpace(ByVal x As Double, ByVal y As Double) As Double  'in screen space meter with known mmeters
        Dim aReturn As Double
        Dim x0 As Double, y0 As Double
        Dim x100a As Double, x200b As Double
        Dim iscross As Boolean
        Dim ptXin As Double, thetol As Double

        x0 = locals3.insertPoint.x
        y0 = locals3.insertPoint.y

        x100a = x0 + locals3.leftScaled.x
        x200b = x0 + locals3.rightScaled.x
        ptXin = x
        thetol = 0.001
        iscross = inBetweenWithTolerance(ptXin, x100a, x200b, thetol)

        If Not iscross Then Return -10000000.0

        'line is in plotting area, so return elevation of the page
        aReturn = y - y0

        Return aReturn
    End Function

    Public Sub plotProfilesAdd(ByVal newItem As IMultiPlotting)

        ' An ID of 0 means unassigned, so a new ID is drawn before the item is stored; any nonzero
        ' ID is kept as given.
        If newItem.drawingID = 0 Then newItem.drawingID = getNextPlotItemID()

        plotItems1.Add(newItem)

    End Sub

    Public parent As clsFirstContainerRowOrCol1
    Public Function returnFirstInstance(ByVal testClass As Object) As IMultiPlotting
        MsgBox("NYI return firstinstance")
    End Function
    Public Function returnLabelStyles() As List(Of clsGenericLabelStyleItem)
        MsgBox("NYI returnLabelStyles")
    End Function
    Public Function contains(ByVal testClass As Object) As Boolean
        MsgBox("NYI contains")
    End Function
    ''' <summary>
    ''' Loads the road's own file first, otherwise the standard profile for the current unit system
    ''' from the common folder. readData replaces plotItems1 and pageSetting, so the two created
    ''' here matter only when no file exists.
    ''' </summary>
    Sub New(ByVal dGlobals As clsObjGlobals, ByVal dlocals As clsObjLocals)
        globals2 = dGlobals
        locals3 = dlocals

        plotItems1 = New List(Of IMultiPlotting)
        pageSetting = New clsObjPageSettings

        Dim settingsFile As String
        ' filename reads globals2.roadName, which is why the globals are stored first; it also
        ' creates the road folder.
        settingsFile = filename()
        If PBFileExists(settingsFile) Then
            readData(settingsFile)
        Else
            If zdat.myDefaults.isMetric Then
                settingsFile = zdat.filePaths.commonFolder & "StandardProfile-m.objProfile"
            Else
                settingsFile = zdat.filePaths.commonFolder & "StandardProfile-i.objProfile"
            End If

            If PBFileExists(settingsFile) Then readData(settingsFile)  'to cpoy all the definitions
        End If  'drwg file has no definitions

        ' With no stored definitions, a settings item and a scales item are added, so the list is
        ' not left empty; computeTopBand reads the last item.
        If plotItems1.Count = 0 Then   'no definitions are stored in the drawing and none exists in standard profile file
            Dim newitem As IMultiPlotting
            newitem = New clsObjProfileSettings5(True, objectDraw.profileSetting5)
            Me.plotItems1.Add(newitem)

            newitem = New clsObjProfileScales4(True, objectDraw.profileScales4)
            Me.plotItems1.Add(newitem)
        End If

    End Sub
    ''' <summary>
    ''' Creates an empty container without reading any file; noread only selects this overload.
    ''' </summary>
    Sub New(ByVal dGlobals As clsObjGlobals, ByVal dlocals As clsObjLocals, ByVal noread As Boolean)
        globals2 = dGlobals
        locals3 = dlocals

        plotItems1 = New List(Of IMultiPlotting)
        pageSetting = New clsObjPageSettings

    End Sub
    ''' <summary>
    ''' Needs computeMaxMInValues to have set maxminOfData4. Both x extents are measured from xmin,
    ''' so leftScaled.x is the plotted position of xmin itself and rightScaled.x is the plotted
    ''' width. The frame collection is added first, then each item's output.
    ''' </summary>
    Public Sub draw(ByVal plotting As List(Of clsMyObjectCollection), ByVal showTitle As Boolean)
        Dim ln As clsMyObjectCollection


        locals3.leftScaled.x = plotmm(locals3.maxminOfData4.xmin, 0, locals3.maxminOfData4.xmin, globals2.xScale)
        locals3.rightScaled.x = plotmm(locals3.maxminOfData4.xMax, 0, locals3.maxminOfData4.xmin, globals2.xScale)

        ln = New clsMyObjectCollection
        ln.updatePolyLines = True
        plotting.Add(ln)
        ' Tags the frame collection as a road profile frame line for this road and profile.
        ln.dictionaryData = adddictionary(DictionaryDraw.roadProfile4, objectELement.frameline2)
        addsectionlines(plotting, showTitle)


    End Sub

    ''' <summary>
    ''' Builds drawing metadata from the element code and locals3's road and profile IDs, with fixed
    ''' band and class values.
    ''' </summary>
    Function adddictionary(ByVal atype As DictionaryDraw, ByVal element As objectELement) As clsDictionaryDraw
        Dim newDictionary As New clsDictionaryDraw(atype)

        newDictionary._drawingElement9.text = CStr(element)
        newDictionary._RoadID7.text = CStr(locals3.roadDictID)
        newDictionary._profileID6.text = CStr(locals3.profileNumber)
        newDictionary._bandItem10.text = "999"
        newDictionary._classID11.text = CStr(51)

        Return newDictionary
    End Function
    Public Sub addsectionlines(ByVal plotting As List(Of clsMyObjectCollection), ByVal showTitle As Boolean)
        Dim i As Integer

        For i = 0 To plotItems1.Count - 1
            ' Items draw in list order, with zero offsets and no corner adjustments.
            plotItems1(i).drawTheDataNow(0, 0, 0, plotting, showTitle, Nothing)
        Next i
    End Sub
    ''' <summary>
    ''' Draws horizontal band boundaries across the plotted width for every item taller than 0.001.
    ''' The first such item adds its bottom and top lines and later ones only their top, so stacked
    ''' bands 0 to 10 and 10 to 25 give lines at 0, 10 and 25 above the insertion point.
    ''' </summary>
    Public Sub addbandLines(ByVal plotting As clsMyObjectCollection)
        Dim i As Integer, f As clsAutocadPolyLine, xcorner1 As Double, ycorner1 As Double
        Dim first As Boolean

        xcorner1 = locals3.insertPoint.x
        ycorner1 = locals3.insertPoint.y

        first = True
        For i = 0 To plotItems1.Count - 1
            If plotItems1(i).bandHeight > 0.001 Then
                If first Then
                    first = False
                    f = New clsAutocadPolyLine
                    f.addNextPoint(xcorner1 + locals3.leftScaled.x, ycorner1 + plotItems1(i).RowPositionBottom)
                    f.addNextPoint(xcorner1 + locals3.rightScaled.x, ycorner1 + plotItems1(i).RowPositionBottom)
                    plotting.polylines.Add(f)

                    f = New clsAutocadPolyLine
                    f.addNextPoint(xcorner1 + locals3.leftScaled.x, ycorner1 + plotItems1(i).RowPositionTop)
                    f.addNextPoint(xcorner1 + locals3.rightScaled.x, ycorner1 + plotItems1(i).RowPositionTop)
                    plotting.polylines.Add(f)
                Else
                    f = New clsAutocadPolyLine
                    f.addNextPoint(xcorner1 + locals3.leftScaled.x, ycorner1 + plotItems1(i).RowPositionTop)
                    f.addNextPoint(xcorner1 + locals3.rightScaled.x, ycorner1 + plotItems1(i).RowPositionTop)
                    plotting.polylines.Add(f)
                End If

            End If
        Next i
    End Sub
    ''' <summary>
    ''' Rebuilds the data extents from every item, then fixes the datum. The datum starts as the
    ''' lowest level minus the minimum clearance times yScale (for example, 102.3 minus 2 times 1
    ''' gives 100.3) and is rounded down when a rounding step is set. ymin is kept equal to the
    ''' datum throughout.
    ''' </summary>
    Public Sub computeMaxMInValues()
        Dim profileAdjustments As Double, grid As clsObjProfileGrid3 = Nothing


        locals3.maxminOfData4 = New clsMaxMinVals

        For Each k In plotItems1
            ' Each item widens the shared bounds in place; the last grid item found is remembered.
            k.returnMaxMinVals(locals3.maxminOfData4.xmin, locals3.maxminOfData4.ymin, locals3.maxminOfData4.xMax, locals3.maxminOfData4.ymax)

            If TypeOf k Is clsObjProfileGrid3 Then grid = CType(k, clsObjProfileGrid3)
        Next

        'default clearance

        profileAdjustments = globals2.profileSettings.txtDDatumMinimumClearance.Value * globals2.yScale
        'default rounding

        If globals2.profileSettings.txtDDatumRounding.Value > 0.0001 Then

            locals3.datumElevation = roundDown(locals3.maxminOfData4.ymin - profileAdjustments, globals2.profileSettings.txtDDatumRounding.Value)
            locals3.maxminOfData4.ymin = locals3.datumElevation

        Else
            locals3.datumElevation = locals3.maxminOfData4.ymin - profileAdjustments
            locals3.maxminOfData4.ymin = locals3.datumElevation
        End If
        ' datumSetBy records which rule chose the datum: 0 for clearance, 1 for grid minimum, 2
        ' for grid item.
        locals3.datumSetBy = 0
        locals3.maxSetFromRangeFOrm = False

        ' A grid minimum above 0.0001 replaces the datum only if it is lower.
        If locals3.gridMin > 0.0001 Then
            'there is a grid and a minimum set for it, so test to see if lower than 
            If locals3.gridMin < locals3.datumElevation Then
                'yes grid is lower, so this getsprecedence
                locals3.datumElevation = locals3.gridMin
                locals3.maxminOfData4.ymin = locals3.datumElevation
                locals3.datumSetBy = 1
            End If
        End If

        ' Grid height can only raise ymax. It is read either as an absolute level or as a height
        ' above the datum scaled by yScale; for example, datum 100, height 20 and yScale 1 give
        ' 120.
        If locals3.gridHeight > 0.0001 Then

            If locals3.gridHeightIsValue Then
                If locals3.gridHeight > locals3.maxminOfData4.ymax Then
                    locals3.maxminOfData4.ymax = locals3.gridHeight
                    locals3.maxSetFromRangeFOrm = True
                End If
            Else
                Dim possibleNewHeight As Double
                possibleNewHeight = locals3.datumElevation + locals3.gridHeight * globals2.yScale
                If possibleNewHeight > locals3.maxminOfData4.ymax Then
                    locals3.maxminOfData4.ymax = possibleNewHeight
                    locals3.maxSetFromRangeFOrm = True
                End If
            End If

        End If
        ' The grid item sets the datum to its lowest value only when neither earlier rule did,
        ' even if that value is above the clearance-based datum.
        If Not grid Is Nothing Then
            'no override, then set lowest to the grid
            If locals3.datumSetBy = 0 Then
                locals3.datumElevation = grid.lowYValue
                locals3.maxminOfData4.ymin = locals3.datumElevation
                locals3.datumSetBy = 2
            End If

        End If

        ' A local grid replaces the x extents with its own chainage range.
        If Not locals3.localGrid Is Nothing Then
            locals3.maxminOfData4.xmin = locals3.localGrid.returnLowCh
            locals3.maxminOfData4.xMax = locals3.localGrid.returnHiCh
        End If

    End Sub
    ''' <summary>
    ''' Reads RowPositionTop of the last item, so row positions must already be computed; an empty
    ''' list throws.
    ''' </summary>
    Public Sub computeTopBand()
        'could only do this after scales are known
        'to establish the scale
        topbandInMM5 = plotItems1(plotItems1.Count - 1).RowPositionTop
    End Sub
    ''' <summary>
    ''' The top band height plus the plotted height of ymax above the datum.
    ''' </summary>
    Public Function totalHeightPlotted() As Double  ' to the top of the top item in the plotting list
        'y values are always computed from the datum...  but assume datum is bottom of the first item in the list

        Return topbandInMM5 + plotmm(locals3.maxminOfData4.ymax, 0, locals3.datumElevation, globals2.yScale)

    End Function
    ''' <summary>
    ''' Plotted width from xmin to xMax, the same value draw stores in rightScaled.x.
    ''' </summary>
    Public Function totalWidthPlotted() As Double
        Return plotmm(locals3.maxminOfData4.xMax, 0, locals3.maxminOfData4.xmin, globals2.xScale)

    End Function


    ''' <summary>
    ''' Gives every item a new ID, replacing any existing one.
    ''' </summary>
    Public Sub assignID()
        For Each k In plotItems1
            k.drawingID = getNextPlotItemID()
        Next
    End Sub
    Public Sub readData(ByVal specFile As String)
        Dim Lines() As String, objType As Integer, items() As String
        'this proc assumes you want to read fresh data from file
        'typically used in new drawings where no data has been entered

        If Trim(specFile) = "" Then specFile = filename()
        plotItems1 = New List(Of IMultiPlotting)

        pageSetting = New clsObjPageSettings

        If Not PBFileExists(specFile) Then Exit Sub
        Dim newObj As IMultiPlotting

        Lines = IO.File.ReadAllLines(specFile)

        For Each ln In Lines
            If Trim(ln) = "" Then Continue For

            items = Split(ln, "/*\")
            objType = CInt(Val(items(0)))
            If objType = 202 Then
                pageSetting.breakstring(items(1))
                Continue For
            End If

            If objType = 0 Then Continue For

            newObj = findObjectProfileclass(CType(objType, objectDraw))

            If UBound(items) < 1 Then
                newObj.breakString(items(0))
            Else
                newObj.breakString(items(1))
            End If

            ' Replacing ID 0 here means every loaded item can later be found by returnbandID.
            If newObj.drawingID = 0 Then newObj.drawingID = getNextPlotItemID()
            plotProfilesAdd(newObj)

        Next
    End Sub

    ''' <summary>
    ''' Writes the page settings line first, then one line per item in list order, replacing the
    ''' file. Items with ID 0 receive one first, so the in-memory IDs change as a side effect.
    ''' </summary>
    Public Sub writeData(ByVal specfile As String)
        Dim Lines As New List(Of String)
        If Trim(specfile) = "" Then specfile = filename()
        'these need to be ordered

        Lines.Add(pageSetting.makestring())

        For Each k In plotItems1

            If k.drawingID = 0 Then k.drawingID = getNextPlotItemID()
            Lines.Add(k.makeString())
        Next

        IO.File.WriteAllLines(specfile, Lines.ToArray())

    End Sub
    ''' <summary>
    ''' Path of the per-road settings file under the new roads folder; the folder is created if
    ''' absent, so each call touches the file system.
    ''' </summary>
    Public Function filename() As String
        'this is for the single file
        Dim fname As String

        'For this case the per drawing file
        fname = pbFixed(pbFixed(zdat.filePaths.newRoadsfolder) & globals2.roadName)
        My.Computer.FileSystem.CreateDirectory(fname)

        fname = fname & "objectProfile.objProfile"
        Return fname

    End Function
    Public rowNumber As Integer
    ''' <summary>
    ''' Copies the row, column and page numbers into locals3 from this object, its parent and the
    ''' parent's parent; parent must be set first.
    ''' </summary>
    Sub rowcolumnpage()
        'call at beginning to ensure the row/column is working
        locals3.rowNumber = Me.rowNumber
        locals3.columnNumber = parent.columnNumber
        locals3.pageNumber = parent.parent.pageNumber

    End Sub
    ''' <summary>
    ''' Linear search that returns the first item with the given ID, or Nothing if none matches.
    ''' </summary>
    Public Function returnbandID(ByVal bandID As Integer) As IMultiPlotting
        For Each k In plotItems1
            If k.drawingID = bandID Then Return k
        Next
        Return Nothing
    End Function
    Public lastID As Integer
    Public visible As Boolean
    Public plotMe As Boolean
End Class
