' Keeps a cache of cross-section widths for each alignment, keyed by chainage. Each chainage holds
' two lists of section widths: one for named surfaces and one for extra items identified by GUID.
' addSectionChainages does most of the work. It registers the chainages of a road, pads each
' chainage's lists to match the alignment's surface and GUID lists, and drops cached widths whose
' plot limits or source data changed. It then rebuilds the missing widths by sampling a surface or
' by intersecting drawing layers. Index positions in surfacelist and guidList must stay in step
' with the slots in every chainage's surfaceData and guidData. The trimming and duplicate routines
' clean up the sections that are produced, and the profile routines put long-section points into
' the shared zdat bucket.
Option Compare Text
''' <summary>
''' Keys in alignGeom are alignment names that have been trimmed and upper-cased. Every public
''' lookup normalises its argument the same way, because the Dictionary keeps its own key comparer
''' whatever Option Compare Text says.
''' </summary>
Public Class clsUniversalDataChainage1
    Public alignGeom As Dictionary(Of String, clsUniversalDataChainage0)
    ''' <summary>
    ''' Passed as the code lookup to computeNSCrossSectionForFromSurface for genericCSD items. The
    ''' constructor does not set it, so it stays Nothing until a caller assigns it.
    ''' </summary>
    Public codeClass As clsCodePlotItem1
    Public Sub New()
        alignGeom = New Dictionary(Of String, clsUniversalDataChainage0)
    End Sub
    ''' <summary>
    ''' Creates the entry only when it is missing, so a cached alignment keeps its chainages. For
    ''' example, " road 1 " and "ROAD 1" both resolve to the key "ROAD 1".
    ''' </summary>
    Public Sub addAlignment(alName As String)
        alName = Trim(UCase(alName))
        If Not alignGeom.ContainsKey(alName) Then
            Dim alItem As New clsUniversalDataChainage0(alName)
            alignGeom.Add(alName, alItem)
        End If
    End Sub
    ''' <summary>
    ''' Unlike addAlignment, this always ends with a fresh empty entry for the name. Any cached
    ''' chainages, surfaces and GUID items are discarded, whether or not the name was present
    ''' before.
    ''' </summary>
    Public Sub clearAlignment(alName As String)
        alName = Trim(UCase(alName))
        If alignGeom.ContainsKey(alName) Then
            alignGeom.Remove(alName)
        End If
        Dim alItem As New clsUniversalDataChainage0(alName)
        alignGeom.Add(alName, alItem)
    End Sub
    ''' <summary>
    ''' Removes the entry without putting anything in its place. A name that is not present is
    ''' ignored.
    ''' </summary>
    Public Sub delete(alname As String)
        alname = Trim(UCase(alname))
        If alignGeom.ContainsKey(alname) Then
            alignGeom.Remove(alname)
        End If

    End Sub
    ''' <summary>
    ''' The surface is looked up separately in each alignment. Its index is then removed both from
    ''' surfacelist and from every chainage's surfaceData, so the positions stay parallel. An
    ''' alignment where findSurface returns a negative index is left untouched. The name is not
    ''' trimmed or upper-cased here; matching is left to findSurface.
    ''' </summary>
    Public Sub removeSurface(ByVal surfaceName As String)
        For Each kvp As KeyValuePair(Of String, clsUniversalDataChainage0) In alignGeom
            Dim surfacenum As Integer
            surfacenum = kvp.Value.findSurface(surfaceName)
            If surfacenum >= 0 Then
                kvp.Value.surfacelist.RemoveAt(surfacenum)
                For Each kvp1 As KeyValuePair(Of String, clsUniversalDataSection0) In kvp.Value.chainageData
                    kvp1.Value.surfaceData.RemoveAt(surfacenum)
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns Nothing for an unknown name, so every caller in this class checks for Nothing before
    ''' use.
    ''' </summary>
    Public Function returnChainageGeometry(alname As String) As clsUniversalDataChainage0
        alname = Trim(UCase(alname))
        If alignGeom.ContainsKey(alname) Then
            Return alignGeom(alname)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Empties guidList and every chainage's guidData, so the next addSectionChainages rebuilds
    ''' every GUID width from scratch. Surface data is left as it is. An unknown road does nothing.
    ''' </summary>
    Public Sub clearGUIDList(roadname As String)
        Dim myroad As clsUniversalDataChainage0 = returnChainageGeometry(roadname)
        If Not myroad Is Nothing Then
            myroad.guidList = New List(Of clsUniversalDataSection1)
            For Each kvp As KeyValuePair(Of String, clsUniversalDataSection0) In myroad.chainageData
                kvp.Value.guidData = New List(Of clsSectionWidth)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Sets the named GUID item's slot to Nothing at every cached chainage. addSectionChainages
    ''' rebuilds any Nothing slot, so this forces a recompute on its next call. When isGUID is False
    ''' the call does nothing.
    ''' </summary>
    Public Sub setChainagesToNothing(roadname As String, name As String, isGUID As Boolean)
        Dim myroad As clsUniversalDataChainage0 = returnChainageGeometry(roadname)
        If Not myroad Is Nothing Then
            If isGUID Then
                Dim surfaceNumber As Integer = myroad.findGUID(name)
                If surfaceNumber >= 0 Then
                    For Each kvp As KeyValuePair(Of String, clsUniversalDataSection0) In myroad.chainageData
                        kvp.Value.guidData(surfaceNumber) = Nothing
                    Next
                End If
            End If
        End If
    End Sub
    Public Sub addProfiles(alName As String, surfacelist As List(Of String), roaddata As clsSection3, ByVal plotitems As List(Of IMultiPlotting))
        addAlignment(alName)
        Dim mydata As clsUniversalDataChainage0 = returnChainageGeometry(alName)
        Dim profPoints As clsProfilePlotOnePt1

        For Each thisItem As IMultiPlotting In plotitems
            ' Only plot items of type clsfrmXsectGeneric50 whose optDataSource is 1 produce a
            ' profile. All other items are skipped.
            If TypeOf thisItem Is clsfrmXsectGeneric50 Then
                Dim thisitem1 As clsfrmXsectGeneric50 = thisItem
                With thisitem1
                    If .newData.baseSettings.optDataSource = 1 Then
                        ' Option Compare Text makes this comparison case-insensitive, so a
                        ' selection written in any case matches.
                        If .newData.baseSettings.cboStandardSelection = "[EXISTING]" Then
                            Dim vcRoad As clsProfileRoadDataVC = modStandardRoutines.bucketfindRoadData(alName)
                            Dim profLabelStruc As New clsProfileNaming("X", "P", vcRoad.roadname, vcRoad.roadname, vcRoad.existingsurfaceName, 0, 0, 0, "X")
                            Dim ProfileData As New clsSection1
                            Dim profkey As String = profLabelStruc.makeString
                            ' An existing-surface profile already in the bucket under this key is
                            ' left as it is, so that surface is sampled only once per key.
                            If Not zdat.bucketData.ContainsKey(profkey) Then
                                zdat.bucketData.Add(profkey, ProfileData)
                                ' The road name is passed as both the road and the offset
                                ' alignment. generatetrueprofile therefore returns before it
                                ' re-stations any points.
                                generatetrueprofile(vcRoad.existingsurfaceName, vcRoad.roadname, vcRoad.roadname, profPoints, vcRoad.RD)
                                ProfileData.addpointsProfile(profPoints.plotPts)
                            End If

                        ' Unlike the existing-surface branch, the design profile is rebuilt from
                        ' the vertical curve on every call, and bucketDeleteAndAdd replaces any
                        ' earlier entry.
                        ElseIf .newData.baseSettings.cboStandardSelection = "[DESIGN]" Then
                            Dim vcRoad As clsProfileRoadDataVC = modStandardRoutines.bucketfindRoadData(alName)
                            vcRoad.vc.plotVC(profPoints, 1)
                            Dim profLabelStruc As New clsProfileNaming("D", "P", vcRoad.roadname, vcRoad.roadname, "DESIGN", 0, 0, 0, "X")
                            Dim ProfileData As New clsSection1
                            ProfileData.addpointsProfile(profPoints.plotPts)
                            Dim profkey As String = profLabelStruc.makeString
                            zdat.bucketDeleteAndAdd(profkey, ProfileData)

                        End If
                    End If
                End With
            End If
        Next
    End Sub
    Public Sub addSectionChainages(alName As String, surfacelist As List(Of String), roaddata As clsSection3, ByVal extraStuff As List(Of IXsectCollect))
        addAlignment(alName)
        Dim mydata As clsUniversalDataChainage0 = returnChainageGeometry(alName)
        Dim key As String
        Dim dataList As New List(Of clsUniversalDataSection0)
        Dim ADD_LIST As New List(Of clsUniversalDataSection0)
        Dim topData As clsUniversalDataSection0
        ' SL is read from index 1 to UboundSL. Chainages that yield the same profile key share one
        ' cache entry. A new entry takes its coordinates and section from SL. A reused entry keeps
        ' its cached coordinates and only has its section refreshed.
        For i As Integer = 1 To roaddata.UboundSL
            Dim t As Double = roaddata.SL(i).gch.chainage
            key = clsACW.makeProfileKey(t)
            If Not mydata.chainageData.ContainsKey(key) Then
                topData = New clsUniversalDataSection0
                topData.coords = roaddata.SL(i).gch
                topData.section = roaddata.SL(i)

                mydata.chainageData.Add(key, topData)
                ADD_LIST.Add(topData)
            Else
                topData = mydata.chainageData(key)
                topData.section = roaddata.SL(i)
            End If
            ' dataList holds the entries for this call in SL order, both new and reused. The
            ' rebuild loops below work only on these entries, never on other cached chainages of
            ' the alignment.
            dataList.Add(topData)
        Next
        ' Each chainage's stamp as it stood before this call, for the GUID editTime test below.
        Dim priorStamp As New Dictionary(Of clsUniversalDataSection0, String)
        For Each pitem As clsUniversalDataSection0 In dataList
            priorStamp(pitem) = pitem.creationTime
        Next
        Dim surfaceNumber As Integer
        surfaceNumber = myalign.findAlignment(surfaceNumber)
        If ADD_LIST.Count > 0 AndAlso myalign.findAlignment(alName) > 0 Then
            ' Only chainages new to the cache, on a road with an alignment, are passed on for coordinates.
            myalign.addCoords(ADD_LIST, alName)
        End If
        ' On a fresh alignment these two calls take slots 0 and 1. The loop below fills those
        ' slots from each section's existing and design data.
        mydata.addsurface("[EXISTING]")
        mydata.addsurface("[DESIGN]")
        Dim number As Integer
        For Each s As String In surfacelist
            number = mydata.addsurface(s)
        Next
        ' This count covers every surface on the alignment, including any added by earlier calls.
        Dim numElements As Integer = mydata.surfacelist.Count
        For Each pItem As clsSection2 In roaddata.SL
            key = clsACW.makeProfileKey(pItem.gch.chainage)
            If mydata.chainageData.ContainsKey(key) Then
                topData = mydata.chainageData(key)
                ' A chainage with no surface data gets two placeholder widths, for slots 0 and 1,
                ' that carry only chainage and x, y. The existing and design sections are
                ' reassigned on every call, including for cached entries.
                If topData.surfaceData.Count = 0 Then
                    Dim aItem As New clsSectionWidth
                    aItem.chainage = pItem.gch.chainage
                    aItem.x = pItem.gch.x
                    aItem.y = pItem.gch.y
                    topData.surfaceData.Add(aItem)
                    aItem = New clsSectionWidth
                    aItem.chainage = pItem.gch.chainage
                    aItem.x = pItem.gch.x
                    aItem.y = pItem.gch.y
                    topData.surfaceData.Add(aItem)
                End If
                topData.surfaceData(0).section = pItem.existing
                topData.surfaceData(1).section = pItem.design
                ' Pads with Nothing so that surfaceData is as long as surfacelist and lookups by
                ' surface index stay in range. For example, 2 entries against 5 surfaces appends 3
                ' Nothing slots, and the next loop builds them.
                If topData.surfaceData.Count < numElements Then
                    Dim diff As Integer = numElements - topData.surfaceData.Count
                    For i As Integer = 1 To diff
                        topData.surfaceData.Add(Nothing)
                    Next
                End If
            End If
        Next
        ' For each additional surface, a cached width is kept only while its left and right
        ' offsets are within 0.001 of plotLim(1) and plotLim(3). It is also dropped when
        ' zdat.mysurface flags the surface as Civil 3D. For example, a cached -25.000 against a
        ' limit of -25.0005 is kept, but against -24.9 it is dropped.
        For Each alElement As clsUniversalDataSection1 In mydata.surfacelist
            Dim surfacename As String = alElement.surfaceName
            If surfacename = "[EXISTING]" Or surfacename = "[DESIGN]" Then
                Continue For
            End If

            number = mydata.addsurface(surfacename)  ' just gets the number
            surfaceNumber = zdat.mysurface.findSurface(surfacename)
            ' Slot 0 holds Nothing because computeNSCrossSectionForFromSurface reads items from
            ' index 1 to Count-1. A Count above 1 therefore means at least one width was rebuilt.
            Dim thislist As New List(Of IComputeRoadCoords)
            thislist.Add(Nothing)
            For Each pitem As clsUniversalDataSection0 In dataList
                If Not pitem.surfaceData(number) Is Nothing Then
                    Dim chstuff As clsSectionWidth = pitem.surfaceData(number)
                    If Math.Abs(chstuff.leftOffset - pitem.section.sectionPlotWidth.plotLim(1)) > 0.001 Then
                        pitem.surfaceData(number) = Nothing
                    ElseIf Math.Abs(chstuff.rightOffset - pitem.section.sectionPlotWidth.plotLim(3)) > 0.001 Then
                        pitem.surfaceData(number) = Nothing
                    End If
                    If surfaceNumber > 0 Then
                        If zdat.mysurface.iscivil3d(surfaceNumber) Then
                            pitem.surfaceData(number) = Nothing
                        End If
                    End If
                End If
                If pitem.surfaceData(number) Is Nothing Then
                    ' A rebuilt width spans -100 to 100 when the chainage has no section, and the
                    ' section's plot limits otherwise. computePoint then places the two end points
                    ' at those offsets from the chainage point.
                    Dim E As New clsSectionWidth
                    With E
                        .chainage = pitem.coords.chainage
                        .x = pitem.coords.x
                        .y = pitem.coords.y
                        .bearing = pitem.coords.bearingSquare
                        .leftOffset = -100
                        .rightOffset = 100
                        If Not pitem.section Is Nothing Then
                            .leftOffset = pitem.section.sectionPlotWidth.plotLim(1)
                            .rightOffset = pitem.section.sectionPlotWidth.plotLim(3)
                        End If
                        pitem.coords.computePoint(.leftOffset, .x1, .y1)
                        pitem.coords.computePoint(.rightOffset, .x2, .y2)
                    End With
                    thislist.Add(E)
                    pitem.surfaceData(number) = E
                    Dim datestring As New clsDateString
                    ' Any rebuild restamps the chainage. The GUID test below therefore uses the
                    ' stamp saved in priorStamp, not this newer one.
                    pitem.creationTime = datestring.makeDateString
                End If
            Next
            If thislist.Count > 1 Then
                ' surfaceNumber is the index in zdat.mysurface, not the local slot number. Each
                ' rebuilt width receives its section through its own addSection.
                computeNSCrossSectionForFromSurface(thislist, surfaceNumber, "", Nothing, False)
            End If

        Next
        For Each ThisCls As IXsectCollect In extraStuff
            number = mydata.addGUID(ThisCls)
        Next

        ' Pads guidData to the length of guidList, in the same way surfaceData was padded to
        ' surfacelist.
        numElements = mydata.guidList.Count
        For Each pItem As clsSection2 In roaddata.SL
            key = clsACW.makeProfileKey(pItem.gch.chainage)
            If mydata.chainageData.ContainsKey(key) Then
                topData = mydata.chainageData(key)
                If topData.guidData.Count < numElements Then
                    Dim diff As Integer = numElements - topData.guidData.Count
                    For i As Integer = 1 To diff
                        topData.guidData.Add(Nothing)
                    Next
                End If
            End If
        Next
        ' do guids
        For Each alElement As clsUniversalDataSection1 In mydata.guidList
            ' surfaceNumber is reused here as this item's index in guidList. It serves both as the
            ' guidData slot and as the guidList index in the dispatch below.
            Dim surfacename As String = alElement.surfaceName
            surfaceNumber = mydata.findGUID(surfacename)
            Dim thislist As New List(Of IComputeRoadCoords)
            thislist.Add(Nothing)
            For Each pitem As clsUniversalDataSection0 In dataList
                ' This flag is overwritten on every pass of the outer loop, so each chainage is
                ' left with the isDatum of the last GUID item processed.
                pitem.isDatum = alElement.surfaceClass.isDatum
                If Not pitem.guidData(surfaceNumber) Is Nothing Then
                    Dim chstuff As clsSectionWidth = pitem.guidData(surfaceNumber)
                    If Math.Abs(chstuff.leftOffset - pitem.section.sectionPlotWidth.plotLim(1)) > 0.001 Then
                        pitem.guidData(surfaceNumber) = Nothing
                    ElseIf Math.Abs(chstuff.rightOffset - pitem.section.sectionPlotWidth.plotLim(3)) > 0.001 Then
                        pitem.guidData(surfaceNumber) = Nothing
                    End If
                    If TypeOf alElement.surfaceClass Is clsGenericCSDSurface Then
                        Dim thiSs As clsGenericCSDSurface = alElement.surfaceClass
                        If Trim(thiSs.editTime) <> "" Then
                            ' For a clsGenericCSDSurface item with a non-blank editTime, the
                            ' cached width is also dropped when editTime sorts after the
                            ' chainage's stamp from before this call. The two values are compared
                            ' as strings, not as dates.
                            If thiSs.editTime > priorStamp(pitem) Then
                                pitem.guidData(surfaceNumber) = Nothing
                            End If
                        End If
                    End If
                End If
                If pitem.guidData(surfaceNumber) Is Nothing Then
                    Dim E As New clsSectionWidth
                    With E
                        .chainage = pitem.coords.chainage
                        .x = pitem.coords.x
                        .y = pitem.coords.y
                        .bearing = pitem.coords.bearingSquare
                        .leftOffset = -100
                        .rightOffset = 100
                        If Not pitem.section Is Nothing Then
                            .leftOffset = pitem.section.sectionPlotWidth.plotLim(1)
                            .rightOffset = pitem.section.sectionPlotWidth.plotLim(3)
                        End If
                        pitem.coords.computePoint(.leftOffset, .x1, .y1)
                        pitem.coords.computePoint(.rightOffset, .x2, .y2)
                    End With
                    thislist.Add(E)
                    pitem.guidData(surfaceNumber) = E
                    Dim datestring As New clsDateString
                    pitem.creationTime = datestring.makeDateString
                End If
            Next
            ' The rebuilt widths are processed according to FIDCollect. For "HTDIFF" and "BYLINE"
            ' they keep only their geometry. "genericLayers" intersects drawing layers, and
            ' "genericCSD" samples a surface.
            If thislist.Count > 1 Then
                Dim fid As String = mydata.guidList(surfaceNumber).surfaceClass.FIDCollect
                If fid = "HTDIFF" Then
                ElseIf fid = "genericLayers" Then
                    Dim BufSurf As clsGenericLayers = mydata.guidList(surfaceNumber).surfaceClass
                    ' intersectitems fills taggedpts on the rebuilt widths. Tags that lie on an
                    ' alignment are then given a road number by roadBridge.findRoad.
                    BufSurf.dwgscan.intersectitems(thislist, BufSurf)
                    For i As Integer = 1 To thislist.Count - 1
                        Dim section1 As clsSectionWidth = thislist(i)
                        For ilayers As Integer = 0 To section1.taggedpts.Count - 1
                            If section1.taggedpts(ilayers).isalignment Then
                                section1.taggedpts(ilayers).roadNum = roadBridge.findRoad(section1.taggedpts(ilayers).alignmentname)
                            End If
                        Next
                    Next
                    ' These are indexes into surfaceData. A negative result means the named
                    ' surface is not on this alignment, and that source is skipped during level
                    ' lookup.
                    Dim interpolationSuurface As Integer = mydata.findSurface(BufSurf.cboInterpolationSurface)
                    Dim alternateSuurface As Integer = mydata.findSurface(BufSurf.cboALternateSurface)
                    Dim targetRange As Boolean = False
                    ' Filtering by offset applies only when the left and right offsets differ by
                    ' more than 0.001. Equal values, such as both 0, keep every tag.
                    If Math.Abs(BufSurf.txtdrightoffset - BufSurf.txtdleftoffset) > 0.001 Then
                        targetRange = True

                    End If
                    If targetRange Then
                        Dim leftOffset As Double = BufSurf.txtdleftoffset
                        Dim rightOffset As Double = BufSurf.txtdrightoffset
                        For i As Integer = 1 To thislist.Count - 1
                            Dim section1 As clsSectionWidth = thislist(i)
                            Dim alist As New List(Of clsTagsIntersection)
                            If section1.taggedpts.Count > 0 Then
                                Dim dist1 As Double = myUtility.distance(section1.x, section1.y, section1.x1, section1.y1)
                                For Each Atag As clsTagsIntersection In section1.taggedpts
                                    ' The offset is measured from the left end point and shifted
                                    ' by the centre-to-left distance. With the left end 20 from
                                    ' the centre and a tag 5 from the left end, the offset is 5 -
                                    ' 20 = -15.
                                    Dim offset As Double = myUtility.distance(Atag.xint, Atag.yint, section1.x1, section1.y1) - dist1
                                    Atag.offset = offset
                                    If inBetweenWithTolerance(Atag.offset, leftOffset, rightOffset, 0.001) Then
                                        alist.Add(Atag)
                                    End If
                                Next
                                ' taggedpts is rebuilt only when some tags fall outside the range.
                                ' The tags that are kept stay in their original order.
                                If alist.Count <> section1.taggedpts.Count Then
                                    section1.taggedpts.Clear()
                                    For Each atag As clsTagsIntersection In alist
                                        section1.taggedpts.Add(atag)
                                    Next
                                End If
                            End If
                        Next
                    End If
                    For i As Integer = 1 To thislist.Count - 1
                        Dim section1 As clsSectionWidth = thislist(i)
                        Dim dist1 As Double = myUtility.distance(section1.x, section1.y, section1.x1, section1.y1)
                        Dim NATURAL As clsSectionWidth = Nothing
                        ' NATURAL and NATURAL1 are the cached widths at the same chainage key.
                        ' They can stay Nothing, and interpolateLevels accepts that.
                        If interpolationSuurface >= 0 Then
                            Dim key1 As String = clsACW.makeProfileKey(section1.chainage)
                            If mydata.chainageData.ContainsKey(key1) Then
                                topData = mydata.chainageData(key1)
                                NATURAL = topData.surfaceData(interpolationSuurface)
                            End If
                        End If
                        Dim NATURAL1 As clsSectionWidth = Nothing
                        If alternateSuurface >= 0 Then
                            Dim key1 As String = clsACW.makeProfileKey(section1.chainage)
                            If mydata.chainageData.ContainsKey(key1) Then
                                topData = mydata.chainageData(key1)
                                NATURAL1 = topData.surfaceData(alternateSuurface)
                            End If
                        End If

                        For ilayers As Integer = 0 To section1.taggedpts.Count - 1
                            Dim t As Double = section1.taggedpts(ilayers).offset
                            ' An alignment tag first takes the road's vertical-curve level, or
                            ' -1E30 when it has no road number. With 3D interpolation a surface
                            ' level replaces it, but if no surface covers the offset the road
                            ' level is kept. Other tags are either interpolated in 2D, falling
                            ' back to -1E30, or set to -1E30.
                            If section1.taggedpts(ilayers).isalignment Then
                                If section1.taggedpts(ilayers).roadNum > 0 Then
                                    section1.taggedpts(ilayers).level = roadBridge.returnRoadVCLevel(section1.taggedpts(ilayers).roadNum, section1.taggedpts(ilayers).chainage)
                                Else
                                    section1.taggedpts(ilayers).level = -1.0E+30
                                End If
                                If BufSurf.chkInterpolate3D = "1" Then
                                    interpolateLevels(NATURAL, NATURAL1, t, section1.taggedpts(ilayers).level, False)
                                End If
                            ElseIf BufSurf.chkInterpolate2D = "1" Then
                                interpolateLevels(NATURAL, NATURAL1, t, section1.taggedpts(ilayers).level, True)
                            Else
                                section1.taggedpts(ilayers).level = -1.0E+30  ' set error level
                            End If
                        Next
                    Next
                ElseIf fid = "genericCSD" Then
                    Dim surfaceClass As clsGenericCSDSurface = mydata.guidList(surfaceNumber).surfaceClass
                    ' This object carries only the trimming flags and the surface name, so
                    ' trimSectionCodes can run on sections from this path.
                    Dim thiSs As New clsfrmXsectplotOtherSUrface20

                    With thiSs.data
                        .chkTrimInternalDuplicates = surfaceClass.chkTrimInternalDuplicates
                        .chkTrimOutsides = surfaceClass.chkTrimOutsides
                        .cboSurfaceName = surfaceClass.cboSUrface
                    End With
                    Dim surfaceNumeric As Integer = zdat.mysurface.findSurface(surfaceClass.cboSUrface)
                    computeNSCrossSectionForFromSurface(thislist, surfaceNumeric, "", codeClass, surfaceClass.isDatum)
                    For i As Integer = 1 To thislist.Count - 1
                        Dim section1 As clsSectionWidth = thislist(i)
                        trimSectionCodes(section1.section, thiSs)
                        ' A section whose first point is labelled NODATA, in any case, is emptied
                        ' to a single-element array with ptCount 0. checkCodeDuplicates then
                        ' returns at once for that section.
                        If UBound(section1.section.xsectCLS) >= 1 Then
                            If UCase(section1.section.xsectCLS(1).desLabelQZ) = "NODATA" Then
                                section1.section.ptCount = 0
                                ReDim section1.section.xsectCLS(0 To 0)
                            End If
                        End If
                        checkCodeDuplicates(section1.section)
                    Next
                ElseIf fid = "BYLINE" Then
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' The interpolation section is tried first and then the alternate section. The first
    ''' FindLevelOnSection that returns True supplies the level. If neither does, the level becomes
    ''' -1E30 only when setundefined is set; otherwise the caller's value is left as it was.
    ''' </summary>
    Public Sub interpolateLevels(interpolatesection As clsSectionWidth, alternatesection As clsSectionWidth, offset As Double, ByRef computedlevel As Double, setundefined As Boolean)
        Dim Level As Double
        Dim flag As Integer
        If Not interpolatesection Is Nothing Then
            If interpolatesection.section.FindLevelOnSection(offset, Level, flag) Then
                computedlevel = Level
                Return
            End If
        End If
        If Not alternatesection Is Nothing Then
            If alternatesection.section.FindLevelOnSection(offset, Level, flag) Then
                computedlevel = Level
                Return
            End If
        End If
        If setundefined Then
            computedlevel = -1.0E+30
        End If
    End Sub
    ''' <summary>
    ''' Drops a point when its label equals that of the last kept point and its offset is within
    ''' 0.0015 of it. For example, A at 1.000, 1.001 and 1.002 keeps the first and the third: the
    ''' third is compared with 1.000 and differs by 0.002.
    ''' </summary>
    Public Sub checkCodeDuplicates(ByRef section As clsSection1)
        If section.ptCount = 0 Then
            Return
        End If

        Dim newSection As New clsSection1
        ' The scratch array is sized to ptCount so that NewPtCount can never exceed it. The kept
        ' points are copied back in place, and any entries past the new ptCount are left in the
        ' array.
        ReDim newSection.xsectCLS(0 To section.ptCount)
        Dim NewPtCount As Integer = 0
        NewPtCount += 1
        newSection.xsectCLS(1) = section.xsectCLS(1)
        Dim addit As Boolean
        For i As Integer = 2 To section.ptCount
            addit = True
            If section.xsectCLS(i).desLabelQZ = newSection.xsectCLS(NewPtCount).desLabelQZ Then
                If Math.Abs(section.xsectCLS(i).offsetQZ - newSection.xsectCLS(NewPtCount).offsetQZ) < 0.0015 Then
                    addit = False
                End If
            End If
            If addit Then
                NewPtCount += 1
                newSection.xsectCLS(NewPtCount) = section.xsectCLS(i)
            End If
        Next
        section.ptCount = NewPtCount
        For i As Integer = 1 To NewPtCount
            section.xsectCLS(i) = newSection.xsectCLS(i)
        Next i
    End Sub
    ''' <summary>
    ''' Returns without change when the section is empty, when neither option is "1", or when every
    ''' label is NODATA, blank, "C.L." or "NS". Otherwise it trims the outsides, then hides internal
    ''' repeats, then applies the SSUBGR override, in that order.
    ''' </summary>
    Public Sub trimSectionCodes(ByRef section As clsSection1, xnameData As clsfrmXsectplotOtherSUrface20)
        If section.ptCount = 0 Then
            Return
        End If
        If xnameData.data.chkTrimInternalDuplicates <> "1" And
           xnameData.data.chkTrimOutsides <> "1" Then
            Return
        End If
        Dim flag As Boolean = False
        For i As Integer = 1 To section.ptCount
            Dim label As String = UCase(Trim(section.xsectCLS(i).desLabelQZ))
            If label = "NODATA" Or label = "" Or
               label = "C.L." Or label = "NS" Then
            Else
                flag = True
                Exit For
            End If
        Next i
        If Not flag Then
            Return
        End If
        ' Keeps the points from the end of the first labelled run to the start of the last
        ' labelled run. For example, labels "",A,A,B,C,C,"" give start 3 and end 5, which leaves
        ' A,B,C with a ptCount of 3.
        If xnameData.data.chkTrimOutsides = "1" Then
            Dim backlabel As String = ""
            Dim startPtChanage As Integer = 1
            Dim fwdLabel As String = ""
            Dim endptChange As Integer = section.ptCount
            For i As Integer = 1 To section.ptCount
                If Trim(section.xsectCLS(i).desLabelQZ) <> "" Then
                    backlabel = section.xsectCLS(i).desLabelQZ
                    startPtChanage = i
                    Exit For
                End If
            Next i
            For i As Integer = section.ptCount To 1 Step -1
                If Trim(section.xsectCLS(i).desLabelQZ) <> "" Then
                    fwdLabel = section.xsectCLS(i).desLabelQZ
                    endptChange = i
                    Exit For
                End If
            Next i
            If Trim(backlabel) <> "" Then
                startPtChanage = findLastCodeForwards(section, backlabel, startPtChanage)
            End If
            If Trim(fwdLabel) <> "" Then
                endptChange = findLastCodeBack(section, fwdLabel, endptChange)
            End If
            If startPtChanage > 1 Or endptChange < section.ptCount Then
                Dim naddr As Integer = 0
                ' The points are compacted toward index 1 in place. This is possible because naddr
                ' never exceeds i, so no entry is overwritten before it has been read.
                For i As Integer = startPtChanage To endptChange
                    naddr += 1
                    section.xsectCLS(naddr) = section.xsectCLS(i)
                Next i
                section.ptCount = naddr
            End If
        End If
        If section.ptCount = 0 Then
            Return
        End If
        ' Groups consecutive points that share a label. In a group of more than two with a
        ' non-blank label, the inner points get Plot "N". A run of four KERB points therefore
        ' hides the middle two. No point is removed, so ptCount stays the same.
        If xnameData.data.chkTrimInternalDuplicates = "1" Then
            Dim internals As New List(Of clsMySectionList)
            Dim aItem As New clsMySectionList
            internals.Add(aItem)
            aItem.myList.Add(section.xsectCLS(1))
            For i As Integer = 2 To section.ptCount
                If section.xsectCLS(i).desLabelQZ = section.xsectCLS(i - 1).desLabelQZ Then
                    aItem.myList.Add(section.xsectCLS(i))
                Else
                    aItem = New clsMySectionList
                    internals.Add(aItem)
                    aItem.myList.Add(section.xsectCLS(i))
                End If
            Next
            Dim flag1 As Boolean = False
            For Each bitem As clsMySectionList In internals
                If bitem.myList.Count > 2 Then
                    If Trim(bitem.myList(0).desLabelQZ) <> "" Then
                        For i As Integer = 1 To bitem.myList.Count - 2
                            Dim dd As sectionTYPEQZ = bitem.myList(i)
                            dd.Plot = "N"
                            ' The changed item is stored back into the group. When any item has
                            ' changed, all groups are then written back to xsectCLS in their
                            ' original order.
                            bitem.myList(i) = dd
                            flag1 = True
                        Next i
                    End If
                End If
            Next
            If flag1 Then
                Dim nowIndex As Integer = 0
                For Each bitem As clsMySectionList In internals
                    For Each bb As sectionTYPEQZ In bitem.myList
                        nowIndex += 1
                        section.xsectCLS(nowIndex) = bb
                    Next
                Next
                section.ptCount = nowIndex
            End If
        End If
        ' For surfaces whose name contains SSUBGR, in any case, every point is plotted again,
        ' which overrides the "N" marks just set.
        If InStr(UCase(xnameData.data.cboSurfaceName), "SSUBGR", CompareMethod.Text) > 0 Then
            For i As Integer = 1 To section.ptCount
                section.xsectCLS(i).Plot = "Y"
            Next
        End If
    End Sub
    ''' <summary>
    ''' Walks back from startPos and returns the first index of the run of labeltofind that ends at
    ''' startPos. If every earlier point shares the label, no change is found and startPos itself is
    ''' returned.
    ''' </summary>
    Public Function findLastCodeBack(section As clsSection1, labeltofind As String, startPos As Integer) As Integer
        For i As Integer = startPos - 1 To 1 Step -1
            If section.xsectCLS(i).desLabelQZ <> labeltofind Then
                Return i + 1
            End If
        Next
        Return startPos
    End Function
    ''' <summary>
    ''' Mirrors findLastCodeBack going forwards. It returns the last index of the run that starts at
    ''' startfrom, or startfrom itself when the run reaches ptCount.
    ''' </summary>
    Public Function findLastCodeForwards(section As clsSection1, labeltofind As String, startfrom As Integer) As Integer
        For i As Integer = startfrom + 1 To section.ptCount
            If section.xsectCLS(i).desLabelQZ <> labeltofind Then
                Return i - 1
            End If
        Next
        Return startfrom
    End Function

    ''' <summary>
    ''' Item 0 of dataList is skipped. For each later item, the surface is sampled from the centre
    ''' toward the back end point and toward the forward end point, and the two cut lists are joined
    ''' into one section. A negative surfaceNum switches to the merged list from zdat.MegaSurface
    ''' when that list is non-empty.
    ''' </summary>
    Public Sub computeNSCrossSectionForFromSurface(ByVal dataList As List(Of IComputeRoadCoords), ByRef surfaceNum As Integer, ByRef OffsetFlag As String, ByVal lookupCodes As clsCodePlotItem1, ByVal isDatum As Boolean)
        Dim i As Integer
        Dim x As Double
        Dim y As Double
        Dim x5 As Double
        Dim y5 As Double
        Dim x6 As Double
        Dim y6 As Double
        Dim xyz() As Double
        Dim bearings(0 To 2) As Double
        Dim position(0 To 2) As Double
        Dim backSection As clsSectionPoint1
        Dim forwardSection As clsSectionPoint1
        Dim bearing As Double
        Dim number As Integer
        Dim xsflag As Boolean
        Dim surfaceList As List(Of String)
        Dim myBucket As clsSuperSurfaceMerge1
        If surfaceNum < 0 Then
            surfaceList = New List(Of String)
            zdat.MegaSurface.returnTheList(surfaceNum, surfaceList)
            If surfaceList.Count > 0 Then
                xsflag = True
                myBucket = New clsSuperSurfaceMerge1
            End If
        End If

        number = dataList.Count - 1
        For i = 1 To number
            Dim chainage As Double
            Dim locX As Double
            Dim locY As Double
            Dim locBear As Double
            chainage = dataList(i).getChainage
            dataList(i).returnOffsetCoords(x, y, x5, y5, x6, y6)
            dataList(i).getXYBear(locX, locY, locBear)

            position(0) = x5
            position(1) = y5
            bearings(0) = x6
            bearings(1) = y6
            ReDim xyz(0 To 2)
            xyz(0) = locX
            xyz(1) = locY
            If xsflag Then
                backSection = myBucket.computeProfile(surfaceList, xyz(0), xyz(1), position(0), position(1))
            Else
                backSection = zdat.mysurface.getSection(surfaceNum, xyz, position, locX, locY, chainage.ToString)
            End If

            If xsflag Then
                forwardSection = myBucket.computeProfile(surfaceList, xyz(0), xyz(1), bearings(0), bearings(1))
            Else
                forwardSection = zdat.mysurface.getSection(surfaceNum, xyz, bearings, locX, locY, chainage.ToString)
            End If
            Dim axis1 As Integer = -1
            Dim WORK_SECTION As New clsSectionPoint1

            If backSection.cutPts.Count > 0 Then
                ' The back cuts are reversed before the forward cuts are appended. If each list
                ' runs outward from the centre, the joined list then runs from the back end
                ' through the centre to the forward end.
                backSection.cutPts.Reverse()
                For j As Integer = 0 To backSection.cutPts.Count - 1
                    WORK_SECTION.cutPts.Add(backSection.cutPts(j))
                Next
            End If
            If forwardSection.cutPts.Count > 0 Then
                For j As Integer = 0 To forwardSection.cutPts.Count - 1
                    WORK_SECTION.cutPts.Add(forwardSection.cutPts(j))
                Next
            End If
            Dim DTMROAD As Boolean
            Dim source As String
            Dim section1 As New clsSection1
            Dim surfaceName As String = zdat.mysurface.name(surfaceNum)
            Dim surface1 As clsDelaunay = zdat.mysurface.getSurfaceByNo(surfaceNum)
            source = zdat.mysurface.returnSource(surfaceName)
            ' These three sources set the DTMROAD flag for workOffsetLevelFromXYZ. Option Compare
            ' Text makes the match case-insensitive.
            If source = "DTMROAD" Or
                source = "DTMAutoModel" Or
                    source = "DTMMODELMANAGER" Then
                DTMROAD = True
            Else
                DTMROAD = False

            End If
            ' An exception while building the section is only logged. The section, possibly empty,
            ' is still attached below, so every item receives one.
            Try
                section1.workOffsetLevelFromXYZ(surface1, WORK_SECTION, position, locX, locY, Math.Abs(x), bearing, DTMROAD, lookupCodes, isDatum)
            Catch ex As Exception
                debugPrintException(ex)
            End Try
            dataList(i).addSection(section1)
            ' Points are logged only when logIsOn and sectionPlotting are both set and the surface
            ' number is above 0.
            If logIsOn Then
                If sectionPlotting Then
                    If surfaceNum > 0 Then
                        logmessage("Chain " & surfaceName, chainage)
                        For j As Integer = 1 To section1.ptCount
                            Dim sb As New System.Text.StringBuilder
                            sb.Append(myutilities.fPbFormat(section1.xsectCLS(j).offsetQZ, 10, 3))
                            sb.Append(myutilities.fPbFormat(section1.xsectCLS(j).levelQZ, 10, 3))
                            sb.Append("  " & section1.xsectCLS(j).Plot)
                            sb.Append("  " & section1.xsectCLS(j).desLabelQZ)
                            logmessage(sb.ToString, "")
                        Next
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' profLines is replaced with a new object, so the caller's variable receives the points.
    ''' Points whose chainage is within 0.001 of the last kept one are skipped. For example,
    ''' 10.0000, 10.0004 and 10.5 keep the first and the third.
    ''' </summary>
    Public Sub generatetrueprofile(surfacename As String, roadALignment As String, offsetalignment As String, ByRef profLines As clsProfilePlotOnePt1, rd As clsSection3)
        profLines = New clsProfilePlotOnePt1
        Dim surfaceNumber As Integer = zdat.mysurface.findSurface(surfacename)
        Dim profilefromAl As New clsProfileFromAlignment
        profilefromAl.surfaceNameToUse = surfacename
        profilefromAl.setALignmentName(offsetalignment, surfacename)
        Dim profilePTs() As profileType
        profilefromAl.returnJustProfilePoints(profilePTs)
        Dim lastChainage As Double
        lastChainage = -1.0E+30
        For i As Integer = 1 To UBound(profilePTs)
            If Math.Abs(profilePTs(i).chainage - lastChainage) < 0.001 Then
                Continue For
            End If
            Dim profPlotItem0 As New clsProfilePlotOnePt0
            With profilePTs(i)
                profPlotItem0.chainage = .chainage
                profPlotItem0.shiftChainage = profPlotItem0.chainage
                profPlotItem0.level = .level
                profPlotItem0.x = .x
                profPlotItem0.y = .y
                profLines.plotPts.Add(profPlotItem0)
                lastChainage = profPlotItem0.chainage
            End With
        Next i
        ' When the road and offset alignments are the same, the chainages already belong to the
        ' road and need no re-stationing.
        If roadALignment = offsetalignment Then
            Return
        End If

        Dim zalign As Integer = myalign.findAlignment(roadALignment)
        Dim sttaionaldource As Double
        ' Each point is re-stationed against the road alignment, which overwrites chainage and
        ' offset. shiftChainage keeps the chainage along the offset alignment. A point that throws
        ' during re-stationing is marked nolevel.
        For Each kvp As clsProfilePlotOnePt0 In profLines.plotPts
            With kvp
                Try
                    myalign.stationOffset(zalign, .x, .y, .chainage, .offset, sttaionaldource)
                Catch ex As Exception
                    .nolevel = True
                End Try
            End With
        Next

    End Sub
End Class
