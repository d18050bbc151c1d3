' Option Compare Text makes the plain string comparisons in this file ignore case. The code stores
' road profiles as 1-based arrays of chainage, level and offset, and returns the part of a profile
' that lies in a chainage range with interpolated end points. It keeps profiles, cross-sections,
' chainage lists and pipe profiles in one dictionary, under string keys that start with a prefix
' for each kind of entry. Pipe profiles are cached once and then copied out, shifted or reversed
' to fit the caller's chainage. It also holds road templates, each with left and right legs, saved
' as text lines; reading relies on each template's header line coming before its leg lines.
Option Compare Text

Public Class clsProfile
    Implements IRoadSUrface

    ''' <summary>
    ''' Set once, when the object is created.
    ''' </summary>
    Public dateAndTime As Date = Now
    ''' <summary>
    ''' 1-based: every loader fills indexes 1 to Count and leaves index 0 unused, so UBound is the
    ''' index of the last point.
    ''' </summary>
    Private existingProfilePts() As profileType
    Public Sub DummyHolder() Implements IRoadSUrface.DummyHolder
    End Sub

    ''' <summary>
    ''' Plots the vertical curve into a temporary object and copies only chainage and level of each
    ''' plotted point into the array; offset is not written by this path.
    ''' </summary>
    Public Sub profileFromVC(vc As clsVCCopy, hscale As Double)
        Dim tVC As New clsProfilePlotOnePt1
        vc.plotVC(tVC, hscale)
        ' Sizing to Count gives indexes 0..Count, matching the 1-based filling below.
        ReDim Preserve existingProfilePts(tVC.plotPts.Count)
        Dim i = 0
        For Each vci In tVC.plotPts
            i = i + 1
            existingProfilePts(i).chainage = vci.chainage
            existingProfilePts(i).level = vci.level
        Next
    End Sub
    Public Sub createprofilefromsurface(alignmentname As String, surfacename As String)
        Dim alignmentnumber = myalign.findAlignment(alignmentname)
        If zdat.mysurface.iscivil3d(surfacename) And myalign.isc3d(alignmentnumber) Then
        Else
            ' The points are built by clsProfileFromAlignment for the named alignment and surface,
            ' which is handed existingProfilePts to fill.
            Dim tp As New clsProfileFromAlignment
            tp.setALignmentName(alignmentname, surfacename)
            tp.returnJustProfilePoints(existingProfilePts)
        End If

    End Sub
    ''' <summary>
    ''' Needs at least two points in ascending chainage. The method first finds the segment holding
    ''' startch, then clips every later segment to startch..endch and emits the entry and exit point
    ''' of each clipped segment, with level and offset interpolated.
    ''' </summary>
    Public Function returnProfileOverRange(startch As Double, endch As Double) As List(Of clsXYPoint)
        Dim usebase As Integer
        Dim maxU = UBound(existingProfilePts)
        ' A start at or before the first point (within 0.0001) begins the scan at point 1.
        If Math.Abs(startch - existingProfilePts(1).chainage) < 0.0001 Then
            usebase = 1
        Else
            If startch < existingProfilePts(1).chainage Then
                usebase = 1
            Else

                ' up and down bracket the search. Each pass asks RoadPtsInterpolate for a
                ' candidate index between them and narrows the bracket around startch.
                Dim up = 1
                Dim down = maxU
                Dim iteration = 0
                Dim iup As Integer
                Do
                    iteration = iteration + 1
                    ' After 15 passes the search gives up and scans from point 1. The result is
                    ' the same, because the clip loop below handles every segment from usebase on;
                    ' it only takes longer.
                    If iteration > 15 Then
                        usebase = 1
                        Exit Do
                    End If
                    iup = myUtility.RoadPtsInterpolate(existingProfilePts(up).chainage, up, existingProfilePts(down).chainage, down, startch)
                    ' The last point starts no segment, so the last segment, maxU-1 to maxU, is
                    ' used instead.
                    If iup = maxU Then
                        usebase = maxU - 1
                        Exit Do
                    End If
                    ' Found when startch lies between this point and the next, allowing 0.001
                    ' either side.
                    If inBetweenWithTolerance(startch, existingProfilePts(iup).chainage, existingProfilePts(iup + 1).chainage, 0.001) Then
                        usebase = iup
                        Exit Do
                    Else

                        ' A candidate past startch becomes the new upper bound; otherwise it
                        ' becomes the lower bound.
                        If existingProfilePts(iup).chainage > startch Then
                            down = iup
                        Else
                            up = iup
                        End If

                    End If


                Loop

            End If
        End If
        Dim tresults As New List(Of clsXYPoint)
        ' The clip window runs from startch to endch along x.
        Dim tclip As New clsClip(startch, endch, True)
        Dim pt1 As New clsXYPoint
        Dim pt2 As New clsXYPoint
        Dim tt1, tt2, nt1, nt2 As Double
        Dim t1 As clsXYPoint
        For j = usebase To maxU - 1
            ' Each segment is sent to the clipper with y running 0 to 1, so the y of each clipped
            ' end (tt2, nt2) is the fraction along the segment. For example, chainage 100 to 120
            ' with level 10 to 12 and startch 105 gives y 0.25 and level 10 + 0.25 * 2 = 10.5.
            pt1.x = existingProfilePts(j).chainage
            pt1.y = 0
            pt2.x = existingProfilePts(j + 1).chainage
            pt2.y = 1
            If tclip.clip(pt1, pt2, tt1, tt2, nt1, nt2) Then
                ' The end with the smaller chainage goes first, so points come out in ascending
                ' chainage.
                If nt1 < tt1 Then
                    swapDouble(tt1, nt1)
                    swapDouble(tt2, nt2)
                End If
                t1 = New clsXYPoint
                t1.x = tt1
                Dim cl = existingProfilePts(j + 1).level - existingProfilePts(j).level
                Dim cloff = existingProfilePts(j + 1).offset - existingProfilePts(j).offset
                t1.y = existingProfilePts(j).level + tt2 * cl
                t1.OFFSET = existingProfilePts(j).offset + tt2 * cloff
                ' The exit point of one segment and the entry point of the next are usually the
                ' same vertex; addPt keeps only one of them.
                addPt(tresults, t1)
                t1 = New clsXYPoint
                t1.x = nt1
                t1.y = existingProfilePts(j).level + nt2 * cl
                t1.OFFSET = existingProfilePts(j).offset + nt2 * cloff
                addPt(tresults, t1)
            End If
            ' Tested after clipping: once a segment starts beyond endch, no later segment can fall
            ' in the range.
            If existingProfilePts(j).chainage > endch Then Exit For
        Next
        Return tresults
    End Function
    ''' <summary>
    ''' Appends newpt unless its x is within 0.0005 of the last point's x. This only checks against
    ''' the last point, so it relies on the points arriving in order.
    ''' </summary>
    Private Sub addPt(section As List(Of clsXYPoint), newpt As clsXYPoint)
        If section.Count = 0 Then
            section.Add(newpt)
        Else
            Dim j1 = section.Count - 1
            If Math.Abs(section(j1).x - newpt.x) < 0.0005 Then Exit Sub
            section.Add(newpt)

        End If
    End Sub
    ''' <summary>
    ''' Replaces the whole profile without Preserve. Each point's x and y go both to x/y and to
    ''' chainage/level, and offset is copied too. The array stays 1-based.
    ''' </summary>
    Sub addprofileFromList(alist As List(Of clsXYPoint))
        ReDim existingProfilePts(alist.Count)
        Dim i As Integer = 0
        For Each pt1 In alist
            i = i + 1
            existingProfilePts(i).x = pt1.x
            existingProfilePts(i).y = pt1.y
            existingProfilePts(i).chainage = pt1.x
            existingProfilePts(i).level = pt1.y
            existingProfilePts(i).offset = pt1.OFFSET
        Next
    End Sub
