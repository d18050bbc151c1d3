Imports RoadsDrainsCommunicator
''' <summary>
''' The link between this library and the road designs (roadBridge). Each call raises an event with
''' its arguments; the road side handles it and writes its answers into the ByRef arguments or the
''' passed objects. Where no handler answers, the caller gets the "not found" value the callers test
''' for: road 0, level -1.0E+30, errorflag ERP_RoadNotFound, and names and GUIDs unchanged.
''' wd, myBR, roadNum, stringNum, modelName and dataString are set by the overrules before each draw
''' call, for the handler of that call to read.
''' </summary>
Public Class clsRoadBridge
    ''' <summary>
    ''' These six fields are public and nothing in this class sets or clears them, so a draw handler
    ''' reads whatever the last overrule left there.
    ''' </summary>
    Public wd As Teigha.GraphicsInterface.WorldDraw
    Public myBR As Teigha.DatabaseServices.Mline
    Public roadNum As Integer
    Public stringNum As Integer
    Public modelName As String
    Public dataString As String

    ''' <summary>
    ''' A ByRef event argument lets a handler write straight into the caller's variable; if several
    ''' handlers are attached, they run in turn and the last write wins.
    ''' </summary>
    Public Event findRoadRequested(roadName As String, ByRef roadNumber As Integer)
    Public Event nameForGradingGUIDRequested(GUID As String, ByRef name As String)
    Public Event GUIDForGradingNameRequested(name As String, ByRef GUID As String)
    Public Event returnRoadVCLevelRequested(roadNumber As Integer, chainage As Double, ByRef level As Double)
    Public Event returnRoadLevelsRequested(levels As clsRoadLevels)
    Public Event returnRoadCodeAndOffsetRequested(pick As clsRoadPick)
    Public Event returnXYZRoadRequested(roadName As String, code As String, x As Double, y As Double, ByRef roadX As Double, ByRef roadY As Double, ByRef roadZ As Double)
    Public Event codeListForARoadRequested(roadName As String, codes As List(Of String))
    Public Event getmagalistRequested(prompt As String, names As List(Of String))
    Public Event getAlignFOrmIDRequested(ByRef formID As Integer)
    Public Event getOldPipeDataRequested(request As String, data As String)
    Public Event surfaceBuiltRequested(name As String)
    Public Event cleanUpDrawingERequested()
    Public Event editsectionplotetcRequested(roadName As String)
    Public Event setTrimAllRequested(roadNumber As Integer, exclude As Boolean)
    Public Event setTrimAllRangeRequested(roadNumber As Integer, startCh As Double, endCh As Double, exclude As Boolean)
    Public Event setTrimOneRequested(roadNumber As Integer, code As String, startCh As Double, endCh As Double, exclude As Boolean)
    Public Event setTrimByCodesRequested(roadNumber As Integer, startCh As Double, endCh As Double, code1 As String, includeCode1 As Boolean, code2 As String, includeCode2 As Boolean, hide As Boolean, infill As Boolean)
    Public Event setPartialModelRequested(roadNumber As Integer, startCh As Double, endCh As Double, leftCode As String, rightCode As String, leftExtend As Double, rightExtend As Double)
    Public Event createVCRequested(roadNumber As Integer, startCh As Double, endCh As Double, spacing As Double)
    Public Event turnOffProfileRequested(roadNumber As Integer)
    Public Event useBuildModelRequested(modelName As String)
    Public Event roadTrimmingFromCommandListRequested(commands As List(Of ITrimming))
    Public Event countPointsRequested(roadNumber As Integer, ByRef count As Integer)
    Public Event addRoadStringsToSurfaceRequested(roadNumber As Integer, surfaceNo As Integer, ByRef pointCounter As Integer)
    Public Event randomRoadPlotRequested(roadName As String, plotStyle As String, chainageManager As String, codeGroup As String, listNumber As Integer, scale As Double, settings As clsPlotSettings99)
    Public Event randomRoadPlotOneRoadRequested(roadName As String, plotStyle As String, chainage As Double, code As String, listNumber As String, entity As clsRandomMoveEntity, scale As Double, settings As clsPlotSettings99)
    Public Event randomVCPlotRequested(roadName As String, parameters As List(Of clsPlotting))
    Public Event drawStringRequested()
    Public Event drawModelRequested(doAll As Boolean)
    Public Event tramTracksRequested()
    Public Event ORDrawStringRequested()
    Public Event ORDrawSectionsRequested()

    ''' <summary>The road's number, 0 when no road has that name or GUID.</summary>
    Public Function findRoad(roadName As String) As Integer
        ' Starting at 0 means a road name with no handler attached comes back as 0, the value
        ' callers treat as no road.
        Dim roadNumber As Integer = 0
        RaiseEvent findRoadRequested(roadName, roadNumber)
        Return roadNumber
    End Function

    Public Function nameForGradingGUID(GUID As String) As String
        ' Seeding name with the GUID means that, with no handler, nameForGradingGUID("abc")
        ' returns "abc". A result equal to the input means either nothing answered or the handler
        ' kept it.
        Dim name As String = GUID
        RaiseEvent nameForGradingGUIDRequested(GUID, name)
        Return name
    End Function

    Public Function GUIDForGradingName(name As String) As String
        ' Mirrors nameForGradingGUID: the name itself is returned when nothing answers.
        Dim GUID As String = name
        RaiseEvent GUIDForGradingNameRequested(name, GUID)
        Return GUID
    End Function

    Public Function returnRoadVCLevel(roadNumber As Integer, chainage As Double) As Double
        Dim level As Double = -1.0E+30
        RaiseEvent returnRoadVCLevelRequested(roadNumber, chainage, level)
        Return level
    End Function

    Public Sub returnRoadLevels(levels As clsRoadLevels)
        ' The flag is reset before every raise, so a clsRoadLevels object reused from an earlier
        ' call cannot keep an old success flag; a handler that finds the road must overwrite it.
        levels.errorflag = ERRORENUMS.ERP_RoadNotFound
        RaiseEvent returnRoadLevelsRequested(levels)
    End Sub

    Public Sub returnRoadCodeAndOffset(pick As clsRoadPick)
        ' Cleared first so a reused pick object does not report an earlier pick when no handler
        ' sets it.
        pick.somethingpicked = False
        RaiseEvent returnRoadCodeAndOffsetRequested(pick)
    End Sub

    ''' <summary>roadZ stays -1.0E+30 when no road point is found.</summary>
    Public Sub returnXYZRoad(roadName As String, code As String, x As Double, y As Double, ByRef roadX As Double, ByRef roadY As Double, ByRef roadZ As Double)
        ' Only roadZ is seeded; roadX and roadY keep whatever the caller passed in when nothing
        ' answers.
        roadZ = -1.0E+30
        RaiseEvent returnXYZRoadRequested(roadName, code, x, y, roadX, roadY, roadZ)
    End Sub

    Public Sub codeListForARoad(roadName As String, codes As List(Of String))
        ' The handler fills the caller's list; this method does not clear it first, so entries
        ' already in codes stay at the front.
        RaiseEvent codeListForARoadRequested(roadName, codes)
    End Sub

    Public Sub getmagalist(prompt As String, names As List(Of String))
        ' As with codeListForARoad, names is filled in place and is not emptied here beforehand.
        RaiseEvent getmagalistRequested(prompt, names)
    End Sub

    Public Function getAlignFOrmIDcall() As Integer
        ' 0 comes back when no handler supplies a form ID.
        Dim formID As Integer = 0
        RaiseEvent getAlignFOrmIDRequested(formID)
        Return formID
    End Function

    ''' <summary>A request by keyword (ROADPIPES, ROADPIPESAUTO, FILLGRADINGDICT, SEGMENTPROFILE, CHAINAGELIST, ...).</summary>
    Public Sub getOldPipeData(request As String, data As String)
        ' Both arguments are passed by value, so this call only hands the request over; the
        ' handler cannot return a string through data.
        RaiseEvent getOldPipeDataRequested(request, data)
    End Sub

    Public Sub surfaceBuilt(name As String)
        ' A notification only: the handler is told the surface name and nothing is returned.
        RaiseEvent surfaceBuiltRequested(name)
    End Sub

    Public Sub cleanUpDrawingE()
        RaiseEvent cleanUpDrawingERequested()
    End Sub

    Public Sub editsectionplotetc(roadName As String)
        RaiseEvent editsectionplotetcRequested(roadName)
    End Sub

    Public Sub setTrimAll(roadNumber As Integer, exclude As Boolean)
        ' This overload and the ranged one below raise different events, so a handler must
        ' subscribe to both to see every trim-all request.
        RaiseEvent setTrimAllRequested(roadNumber, exclude)
    End Sub

    Public Sub setTrimAll(roadNumber As Integer, startCh As Double, endCh As Double, exclude As Boolean)
        ' The chainage range and exclude flag are forwarded exactly as given; this method applies
        ' no checks to them.
        RaiseEvent setTrimAllRangeRequested(roadNumber, startCh, endCh, exclude)
    End Sub

    Public Sub setTrimOne(roadNumber As Integer, code As String, startCh As Double, endCh As Double, exclude As Boolean)
        RaiseEvent setTrimOneRequested(roadNumber, code, startCh, endCh, exclude)
    End Sub

    Public Sub setTrimByCodes(roadNumber As Integer, startCh As Double, endCh As Double, code1 As String, includeCode1 As Boolean, code2 As String, includeCode2 As Boolean, hide As Boolean, infill As Boolean)
        RaiseEvent setTrimByCodesRequested(roadNumber, startCh, endCh, code1, includeCode1, code2, includeCode2, hide, infill)
    End Sub

    Public Sub setPartialModel(roadNumber As Integer, startCh As Double, endCh As Double, leftCode As String, rightCode As String, leftExtend As Double, rightExtend As Double)
        ' leftExtend and rightExtend go through unchanged alongside the two bounding codes; any
        ' meaning they carry is applied by the handler.
        RaiseEvent setPartialModelRequested(roadNumber, startCh, endCh, leftCode, rightCode, leftExtend, rightExtend)
    End Sub

    Public Sub createVC(roadNumber As Integer, startCh As Double, endCh As Double, spacing As Double)
        ' spacing is forwarded as given; this method does not check it against the chainage range.
        RaiseEvent createVCRequested(roadNumber, startCh, endCh, spacing)
    End Sub

    Public Sub turnOffProfile(roadNumber As Integer)
        RaiseEvent turnOffProfileRequested(roadNumber)
    End Sub

    Public Sub useBuildModel(modelName As String)
        RaiseEvent useBuildModelRequested(modelName)
    End Sub

    Public Sub roadTrimmingFromCommandList(commands As List(Of ITrimming))
        ' The command list is handed over as a single object, so the handler sees the caller's
        ' list and any changes it makes to it.
        RaiseEvent roadTrimmingFromCommandListRequested(commands)
    End Sub

    ''' <summary>The number of road points a surface build would add; roadNumber -1 counts every road.</summary>
    Public Function countPoints(roadNumber As Integer) As Integer
        Dim count As Integer = 0
        ' 0 comes back when no handler answers, the same value as when there are no points to add.
        RaiseEvent countPointsRequested(roadNumber, count)
        Return count
    End Function

    Public Sub addRoadStringsToSurface(roadNumber As Integer, surfaceNo As Integer, ByRef pointCounter As Integer)
        ' pointCounter is passed on by reference, so the handler can advance the caller's running
        ' count; if no handler is attached, the count keeps its value.
        RaiseEvent addRoadStringsToSurfaceRequested(roadNumber, surfaceNo, pointCounter)
    End Sub

    Public Sub randomRoadPlot(roadName As String, plotStyle As String, chainageManager As String, codeGroup As String, listNumber As Integer, scale As Double, settings As clsPlotSettings99)
        ' listNumber is an Integer here but a String in randomRoadPlotOneRoad, so callers of the
        ' two methods pass it in different forms.
        RaiseEvent randomRoadPlotRequested(roadName, plotStyle, chainageManager, codeGroup, listNumber, scale, settings)
    End Sub

    Public Sub randomRoadPlotOneRoad(roadName As String, plotStyle As String, chainage As Double, code As String, listNumber As String, entity As clsRandomMoveEntity, scale As Double, settings As clsPlotSettings99)
        ' entity is passed as an object, so the handler works on the caller's instance rather than
        ' receiving a new one.
        RaiseEvent randomRoadPlotOneRoadRequested(roadName, plotStyle, chainage, code, listNumber, entity, scale, settings)
    End Sub

    Public Sub randomVCPlot(roadName As String, parameters As List(Of clsPlotting))
        ' Each clsPlotting in parameters pairs a list number with the label style used to plot it.
        RaiseEvent randomVCPlotRequested(roadName, parameters)
    End Sub

    Public Sub drawString()
        ' Before calling this, the overrule must set wd, myBR and the other draw fields, because
        ' the handler gets no arguments and reads them from this object.
        RaiseEvent drawStringRequested()
    End Sub

    Public Sub drawModel(doAll As Boolean)
        ' doAll is the only argument passed; any other data the handler uses comes from the draw
        ' fields.
        RaiseEvent drawModelRequested(doAll)
    End Sub

    Public Sub tramTracks()
        RaiseEvent tramTracksRequested()
    End Sub

    Public Sub ORDrawString()
        RaiseEvent ORDrawStringRequested()
    End Sub

    Public Sub ORDrawSections()
        ' Like the other draw calls, this one passes nothing and relies on the draw fields that
        ' were set beforehand.
        RaiseEvent ORDrawSectionsRequested()
    End Sub
End Class
