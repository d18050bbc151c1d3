' Builds the list of chainages (stations) used to sample a road alignment and keeps the settings
' that drive it. Each source is turned into a group of chainages identified by a short tag:
' alignment segments, horizontal geometry changes, labels, user extras, mesh refinement, vertical
' curves, superelevation points and chainages from other roads. updateExtras expands spacing
' ranges into single chainages and passes each group to addagroup. addagroup merges the group into
' totalList, which records for every chainage key the tags that produced it. read and save keep
' the settings in a tagged text file. createChainageList must run before returnChainages,
' writeflex or addtocombo, because those only filter totalList by alignment range and by the
' deleted list.
Option Compare Text
Option Strict Off
Option Explicit On

Imports torriRia.modStructures
Imports torriRia.modGridLines
Imports torriRia.modPublics
Imports torriRia.modEnums
Imports torriRia.modStandardRoutines
Imports RoadsDrainsCommunicator
''' <summary>
''' Option Compare Text makes every string "=" and Select Case in this class case-insensitive, so
''' tag tests such as "1" flags or the "&lt;STANDARD&gt;" markers in read ignore case. Dictionary
''' keys still use their default case-sensitive comparison.
''' </summary>
Public Class clsChainageKeyList1
    Implements IRoadSUrface

    ''' <summary>
    ''' Start and end chainage of one vertical curve. setupvcstartend fills vclist with these and
    ''' chainageisinsidevc tests against them.
    ''' </summary>
    Private Class vcstartend
        Public startpt As Double
        Public endpt As Double
        Public Sub New(ByVal dstart As Double, ByVal dend As Double)
            startpt = dstart
            endpt = dend
        End Sub
    End Class
    ''' <summary>
    ''' Set to Now in the constructor; save does not write it.
    ''' </summary>
    Public createdDateAndTime As Date
    ''' <summary>
    ''' Written as the &lt;TIME&gt; section by save and parsed back by read; a value that fails to
    ''' parse leaves the field unchanged.
    ''' </summary>
    Public genericUpdate As Date
    ''' <summary>
    ''' Recreated empty by each createChainageList and filled only when vertical.chkVCRemoveHGeom is
    ''' "1".
    ''' </summary>
    Private vclist As List(Of vcstartend)

    ''' <summary>
    ''' One clsChainageKeyList0 per tag. addagroup replaces the entry whenever a group with the same
    ''' tag is merged again.
    ''' </summary>
    Public grouplist As New Dictionary(Of String, clsChainageKeyList0)
    ''' <summary>
    ''' When Nothing, addRoadOthers() returns at once and no chainages from other roads are added.
    ''' </summary>
    Public otherChLists As clsChainageLists   'created in end of manager

    ''' <summary>
    ''' Uses the same keys as the groups' chList. Each item's grouptypes lists every tag that
    ''' contributed that chainage, and the item is removed once no tag is left.
    ''' </summary>
    Public totalList As New clsChainageKeyList0     'will put this together when save button pressed
    Public standard As clsChmStandard
    Public extras As List(Of clsChmSpacings)
    Public meshRefine As List(Of clsChmSpacings)
    Public horizontal As clsChmHorizontal
    Public super As clsChmSuper
    Public vertical As clsChmVertical
    Public model As clsChmModel

    ''' <summary>
    ''' Looked up by arc length in setUpGeometryPoints when standard.chkUseCurveTableStandard is
    ''' "1".
    ''' </summary>
    Public curveTable As clsDistanceOrParts1
    ''' <summary>
    ''' Looked up by vertical curve length in setUpVc when vertical.chkUseVCTable is "1".
    ''' </summary>
    Public vctable As clsDistanceOrParts1

    ''' <summary>
    ''' Source of vertical IPs; setUpVc produces empty vertical groups when this is Nothing.
    ''' </summary>
    Private vc As clsVCCopy
    ''' <summary>
    ''' Flat list read in blocks of eight by setupsuper, starting at index 1.
    ''' </summary>
    Private superChains As List(Of Double)

    ''' <summary>
    ''' Keys are chainages formatted "#########0.000" (for example "125.500"), with the key also
    ''' stored as the value. A chainage is skipped or shown unchecked when its formatted string is a
    ''' key here.
    ''' </summary>
    Private deletedlist As Dictionary(Of String, String)
    Private firstTime As Boolean = True
    Private _fileName As String
    ''' <summary>
    ''' Either a GUID or a name; every lookup tests it with isGUID to choose between findalignbyGUID
    ''' and findAlignment.
    ''' </summary>
    Private roadname As String
    Public groupName As String
    ''' <summary>
    ''' When True, the range is fixed at 0 to 1000 and no alignment segments are read.
    ''' </summary>
    Private isGlobal As Boolean

    ''' <summary>
    ''' Flags for chainages from other roads, "1" meaning on. They are saved as one "|"-separated
    ''' line in the OTHERTABLE section in this order, followed by the four sampling flags below.
    ''' </summary>
    Public chkShowIntersections As String
    Public chkKerbTP As String
    Public chkKnuckleTP As String
    Public chkCDSTP As String
    Public chkDesign As String

    Public chkPoints As String
    Public chkLayers As String
    Public chkStrings As String
    Public chkAdditionalChainages As String

    ''' <summary>
    ''' When True, save also writes a copy into the common Generic roads folder under groupName.
    ''' </summary>
    Public saveToGlobal As Boolean


    ''' <summary>
    ''' Rebuilds the whole chainage list and then lists every totalList entry, formatted by
    ''' fPbFormat and trimmed. Unlike returnChainages, entries outside the alignment range or in the
    ''' deleted list are included.
    ''' </summary>
    Public Sub addtocombo(ByVal cbo As System.Windows.Forms.ComboBox)
        cbo.Items.Clear()

        ' Without this rebuild the combo would show whatever totalList held from the previous
        ' build.
        createChainageList()

        For Each keypair As KeyValuePair(Of String, clsCHMSection2) In totalList.chList
            cbo.Items.Add(Trim(myUtility.fPbFormat(keypair.Value.chainage, 10, 3)))
        Next

    End Sub
    ''' <summary>
    ''' Only renames in memory; nothing is written until save is called.
    ''' </summary>
    Public Sub changeName(ByVal newname As String, ByVal newfilename As String)
        _fileName = newfilename
        groupName = newname
    End Sub

    ''' <summary>
    ''' Copies each category whose checkbox text in settings is "1" from previousList. Each object
    ''' is round-tripped through makestring and breakString (or a new instance per row) rather than
    ''' assigned by reference. Categories left unchecked keep this list's own values.
    ''' </summary>
    Public Sub copyBits(ByVal previousList As clsChainageKeyList1, ByVal settings As clsChManagerGroups)
        Dim blank2 As clsDistanceOrParts0
        Dim blank As clsChmSpacings
        If settings.chkStandard.text = "1" Then
            ' This list's own start and end chainages are kept across the overwrite, so the copied
            ' standard settings do not move the range.
            Dim DStartChainage As Double = standard.txtdstartchainage
            Dim Dendchainage As Double = standard.txtdEndchainage
            standard.breakString(previousList.standard.makestring)
            standard.txtdstartchainage = DStartChainage
            standard.txtdEndchainage = Dendchainage
            ' The curve table is copied with the standard settings and replaced row by row.
            curveTable.lookuplist.Clear()
            For Each blank2 In previousList.curveTable.lookuplist
                Dim blank3 = New clsDistanceOrParts0
                blank3.breakstring(blank2.makestring)
                curveTable.lookuplist.Add(blank3)
            Next
        End If
        If settings.chkHorizontal.text = "1" Then
            horizontal.breakString(previousList.horizontal.makestring)
        End If
        If settings.chkVertical.text = "1" Then
            vertical.breakString(previousList.vertical.makestring)
            ' The VC table travels with the vertical settings and is replaced in the same way.
            vctable.lookuplist.Clear()
            For Each blank2 In previousList.vctable.lookuplist
                Dim blank3 = New clsDistanceOrParts0
                blank3.breakstring(blank2.makestring)
                vctable.lookuplist.Add(blank3)
            Next
        End If
        If settings.chkSuper.text = "1" Then
            super.breakString(previousList.super.makestring)
        End If
        If settings.chkModel.text = "1" Then
            model.breakstring(previousList.model.makestring)
        End If
        If settings.chkExtras.text = "1" Then
            extras.Clear()
            For Each blank In previousList.extras
                Dim blank3 = New clsChmSpacings
                blank3.breakString(blank.makestring)
                extras.Add(blank3)
            Next
        End If
        If settings.chkMesh.text = "1" Then
            meshRefine.Clear()
            For Each blank In previousList.meshRefine
                Dim blank3 = New clsChmSpacings
                blank3.breakString(blank.makestring)
                meshRefine.Add(blank3)
            Next
        End If

        If settings.chkDeleted.text = "1" Then
            ' Replaced, not merged, so chainages deleted only in this list are undeleted by the
            ' copy.
            deletedlist.Clear()
            For Each keypair As KeyValuePair(Of String, String) In previousList.deletedlist
                deletedlist.Add(keypair.Key, keypair.Value)
            Next
        End If

        If settings.chkDesign.text = "1" Then
            chkShowIntersections = previousList.chkShowIntersections
            chkKerbTP = previousList.chkKerbTP
            chkKnuckleTP = previousList.chkKnuckleTP
            chkCDSTP = previousList.chkCDSTP
            chkDesign = previousList.chkDesign
        End If
        If settings.chkSampling.text = "1" Then
            chkPoints = previousList.chkPoints
            chkLayers = previousList.chkLayers
            chkStrings = previousList.chkStrings
            chkAdditionalChainages = previousList.chkAdditionalChainages
        End If
    End Sub
    ''' <summary>
    ''' initialiseClasses creates super, model, extras, meshRefine and deletedlist. standard,
    ''' horizontal and vertical are then created again, and both lookup tables start empty.
    ''' otherChLists stays Nothing until assigned from outside.
    ''' </summary>
    Public Sub New(ByVal dGroupName As String, ByVal dfileName As String, ByVal dVC As clsVCCopy, ByVal droadname As String, ByVal superCh As List(Of Double), ByVal dGlobal As Boolean)
        MyBase.New()
        initialiseClasses()
        _fileName = dfileName
        groupName = dGroupName
        standard = New clsChmStandard
        horizontal = New clsChmHorizontal
        vertical = New clsChmVertical
        vc = dVC
        superChains = superCh
        roadname = droadname
        isGlobal = dGlobal
        curveTable = New clsDistanceOrParts1
        vctable = New clsDistanceOrParts1
        createdDateAndTime = Now
    End Sub
    ''' <summary>
    ''' Adds the "MA" (arc to chord) and "MT" (minimum tangent spacing) groups. It takes the
    ''' chainages already in totalList within the alignment range, in the order totalList enumerates
    ''' them, and calls makeExtraChainages for each consecutive pair. The global defaults are
    ''' switched so that one pass uses only the arc-to-chord setting and the other only the tangent
    ''' spacing. It depends on the earlier steps of createChainageList having filled totalList.
    ''' </summary>
    Public Sub refinemesh()

        'ArcToChordSpacing
        'minimumTangentSpacing 

        'identify alignment chainages
        'first find arc to chord chainages of main alignment
        'convert them to first chainage minus alignstart to last chainage minis align start
        'identify these chainages as arc and tangent
        're-run
        'now refine tangents in the same way
        Dim ialign As Integer
        ' Both passes are skipped when neither option is on, for a global list, or when the
        ' alignment is not found (ialign = 0).
        Dim dotangentialignment As Boolean = True

        If model.chkApplyArcToChord = "0" And model.chkTangentSpacings = "0" Then
            dotangentialignment = False
        End If
        If isGlobal = True Then
            dotangentialignment = False
        End If
        'assume that mesh only done on one alignment. (thats why we name the thing)
        If isGUID(roadname) Then
            ialign = myalign.findalignbyGUID(roadname)
        Else
            ialign = myalign.findAlignment(roadname)
        End If
        If ialign = 0 Then dotangentialignment = False
        Dim alignmentstart As Double
        Dim alignmentend As Double
        Dim newlist As List(Of Double) = New List(Of Double)
        If ialign <> 0 Then
            alignmentstart = myalign(ialign)
            alignmentend = myalign.endingStation(ialign)
            ' Start and end both 0 means no user range, so the full alignment is used. Otherwise
            ' the range is narrowed to the overlap: for example, an alignment from 0 to 500 with a
            ' standard range of 100 to 300 gives 100 to 300.
            If standard.txtdstartchainage = 0 And standard.txtdEndchainage = 0 Then
                'dont change anything  'this will have already been done in other routine
            Else
                If standard.txtdstartchainage > alignmentstart Then alignmentstart = standard.txtdstartchainage
                If standard.txtdEndchainage < alignmentend Then alignmentend = standard.txtdEndchainage
            End If
            For Each keypair As KeyValuePair(Of String, clsCHMSection2) In totalList.chList
                If inBetweenWithTolerance(keypair.Value.chainage, alignmentstart, alignmentend, 0.001) = True Then
                    newlist.Add(keypair.Value.chainage)
                End If
            Next
        End If

        ' Shared output buffer for makeExtraChainages. A2 is reset once before each pass, not per
        ' pair, and the results are then read from index 1 to A2.
        Dim dchainage(5000) As Double
        Dim extrachainagesA As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim extrachainagesT As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        ' The two global defaults are saved here so that each pass can zero the other setting and
        ' restore it afterwards.
        Dim lastValue As Double = zdat.myDefaults.txtArcChord
        Dim Dmaxsp As Double = zdat.myDefaults.txtDMinimumTangentSpacing

        Dim A As Integer
        Dim A2 As Integer
        If model.chkApplyArcToChord = "1" Then
            If dotangentialignment = True Then
                If zdat.myDefaults.txtArcChord > 0.001 Then
                    ' With minimum tangent spacing at zero, makeExtraChainages works from the
                    ' arc-to-chord setting only; the saved value is restored after the loop.
                    zdat.myDefaults.txtDMinimumTangentSpacing = 0.0
                    A2 = 0
                    For A = 0 To newlist.Count - 2
                        makeExtraChainages(ialign, newlist(A), newlist(A + 1), dchainage, A2)
                        'now replace with new dchainages
                    Next A
                    For A = 1 To A2
                        extrachainagesA.Add(newchitem(dchainage(A), plottingCurveType.nocurve, 0))
                    Next A
                    zdat.myDefaults.txtDMinimumTangentSpacing = Dmaxsp
                End If
            End If
        End If
        'now the tangent spacing one assuming it hasnt been done on the arc bit
        If model.chkTangentSpacings = "1" Then
            If dotangentialignment = True Then
                If zdat.myDefaults.txtDMinimumTangentSpacing > 0.1 Then
                    ' The arc-to-chord setting is zeroed for the tangent pass and restored from
                    ' lastValue afterwards.
                    zdat.myDefaults.txtArcChord = 0.0 'turn this off
                    A2 = 0
                    For A = 0 To newlist.Count - 2
                        makeExtraChainages(ialign, newlist(A), newlist(A + 1), dchainage, A2)
                    Next
                    For A = 1 To A2
                        extrachainagesT.Add(newchitem(dchainage(A), plottingCurveType.nocurve, 0))
                    Next A
                    zdat.myDefaults.txtArcChord = lastValue 'turn this on again 
                End If
            End If
        End If
        ' Both groups are updated even when empty, so points left from an earlier run with an
        ' option now off are removed through addagroup.
        updateExtras(extrachainagesA, "MA")
        updateExtras(extrachainagesT, "MT")
    End Sub
    ''' <summary>
    ''' The key must be the formatted chainage string; a key that is not present is ignored.
    ''' </summary>
    Public Sub unDelete(ByVal deleted As String)
        If deletedlist.ContainsKey(deleted) Then
            deletedlist.Remove(deleted)
        End If
    End Sub
    ''' <summary>
    ''' Duplicates are ignored. The key should use the "#########0.000" format, or returnChainages
    ''' and writeflex will not match it.
    ''' </summary>
    Public Sub addDeleted(ByVal deleted As String)
        If deletedlist.ContainsKey(deleted) = False Then
            deletedlist.Add(deleted, deleted)
        End If
    End Sub
    ''' <summary>
    ''' Merges one tagged group and returns False only for a blank tag. While totalList is empty,
    ''' the group only goes into grouplist (merged into an existing group of the same tag), and
    ''' createTotalList builds totalList later. Otherwise the group replaces the old one, and its
    ''' old chainages that are missing from the new group lose this tag in totalList. For example,
    ''' if old "T" had 10 and 20 and the new group has 20 and 30, then 10 loses "T" and is removed
    ''' if no other tag holds it, 20 stays and 30 is added.
    ''' </summary>
    Public Function addagroup(ByVal newgroup As clsChainageKeyList0) As Boolean
        Dim newgroupID As String = newgroup.groupID
        If Trim(newgroupID) = "" Then
            Return False
        End If
        If totalList.chList.Count = 0 Then
            If grouplist.ContainsKey(newgroupID) = False Then
                grouplist.Add(newgroupID, newgroup)
            Else
                Dim cl As clsChainageKeyList0 = grouplist.Item(newgroupID)
                cl.addgroup(newgroup)
            End If
            Return True
        End If
        'total list already done

        Dim newchainage As List(Of clsCHMSection2) = New List(Of clsCHMSection2)
        'newchainage now has chainage list of additions
        'we need additions to check totallist for identical chainages with different groupID


        'check to see if group has been done before
        'if not done before then  total list is just grouplist with this resulted - can be done
        'if done before then do the following
        'check all items in old group against new group and delete if not in the new group, 
        'though we will also check grouptypecheck from the total list as some may have gone
        'check all items in new group against current total list and update



        If grouplist.ContainsKey(newgroupID) = False Then
            grouplist.Add(newgroupID, newgroup)
            addGroupToTotalList(newgroup, newchainage)
        Else
            Dim tempgroup As clsChainageKeyList0 = grouplist.Item(newgroupID)
            ' First pass: each old entry is marked with whether the new group still contains its
            ' key. The flag is stored on the old group's own items.
            For Each keypair As KeyValuePair(Of String, clsCHMSection2) In tempgroup.chList
                If newgroup.chList.ContainsKey(keypair.Key) = True Then
                    keypair.Value.commonUpdateItem = True
                Else
                    keypair.Value.commonUpdateItem = False
                End If
            Next
            For Each keypair As KeyValuePair(Of String, clsCHMSection2) In tempgroup.chList
                If keypair.Value.commonUpdateItem = False Then
                    ' Second pass: only chainages dropped from this group are touched in
                    ' totalList, so chainages shared with other tags survive.
                    If totalList.chList.ContainsKey(keypair.Key) = True Then
                        Dim totalitem As clsCHMSection2 = totalList.chList.Item(keypair.Key)
                        totalitem.groupTypeRemove(newgroupID)
                        If totalitem.grouptypes.Count = 0 Then
                            totalList.chList.Remove(keypair.Key)
                        End If
                    End If
                End If
            Next
            ' Remove then Add replaces the dictionary entry. addGroupToTotalList then adds this
            ' tag to the new chainages and skips those that already carry it.
            grouplist.Remove(newgroupID)
            grouplist.Add(newgroupID, newgroup)
            addGroupToTotalList(newgroup, newchainage)
        End If
        Return True
    End Function
    ''' <summary>
    ''' For every chainage in the group, a clsChainageInformationClass is built with the tag and the
    ''' curve number and type. If the key already exists in totalList, the tag is appended unless
    ''' already present. If not, a new total item holding only the chainage and this tag is added,
    ''' and the group's own item is appended to newchainage.
    ''' </summary>
    Public Sub addGroupToTotalList(ByVal newgroup As clsChainageKeyList0, ByVal newchainage As List(Of clsCHMSection2))
        Dim newgroupID As String = newgroup.groupID
        For Each keypair As KeyValuePair(Of String, clsCHMSection2) In newgroup.chList
            Dim newtype As New clsChainageInformationClass
            newtype.labelType = newgroupID
            newtype.curveNo = keypair.Value.curveNo
            newtype.curveType = keypair.Value.curveType
            If totalList.chList.ContainsKey(keypair.Key) = True Then
                Dim totalitem As clsCHMSection2 = totalList.chList.Item(keypair.Key)
                If totalitem.groupTypeContains(newgroupID) = False Then
                    totalitem.grouptypes.Add(newtype)
                End If
            Else
                newchainage.Add(keypair.Value)
                Dim newitem As New clsCHMSection2
                newitem.chainage = keypair.Value.chainage
                newitem.grouptypes.Add(newtype)
                totalList.chList.Add(keypair.Key, newitem)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds one chainage to the group named by xkey, creating the group if needed. totalList is not
    ''' touched.
    ''' </summary>
    Public Sub addCh(ByVal xkey As String, ByVal chainage As clsCHMSection2)
        If grouplist.ContainsKey(xkey) = False Then
            Dim newlist As New clsChainageKeyList0
            newlist.groupID = xkey
            newlist.addCh(chainage)
            grouplist.Add(xkey, newlist)
        Else
            Dim oldlist As clsChainageKeyList0 = grouplist.Item(xkey)
            oldlist.addCh(chainage)
        End If
    End Sub
    ''' <summary>
    ''' Builds totalList from every group through addgroupandtype. updateExtras calls it only while
    ''' totalList is still empty.
    ''' </summary>
    Public Sub createTotalList()

        'do this after adding a group
        'or before testing
        'totallist
        For Each keypair As KeyValuePair(Of String, clsChainageKeyList0) In grouplist
            totalList.addgroupandtype(keypair.Key, keypair.Value)
        Next keypair
    End Sub
    ''' <summary>
    ''' Wraps the array overload. That array is 1-based with slot 0 unused, so an empty result gives
    ''' an empty list.
    ''' </summary>
    Public Function returnChainages() As List(Of Double)
        Dim blank() As makeChainageListTYPE = Nothing
        Dim theVal As New List(Of Double)
        returnChainages(blank)
        For x = 1 To UBound(blank)
            theVal.Add(blank(x).chainage)
        Next
        Return theVal
    End Function
    ''' <summary>
    ''' Fills a 1-based array with the chainages of totalList that lie inside the alignment range
    ''' (widened by 0.001) and are not in the deleted list. Each entry also carries its group label
    ''' string and the geometry flag. A global list uses 0 to 1000. An alignment that is not found
    ''' leaves the range at 0 to 0 unless a standard range is set.
    ''' </summary>
    Public Sub returnChainages(ByRef thechainages() As makeChainageListTYPE)

        Dim useNum As Integer = 0
        Dim alignmentNumber As Integer
        If isGUID(roadname) Then
            alignmentNumber = myalign.findalignbyGUID(roadname)
        Else
            alignmentNumber = myalign.findAlignment(roadname)
        End If
        Dim alignmentstart As Double
        Dim alignmentend As Double

        If isGlobal = True Then
            alignmentstart = 0
            alignmentend = 1000
        Else
            If alignmentNumber = 0 Then
            Else
                alignmentstart = myalign(alignmentNumber)
                alignmentend = myalign.endingStation(alignmentNumber)
            End If

        End If
        ' The same range clipping as refinemesh, so every query filters the same span.
        If standard.txtdstartchainage = 0 And standard.txtdEndchainage = 0 Then
            'dont change anything  'this will have already been done in other routine
        Else

            If standard.txtdstartchainage > alignmentstart Then alignmentstart = standard.txtdstartchainage
            If standard.txtdEndchainage < alignmentend Then alignmentend = standard.txtdEndchainage
        End If

        ' Sized for the largest possible result (indices 0 to Count); unused slots are trimmed at
        ' the end.
        ReDim thechainages(totalList.chList.Count)

        For Each keypair As KeyValuePair(Of String, clsCHMSection2) In totalList.chList
            If inBetweenWithTolerance(keypair.Value.chainage, alignmentstart, alignmentend, 0.001) = True Then
                ' The chainage is formatted exactly as deletedlist keys are, for example 125.5
                ' becomes "125.500", so the lookup matches.
                Dim deletedstring As String = Format(keypair.Value.chainage, "#########0.000")
                If deletedlist.ContainsKey(deletedstring) = True Then
                    'do nothing          'deleted
                Else
                    useNum += 1
                    thechainages(useNum).chainage = keypair.Value.chainage
                    thechainages(useNum).ptName = keypair.Value.stringFromGroups
                    thechainages(useNum).vcOrHorizontal = keypair.Value.isVerticalHorizontalGeometryPoint
                End If
            End If
        Next
        ' With no match, useNum stays 0 and the array keeps only the unused slot 0.
        ReDim Preserve thechainages(useNum)
    End Sub
    ''' <summary>
    ''' Applies the same filter as the array overload; the Boolean argument only selects this
    ''' overload. The list holds the totalList items themselves, so changes made to them are seen
    ''' through totalList.
    ''' </summary>
    Public Function returnChainages(ByVal useClsCHMSection2 As Boolean) As List(Of clsCHMSection2)
        Dim useNum As Integer = 0
        Dim alignmentNumber As Integer
        If isGUID(roadname) Then
            alignmentNumber = myalign.findalignbyGUID(roadname)
        Else
            alignmentNumber = myalign.findAlignment(roadname)
        End If
        Dim alignmentstart As Double
        Dim alignmentend As Double

        If isGlobal = True Then
            alignmentstart = 0
            alignmentend = 1000
        Else
            If alignmentNumber = 0 Then
            Else
                alignmentstart = myalign(alignmentNumber)
                alignmentend = myalign.endingStation(alignmentNumber)
            End If

        End If
        If standard.txtdstartchainage = 0 And standard.txtdEndchainage = 0 Then
            'dont change anything  'this will have already been done in other routine
        Else

            If standard.txtdstartchainage > alignmentstart Then alignmentstart = standard.txtdstartchainage
            If standard.txtdEndchainage < alignmentend Then alignmentend = standard.txtdEndchainage
        End If

        Dim theList As New List(Of clsCHMSection2)
        For Each keypair As KeyValuePair(Of String, clsCHMSection2) In totalList.chList
            If inBetweenWithTolerance(keypair.Value.chainage, alignmentstart, alignmentend, 0.001) = True Then
                Dim deletedstring As String = Format(keypair.Value.chainage, "#########0.000")
                If deletedlist.ContainsKey(deletedstring) = True Then
                    'do nothing          'deleted
                Else
                    theList.Add(keypair.Value)
                End If
            End If
        Next
        Return theList
    End Function
    ''' <summary>
    ''' Shows every chainage in range, one per grid row. Column 0 holds the formatted chainage,
    ''' column 1 the descriptions of its tags joined by " | ", and column 2 True unless the chainage
    ''' is deleted. Deleted chainages are shown unchecked rather than left out, unlike in
    ''' returnChainages.
    ''' </summary>
    Public Sub writeflex(ByVal flex As DataGridView)

        Call clearFlex(flex)
        Dim ialign As Integer
        ' Starts at -1 so the first matching chainage goes into row 0; addrowtoflexIfNeeded runs
        ' before each row is written.
        Dim usenum As Integer = -1

        If isGUID(roadname) Then
            ialign = myalign.findalignbyGUID(roadname)
        Else
            ialign = myalign.findAlignment(roadname)
        End If
        Dim alignmentstart As Double
        Dim alignmentend As Double

        If isGlobal = True Then
            alignmentstart = 0
            alignmentend = 1000
        Else
            If ialign = 0 Then
            Else
                alignmentstart = myalign(ialign)
                alignmentend = myalign.endingStation(ialign)
            End If

        End If
        If standard.txtdstartchainage = 0 And standard.txtdEndchainage = 0 Then
            'dont change anything  'this will have already been done in other routine
        Else

            If standard.txtdstartchainage > alignmentstart Then alignmentstart = standard.txtdstartchainage
            If standard.txtdEndchainage < alignmentend Then alignmentend = standard.txtdEndchainage
        End If

        For Each keypair As KeyValuePair(Of String, clsCHMSection2) In totalList.chList
            If inBetweenWithTolerance(keypair.Value.chainage, alignmentstart, alignmentend, 0.001) = True Then
                usenum = usenum + 1
                Call addrowtoflexIfNeeded(usenum, flex)
                Dim chainagestring As String
                chainagestring = Format(keypair.Value.chainage, "#########0.000")
                flex.Rows(usenum).Cells(0).Value = chainagestring
                ' The formatted chainage is kept as the deleted-list key before chainagestring is
                ' reused to build the tag text.
                Dim deletedstring As String = chainagestring
                chainagestring = ""
                For Each A As clsChainageInformationClass In keypair.Value.grouptypes
                    If chainagestring = "" Then
                        chainagestring = convertType(A.labelType)
                    Else
                        chainagestring = chainagestring & " | " & convertType(A.labelType)
                    End If
                Next A
                flex.Rows(usenum).Cells(1).Value = chainagestring
                If deletedlist.ContainsKey(deletedstring) = True Then
                    flex.Rows(usenum).Cells(2).Value = False
                Else
                    flex.Rows(usenum).Cells(2).Value = True
                End If
            End If
        Next
        ' usenum still at -1 means no chainage fell within the range.
        If usenum < 0 Then
            Dim string1 As String
            string1 = "Error. No chainages specified"
            MsgBox(string1, MsgBoxStyle.OkOnly, "Civil Site Design")
        End If

    End Sub
    ''' <summary>
    ''' Fills a combo with the same tag codes and descriptions that convertType maps, except that
    ''' "XA" is always shown as "Extra Stations" here.
    ''' </summary>
    Public Shared Sub createComboList(ByVal cbo As clsComboOptions)

        With cbo
            .addTRX2("DEF", "Default")
            .addTRX2("T", "Tangent")
            .addTRX2("A", "Arc")
            .addTRX2("S", "Spiral")
            .addTRX2("TPS", "Tangent-Curve")
            .addTRX2("TPE", "Curve-Tangent")
            .addTRX2("TS", "Tangent-Spiral")
            .addTRX2("SC", "Spiral-Curve")
            .addTRX2("CS", "Curve-Spiral")
            .addTRX2("ST", "Spiral-Tangent")
            .addTRX2("IP", "Horizontal IP")
            .addTRX2("Sec", "Secant")
            .addTRX2("CC", "Curve-Curve")
            .addTRX2("Start", "Start")
            .addTRX2("End", "End")
            .addTRX2("BVC", "Start VC")
            .addTRX2("EVC", "End VC")
            .addTRX2("VIP", "Vertical IP")
            .addTRX2("VC", "VC Spacing")
            .addTRX2("VCTAN", "VC Tangent Spacing")
            .addTRX2("XL", "From Layer")
            .addTRX2("XP", "From Points")
            .addTRX2("XR", "From String")
            .addTRX2("XK", "Kerb Start/End")
            .addTRX2("XN", "Knuckle Start/End")
            .addTRX2("XC", "Culdesac Start/End")
            .addTRX2("XI", "Intersection")
            .addTRX2("XD", "Design Data")
            .addTRX2("XA", "Extra Stations")
            .addTRX2("MA", "Arc to Chord")
            .addTRX2("MT", "Min. Tangent Spacing")
            .addTRX2("X", "Extras")
            .addTRX2("M", "Mesh")
            .addTRX2("H1", "Start Super A")
            .addTRX2("H2", "Outside Flat A")
            .addTRX2("H3", "Equal A")
            .addTRX2("H4", "Full Super A")
            .addTRX2("H5", "Full Super D")
            .addTRX2("H6", "Equal D")
            .addTRX2("H7", "Outside Flat D")
            .addTRX2("H8", "End Super D")
            .addTRX2("ALMAJ", "Major Alignment")
            .addTRX2("ALMIN", "Minor Alignment")

        End With

    End Sub
    ''' <summary>
    ''' BVC, EVC and VIP tags use the "VC" style; every other code falls to the profile layer style.
    ''' The match ignores case under Option Compare Text.
    ''' </summary>
    Public Shared Function plotstyleforcode(ByVal code As String) As String
        'can add more options here
        Select Case code
            Case "BVC", "EVC", "VIP"
                plotstyleforcode = "VC"
            Case Else
                plotstyleforcode = "PLOTLAYERSPROFILE"
        End Select
    End Function
    ''' <summary>
    ''' Same as plotstyleforcode except that "VIP" falls to the profile style.
    ''' </summary>
    Public Shared Function plotstyleforcodePLOTTING(ByVal code As String) As String
        'can add more options here
        Select Case code
            Case "BVC", "EVC"
                plotstyleforcodePLOTTING = "VC"
            Case Else
                plotstyleforcodePLOTTING = "PLOTLAYERSPROFILE"
        End Select
    End Function
    ''' <summary>
    ''' Maps a tag to its description. The input is trimmed and uppercased first, and Option Compare
    ''' Text also lets mixed-case cases such as "Start" or "Sec" match, so the lowercase "xL" tags
    ''' from addRoadOthers show as "From Layer". Unknown tags return the original, untrimmed string.
    ''' </summary>
    Public Function convertType(ByVal conType As String) As String
        Dim ucontype As String = Trim(UCase(conType))
        Select Case ucontype
            Case "XL"
                Return "From Layer"
            Case "XP"
                Return "From Points"
            Case "XR"
                Return "From String"
            Case "XK"
                Return "Kerb Start/End"
            Case "XN"
                Return "Knuckle Start/End"
            Case "XC"
                Return "Culdesac Start/End"
            Case "XI"
                Return "Intersection"
            Case "XD"
                Return "Design Data"
            ' The description depends on the metric setting: chainages when metric, stations
            ' otherwise.
            Case "XA"
                If zdat.myDefaults.isMetric = True Then
                    Return "Extra Chainages"
                Else
                    Return "Extra Stations"
                End If
            Case "MA"
                Return "Arc to Chord"
            Case "MT"
                Return "Min. Tangent Spacing"
            Case "X"
                Return "Extras"
            Case "M"
                Return "Mesh"
            Case "T"
                Return "Tangent"
            Case "H1"
                Return "Start Super A"
            Case "H2"
                Return "Outside Flat A"
            Case "H3"
                Return "Equal A"
            Case "H4"
                Return "Full Super A"
            Case "H5"
                Return "Full Super D"
            Case "H6"
                Return "Equal D"
            Case "H7"
                Return "Outside Flat D"
            Case "H8"
                Return "End Super D"
            Case "BVC"
                Return "Start VC"
            Case "EVC"
                Return "End VC"
            Case "VIP"
                Return "Vertical IP"
            Case "VC"
                Return "VC Spacing"
            Case "VCTAN"
                Return "VC Tangent Spacing"
            Case "T"
                Return "Tangent"
            Case "A"
                Return "Arc"
            Case "S"
                Return "Spiral"
            Case "Start"
                Return "Start"
            Case "End"
                Return "End"
            Case "TPS"
                Return "Tangent-Curve"
            Case "TPE"
                Return "Curve-Tangent"
            Case "TS"
                Return "Tangent-Spiral"
            Case "SC"
                Return "Spiral-Curve"
            Case "CS"
                Return "Curve-Spiral"
            Case "ST"
                Return "Spiral-Tangent"
            Case "IP"
                Return "Horizontal IP"
            Case "Sec"
                Return "Secant"
            Case "CC"
                Return "Curve-Curve"
            Case "ALMAJ"
                Return "Major Alignment"
            Case "ALMIN"
                Return "Minor Alignment"
            Case Else
                Return conType
        End Select
    End Function
    ''' <summary>
    ''' Writes the settings as sections, each between an opening and a closing tag line that read
    ''' recognises. Items are one per line. Only the settings and the deleted list are stored, not
    ''' totalList or grouplist, which createChainageList rebuilds. With a blank specifiedName the
    ''' file goes to filename().
    ''' </summary>
    Public Sub save(ByVal specifiedName As String)

        Dim output As List(Of String) = New List(Of String)
        output.Add("<TIME>")
        ' ToString and the CDate in read both follow the current culture.
        output.Add(genericUpdate.ToString)
        output.Add("</TIME>")

        output.Add("<STANDARD>")
        output.Add(standard.makestring)
        output.Add("</STANDARD>")

        output.Add("<EXTRAS>")
        addflex(output, extras)
        output.Add("</EXTRAS>")

        output.Add("<MESH>")
        addflex(output, meshRefine)
        output.Add("</MESH>")


        output.Add("<HORIZONTAL>")
        output.Add(horizontal.makestring)
        output.Add("</HORIZONTAL>")

        output.Add("<SUPER>")
        output.Add(super.makestring)
        output.Add("</SUPER>")

        output.Add("<VERTICAL>")
        output.Add(vertical.makestring)
        output.Add("</VERTICAL>")

        output.Add("<MODEL>")
        output.Add(model.makestring)
        output.Add("</MODEL>")


        output.Add("<DELETED>")
        ' The List(Of String) argument picks the overload that writes the deleted keys, not the
        ' one that adds a single key.
        Call addDeleted(output)
        output.Add("</DELETED>")
        ' read expects the section names <VCTABLE> and <ARCTABLE> for these two tables.
        vctable.save(output, "VCTABLE")
        curveTable.save(output, "ARCTABLE")
        addOtherchainages(output, "<OTHERTABLE>", "</OTHERTABLE>")
        If Trim(specifiedName) <> "" Then
            Call System.IO.File.WriteAllLines(specifiedName, output.ToArray())
        Else
            Call System.IO.File.WriteAllLines(filename, output.ToArray())
        End If
        If saveToGlobal = True Then

            ' specifiedName is passed ByVal, so reusing it here does not change the caller's
            ' value.
            specifiedName = pbFixed(zdat.filePaths.commonFolder) & "roads\Generic\" & groupName & ".chmanage"
            Call System.IO.File.WriteAllLines(specifiedName, output.ToArray())
        End If
    End Sub
    ''' <summary>
    ''' Writes the nine other-chainage and sampling flags as a single line. read splits this line on
    ''' "|" and assigns fields 0 to 8 in this same order, so the order of the appendItem calls must
    ''' match it.
    ''' </summary>
    Public Sub addOtherchainages(ByVal output As List(Of String), ByVal header As String, ByVal headerclose As String)
        output.Add(header)
        Dim blx As System.Text.StringBuilder = New System.Text.StringBuilder
        appendItem(blx, chkShowIntersections)
        appendItem(blx, chkKerbTP)
        appendItem(blx, chkKnuckleTP)
        appendItem(blx, chkCDSTP)
        appendItem(blx, chkDesign)
        appendItem(blx, chkPoints)
        appendItem(blx, chkLayers)
        appendItem(blx, chkStrings)
        appendItem(blx, chkAdditionalChainages)
        output.Add(blx.ToString)
        output.Add(headerclose)
    End Sub
    ''' <summary>
    ''' One deleted key per line, in dictionary order.
    ''' </summary>
    Public Sub addDeleted(ByVal output As List(Of String))
        For Each keypair As KeyValuePair(Of String, String) In deletedlist
            output.Add(keypair.Value)
        Next
    End Sub
    ''' <summary>
    ''' One makestring line per spacing row, read back one row per line in the EXTRAS or MESH
    ''' section.
    ''' </summary>
    Public Sub addflex(ByVal output As List(Of String), ByVal data As List(Of clsChmSpacings))
        For Each blank4 As clsChmSpacings In data
            output.Add(blank4.makestring)
        Next
    End Sub
    Public Function filename() As String
        Return _fileName
    End Function
    ''' <summary>
    ''' initialise all 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub initialiseClasses()
        ' Resets the settings objects and the deleted list. The lookup tables, grouplist and
        ' totalList are left as they are.
        standard = New clsChmStandard
        extras = New List(Of clsChmSpacings)
        meshRefine = New List(Of clsChmSpacings)
        horizontal = New clsChmHorizontal
        super = New clsChmSuper
        vertical = New clsChmVertical
        model = New clsChmModel
        deletedlist = New Dictionary(Of String, String)
    End Sub
    ''' <summary>
    ''' Resets the settings and then, if the file exists, parses it line by line. A missing file
    ''' leaves the defaults. Lines are trimmed, blank lines and lines starting with "#" are skipped,
    ''' and tag lines switch the current section held in CFigure. Every other line is handed to the
    ''' parser for that section; lines outside any section are ignored. The lookup tables are not
    ''' recreated, so their rows are added to whatever they already hold.
    ''' </summary>
    Public Sub read()
        initialiseClasses()
        If Not PBFileExists(filename) Then Exit Sub
        Dim ALines() As String = System.IO.File.ReadAllLines(filename)
        Dim CFigure As String = ""
        Dim BitA As clsChmSpacings
        Dim bit As String
        Dim sVCTable As String = "<VCTABLE>"
        Dim sARCTable As String = "<ARCTABLE>"
        Dim sVCTableEnd As String = "</VCTABLE>"
        Dim sARCTableEnd As String = "</ARCTABLE>"

        For Each pt As String In ALines
            bit = Trim(pt)
            If bit <> "" Then
                If Mid(bit, 1, 1) <> "#" Then
                    'not a comment
                    Select Case bit
                        Case sVCTable
                            CFigure = sVCTable
                        Case sVCTableEnd
                            CFigure = ""
                        Case sARCTable
                            CFigure = sARCTable
                        Case sARCTableEnd
                            CFigure = ""
                        Case "<TIME>"
                            CFigure = "<TIME>"
                        Case "</TIME>"
                            CFigure = ""
                        Case "<STANDARD>"
                            CFigure = "<STANDARD>"
                        Case "</STANDARD>"
                            CFigure = ""
                        Case "<EXTRAS>"
                            CFigure = "<EXTRAS>"
                        Case "</EXTRAS>"
                            CFigure = ""
                        Case "<MESH>"
                            CFigure = "<MESH>"
                        Case "</MESH>"
                            CFigure = ""
                        Case "<HORIZONTAL>"
                            CFigure = "<HORIZONTAL>"
                        Case "</HORIZONTAL>"
                            CFigure = ""
                        Case "<SUPER>"
                            CFigure = "<SUPER>"
                        Case "</SUPER>"
                            CFigure = ""
                        Case "<VERTICAL>"
                            CFigure = "<VERTICAL>"
                        Case "</VERTICAL>"
                            CFigure = ""
                        Case "<MODEL>"
                            CFigure = "<MODEL>"
                        Case "</MODEL>"
                            CFigure = ""
                        Case "<DELETED>"
                            CFigure = "<DELETED>"
                        Case "</DELETED>"
                            CFigure = ""

                        Case "<OTHERTABLE>"
                            CFigure = "<OTHERTABLE>"
                        Case "</OTHERTABLE>"
                            CFigure = ""
                        Case Else
                            Select Case CFigure
                                Case "<TIME>"
                                    Try
                                        ' A TIME line that does not parse as a date is ignored and
                                        ' genericUpdate keeps its earlier value.
                                        genericUpdate = CDate(bit)
                                    Catch ex As Exception

                                    End Try
                                Case "<OTHERTABLE>"
                                    ' A line with fewer than nine "|" fields throws
                                    ' IndexOutOfRangeException, which this method does not catch.
                                    Dim spl() As String = Split(bit, "|")
                                    chkShowIntersections = spl(0)
                                    chkKerbTP = spl(1)
                                    chkKnuckleTP = spl(2)
                                    chkCDSTP = spl(3)
                                    chkDesign = spl(4)
                                    chkPoints = spl(5)
                                    chkLayers = spl(6)
                                    chkStrings = spl(7)
                                    chkAdditionalChainages = spl(8)
                                Case sVCTable
                                    vctable.addclass(bit)
                                Case sARCTable
                                    curveTable.addclass(bit)
                                Case "<STANDARD>"
                                    standard.breakString(bit)
                                Case "<EXTRAS>"
                                    BitA = New clsChmSpacings
                                    BitA.breakString(bit)
                                    extras.Add(BitA)
                                Case "<MESH>"
                                    BitA = New clsChmSpacings
                                    BitA.breakString(bit)
                                    meshRefine.Add(BitA)
                                Case "<HORIZONTAL>"
                                    horizontal.breakString(bit)
                                Case "<SUPER>"
                                    super.breakString(bit)
                                Case "<VERTICAL>"
                                    vertical.breakString(bit)
                                Case "<MODEL>"
                                    model.breakstring(bit)
                                Case "<DELETED>"
                                    ' Repeated keys in the file are stored once.
                                    If deletedlist.ContainsKey(bit) = False Then
                                        deletedlist.Add(bit, bit)
                                    End If

                            End Select
                    End Select
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' The order matters. vclist is filled first because updateExtras uses it to drop stepped "A",
    ''' "T" and "S" points inside vertical curves. refinemesh comes late because it reads the
    ''' chainages already in totalList. The fallback runs last because it acts only when totalList
    ''' is still empty. Each step updates its groups by fixed tags, so running this again replaces
    ''' those groups.
    ''' </summary>
    Public Sub createChainageList()

        vclist = New List(Of vcstartend)    'clear list
        If vertical.chkVCRemoveHGeom = "1" Then Call setupvcstartend()
        Call setUpGeometryPoints()
        Call setUpHGeom()
        Call setUpLabels()
        updateExtras(extras, "X")
        updateExtras(meshRefine, "M")
        Call setUpVc() 'vertical
        Call setupsuper()
        Call refinemesh()
        Call addRoadOthers()             'add the other chainages here which come from other roads
        Call addSomeThingIfNothingSelected()
    End Sub
    ''' <summary>
    ''' Routine to set up the label chainages
    ''' Primary and Secondary labels.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub setUpLabels()
        Dim ch As New List(Of Double)
        Dim startch As Double
        Dim endch As Double

        Dim ialign As Integer = myalign.findAlignment(roadname)
        If isGlobal = True Then
            startch = 0
            endch = 1000
        ElseIf ialign <> 0 Then
            startch = myalign(ialign)
            endch = myalign.endingStation(ialign)
        End If
        Dim mainValue As Double = standard.txtMajorLabels
        Dim secondary As Double = standard.txtMinorLabels
        If secondary < 0.0001 Then
            secondary = mainValue
        End If
        Dim minorList As List(Of clsGridLType) = New List(Of clsGridLType)
        Dim MajorList As List(Of clsGridLType) = New List(Of clsGridLType)

        ' Fills minorList and MajorList. Only entries typed major1 and minor2 respectively are
        ' used below.
        Call clsACW.createMajorMinorLists(startch, majorminRounding.norounding0, endch, _
                                         majorminRounding.norounding0, secondary, mainValue, minorList, MajorList, 10000)

        ch = New List(Of Double)
        For Each bit As clsGridLType In MajorList
            If bit.gType = gridLines.major1 Then
                ch.Add(bit.value)
            End If
        Next
        Call addRoadOthers(ch, "ALMAJ", "1")
        ch.Clear()
        For Each bit As clsGridLType In minorList
            If bit.gType = gridLines.minor2 Then
                ch.Add(bit.value)
            End If
        Next
        Call addRoadOthers(ch, "ALMIN", "1")
    End Sub
    ''' <summary>
    ''' Adds each of the nine chainage lists from other roads under its own tag, but only when its
    ''' flag is "1". When a flag is off, an empty list is passed, which clears any earlier group
    ''' with that tag.
    ''' </summary>
    Public Sub addRoadOthers()
        'add the other chainages here which come from other roads
        If otherChLists Is Nothing Then Exit Sub
        Call addRoadOthers(otherChLists.layers, "xL", chkLayers)
        Call addRoadOthers(otherChLists.points, "xP", chkPoints)
        Call addRoadOthers(otherChLists.otherRoads, "xR", chkStrings)
        Call addRoadOthers(otherChLists.kerbs, "xK", chkKerbTP)
        Call addRoadOthers(otherChLists.knuckles, "xN", chkKnuckleTP)
        Call addRoadOthers(otherChLists.cds, "xC", chkCDSTP)
        Call addRoadOthers(otherChLists.intersections, "xI", chkShowIntersections)
        Call addRoadOthers(otherChLists.design, "xD", chkDesign)
        Call addRoadOthers(otherChLists.additional, "xA", chkAdditionalChainages)
    End Sub
    ''' <summary>
    ''' Each chainage becomes a single zero-spacing point. A setting other than "1" (after trimming)
    ''' gives an empty list, so updateExtras removes the tag's earlier points.
    ''' </summary>
    Public Sub addRoadOthers(ByVal ch As List(Of Double), ByVal tag As String, ByVal setting As String)
        Dim outlist As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        If Trim(setting) = "1" Then
            Dim blank As clsChmSpacings
            For Each chX As Double In ch
                blank = newchitem(chX, plottingCurveType.nocurve, 0)
                outlist.Add(blank)
            Next
        End If
        updateExtras(outlist, tag)
    End Sub
    ''' <summary>
    ''' Fallback that runs only when no source produced any chainage. It adds a "T" group from
    ''' alignment start to end at a quarter of the length: for 0 to 1000 the spacing is 250, giving
    ''' 0, 250, 500, 750 and 1000. An alignment that is not found leaves start and end at 0, giving
    ''' the single chainage 0.
    ''' </summary>
    Public Sub addSomeThingIfNothingSelected()
        If totalList.chList.Count > 0 Then Exit Sub
        Dim alignmentno As Integer
        Dim numSegments As Integer
        Dim asegment As myAlignmentSegmentTYPE = New myAlignmentSegmentTYPE

        If isGlobal = True Then
            alignmentno = 0
            numSegments = -1
        Else

            If isGUID(roadname) Then
                alignmentno = myalign.findalignbyGUID(roadname)
            Else
                alignmentno = myalign.findAlignment(roadname)
            End If
            If alignmentno <= 0 Then
                numSegments = 0
            Else
                numSegments = myalign.numSegs(alignmentno)
            End If
        End If
        Dim alignmentstart As Double
        Dim alignmentend As Double

        If isGlobal = True Then
            alignmentstart = 0
            alignmentend = 1000
        Else
            If alignmentno = 0 Then
            Else
                alignmentstart = myalign(alignmentno)
                alignmentend = myalign.endingStation(alignmentno)
            End If

        End If
        ' This local list hides the field of the same name, so the saved extras are not changed.
        Dim extras As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim usespacing As Double = (alignmentend - alignmentstart) * 0.25
        Dim blah As New clsChmSpacings
        blah.txtdStartCh = alignmentstart
        blah.txtdEndCh = alignmentend
        blah.txtdSpacing = usespacing
        extras.Add(blah)
        updateExtras(extras, "T")
    End Sub
    ''' <summary>
    ''' Adds the superelevation chainages as tags "H1" to "H8". superChains is read in blocks of
    ''' eight starting at index 1, and offset k of each block feeds group H(k+1) when
    ''' super.chkH(k+1) is "1". All eight groups are updated even when empty, so disabled ones are
    ''' cleared.
    ''' </summary>
    Public Sub setupsuper()
        'superE
        'superIP
        'superSuper
        'superPC
        'superEndSpiral
        'superGradientChange
        'superPT
        Dim superOK As Boolean = True
        If superChains Is Nothing Then
            superOK = False
        Else
            If superChains.Count < 8 Then superOK = False
        End If

        Dim H1 As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim H2 As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim H3 As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim H4 As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim H5 As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim H6 As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim H7 As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim H8 As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim blah As clsChmSpacings
        Dim count As Integer
        If superOK = True Then
            ' Rounds down to whole blocks after skipping index 0. With 17 values, count is 16 and
            ' blocks start at 1 and 9 (indices 1 to 16). With exactly 8 values, count is 0 and no
            ' block is read.
            count = (superChains.Count - 1) \ 8
            count = count * 8
            For I As Integer = 1 To count Step 8
                If super.chkH1 = "1" Then
                    blah = newchitem(superChains(I + 0), plottingCurveType.nocurve, 0)
                    H1.Add(blah)
                End If
                If super.chkH2 = "1" Then
                    blah = newchitem(superChains(I + 1), plottingCurveType.nocurve, 0)
                    H2.Add(blah)
                End If
                If super.chkH3 = "1" Then
                    blah = newchitem(superChains(I + 2), plottingCurveType.nocurve, 0)
                    H3.Add(blah)
                End If
                If super.chkH4 = "1" Then
                    blah = newchitem(superChains(I + 3), plottingCurveType.nocurve, 0)
                    H4.Add(blah)
                End If
                If super.chkH5 = "1" Then
                    blah = newchitem(superChains(I + 4), plottingCurveType.nocurve, 0)
                    H5.Add(blah)
                End If
                If super.chkH6 = "1" Then
                    blah = newchitem(superChains(I + 5), plottingCurveType.nocurve, 0)
                    H6.Add(blah)
                End If
                If super.chkH7 = "1" Then
                    blah = newchitem(superChains(I + 6), plottingCurveType.nocurve, 0)
                    H7.Add(blah)
                End If
                If super.chkH8 = "1" Then
                    blah = newchitem(superChains(I + 7), plottingCurveType.nocurve, 0)
                    H8.Add(blah)
                End If

            Next I
        End If

        updateExtras(H1, "H1")
        updateExtras(H2, "H2")
        updateExtras(H3, "H3")
        updateExtras(H4, "H4")
        updateExtras(H5, "H5")
        updateExtras(H6, "H6")
        updateExtras(H7, "H7")
        updateExtras(H8, "H8")
    End Sub
    ''' <summary>
    ''' Builds five vertical groups. "VCTAN" holds spaced points on the grade between consecutive
    ''' vertical curves. "BVC", "EVC" and "VIP" hold the curve start, curve end and IP of each
    ''' interior IP. "VC" holds spaced points inside each curve, set either by the VC table or by
    ''' the intermediate spacing. Every group is updated even when empty.
    ''' </summary>
    Public Sub setUpVc()
        Dim VCChainage As Double
        Dim VerticalChainage As Double
        Dim vcLength As Double
        Dim PVPreviousChainage As Double
        Dim PVPreviousYValue As Double
        Dim vcPreviousLength As Double
        Dim outlistBVC As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim outlistEVC As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim outlistVCVipc As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim outlistVCV As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim outlistVCT As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim blank As clsChmSpacings
        Dim vcok As Boolean = True
        If vc Is Nothing Then vcok = False
        If vcok = True Then
            'first do the endpart
            If vertical.txtdVCTangent > 0.01 Then
                ' Covers IP pairs up to the last IP, unlike the loop below, which stops one short.
                ' The grade runs from the previous curve's end (its IP plus half its length) to
                ' this curve's start (this IP minus half its length).
                For IPNo As Integer = 2 To CInt(vc.getNumIps)
                    Call vc.getIP(IPNo, VCChainage, VerticalChainage, vcLength)
                    Call vc.getIP(IPNo - 1, PVPreviousChainage, PVPreviousYValue, vcPreviousLength)
                    Dim startVC As Double
                    Dim endVC As Double
                    Dim startVCr As Double
                    Dim endVCr As Double
                    endVC = VCChainage - vcLength * 0.5
                    endVCr = roundDown(endVC, vertical.txtdVCTangent)
                    ' The end is rounded down to a multiple of the spacing. If the rounded value
                    ' lies within 0.01 of the curve start, it moves back one more step so the
                    ' curve point is not repeated. With spacing 20, an end at 270 that rounds to
                    ' 260 stays 260, while an end already at 260 becomes 240.
                    If Math.Abs(endVCr - endVC) > 0.01 Then
                        endVC = endVCr
                    Else
                        endVC = endVCr - vertical.txtdVCTangent
                    End If
                    startVC = PVPreviousChainage + vcPreviousLength * 0.5
                    startVCr = roundUP(startVC, vertical.txtdVCTangent)
                    If Math.Abs(startVCr - startVC) > 0.01 Then
                        startVC = startVCr
                    Else
                        startVC = startVCr + vertical.txtdVCTangent
                    End If
                    ' The 0.0001 tolerance still accepts a range that shrinks to a single point;
                    ' an inverted range is dropped.
                    If endVC >= startVC - 0.0001 Then
                        blank = New clsChmSpacings
                        blank.txtdStartCh = startVC
                        blank.txtdEndCh = endVC
                        blank.txtdSpacing = vertical.txtdVCTangent
                        outlistVCT.Add(blank)
                    End If
                Next
            End If

            ' Only interior IPs are used; the first and last have no curve here.
            For IPNo As Integer = 2 To vc.getNumIps - 1
                Call vc.getIP(IPNo, VCChainage, VerticalChainage, vcLength)
                If vertical.chkStartVC = "1" Then
                    If vcLength > 0.01 Then
                        blank = New clsChmSpacings
                        blank.txtdStartCh = VCChainage - vcLength * 0.5
                        blank.txtdEndCh = blank.txtdStartCh
                        blank.txtdSpacing = 0.0
                        blank.curveType = plottingCurveType.vertical
                        blank.curveNum = IPNo
                        outlistBVC.Add(blank)
                    End If
                End If
                If vertical.chkEndVC = "1" Then
                    If vcLength > 0.01 Then
                        blank = New clsChmSpacings
                        blank.txtdStartCh = VCChainage + vcLength * 0.5
                        blank.txtdEndCh = blank.txtdStartCh
                        blank.txtdSpacing = 0.0
                        blank.curveType = plottingCurveType.vertical
                        blank.curveNum = IPNo
                        outlistEVC.Add(blank)
                    End If
                End If
                If vertical.chkVerticalIP = "1" Then
                    blank = New clsChmSpacings
                    blank.txtdStartCh = VCChainage
                    blank.txtdEndCh = blank.txtdStartCh
                    blank.txtdSpacing = 0.0
                    blank.curveType = plottingCurveType.vertical
                    blank.curveNum = IPNo
                    outlistVCVipc.Add(blank)
                End If

                If vcLength > 0.01 Then
                    If vertical.chkUseVCTable = "1" Then
                        ' The row is chosen by the curve length.
                        Dim pvRadius As clsDistanceOrParts0 = vctable.lookup(vcLength)   'this should be L not VCL
                        Select Case UCase(pvRadius.setting)
                            Case "FRACT"
                                ' The part count is held at a minimum of 1, so the spacing never
                                ' exceeds the curve length. For a curve 60 long with value 4, the
                                ' spacing is 15 and the range runs from the curve start plus 15 to
                                ' the curve end minus 15, leaving the end points to the BVC and
                                ' EVC groups.
                                If pvRadius.value < 1.0 Then pvRadius.value = 1.0
                                'break vc into bits
                                blank = New clsChmSpacings
                                blank.txtdStartCh = VCChainage - vcLength * 0.5
                                blank.txtdEndCh = VCChainage + vcLength * 0.5
                                blank.txtdSpacing = Math.Abs(vcLength) / pvRadius.value
                                blank.txtdStartCh = blank.txtdStartCh + blank.txtdSpacing
                                blank.txtdEndCh = blank.txtdEndCh - blank.txtdSpacing
                                blank.curveType = plottingCurveType.vertical
                                blank.curveNum = IPNo
                                outlistVCV.Add(blank)
                            Case Else
                                Dim startVC As Double
                                Dim endVC As Double
                                Dim startVCr As Double
                                Dim endVCr As Double
                                startVC = VCChainage - vcLength * 0.5
                                endVC = VCChainage + vcLength * 0.5
                                ' Here the table value is a spacing, and the range is rounded
                                ' inward with the same one-step push as the grade points.
                                endVCr = roundDown(endVC, pvRadius.value)
                                If Math.Abs(endVCr - endVC) > 0.01 Then
                                    endVC = endVCr
                                Else
                                    endVC = endVCr - pvRadius.value
                                End If
                                startVCr = roundUP(startVC, pvRadius.value)
                                If Math.Abs(startVCr - startVC) > 0.01 Then
                                    startVC = startVCr
                                Else
                                    startVC = startVCr + pvRadius.value
                                End If
                                If endVC >= startVC - 0.0001 Then
                                    blank = New clsChmSpacings
                                    blank.txtdStartCh = startVC
                                    blank.txtdEndCh = endVC
                                    blank.txtdSpacing = pvRadius.value
                                    blank.curveType = plottingCurveType.vertical
                                    blank.curveNum = IPNo
                                    outlistVCV.Add(blank)
                                End If

                        End Select
                    Else
                        ' Without the table, a fixed intermediate spacing above 0.001 is used with
                        ' the same inward rounding.
                        If vertical.txtdVCIntermediate > 0.001 Then
                            Dim startVC As Double
                            Dim endVC As Double
                            Dim startVCr As Double
                            Dim endVCr As Double
                            startVC = VCChainage - vcLength * 0.5
                            endVC = VCChainage + (vcLength * 0.5)
                            endVCr = roundDown(endVC, vertical.txtdVCIntermediate)
                            If Math.Abs(endVCr - endVC) > 0.01 Then
                                endVC = endVCr
                            Else
                                endVC = endVCr - vertical.txtdVCIntermediate
                            End If
                            startVCr = roundUP(startVC, vertical.txtdVCIntermediate)
                            If Math.Abs(startVCr - startVC) > 0.01 Then
                                startVC = startVCr
                            Else
                                startVC = startVCr + vertical.txtdVCIntermediate
                            End If
                            If endVC >= startVC - 0.0001 Then
                                blank = New clsChmSpacings
                                blank.txtdStartCh = startVC
                                blank.txtdEndCh = endVC
                                blank.txtdSpacing = vertical.txtdVCIntermediate
                                blank.curveType = plottingCurveType.vertical
                                blank.curveNum = IPNo
                                outlistVCV.Add(blank)
                            End If
                        End If


                    End If
                End If
            Next IPNo
        End If

        updateExtras(outlistBVC, "BVC")
        updateExtras(outlistEVC, "EVC")
        updateExtras(outlistVCVipc, "VIP")
        updateExtras(outlistVCV, "VC")

        updateExtras(outlistVCT, "VCTAN")

    End Sub
    ''' <summary>
    ''' Adds evenly spaced chainages along each segment: arcs ("A", "C") as tag "A", tangents ("T",
    ''' "L") as "T" and spirals as "S", each with its own spacing from the standard settings. Rows
    ''' that fail isValid are dropped. A global list has no segments, so the groups come out empty.
    ''' An alignment that is not found exits without updating the T, A and S groups.
    ''' </summary>
    Public Sub setUpGeometryPoints()

        Dim alignmentno As Integer
        Dim numSegments As Integer
        Dim asegment As myAlignmentSegmentTYPE = New myAlignmentSegmentTYPE

        If isGlobal = True Then
            alignmentno = 0
            numSegments = -1
        Else

            If isGUID(roadname) Then
                alignmentno = myalign.findalignbyGUID(roadname)
            Else
                alignmentno = myalign.findAlignment(roadname)
            End If
            If alignmentno = 0 Then Exit Sub
            numSegments = myalign.numSegs(alignmentno)
        End If
        Dim alignmentstart As Double
        Dim alignmentend As Double

        Dim deltaCh As Double

        If isGlobal = True Then
            alignmentstart = 0
            alignmentend = 1000
        Else
            alignmentstart = myalign(alignmentno)
            alignmentend = myalign.endingStation(alignmentno)
        End If
        Dim extrasT As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim extrasA As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim extrasS As List(Of clsChmSpacings) = New List(Of clsChmSpacings)

        If isGlobal = True Then
            alignmentstart = 0
            alignmentend = 1000
            numSegments = -1
        End If
        For segmentcounter As Integer = 0 To numSegments
            Dim blah As clsChmSpacings
            Dim ok As Boolean = False
            ' Cleared before each call, so a segment whose type is not set falls to Case Else and
            ' is skipped.
            asegment.curveType = ""
            Call myalign.returnElement(alignmentno, segmentcounter, asegment)
            Select Case asegment.curveType
                Case "A", "C"
                    deltaCh = standard.txtdArcs
                    ok = True
                    blah = New clsChmSpacings
                    If standard.chkUseCurveTableStandard = "1" Then
                        ' The row is chosen by the arc's length along the chainage. With FRACT,
                        ' the value is a number of parts: an arc 90 long with value 3 is spaced
                        ' every 30. Otherwise the value is the spacing itself. In both cases the
                        ' arc's own end chainages are used without rounding.
                        Dim TempVal As clsDistanceOrParts0 = curveTable.lookup(asegment.endChain - asegment.startChain)

                        Select Case TempVal.setting
                            Case "FRACT"
                                If TempVal.value < 1.0 Then TempVal.value = 1.0
                                blah.txtdStartCh = asegment.startChain
                                blah.txtdEndCh = asegment.endChain
                                blah.txtdSpacing = Math.Abs(asegment.endChain - asegment.startChain) / TempVal.value
                            Case Else
                                blah.txtdStartCh = asegment.startChain
                                blah.txtdEndCh = asegment.endChain
                                blah.txtdSpacing = TempVal.value
                        End Select

                    Else
                        ' Without the table, the start is rounded up and the end rounded down to
                        ' multiples of the arc spacing.
                        blah.txtdStartCh = roundstartchUP(asegment.startChain, standard.txtdArcs)
                        blah.txtdEndCh = roundEndchDown(asegment.endChain, standard.txtdArcs)
                        blah.txtdSpacing = standard.txtdArcs
                    End If
                    If blah.isValid = True Then
                        extrasA.Add(blah)
                    End If
                Case "T", "L"
                    deltaCh = standard.txtdTangent
                    blah = New clsChmSpacings
                    blah.txtdStartCh = roundstartchUP(asegment.startChain, standard.txtdTangent)
                    blah.txtdEndCh = roundEndchDown(asegment.endChain, standard.txtdTangent)
                    blah.txtdSpacing = standard.txtdTangent
                    If blah.isValid = True Then
                        extrasT.Add(blah)
                    End If
                Case "S"
                    deltaCh = standard.txtdSpirals
                    blah = New clsChmSpacings
                    blah.txtdStartCh = roundstartchUP(asegment.startChain, standard.txtdSpirals)
                    blah.txtdEndCh = roundEndchDown(asegment.endChain, standard.txtdSpirals)
                    blah.txtdSpacing = standard.txtdSpirals
                    If blah.isValid = True Then
                        extrasS.Add(blah)
                    End If
                Case Else
                    Continue For
            End Select

        Next
        Call updateExtras(extrasT, "T")
        Call updateExtras(extrasA, "A")
        Call updateExtras(extrasS, "S")


    End Sub
    ''' <summary>
    ''' Adds single-point chainages where the horizontal geometry changes. Start and end points use
    ''' the clipped range, with curve numbers 0 and 99999. Half-arc midpoints go under "Sec". Points
    ''' where one segment type meets another are chosen by comparing each segment with the one
    ''' before it. For a global list, no segments are read, so only start and end (at 0 and 1000,
    ''' clipped) can appear.
    ''' </summary>
    Public Sub setUpHGeom()

        Dim alignmentno As Integer
        Dim numSegments As Integer
        Dim asegment As myAlignmentSegmentTYPE = New myAlignmentSegmentTYPE
        Dim prevesegment As myAlignmentSegmentTYPE = New myAlignmentSegmentTYPE

        If isGlobal = True Then
            alignmentno = 0
            numSegments = -1
        Else

            If isGUID(roadname) Then
                alignmentno = myalign.findalignbyGUID(roadname)
            Else
                alignmentno = myalign.findAlignment(roadname)
            End If
            If alignmentno = 0 Then Exit Sub
            numSegments = myalign.numSegs(alignmentno)
        End If
        Dim deltaCh As Double
        Dim extrasX As clsChmSpacings


        Dim alignmentstart As Double
        Dim alignmentend As Double

        If isGlobal = True Then
            alignmentstart = 0
            alignmentend = 1000
        Else
            alignmentstart = myalign(alignmentno)
            alignmentend = myalign.endingStation(alignmentno)
        End If
        If standard.txtdstartchainage = 0 And standard.txtdEndchainage = 0 Then
            'dont change anything  'this will have already been done in other routine
        Else

            If standard.txtdstartchainage > alignmentstart Then alignmentstart = standard.txtdstartchainage
            If standard.txtdEndchainage < alignmentend Then alignmentend = standard.txtdEndchainage
        End If


        Dim hstart As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim hend As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim hPC As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim htangentoverlap As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim hTS As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim hSCOverlap As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim hcs As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim hST As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim hIP As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim hSecant As List(Of clsChmSpacings) = New List(Of clsChmSpacings)
        Dim hCC As List(Of clsChmSpacings) = New List(Of clsChmSpacings)


        Dim blah As clsChmSpacings

        If horizontal.chkstartChainage = "1" Then
            blah = newchitem(alignmentstart, plottingCurveType.horizontal, 0)
            hstart.Add(blah)
        End If
        If horizontal.chkEndChainage = "1" Then
            blah = newchitem(alignmentend, plottingCurveType.horizontal, 99999)
            hend.Add(blah)
        End If


        Dim halfarc As Double

        If horizontal.chkHalfArc = "1" Then
            For segmentcounter As Integer = 0 To numSegments
                asegment.curveType = ""
                Call myalign.returnElement(alignmentno, segmentcounter, asegment)

                Select Case asegment.curveType
                    Case "A", "C"
                        ' The midpoint chainage of each arc, for example 120 for an arc from 100
                        ' to 140.
                        halfarc = (asegment.startChain + asegment.endChain) * 0.5
                        hSecant.Add(newchitem(halfarc, plottingCurveType.horizontal, asegment.ipNumber))
                End Select
            Next segmentcounter
        End If

        ' Segment 0 seeds the previous segment, so the loop below starts at 1. Global lists skip
        ' this because they have no segments.
        If isGlobal = False Then
            Call myalign.returnElement(alignmentno, 0, prevesegment)
        End If

        For segmentcounter As Integer = 1 To numSegments
            Dim ok As Boolean = False
            asegment.curveType = ""
            Call myalign.returnElement(alignmentno, segmentcounter, asegment)
            Select Case asegment.curveType
                Case "A", "C"
                    ' The tag depends on the pair of segments. Tangent then arc gives "TPS", arc
                    ' then tangent gives "TPE", and both use chkTP. Arc then arc gives "CC",
                    ' spiral then arc "SC", tangent then spiral "TS", arc then spiral "CS", spiral
                    ' then tangent "ST" and tangent then tangent "IP". Spiral then spiral adds
                    ' nothing.
                    Select Case prevesegment.curveType
                        Case "A", "C"
                            If horizontal.chkCC = "1" Then
                                hCC.Add(newchitem(asegment.startChain, plottingCurveType.horizontal, asegment.ipNumber))
                            End If
                        Case "T", "L"
                            If horizontal.chkTP = "1" Then
                                hPC.Add(newchitem(asegment.startChain, plottingCurveType.horizontal, asegment.ipNumber))
                            End If
                        Case "S"
                            If horizontal.chkSC = "1" Then
                                hSCOverlap.Add(newchitem(asegment.startChain, plottingCurveType.horizontal, asegment.ipNumber))
                            End If
                        Case Else
                    End Select
                Case "T", "L"
                    Select Case prevesegment.curveType
                        Case "A", "C"
                            If horizontal.chkTP = "1" Then
                                htangentoverlap.Add(newchitem(asegment.startChain, plottingCurveType.horizontal, asegment.ipNumber))
                            End If
                        Case "T", "L"
                            If horizontal.chkIP = "1" Then
                                hIP.Add(newchitem(asegment.startChain, plottingCurveType.horizontal, asegment.ipNumber))
                            End If
                        Case "S"
                            If horizontal.chkST = "1" Then
                                hST.Add(newchitem(asegment.startChain, plottingCurveType.horizontal, asegment.ipNumber))
                            End If
                        Case Else
                    End Select
                Case "S"
                    Select Case prevesegment.curveType
                        Case "A", "C"
                            If horizontal.chkCS = "1" Then
                                hcs.Add(newchitem(asegment.startChain, plottingCurveType.horizontal, asegment.ipNumber))

                            End If
                        Case "T", "L"
                            If horizontal.chkTS = "1" Then
                                hTS.Add(newchitem(asegment.startChain, plottingCurveType.horizontal, asegment.ipNumber))
                            End If
                        Case "S"
                        Case Else

                    End Select
                Case Else

            End Select
            prevesegment = asegment

        Next segmentcounter
        Call updateExtras(hstart, "Start")
        Call updateExtras(hend, "End")
        Call updateExtras(hPC, "TPS")
        Call updateExtras(htangentoverlap, "TPE")
        Call updateExtras(hTS, "TS")
        Call updateExtras(hSCOverlap, "SC")
        Call updateExtras(hcs, "CS")
        Call updateExtras(hST, "ST")
        Call updateExtras(hIP, "IP")
        Call updateExtras(hSecant, "Sec")
        Call updateExtras(hCC, "CC")

    End Sub
    ''' <summary>
    ''' Start and end are equal and the spacing is zero, so updateExtras emits exactly one chainage
    ''' for this item.
    ''' </summary>
    Public Function newchitem(ByVal chainage As Double, ByVal curvetype As plottingCurveType, ByVal curveNo As Integer) As clsChmSpacings
        Dim blah As New clsChmSpacings
        blah.txtdStartCh = chainage
        blah.txtdEndCh = chainage
        blah.txtdSpacing = 0
        blah.curveType = curvetype
        blah.curveNum = curveNo
        Return blah
    End Function
    ''' <summary>
    ''' Expands each spacing row into single chainages and merges them as the group tagged by key.
    ''' Each row gives its start, its end when it differs from the start by more than 0.001, and,
    ''' when the spacing is at least 0.001, every step from start to end. For example, 100 to 160 at
    ''' 25 gives 100 and 160, then 100, 125 and 150. After the merge, an empty totalList is built
    ''' from all groups.
    ''' </summary>
    Public Sub updateExtras(ByVal theList As List(Of clsChmSpacings), ByVal key As String)
        Dim newchainageitem As clsCHMSection2

        Dim newlist As New clsChainageKeyList0
        newlist.groupID = key
        'this is not needed for instance when tangent exists, remove tangents whose chainage or end chainage is within a VC
        'but then how do I prevent new extra mesh refinement points from being within a VC. 
        Dim discardme As Boolean = False
        ' Only the stepped points of the "A", "T" and "S" groups are dropped inside vertical
        ' curves; the row's start and end chainages are always kept.
        If vertical.chkVCRemoveHGeom = "1" Then
            If key = "A" Or key = "T" Or key = "S" Then
                discardme = True
            End If
        End If

        For loopcount As Integer = 0 To theList.Count - 1 'loop through whole table control
            Dim A As clsChmSpacings = theList.Item(loopcount)
            newchainageitem = New clsCHMSection2
            newchainageitem.chainage = A.txtdStartCh
            newchainageitem.curveType = A.curveType
            newchainageitem.curveNo = A.curveNum
            newlist.addCh(newchainageitem)
            If Math.Abs(A.txtdStartCh - A.txtdEndCh) > 0.001 Then
                'check for existence
                newchainageitem = New clsCHMSection2
                newchainageitem.chainage = A.txtdEndCh
                newchainageitem.curveType = A.curveType
                newchainageitem.curveNo = A.curveNum
                newlist.addCh(newchainageitem)
            End If
            If A.txtdSpacing >= 0.001 Then
                ' The Double step accumulates, so a final step landing near the end chainage may
                ' fall just short; the end is added separately above.
                For ch As Double = A.txtdStartCh To A.txtdEndCh Step A.txtdSpacing
                    'if chainageisinsidevc then discard this one.
                    If discardme = True AndAlso chainageisinsidevc(ch) = True Then
                        'discard this chainage
                    Else
                        newchainageitem = New clsCHMSection2
                        newchainageitem.chainage = ch
                        newchainageitem.curveType = A.curveType
                        newchainageitem.curveNo = A.curveNum
                        newlist.addCh(newchainageitem)
                    End If
                Next ch
            End If
            A = Nothing
        Next loopcount
        ' A blank tag is the only case in which addagroup returns False.
        If addagroup(newlist) = False Then
            MsgBox("Error no type")
        End If
        ' While the groups merged so far are empty, totalList stays empty and is rebuilt from
        ' grouplist on each call until a group supplies a chainage.
        If totalList.chList.Count = 0 Then Call createTotalList()
    End Sub
    ''' <summary>
    ''' Records the start and end of every interior vertical curve longer than 0.001: an IP at 200
    ''' with length 80 gives 160 to 240. vc must be set, because getNumIps is called on it directly.
    ''' </summary>
    Public Sub setupvcstartend()
        Dim pclChainage As Double
        Dim pclVc As Double
        Dim pclInverseErr As Double
        Dim Stuff As vcstartend

        For IPNo As Integer = 2 To vc.getNumIps - 1
            Call vc.getIP(IPNo, pclChainage, pclInverseErr, pclVc)
            If pclVc > 0.001 Then
                Stuff = New vcstartend(pclChainage - pclVc * 0.5, pclChainage + pclVc * 0.5)
                vclist.Add(Stuff)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Uses a 0.001 tolerance at both ends, so with a curve from 160 to 240, the chainage 159.9995
    ''' counts as inside.
    ''' </summary>
    Public Function chainageisinsidevc(ByVal value As Double) As Boolean
        For Each A As vcstartend In vclist
            If inBetweenWithTolerance(value, A.startpt, A.endpt, 0.001) = True Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Empty; present only to meet the IRoadSUrface interface.
    ''' </summary>
    Public Sub DummyHolder() Implements IRoadSUrface.DummyHolder
    End Sub
End Class