End Class
''' <summary>
''' One dictionary holds every kind of entry. The leading item of each key, a flag, 4 or 5, keeps
''' the kinds apart.
''' </summary>
Public Class clsNRALLRoadSUrfaceData
    Public sd As New Dictionary(Of String, IRoadSUrface)
    ''' <summary>
    ''' Replaces any existing entry under the same key rather than throwing on a duplicate.
    ''' </summary>
    Public Sub addChEntry(alignment As String, surface As String, flag As modEnums.clsNRALLRoadSUrfaceData, chainage As Double, data As IRoadSUrface)
        Dim tkey = makeKey(alignment, surface, flag, chainage)
        If sd.ContainsKey(tkey) Then
            sd.Remove(tkey)
        End If
        sd.Add(tkey, data)
    End Sub
    Public Sub addProfileEntrySpecial(keyClass As IProfileKey, data As IRoadSUrface)
        Dim tkey = keyClass.makestring
        If sd.ContainsKey(tkey) Then
            sd.Remove(tkey)
        End If
        sd.Add(tkey, data)
    End Sub
    ''' <summary>
    ''' Returns Nothing when no list is stored under that road and name.
    ''' </summary>
    Public Function returnchainagelist(alignment As String, chainageListName As String) As IRoadSUrface
        Dim tk = chainagelistkey(alignment, chainageListName)
        If sd.ContainsKey(tk) Then
            Return sd(tk)
        Else
            Return Nothing
        End If
    End Function
    Public Function returnProfile(keyClass As IProfileKey) As IRoadSUrface
        Dim tk = keyClass.makestring
        If sd.ContainsKey(tk) Then
            Return sd(tk)
        Else
            Return Nothing
        End If
    End Function
    Public Sub deleteProfileKey(keyClass As IProfileKey)
        Dim tk = keyClass.makestring
        If sd.ContainsKey(tk) Then
            sd.Remove(tk)
        End If
    End Sub
    ''' <summary>
    ''' Expects a clsSection2 stored under the startChainage1 flag with empty surface and chainage
    ''' 0. If the key is absent, the dictionary indexer throws KeyNotFoundException.
    ''' </summary>
    Public Function startChainage(roadname As String) As Double
        Dim tkey = makeKey(roadname, "", modEnums.clsNRALLRoadSUrfaceData.startChainage1, 0)
        Dim tSection As clsSection2 = sd(tkey)
        Return tSection.gch.chainage
    End Function
    Public Function endChainage(roadname As String) As Double
        Dim tkey = makeKey(roadname, "", modEnums.clsNRALLRoadSUrfaceData.endchainage2, 0)
        Dim tSection As clsSection2 = sd(tkey)
        Return tSection.gch.chainage
    End Function
    ''' <summary>
    ''' Computes a pipe's surface profile once per surface pair, network and pipe, then stores it.
    ''' Each call returns a fresh copy, positioned by copyInProfile at dschainage and oriented
    ''' according to dspitno.
    ''' </summary>
    Public Function getpipeentry(surface1 As String, surface2 As String, networkID As Integer, pipe As clsDrainPipes, dspitno As Integer, dschainage As Double) As clsPipeProfileSTored
        Dim tkey = makepipeKey(surface1, surface2, networkID, pipe.globalPipeID)
        If sd.ContainsKey(tkey) Then
            Dim tp1 As clsPipeProfileSTored = sd(tkey)
            Dim tp2 As New clsPipeProfileSTored
            tp2.pipe = pipe
            tp2.dspitNo = dspitno
            tp2.copyInProfile(tp1, dschainage)
            Return tp2
        End If
        ' Only non-blank surface names go to computeProfile, so one or both can be left empty.
        Dim slist As New List(Of String)
        If Trim(surface1) <> "" Then slist.Add(surface1)
        If Trim(surface2) <> "" Then slist.Add(surface2)

        Dim tProfile = pipe.computeProfile(slist)
        Dim tstore As New clsPipeProfileSTored
        tstore.pipe = pipe
        ' The cached copy records the pipe's own downstream pit. copyInProfile compares this with
        ' the caller's dspitno to decide whether to shift or reverse.
        tstore.dspitNo = pipe.ds1Pit.globalPitID
        tstore.copyinPvi(tProfile)
        ' Add cannot collide here, because the key was checked as absent above.
        sd.Add(tkey, tstore)


        Dim tPipe As New clsPipeProfileSTored
        tPipe.pipe = pipe
        tPipe.dspitNo = dspitno
        tPipe.copyInProfile(tstore, dschainage)
        Return tPipe

    End Function
    Public Sub DELETEchainagelist(roadname As String, chainagelistname As String)

        Dim tk = chainagelistkey(roadname, chainagelistname)
        If sd.ContainsKey(tk) Then
            sd.Remove(tk)
        End If

    End Sub
    Public Sub addchainagelist(roadname As String, chainagelistname As String, chainagelist As clsChainageKeyList1)

        Dim tk = chainagelistkey(roadname, chainagelistname)
        If sd.ContainsKey(tk) Then
            sd.Remove(tk)
        End If
        sd.Add(tk, chainagelist)
    End Sub
    ''' <summary>
    ''' Chainage-list keys use prefix 4. The road and list names are used as given, not trimmed or
    ''' uppercased.
    ''' </summary>
    Public Function chainagelistkey(roadname As String, chainagelistname As String) As String
        Dim tsb As New System.Text.StringBuilder
        appendItem(tsb, 4)
        appendItem(tsb, roadname)
        appendItem(tsb, chainagelistname)
        Return tsb.ToString


    End Function
    ''' <summary>
    ''' Pipe keys use prefix 5. The surface names are used as given.
    ''' </summary>
    Public Function makepipeKey(surface1 As String, surface2 As String, networkID As Integer, pipeID As Integer) As String
        'prefix defines the function
        Dim tsb As New System.Text.StringBuilder
        appendItem(tsb, 5)
        appendItem(tsb, surface1)
        appendItem(tsb, surface2)
        appendItem(tsb, networkID)
        appendItem(tsb, pipeID)
        Return tsb.ToString


    End Function
    ''' <summary>
    ''' Adds 1,000,000 and formats with nine integer digits and four decimals, giving fixed-width
    ''' keys. For example, 1234.5 becomes "001001234.5000". Chainages above -1,000,000 stay
    ''' positive, and chainages that round to the same four decimals share a key.
    ''' </summary>
    Public Shared Function makeCHKey(ch As Double) As String
        Return Format(1000000 + ch, "000000000.0000")
    End Function
    ''' <summary>
    ''' Alignment and surface are trimmed and uppercased, so names that differ only in case or outer
    ''' spaces map to the same key.
    ''' </summary>
    Public Function makeKey(alignment As String, surface As String, flag As modEnums.clsNRALLRoadSUrfaceData, chainage As Double) As String
        'prefix defines the function
        Dim tsb As New System.Text.StringBuilder
        appendItem(tsb, flag)
        appendItem(tsb, Trim(UCase(alignment)))
        appendItem(tsb, Trim(UCase(surface)))
        appendItem(tsb, makeCHKey(chainage))
        Return tsb.ToString
    End Function
    Public Function makeProfileKeySpecial(profType1 As modEnums.clsNRALLRoadSUrfaceData, profType2 As modEnums.clsNRALLRoadSUrfaceData, alignment As String, key1 As String, key2 As String) As String
        'prefix defines the function
        Dim tsb As New System.Text.StringBuilder
        appendItem(tsb, profType1)
        appendItem(tsb, profType2)
        appendItem(tsb, Trim(UCase(alignment)))
        appendItem(tsb, Trim(UCase(key1)))
        appendItem(tsb, Trim(UCase(key2)))
        Return tsb.ToString
    End Function
    ''' <summary>
    ''' Returns one clsSections for each chainage in the list, in list order. Stored sections are
    ''' reused; missing ones are created, stored under chainageentry0 keys, and given location and
    ''' bearings from the alignment.
    ''' </summary>
    Public Function setUpSectionChList(ch As clsChainageKeyList1, alignment As String, surface As String) As List(Of clsSections)
        ch.createChainageList()
        Dim clist = ch.returnChainages
        Dim t As String
        Dim sl As New List(Of clsSections)
        Dim tsec As clsSections
        Dim sl1 As New List(Of clsSections)
        For Each ch1 In clist
            t = makeKey(alignment, surface, modEnums.clsNRALLRoadSUrfaceData.chainageentry0, ch1)
            If sd.ContainsKey(t) Then
                sl.Add(sd(t))
            Else
                tsec = New clsSections
                tsec.chainage = ch1
                sl.Add(tsec)
                sl1.Add(tsec)
                sd.Add(t, tsec)
            End If
        Next
        ' New sections are already in sd and sl. If the location step throws, they are taken out
        ' of sd again and the error is passed on.
        If sl1.Count > 0 Then
            ' resetIgnoreSetting is called in Finally, so it runs whether the location step
            ' succeeds or throws.
            Dim tignore As New clsIgnoreObjectModify
            Dim alignmentNumber As Integer = myalign.findAlignment(alignment)
            Dim tignore1 As New clsIgnoreObjectModify
            Try
                ' The location work runs inside a transaction on the active drawing's database,
                ' committed only if no exception is raised.
                Using tt = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
                    If myalign.isc3d(alignmentNumber) Then
                    Else
                        Dim maxs = myalign.GetAlignment(alignment, True)
                        Dim tb As Double
                        Dim th As Double
                        For Each section1 In sl1
                            ' pointLocation writes the plan x,y of the chainage into the section
                            ' and returns a bearing in tb.
                            maxs.pointLocation(section1.chainage, th, section1.location.x, section1.location.y, tb)
                            ' The ahead bearing is pi/2 - tb, and the square bearing is a quarter
                            ' turn further. For example, tb = 0.3 gives ahead 1.2708 and square
                            ' 2.8416 radians.
                            section1.bearingAHead.setangle = Math.PI / 2 - tb
                            section1.bearingSQ.setangle = section1.bearingAHead.angle + Math.PI / 2
                        Next
                    End If
                    tt.Commit()
                End Using
            Catch ex As Exception
                For Each section1 In sl1
                    ' Removes exactly the keys created in this call, rebuilt with the same makeKey
                    ' arguments. Sections that existed before stay stored.
                    sd.Remove(makeKey(alignment, surface, modEnums.clsNRALLRoadSUrfaceData.chainageentry0, section1.chainage))
                Next
                Throw
            Finally
                tignore1.resetIgnoreSetting()
            End Try
        End If
        Return sl




    End Function
