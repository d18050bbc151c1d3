' Re-plots the labels of a road profile after the user edits or resets one drawn item: vertical
' curve details, vertical curve start and end, and horizontal curve labels. Each update method
' resolves the plot style and profile range from the edited item's xdata, finds the matching
' curve, loads its values into the style, then plots. On reset it plots at a stored insertion
' point; otherwise it plots at the entity's current place and stores the new set-out xdata. The
' vertical curve paths then drag the linked P-1, P-2 or P-3 polylines through
' updatePolylineEntity, which hands the moved polyline to updateProfileVCAnnotations. With Option
' Compare Text, all prefix tests such as "P-8" ignore case.
Option Compare Text
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports RoadsDrainsCommunicator




Partial Public Class clsfrmXsectGeneric50
    Implements IMultiPlotting
    Implements IXsectCollect

    ''' <summary>
    ''' Replots a vertical curve detail label, then moves the P-1 and P-2 polylines so their ends
    ''' follow the new label position.
    ''' </summary>
    Public Sub updateProfileVCDETAILS(passthrclass As clsProfileEditingUS)
        Dim plotInfo As clsPlottingInformation0
        Dim pRanges As clsPlottingRanges0
        Dim style55 As String
        Dim editStyle As clsPlotDrawAllItems
        style55 = zdat.localPlotItems.styleByID(passthrclass.editxd.plotStyleID)
        editStyle = zdat.localPlotItems.getstyle(style55)
        If editStyle Is Nothing Then Exit Sub
        plotInfo = zdat.plottingInformation.addPlotItem(passthrclass.editxd.roadID)
        ' profileNumber is 1-based, so profile 3 reads ranges(2); a number beyond the range count
        ' exits without drawing anything.
        If passthrclass.editxd.profileNumber > plotInfo.ranges.ranges.Count Then Exit Sub
        pRanges = plotInfo.ranges.ranges(passthrclass.editxd.profileNumber - 1)
        Dim ix, iy As Double
        Dim fv As clsXDATAProfilePlot = passthrclass.editxd
        ix = 0 : iy = 0
        Dim ps As clsPlotSettings99
        ps = New clsPlotSettings99
        With ps
            .ignoreDelete = False
            ' Scales are stored inverted, so an xscale of 500 gives a layout scale of 0.002.
            .layoutXScale = 1 / plotInfo.scales.xscale
            .layoutYScale = 1 / plotInfo.scales.yscale
            .flipEditCommand = passthrclass.isFlipped
        End With
        Dim datakey As String
        datakey = fv.makeLabelKeystring
        Dim frmvc As New clsfrmxsectvcprofiles2
        Dim vcIP As vcdataIP
        frmvc.vcdetails = passthrclass.roaddata.vc
        frmvc.createVCListForRange(pRanges.startCh, pRanges.endCh)
        vcIP = Nothing
        ' P-8 labels find their intersection point through the tangent list, and all other labels
        ' search the IP list directly; in both cases the first IPNo equal to curveNumber wins.
        If fv.labelID1 = "P-8" Then
            For Each vct As vcTangents In frmvc.vctangents
                If vct.IP.IPNo = fv.curveNumber Then
                    vcIP = vct.IP
                    Exit For
                End If
            Next
        Else
            For Each vct As vcdataIP In frmvc.iplist
                If vct.IPNo = fv.curveNumber Then
                    vcIP = vct
                    Exit For
                End If
            Next
        End If
        ' A curve number with no IP inside this profile's chainage range leaves the drawing
        ' unchanged.
        If vcIP Is Nothing Then Exit Sub
        ' The IP is loaded into the style first and setVCValues is called afterwards, so the
        ' style's curve values come from this IP.
        setupvc(vcIP, editStyle)
        editStyle.setVCValues()
        Dim th As Double
        th = 0
        ' For P-8 the label angle comes from the first grade g1. One unit of x and g1 units of y
        ' are each converted with their own layout scale, the bearing of that vector is taken, and
        ' it is subtracted from π/2, so unequal x and y scales tilt the label to match the drawn
        ' grade.
        If fv.labelID1 = "P-8" Then
            Dim tblx, tbly As Double
            tblx = plotmm(1.0#, 0.0#, 0.0#, ps.layoutXScale)
            tbly = plotmm(vcIP.g1, 0.0#, 0.0#, ps.layoutYScale)
            th = myUtility.calcbearing(0.0#, 0.0#, tblx, tbly)
            th = 1.570796326794895 - th
        End If
        Dim newlist As List(Of clsMyObjectCollection)
        newlist = New List(Of clsMyObjectCollection)
        Dim xd() As String, sect() As String
        Dim textstyle As Integer
        ' xdata holds sections joined by "\G#@". The first section is "|"-separated with the item
        ' prefix in field 0 and the text style in field 3, so it needs at least four fields. A
        ' non-numeric style gives Val = 0.
        xd = Split(passthrclass.entitystuff.xdata, "\G#@")
        sect = Split(xd(0), "|")
        textstyle = CInt(Val(sect(3)))
        Dim entityReturn As clsAutocadEntityReturn
        ' Fills entityReturn with the edited entity's geometry, which both the non-reset plot and
        ' the later polyline moves read (highestY, firstx, lastx).
        lookUpEntityType(passthrclass.acadEnt, passthrclass.entitystuff.entitytype, xd(0), entityReturn)
        Dim ids As List(Of Integer)
        Dim ok As Boolean
        ' Reset path: it recovers the stored insertion point into ix and iy and deletes stored
        ' edits for the style's other line IDs. It then replots there, storing no new edits; if no
        ' stored data exists, nothing is drawn.
        If passthrclass.isReset Then
            ids = editStyle.returnIDS()
            ok = getInsertandDeletEedits(passthrclass.editxd.labelID1, datakey, fv.groupORlineID, ids, ix, iy)
            If ok Then
                ' resetLayoutCommand is raised only for this one plot call and is lowered straight
                ' after, so later uses of ps see it False.
                ps.resetLayoutCommand = True
                editStyle.plot(passthrclass.editxd.labelID1, newlist, False, fv.groupID2, ix, iy, True, th, datakey, 1, -1, Nothing, passthrclass.acadEnt, False, ps, Nothing)
                ps.resetLayoutCommand = False
                If newlist.Count > 0 Then passthrclass.acadEnt.drawSetOutObjects(newlist)
            End If

        Else
            ' Edit path: it plots at 0,0 with the entity's current geometry and text style. Each
            ' new object's set-out xdata is then stored under this road and profile, and all of
            ' them are saved once after the loop.
            editStyle.plot(passthrclass.editxd.labelID1, newlist, False, fv.groupID2, 0, 0, False, th, datakey, 1, textstyle, entityReturn, passthrclass.acadEnt, False, ps, Nothing)
            If newlist.Count > 0 Then
                passthrclass.acadEnt.drawSetOutObjects(newlist)
                For Each s As clsMyObjectCollection In newlist
                    zdat.storedEditStuff.addData(modEnums.plotEngineType.roadprofile, s.setOutXData, fv.roadID, fv.profileNumber, 0)
                Next
                zdat.storedEditStuff.saveData()
            End If
        End If
        ' The stored flipped state for this curve picks which vertical move mode is used on the
        ' P-1 and P-2 polylines and which way YSHIFT is applied.
        ps.detailsFlipped = zdat.storedEditStuff.vcDetailsFlipped(fv.roadID, fv.profileNumber, fv.curveNumber)
        Dim p1 As New clsHowToMoveAPoly
        p1.opt3movelast2x = True
        Dim g1p, dy As Double
        If ps.detailsFlipped Then p1.opt2moveVerticalFlip = True Else p1.opt2moveVertical = True
        g1p = entityReturn.highestY(ps.detailsFlipped)
        dy = plotInfo.findstyle("YSHIFT")
        ' For example, highestY 120 with YSHIFT 5 gives a target of 125; when flipped, dy becomes
        ' -5 and the target is 115.
        If ps.detailsFlipped Then dy = -dy
        p1.opt2vy1 = g1p + dy
        p1.opt3vx1 = entityReturn.firstx()
        ' P-1 gets its last vertex moved vertically and its last two x values set to the label's
        ' first x.
        updatePolylineEntity(plotInfo, fv, passthrclass, "P-1", p1)

        p1 = New clsHowToMoveAPoly
        p1.opt3movelast2x = True
        If ps.detailsFlipped Then p1.opt2moveVerticalFlip = True Else p1.opt2moveVertical = True
        g1p = entityReturn.highestY(ps.detailsFlipped)
        p1.opt2vy1 = g1p + dy
        p1.opt3vx1 = entityReturn.lastx()
        ' P-2 gets the same vertical target, but its last two x values follow the label's last x
        ' instead.
        updatePolylineEntity(plotInfo, fv, passthrclass, "P-2", p1)
        ps.detailsFlipped = False
    End Sub
    ''' <summary>
    ''' Replots the start label of a vertical curve. ps carries the road, profile and IP number so
    ''' the style can identify the curve, and on an edit the P-3 polyline's horizontal start is
    ''' pulled to the label.
    ''' </summary>
    Public Sub updateProfileVCSTART(passthrclass As clsProfileEditingUS)
        Dim style373 As String
        Dim editstyle As clsPlotDrawAllItems
        Dim pRanges As clsPlottingRanges0
        style373 = zdat.localPlotItems.styleByID(passthrclass.editxd.plotStyleID)
        editstyle = zdat.localPlotItems.getstyle(style373)
        If editstyle Is Nothing Then Exit Sub
        Dim plotInfo As clsPlottingInformation0
        plotInfo = zdat.plottingInformation.addPlotItem(passthrclass.editxd.roadID)
        If passthrclass.editxd.profileNumber > plotInfo.ranges.ranges.Count Then Exit Sub
        pRanges = plotInfo.ranges.ranges(passthrclass.editxd.profileNumber - 1)
        Dim ix, iy As Double
        Dim fv As clsXDATAProfilePlot = passthrclass.editxd
        ix = 0 : iy = 0

        Dim ps As clsPlotSettings99
        ps = New clsPlotSettings99
        With ps
            .ignoreDelete = False
            .layoutXScale = 1 / plotInfo.scales.xscale
            .layoutYScale = 1 / plotInfo.scales.yscale
            .flipEditCommand = passthrclass.isFlipped
            .profileID = passthrclass.editxd.profileNumber
            .roadID = passthrclass.editxd.roadID
            .vcIPNo = passthrclass.editxd.curveNumber
        End With
        Dim datakey As String
        datakey = fv.makeLabelKeystring
        Dim frmvc As New clsfrmxsectvcprofiles2
        Dim vcIP As vcdataIP
        frmvc.vcdetails = passthrclass.roaddata.vc
        frmvc.createVCListForRange(pRanges.startCh, pRanges.endCh)
        vcIP = Nothing
        If fv.labelID1 = "P-8" Then
            For Each vct As vcTangents In frmvc.vctangents
                If vct.IP.IPNo = fv.curveNumber Then
                    vcIP = vct.IP
                    Exit For
                End If
            Next
        Else
            For Each vct As vcdataIP In frmvc.iplist
                If vct.IPNo = fv.curveNumber Then
                    vcIP = vct
                    Exit For
                End If
            Next
        End If
        If vcIP Is Nothing Then Exit Sub
        ' Overwrites vcIPNo with the matched IP's number, which equals curveNumber by the search
        ' above.
        ps.vcIPNo = vcIP.IPNo
        setupvc(vcIP, editstyle)
        editstyle.setVCValues()
        Dim th As Double
        th = 0
        If fv.labelID1 = "P-8" Then
            Dim tblx, tbly As Double
            tblx = plotmm(1.0#, 0.0#, 0.0#, ps.layoutXScale)
            tbly = plotmm(vcIP.g1, 0.0#, 0.0#, ps.layoutYScale)
            th = myUtility.calcbearing(0.0#, 0.0#, tblx, tbly)
            th = 1.570796326794895 - th
        End If
        Dim newlist As List(Of clsMyObjectCollection)
        newlist = New List(Of clsMyObjectCollection)
        Dim xd() As String, sect() As String
        Dim textstyle As Integer
        xd = Split(passthrclass.entitystuff.xdata, "\G#@")
        sect = Split(xd(0), "|")
        textstyle = CInt(Val(sect(3)))
        Dim entityReturn As clsAutocadEntityReturn
        lookUpEntityType(passthrclass.acadEnt, passthrclass.entitystuff.entitytype, xd(0), entityReturn)

        ' The flipped state is looked up only when the edited item is itself a P-1 or P-2
        ' polyline; for any other item highestY is read unflipped.
        ps.detailsFlipped = False
        If sect(0) = "P-1" Or sect(0) = "P-2" Then
            ps.detailsFlipped = zdat.storedEditStuff.vcDetailsFlipped(ps.roadID, ps.profileID, ps.vcIPNo)

        End If

        Dim ids As List(Of Integer)
        Dim ok As Boolean
        If passthrclass.isReset Then
            ids = editstyle.returnIDS()
            ok = getInsertandDeletEedits(passthrclass.editxd.labelID1, datakey, fv.groupORlineID, ids, ix, iy)
            If ok Then
                ps.resetLayoutCommand = True
                editstyle.plot(passthrclass.editxd.labelID1, newlist, False, fv.groupID2, ix, iy, True, th, datakey, 1, -1, Nothing, passthrclass.acadEnt, False, ps, Nothing)
                ps.resetLayoutCommand = False
                If newlist.Count > 0 Then passthrclass.acadEnt.drawSetOutObjects(newlist)
            End If
        Else
            editstyle.plot(passthrclass.editxd.labelID1, newlist, False, fv.groupID2, 0, 0, False, th, datakey, 1, textstyle, entityReturn, passthrclass.acadEnt, False, ps, Nothing)
            If newlist.Count > 0 Then
                passthrclass.acadEnt.drawSetOutObjects(newlist)
                For Each s As clsMyObjectCollection In newlist
                    zdat.storedEditStuff.addData(modEnums.plotEngineType.roadprofile, s.setOutXData, fv.roadID, fv.profileNumber, 0)
                Next
                zdat.storedEditStuff.saveData()
            End If
            ' If possibly the length of the VC has changed?
            Dim g1p As Double
            Dim g1p2 As Double
            g1p = entityReturn.highestY(ps.detailsFlipped)
            g1p2 = entityReturn.lastx()
            Dim p1 As New clsHowToMoveAPoly
            p1.opt1moveHorizontal = True

            p1.opt4hy1 = g1p
            p1.opt1hx1 = g1p2
            updatePolylineEntity(plotInfo, fv, passthrclass, "P-3", p1)

        End If
    End Sub
    ''' <summary>
    ''' Finds the polyline tied to a vertical curve point by building its xdata search key, moves
    ''' its vertices as the move flags say, and re-runs the annotation update with that polyline
    ''' posing as the moved object.
    ''' </summary>
    Public Sub updatePolylineEntity(plottingInformation As clsPlottingInformation0, vcprofileKey As clsXDATAProfilePlot, passthrclass As clsProfileEditingUS, itemPrefix As String, move As clsHowToMoveAPoly)
        Dim offset As Double = 0.0#
        Dim vcPoint As String
        Dim style379 As String
        ' Maps the prefix to a style key in plotting information: P-1 BVC, P-2 EVC, P-3 DVC, P-5
        ' CVC. Any other prefix leaves both names Nothing.
        Select Case itemPrefix
            Case "P-1"
                vcPoint = "S"
                style379 = "BVC"
            Case "P-2"
                vcPoint = "E"
                style379 = "EVC"
            Case "P-3"
                vcPoint = "D"
                style379 = "DVC"
            Case "P-5"
                vcPoint = "C"
                style379 = "CVC"
        End Select
        Dim style372 As String
        style372 = plottingInformation.findstyle(style379)
        Dim editstyle As clsPlotDrawAllItems
        editstyle = zdat.localPlotItems.getstyle(style372)
        ' The key combines prefix, label key, the plot's line ID and the style's polyline ID, so
        ' it matches only the polyline drawn for this curve and style.
        Dim xdb As New clsXDataBreakUp
        With xdb
            .prefix = itemPrefix
            .dataKey = vcprofileKey.makeLabelKeystring
            .plotUniqueLineIDfromPlotData = vcprofileKey.groupORlineID
            .lineIDInstyle = editstyle.returnPolyLineID()
        End With
        Dim entitysearchKey As String
        Dim accellent As clsAutocadEntityReturn
        entitysearchKey = xdb.makeString
        Call lookUpEntityType(passthrclass.acadEnt, "P", entitysearchKey, accellent)
        ' If no polyline with that key exists in the drawing, nothing is moved and no annotations
        ' are rerun.
        If accellent Is Nothing Then Exit Sub
        ' The caller's passthrclass is rewritten to describe the polyline (type "P", its xdata,
        ' and editxd re-broken from the same key). The changes stay after return.
        With passthrclass
            .entitystuff.entitytype = "P"
            .entitystuff.entityXYFound = accellent
            .entitystuff.xdata = xdb.makeString()
            .movedObjectType = "P"
            .editxd.breakKEYstring(xdb.makeString)
        End With
        ' The flags are applied independently, so one call can combine moves. For example, DETAILS
        ' sets both a vertical move and last-two-x; the vertical move uses mode 2 normally and
        ' mode 3 when flipped.
        If move.opt1moveHorizontal Then accellent.adjustEndXHorizontal(move.opt1hx1, False, move.opt1hx2, False)
        If move.opt2moveVertical Then accellent.adjustLastY(move.opt2vy1, False, 2)
        If move.opt2moveVerticalFlip Then accellent.adjustLastY(move.opt2vy1, False, 3)
        If move.opt3movelast2x Then accellent.adjustLast2X(move.opt3vx1, False)
        ' polylinecoordsFudged is true only for the duration of the annotation update and is
        ' cleared afterwards.
        passthrclass.polylinecoordsFudged = True
        Call updateProfileVCAnnotations(passthrclass)
        passthrclass.polylinecoordsFudged = False
    End Sub
    ''' <summary>
    ''' Replots the end label of a vertical curve, then sets the P-3 polyline's horizontal end x
    ''' (opt1hx2) to the label's last x.
    ''' </summary>
    Public Sub updateProfileVCEND(passthrclass As clsProfileEditingUS)
        Dim style373 As String
        Dim editstyle As clsPlotDrawAllItems
        Dim pRanges As clsPlottingRanges0
        style373 = zdat.localPlotItems.styleByID(passthrclass.editxd.plotStyleID)
        editstyle = zdat.localPlotItems.getstyle(style373)
        If editstyle Is Nothing Then Exit Sub
        Dim plotInfo As clsPlottingInformation0
        plotInfo = zdat.plottingInformation.addPlotItem(passthrclass.editxd.roadID)
        If passthrclass.editxd.profileNumber > plotInfo.ranges.ranges.Count Then Exit Sub
        pRanges = plotInfo.ranges.ranges(passthrclass.editxd.profileNumber - 1)
        Dim ix, iy As Double
        Dim fv As clsXDATAProfilePlot = passthrclass.editxd
        ix = 0 : iy = 0
        Dim ps As clsPlotSettings99
        ps = New clsPlotSettings99
        With ps
            .ignoreDelete = False
            .layoutXScale = 1 / plotInfo.scales.xscale
            .layoutYScale = 1 / plotInfo.scales.yscale
            .flipEditCommand = passthrclass.isFlipped
            .profileID = passthrclass.editxd.profileNumber
            .roadID = passthrclass.editxd.roadID
            .vcIPNo = passthrclass.editxd.curveNumber
        End With
        Dim datakey As String
        datakey = fv.makeLabelKeystring
        Dim frmvc As New clsfrmxsectvcprofiles2
        Dim vcIP As vcdataIP
        frmvc.vcdetails = passthrclass.roaddata.vc
        frmvc.createVCListForRange(pRanges.startCh, pRanges.endCh)
        vcIP = Nothing
        If fv.labelID1 = "P-8" Then
            For Each vct As vcTangents In frmvc.vctangents
                If vct.IP.IPNo = fv.curveNumber Then
                    vcIP = vct.IP
                    Exit For
                End If
            Next
        Else
            For Each vct As vcdataIP In frmvc.iplist
                If vct.IPNo = fv.curveNumber Then
                    vcIP = vct
                    Exit For
                End If
            Next
        End If
        If vcIP Is Nothing Then Exit Sub
        ps.vcIPNo = vcIP.IPNo
        setupvc(vcIP, editstyle)
        editstyle.setVCValues()
        Dim th As Double
        th = 0
        If fv.labelID1 = "P-8" Then
            Dim tblx, tbly As Double
            tblx = plotmm(1.0#, 0.0#, 0.0#, ps.layoutXScale)
            tbly = plotmm(vcIP.g1, 0.0#, 0.0#, ps.layoutYScale)
            th = myUtility.calcbearing(0.0#, 0.0#, tblx, tbly)
            th = 1.570796326794895 - th
        End If
        Dim newlist As List(Of clsMyObjectCollection)
        newlist = New List(Of clsMyObjectCollection)
        Dim xd() As String, sect() As String
        Dim textstyle As Integer
        xd = Split(passthrclass.entitystuff.xdata, "\G#@")
        sect = Split(xd(0), "|")
        textstyle = CInt(Val(sect(3)))
        Dim entityReturn As clsAutocadEntityReturn
        lookUpEntityType(passthrclass.acadEnt, passthrclass.entitystuff.entitytype, xd(0), entityReturn)

        ps.detailsFlipped = False
        If sect(0) = "P-1" Or sect(0) = "P-2" Then
            ps.detailsFlipped = zdat.storedEditStuff.vcDetailsFlipped(ps.roadID, ps.profileID, ps.vcIPNo)

        End If

        Dim ids As List(Of Integer)
        Dim ok As Boolean
        If passthrclass.isReset Then
            ids = editstyle.returnIDS()
            ok = getInsertandDeletEedits(passthrclass.editxd.labelID1, datakey, fv.groupORlineID, ids, ix, iy)
            If ok Then
                ps.resetLayoutCommand = True
                editstyle.plot(passthrclass.editxd.labelID1, newlist, False, fv.groupID2, ix, iy, True, th, datakey, 1, -1, Nothing, passthrclass.acadEnt, False, ps, Nothing)
                ps.resetLayoutCommand = False
                If newlist.Count > 0 Then passthrclass.acadEnt.drawSetOutObjects(newlist)
            End If
        Else
            editstyle.plot(passthrclass.editxd.labelID1, newlist, False, fv.groupID2, 0, 0, False, th, datakey, 1, textstyle, entityReturn, passthrclass.acadEnt, False, ps, Nothing)
            If newlist.Count > 0 Then
                passthrclass.acadEnt.drawSetOutObjects(newlist)
                For Each s As clsMyObjectCollection In newlist
                    zdat.storedEditStuff.addData(modEnums.plotEngineType.roadprofile, s.setOutXData, fv.roadID, fv.profileNumber, 0)
                Next
                zdat.storedEditStuff.saveData()
            End If

        End If
        ' If possibly the length of the VC has changed?
        Dim g1p As Double
        Dim g1p2 As Double
        Dim p1 As New clsHowToMoveAPoly
        p1.opt1moveHorizontal = True
        g1p = entityReturn.highestY(ps.detailsFlipped)
        g1p2 = entityReturn.lastx()

        p1.opt1hx2 = g1p2
        updatePolylineEntity(plotInfo, fv, passthrclass, "P-3", p1)
    End Sub
    ''' <summary>
    ''' On reset, returns the stored insertion point of a label through x1p and y1p. It deletes
    ''' stored edits for every style line ID after the first and returns True only when stored data
    ''' was found and the edit store exists.
    ''' </summary>
    Public Function getInsertandDeletEedits(prefix As String, datakey As String, groupID As Integer, ids As List(Of Integer), ByRef x1p As Double, ByRef y1p As Double) As Boolean
        Dim xdid As String
        Dim ln As Integer
        Dim idgot As Integer
        ' ids must hold at least one entry, or two if the first is negative. For ids {-1, 7, 9}
        ' the key is built from 7.
        idgot = ids(0)
        If ids(0) < 0 Then idgot = ids(1)
        xdid = garsaTor.randomEntries(prefix, groupID, idgot, datakey)
        Dim key As String
        Dim p1pold As String

        Dim ed2 As clsStoreDrawingEdits0
        ' Prefixes starting "P-P" read road and profile from the label key through
        ' clsPlotLayers21ItemKey; all others parse it as a split vertical curve key.
        If Mid(prefix, 1, 3) = "P-P" Then
            Dim passthrclass1 As New clsPlotLayers21ItemKey
            passthrclass1.breakstring(datakey)
            p1pold = zdat.storedEditStuff.findProfiledata(passthrclass1.roadPlotID, passthrclass1.profileNumber, xdid)

            ed2 = zdat.storedEditStuff.returnEditsForRoadProfile(passthrclass1.roadPlotID, passthrclass1.profileNumber)

        Else
            Dim p2 As New clsSplitVCProfilePlot
            p2.breakstring(datakey)
            p1pold = zdat.storedEditStuff.findProfiledata(p2.roadNumber, p2.profileNumber, xdid)

            ed2 = zdat.storedEditStuff.returnEditsForRoadProfile(p2.roadNumber, p2.profileNumber)

        End If
        ' Blank or whitespace-only stored data returns False with x1p and y1p untouched, so
        ' callers skip the replot.
        If Trim(p1pold) = "" Then
            getInsertandDeletEedits = False
            Exit Function
        End If
        Dim xdb As New clsXDataBreakUp
        Dim kt As String
        ' The stored data is re-joined to its id with the section separator so clsXDataBreakUp can
        ' parse out the saved insertion point.
        key = xdid & "\G#@" & p1pold
        xdb.breakString(key)
        x1p = xdb.editing.insert.x
        y1p = xdb.editing.insert.y
        ' When there is no edit store, the insertion point is already set but the function returns
        ' False.
        If ed2 Is Nothing Then Exit Function
        ' Deletion starts at index 1, so for ids {3, 5, 8} the stored edits keyed with line IDs 5
        ' and 8 are removed and 3 is kept.
        For ln = 1 To ids.Count - 1
            xdb.lineIDInstyle = ids(ln)
            kt = xdb.makeString()
            ed2.deletekey(kt)
        Next
        zdat.storedEditStuff.saveData()
        getInsertandDeletEedits = True
    End Function

    ''' <summary>
    ''' Replots a horizontal curve label on the profile: it finds the curve by number within the
    ''' profile range and feeds its start and end chainages and levels to the style. No polylines
    ''' are moved afterwards.
    ''' </summary>
    Public Sub updateProfileHorizontal(passthrclass As clsProfileEditingUS)
        Dim plotInfo As clsPlottingInformation0
        Dim pRanges As clsPlottingRanges0
        Dim style55 As String
        Dim editStyle As clsPlotDrawAllItems
        style55 = zdat.localPlotItems.styleByID(passthrclass.editxd.plotStyleID)
        editStyle = zdat.localPlotItems.getstyle(style55)
        If editStyle Is Nothing Then Exit Sub
        plotInfo = zdat.plottingInformation.addPlotItem(passthrclass.editxd.roadID)
        If passthrclass.editxd.profileNumber > plotInfo.ranges.ranges.Count Then Exit Sub
        pRanges = plotInfo.ranges.ranges(passthrclass.editxd.profileNumber - 1)
        Dim ix, iy As Double
        Dim fv As clsXDATAProfilePlot = passthrclass.editxd
        ix = 0 : iy = 0
        Dim ps As clsPlotSettings99
        ps = New clsPlotSettings99
        With ps
            .ignoreDelete = False
            .layoutXScale = 1 / plotInfo.scales.xscale
            .layoutYScale = 1 / plotInfo.scales.yscale
            .flipEditCommand = passthrclass.isFlipped
        End With
        Dim datakey As String
        datakey = fv.makeLabelKeystring
        Dim frmH As New clsfrmxsectHorizontalProfiles2
        Dim hc As clsfrmxsectHorizontalProfiles1
        frmH.createHorizListForRange(pRanges.startCh, pRanges.endCh, passthrclass.roaddata.roadname)
        hc = Nothing
        For Each h2 As clsfrmxsectHorizontalProfiles1 In frmH.horizontals
            If h2.curveNo = fv.curveNumber Then
                hc = h2
                Exit For
            End If
        Next
        If hc Is Nothing Then Exit Sub
        Dim glev1 As Double
        Dim glev2 As Double
        ' getLevel returns the vertical alignment level at each chainage through its second
        ' argument, so the label shows the profile levels at the horizontal curve's ends.
        passthrclass.roaddata.vc.getLevel(hc.startCh.chainage, glev1)
        passthrclass.roaddata.vc.getLevel(hc.endCh.chainage, glev2)
        With editStyle
            ' The style's variables are cleared before the four curve values are added, so no
            ' values from an earlier plot carry over.
            .clearData()
            .addToPlotVarDouble("alCveStartCh1", hc.startCh.chainage)
            .addToPlotVarDouble("alCveEndCh2", hc.endCh.chainage)
            .addToPlotVarDouble("alCveStartLev3", glev1)
            .addToPlotVarDouble("alCveEndLev4", glev2)
            .setVCValues()
        End With
        Dim newlist As List(Of clsMyObjectCollection)
        newlist = New List(Of clsMyObjectCollection)
        Dim xd() As String, sect() As String
        Dim textstyle As Integer
        xd = Split(passthrclass.entitystuff.xdata, "\G#@")
        sect = Split(xd(0), "|")
        textstyle = CInt(Val(sect(3)))
        Dim entityReturn As clsAutocadEntityReturn
        lookUpEntityType(passthrclass.acadEnt, passthrclass.entitystuff.entitytype, xd(0), entityReturn)
        Dim th As Double
        Dim ids As List(Of Integer)
        ' Horizontal labels are never rotated; both plot calls pass an angle of zero.
        th = 0
        Dim ok As Boolean
        If passthrclass.isReset Then
            ids = editStyle.returnIDS()
            ok = getInsertandDeletEedits(passthrclass.editxd.labelID1, datakey, fv.groupORlineID, ids, ix, iy)
            If ok Then
                ps.resetLayoutCommand = True
                editStyle.plot(passthrclass.editxd.labelID1, newlist, False, fv.groupID2, ix, iy, True, th, datakey, 1, -1, Nothing, passthrclass.acadEnt, False, ps, Nothing)
                ps.resetLayoutCommand = False
                If newlist.Count > 0 Then passthrclass.acadEnt.drawSetOutObjects(newlist)
            End If
        Else
            editStyle.plot(passthrclass.editxd.labelID1, newlist, False, fv.groupID2, 0, 0, False, 0, datakey, 1, textstyle, entityReturn, passthrclass.acadEnt, False, ps, Nothing)
            If newlist.Count > 0 Then
                passthrclass.acadEnt.drawSetOutObjects(newlist)
                For Each s As clsMyObjectCollection In newlist
                    zdat.storedEditStuff.addData(modEnums.plotEngineType.roadprofile, s.setOutXData, fv.roadID, fv.profileNumber, 0)
                Next
                zdat.storedEditStuff.saveData()
            End If
        End If
    End Sub

End Class