End Class
''' <summary>
''' A pipe's profile is kept as a list of (chainage, level) points, together with the pipe and the
''' pit number the chainages are measured from.
''' </summary>
Public Class clsPipeProfileSTored
    Implements IRoadSUrface

    Public pipe As clsDrainPipes
    Public surface As List(Of clsXYPoint)
    Public dspitNo As Integer
    Public Sub DummyHolder() Implements IRoadSUrface.DummyHolder
    End Sub

    Public Sub New()
        surface = New List(Of clsXYPoint)
    End Sub
    ''' <summary>
    ''' With the same pit, every point is shifted so the first one lands on referenceChainage: x 0,
    ''' 5, 10 with reference 200 gives 200, 205, 210. Otherwise each x becomes reference + last x -
    ''' x, giving 210, 205, 200, so the last stored point lands on the reference. Point order is
    ''' kept either way, so the reversed copy has falling chainage. An empty source surface throws
    ''' when its first or last point is read.
    ''' </summary>
    Public Sub copyInProfile(fromProfile As clsPipeProfileSTored, referenceChainage As Double)
        surface.Clear()
        Dim tpt As clsXYPoint
        If fromProfile.dspitNo = dspitNo Then
            'the reference chainage is matched to the first point of the stored pipe profile

            Dim difCH = referenceChainage - fromProfile.surface(0).x
            For Each pt1 In fromProfile.surface
                tpt = New clsXYPoint
                tpt.x = pt1.x + difCH
                tpt.y = pt1.y
                surface.Add(tpt)
            Next
        Else
            'the reference chainage occurs at the downstream end of the profile
            Dim lastentry = fromProfile.surface.Count - 1
            Dim difCh = referenceChainage + fromProfile.surface(lastentry).x
            For Each pt1 In fromProfile.surface
                tpt = New clsXYPoint
                tpt.x = difCh - pt1.x
                tpt.y = pt1.y
                surface.Add(tpt)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Replaces the points with each PVI's station as x and elevation as y.
    ''' </summary>
    Public Sub copyinPvi(pvi As List(Of clsMYPVI))
        surface.Clear()
        Dim t As clsXYPoint
        For Each pt1 In pvi
            t = New clsXYPoint
            t.x = pt1.station
            t.y = pt1.elevation
            surface.Add(t)
        Next
    End Sub
End Class


''' <summary>
''' One leg of a template: distance, vertical, slope in % and label. The order of dataList fixes the
''' order of fields in makestring and breakstring; stringID is not in dataList, so it is not
''' written.
''' </summary>
Public Class clsNRTemplate0
    Public distance As clsDataStorage
    Public vertical As clsDataStorage
    Public slope As clsDataStorage
    Public stringID As Integer
    Public label As clsDataStorage

    Public dataList As List(Of clsDataStorage)
    Public Sub New()
        distance = New clsDataStorage
        distance.controlName = "coldist"
        vertical = New clsDataStorage
        vertical.controlName = "vdist"
        slope = New clsDataStorage
        slope.controlName = "slope"
        slope.units = "%"
        label = New clsDataStorage
        label.controlName = "label"
        dataList = New List(Of clsDataStorage)
        dataList.Add(distance)
        dataList.Add(vertical)
        dataList.Add(slope)
        dataList.Add(label)
    End Sub
    Public Function makestring() As String
        Dim tsb As New System.Text.StringBuilder
        For Each ds In dataList
            appendItem(tsb, ds.text)
        Next
        Return tsb.ToString
    End Function
    ''' <summary>
    ''' Reads fields in the order makestring appends them. A string with fewer than four fields
    ''' throws IndexOutOfRangeException. computeValue(0) is called after each text is set.
    ''' </summary>
    Public Sub breakstring(data As String)
        'this function reads a string and stores the values back to the datastorage componants.
        Dim tstring = Split(data, "|")
        For j = 0 To dataList.Count - 1
            dataList(j).text = tstring(j)
            dataList(j).computeValue(0)
        Next
    End Sub
End Class
Public Class clsNRTemplate1
    Public legs As List(Of clsNRTemplate0)
    Public side As newRoads
    Public Sub New()
        legs = New List(Of clsNRTemplate0)
    End Sub
    Public Sub save(output As List(Of String))
        For Each leg1 In legs
            output.Add(side & "/*\" & leg1.makestring)
        Next

    End Sub
End Class
''' <summary>
''' A new template gets a fresh GUID. breakstring overwrites it, so a template read from file keeps
''' its saved GUID, which is also its dictionary key.
''' </summary>
Public Class clsNRTemplate2
    Public leftT As clsNRTemplate1
    Public rightT As clsNRTemplate1
    Public name As String
    Public GUID As String
    Public Sub New()
        leftT = New clsNRTemplate1
        leftT.side = newRoads.leftHandside
        rightT = New clsNRTemplate1
        rightT.side = newRoads.righthandside
        GUID = System.Guid.NewGuid.ToString

    End Sub
    ''' <summary>
    ''' Writes the header line first and then the left and right legs. read attaches each leg line
    ''' to the last header it saw, so this order must be kept.
    ''' </summary>
    Public Sub save(output As List(Of String))
        output.Add(100 & "/*\" & makestring())
        leftT.save(output)
        rightT.save(output)
    End Sub
    Public Function makestring() As String
        Dim tsb As New System.Text.StringBuilder
        appendItem(tsb, name)
        appendItem(tsb, GUID)
        Return tsb.ToString
    End Function
    Public Sub breakstring(data As String)
        Dim tstring = Split(data, "|")
        name = tstring(0)
        GUID = tstring(1)
    End Sub
End Class
''' <summary>
''' Templates are keyed by GUID. Name lookups scan every entry and compare trimmed, uppercased
''' names, so names are not kept unique by the dictionary.
''' </summary>
Public Class clsNRTemplate3
    Public templates As Dictionary(Of String, clsNRTemplate2)
    Public isGlobal As Boolean
    Public Function nameinuse(name As String) As Boolean
        name = Trim(UCase(name))
        For Each kvp In templates
            If Trim(UCase(kvp.Value.name)) = name Then Return True
        Next
        Return False
    End Function
    Public Function findTemplateByName(Name As String) As clsNRTemplate2
        Name = Trim(UCase(Name))
        For Each kvp In templates
            If Trim(UCase(kvp.Value.name)) = Name Then Return kvp.Value
        Next
        Return Nothing
    End Function
    Public Function findTemplateByGUID(GUID As String) As clsNRTemplate2
        If templates.ContainsKey(GUID) Then
            Return templates(GUID)
        Else
            Return Nothing
        End If
    End Function
    Public Sub New()
        templates = New Dictionary(Of String, clsNRTemplate2)
    End Sub
    Public Sub fillcombos(cbo As clsComboOptions)
        cbo.comboitems.Clear()
        For Each kvp In templates
            cbo.addTRX2(kvp.Value.GUID, kvp.Value.name)
        Next
    End Sub
    ''' <summary>
    ''' The global and the per-project template sets use the same file name in different folders.
    ''' </summary>
    Public Function filename() As String
        If isGlobal Then
            Return pbFixed(zdat.filePaths.commonFolder) & "NRTEMPLATES.TEMPLATE"
        Else
            Return pbFixed(zdat.filePaths.newRoadsfolder) & "NRTEMPLATES.TEMPLATE"

        End If

    End Function
    ''' <summary>
    ''' A blank saveName falls back to filename(). The file is overwritten with every template.
    ''' </summary>
    Public Sub save(saveName As String)
        If Trim(saveName) = "" Then saveName = filename()
        Dim tlist As New List(Of String)

        For Each kvp In templates
            kvp.Value.save(tlist)
        Next

        System.IO.File.WriteAllLines(saveName, tlist.ToArray)


    End Sub

    Public Sub read(readName As String)

        If Trim(readName) = "" Then readName = filename()
        templates = New Dictionary(Of String, clsNRTemplate2)
        If Not PBFileExists(readName) Then Exit Sub
        Dim tlines = System.IO.File.ReadAllLines(readName)
        Dim defTemplate2 As clsNRTemplate2
        Dim tleg As clsNRTemplate0
        Dim tstring() As String

        For Each line In tlines
            If Trim(line) = "" Then Continue For
            tstring = Split(line, "/*\")
            Select Case CType(Val(tstring(0)), newRoads)
                Case newRoads.templatename
                    defTemplate2 = New clsNRTemplate2
                    defTemplate2.breakstring(tstring(1))
                    ' A second header with a GUID already read makes Add throw ArgumentException.
                    templates.Add(defTemplate2.GUID, defTemplate2)
                Case newRoads.leftHandside
                    tleg = New clsNRTemplate0
                    tleg.breakstring(tstring(1))
                    ' Leg lines go to the most recent header. A leg line before any header finds
                    ' defTemplate2 still Nothing and throws NullReferenceException.
                    defTemplate2.leftT.legs.Add(tleg)
                Case newRoads.righthandside
                    tleg = New clsNRTemplate0
                    tleg.breakstring(tstring(1))
                    defTemplate2.rightT.legs.Add(tleg)

            End Select


        Next

    End Sub
End Class
Public Class clsNRVCIP
    Public chainage As Double
    Public level As Double
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Copies from this point into otherIP, not the other way round.
    ''' </summary>
    Public Sub makeEqual(otherIP As clsNRVCIP)
        otherIP.chainage = chainage
        otherIP.level = level
    End Sub
End Class
