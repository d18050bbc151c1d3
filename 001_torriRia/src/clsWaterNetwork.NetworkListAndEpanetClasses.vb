' Manages the water networks stored on disk, and the table and export settings used to report
' them. clsWaterNetworks loads one network per subfolder of the Pipes data folder and looks
' networks up by name, layer or entity. It runs clash detection by building an R-tree of every
' pipe and testing each pipe's nearby candidates for real crossings. clsWaterNetworkFiles builds
' the file paths in one place and creates folders as it goes. Most other classes save themselves
' as "|" separated text records with makeString and restore them with breakString, so the field
' order in each pair must stay in step. Option Compare Text makes every string = and <> test in
' this file, and each Select Case on a string, ignore case.
Option Compare Text
Imports System.Windows.Forms

''' <summary>
''' Holds every network loaded from disk and the working data for clash detection. clashes and
''' pipelist stay Nothing until createPipeList first runs.
''' </summary>
Public Class clsWaterNetworks
    Public networks As New List(Of clsWaterNetwork)
    Public clashes As myBoundingBox.RTree(Of clsWaterClashBasicPipe)
    Public pipelist As List(Of clsWaterClashBasicPipe)
    Public Sub New()
        ' Loading happens at construction, so creating this object reads every network folder from
        ' disk.
        read()
    End Sub
    ''' <summary>
    ''' Rebuilds the list with one network per subfolder of the Pipes folder. The last path segment
    ''' is taken as the GUID, so "...\Pipes\N1" gives "N1". A network whose own read returns False
    ''' is dropped.
    ''' </summary>
    Public Sub read()
        Dim dir As String = clsWaterNetworkFiles.waterNetworkFolder
        Dim allDirsPath = My.Computer.FileSystem.GetDirectories(dir)
        ' Clearing first means a second call reloads the list instead of appending duplicates.
        networks.Clear()
        For Each item In allDirsPath
            Dim netw As New clsWaterNetwork
            Dim tstr() As String = Split(item, "\", -1, CompareMethod.Text)
            Dim tguid As String = tstr(UBound(tstr))
            netw.GUID = tguid
            If netw.read = True Then
                networks.Add(netw)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Keeps a persistent counter. It reads the number on the first line of the counter file, using
    ''' 0 when the file is missing, adds one, writes the result back and returns it. A file holding
    ''' 7 yields 8 and leaves 8 stored, and non-numeric text reads as 0 through Val, giving 1.
    ''' </summary>
    Public Function getNextNetworkNumber() As Integer

        Dim filename As String = clsWaterNetworkFiles.networksFile
        Dim nextcode As Integer
        If PBFileExists(filename) = False Then
            nextcode = 0
        Else
            Dim fdata() As String = System.IO.File.ReadAllLines(filename)
            nextcode = Val(fdata(0))
        End If
        nextcode = nextcode + 1
        System.IO.File.WriteAllText(filename, nextcode.ToString)
        Return nextcode
    End Function
    ''' <summary>
    ''' Saves each loaded network through its own write; a network not in the list is not written.
    ''' </summary>
    Public Sub write()
        For Each pt In networks
            pt.write()
        Next
    End Sub


    ''' <summary>
    ''' Returns the first network whose trimmed name matches, or Nothing when none does. With
    ''' duplicate names, the network loaded earliest wins.
    ''' </summary>
    Public Function returnNetworkFromName(ByVal name As String) As clsWaterNetwork
        name = Trim(UCase(name))
        For Each rt In networks
            If Trim(UCase(rt.Name)) = name Then
                Return rt
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Uses the same first-match lookup as by name, but compares each network's layer instead.
    ''' </summary>
    Public Function returnNetworkFromLayer(ByVal layer As String) As clsWaterNetwork
        layer = Trim(UCase(layer))
        For Each rt In networks
            If Trim(UCase(rt.layer)) = layer Then
                Return rt
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Asks each network, in load order, whether it owns the entity, and returns the first that
    ''' does, or Nothing.
    ''' </summary>
    Public Function returnNetworkFromEntity(ByVal entity As String) As clsWaterNetwork

        For Each rt In networks
            If rt.searchForEntity(entity) Then
                Return rt
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' First rebuilds the spatial index from the current network data, so edits made since the last
    ''' run are included. It then empties the shared clash list and queries the R-tree with each
    ''' pipe's rectangle, which keeps the exact tests in findClashes to nearby candidates. Finally
    ''' it prints the collected list.
    ''' </summary>
    Public Sub clashDetection()
        createPipeList()
        ytestRoutineMod1.drawingData.completeClashList.clear()
        For Each pipe In pipelist
            Dim tList As List(Of clsWaterClashBasicPipe) = clashes.Intersects(pipe.rect)
            Dim plist = findClashes(tList, pipe)
            ytestRoutineMod1.drawingData.completeClashList.addList(plist)
        Next
        ytestRoutineMod1.drawingData.completeClashList.print()

    End Sub
    ''' <summary>
    ''' Narrows one pipe's R-tree candidates to real crossings, running the cheapest tests first.
    ''' The pipe itself (same entity handle) is skipped, and so are pipes sharing a node, since
    ''' joined pipes meet by design. Candidates whose boxMaxMin ranges do not overlap are rejected
    ''' before the line intersection is computed with a 0.001 tolerance. An empty candidate list
    ''' returns an empty list.
    ''' </summary>
    Public Function findClashes(ByVal clashingpipes As List(Of clsWaterClashBasicPipe), ByVal pipe As clsWaterClashBasicPipe) As List(Of clsWaterClashPairs)
        Dim clist As New List(Of clsWaterClashPairs)
        For Each cpipe In clashingpipes
            If pipe.pipe.entityHandle = cpipe.pipe.entityHandle Then Continue For
            Dim node As clsWaterNetworkNode
            Dim index1 As Integer, index2 As Integer
            If pipe.pipe.commonNode(cpipe.pipe, node, index1, index2) Then Continue For

            If Not pipe.boxMaxMin.rangeOverLaps(cpipe.boxMaxMin) Then Continue For

            Dim interx As Double, intery As Double
            ' The crossing coordinates come back through interx and intery and are stored only
            ' when the call reports an intersection.
            If Not myUtility.LineIntersectPts(pipe.pipe, cpipe.pipe, interx, intery, 0.001) Then Continue For

            ' Each surviving candidate becomes an intersect pair holding both pipes and the
            ' crossing point.
            Dim citem As New clsWaterClashPairs
            citem.firstPipe = pipe
            citem.secondPipe = cpipe
            citem.intersection.x = interx
            citem.intersection.y = intery
            citem.clashType = pipeClash.intersect
            clist.Add(citem)
        Next
        Return clist
    End Function
    ''' <summary>
    ''' Creates a fresh R-tree and pipe list on every call, so entries from an earlier run are
    ''' discarded. Each network then adds its pipes to both, using a scale factor of 1.
    ''' </summary>
    Public Sub createPipeList()
        clashes = New myBoundingBox.RTree(Of clsWaterClashBasicPipe)(5, 3)
        pipelist = New List(Of clsWaterClashBasicPipe)
        Dim scaler As Double = 1

        For Each net As clsWaterNetwork In networks
            net.addpipesToBoundingBox(clashes, pipelist, scaler)
        Next
    End Sub
End Class
''' <summary>
''' Builds the storage paths. Shared data sits in the Pipes folder under the data folder,
''' per-network files sit in a folder named by the network's GUID, and templates sit in the common
''' folder.
''' </summary>
Public Class clsWaterNetworkFiles

    ''' <summary>
    ''' Returns the counter file used by getNextNetworkNumber, which is shared by all networks; the
    ''' Pipes folder is created first.
    ''' </summary>
    Public Shared Function networksFile() As String
        Dim ty As String = pbFixed(zdat.filePaths.datafolder) & "Pipes\"
        My.Computer.FileSystem.CreateDirectory(ty)
        ty = ty & "NetworkInfo.Info"
        Return ty
    End Function


    Public Shared Function waterNetworkFolder() As String
        Dim ty As String = pbFixed(zdat.filePaths.datafolder) & "Pipes\"
        My.Computer.FileSystem.CreateDirectory(ty)
        Return ty
    End Function
    ''' <summary>
    ''' Creates the network's GUID folder before appending the file name, so a caller can write to
    ''' the result even for a brand-new network.
    ''' </summary>
    Public Shared Function waterNetworkPipes(ByVal guid As String) As String
        Dim mt As String = waterNetworkFolder()
        Dim ty As String = pbFixed(mt) & guid
        ty = pbFixed(ty)
        My.Computer.FileSystem.CreateDirectory(ty)
        Return ty & "pipes.water"
    End Function
    Public Shared Function waterNetworkProfiles(ByVal guid As String) As String
        Dim mt As String = waterNetworkFolder()
        Dim ty As String = pbFixed(mt) & guid
        ty = pbFixed(ty)
        My.Computer.FileSystem.CreateDirectory(ty)
        Return ty & "profiles.water"
    End Function
    Public Shared Function waterNetworkNodes(ByVal guid As String) As String
        Dim mt As String = waterNetworkFolder()
        Dim ty As String = pbFixed(mt) & guid
        ty = pbFixed(ty)
        My.Computer.FileSystem.CreateDirectory(ty)
        Return ty & "nodes.water"
    End Function
    Public Shared Function waterNetwork(ByVal guid As String) As String
        Dim mt As String = waterNetworkFolder()
        Dim ty As String = pbFixed(mt) & guid
        ty = pbFixed(ty)
        My.Computer.FileSystem.CreateDirectory(ty)
        Return ty & "network.water"
    End Function
    ''' <summary>
    ''' Table definitions sit directly in the Pipes folder rather than in a GUID folder, so all
    ''' networks share one set.
    ''' </summary>
    Public Shared Function waterepaTables() As String
        Dim mt As String = waterNetworkFolder()
        Dim ty As String = mt & "epa.tables"
        Return ty
    End Function
    ''' <summary>
    ''' Per-network list of job tables to plot, kept apart from the shared table definitions.
    ''' </summary>
    Public Shared Function waterepaTablesToPlot(ByVal guid As String) As String
        Dim mt As String = waterNetworkFolder()
        Dim ty As String = pbFixed(mt) & guid
        ty = pbFixed(ty)
        My.Computer.FileSystem.CreateDirectory(ty)
        Return ty & "jobTables.job"
    End Function
    ''' <summary>
    ''' Template copy of the table definitions in the common folder; clsEpaTable1.read copies it
    ''' into the Pipes folder when that folder has none.
    ''' </summary>
    Public Shared Function waterepaTablesCommon(ByVal fromCommon As Boolean) As String

        Dim mt As String = zdat.filePaths.commonFolder
        mt = pbFixed(mt)
        Return mt & "epa.tables"
    End Function
    ''' <summary>
    ''' Common-folder counterpart of the per-network network.water file.
    ''' </summary>
    Public Shared Function waterCommonSettings(ByVal fromCommon As Boolean) As String

        Dim mt As String = zdat.filePaths.commonFolder
        mt = pbFixed(mt)
        Return mt & "network.water"
    End Function
    Public Shared Function waterPressureLookup(ByVal guid As String) As String
        Dim mt As String = waterNetworkFolder()
        Dim ty As String = pbFixed(mt) & guid
        ty = pbFixed(ty)
        My.Computer.FileSystem.CreateDirectory(ty)
        Return ty & "pressure.lookup"
    End Function
    ''' <summary>
    ''' Curve lookup file kept in the shared Pipes folder rather than in a network's own folder.
    ''' </summary>
    Public Shared Function curveTablesLookUp(ByVal guid As String) As String
        Dim mt As String = waterNetworkFolder()
        Dim ty As String = mt & "curveTables.lookup"
        Return ty
    End Function

End Class

''' <summary>
''' Export settings tied to one drain network, round-tripped as a single text record.
''' </summary>
Public Class clsWaterexporttoepanet
    Public folderLocation As String
    Public filename As String
    Public optionsfile As String
    Public chkAutoZoom As String
    Public txtDWindow As Double
    Public cboNodeBlock As String
    Public cboTankBlock As String
    Public cboReservoirBlock As String
    Public cboValveBlock As String
    Public cboPumpBlock As String
    Public cboUnits As String
    Public cboHeadLoss As String
    Public txtdMinVelocity As Double
    Public txtdMaxVelocity As Double
    Public txtdMinPressure As Double
    Public txtdMaxPressure As Double
    Public cboDuration1 As String
    Public cboHydraulic2 As String
    Public cboRule3 As String
    Public cboPattern4 As String
    Public cboPatternStart5 As String
    Public cboReport6 As String
    Public cboReportStart7 As String
    Public txtsControl As String
    Public txtsRules As String
    Public parentClass As clsDrainNetwork1
    ''' <summary>
    ''' Writes 33 value slots in a fixed order that breakString reads back by position. Slot 3 and
    ''' slots 6 to 12 are written empty as placeholders, so a new field must use a placeholder or be
    ''' appended at the end, never inserted. Doubles use "G17" so they read back without loss.
    ''' </summary>
    Public Function makestring() As String
        Dim mydoc As New System.Text.StringBuilder
        mydoc.Append(2009)
        mydoc.Append("/*\")
        appendItem(mydoc, folderLocation)
        appendItem(mydoc, filename)
        appendItem(mydoc, optionsfile)
        appendItem(mydoc, "")
        appendItem(mydoc, chkAutoZoom)
        appendItem(mydoc, txtDWindow.ToString("G17"))
        appendItem(mydoc, "")
        appendItem(mydoc, "")
        appendItem(mydoc, "")
        appendItem(mydoc, "")
        appendItem(mydoc, "")
        appendItem(mydoc, "")
        appendItem(mydoc, "")
        appendItem(mydoc, cboNodeBlock)
        appendItem(mydoc, cboTankBlock)
        appendItem(mydoc, cboReservoirBlock)
        appendItem(mydoc, cboValveBlock)
        appendItem(mydoc, cboPumpBlock)
        appendItem(mydoc, cboUnits)
        appendItem(mydoc, cboHeadLoss)
        appendItem(mydoc, txtdMinVelocity.ToString("G17"))
        appendItem(mydoc, txtdMaxVelocity.ToString("G17"))
        appendItem(mydoc, txtdMinPressure.ToString("G17"))
        appendItem(mydoc, txtdMaxPressure.ToString("G17"))
        appendItem(mydoc, cboDuration1)
        appendItem(mydoc, cboHydraulic2)
        appendItem(mydoc, cboRule3)
        appendItem(mydoc, cboPattern4)
        appendItem(mydoc, cboPatternStart5)
        appendItem(mydoc, cboReport6)
        appendItem(mydoc, cboReportStart7)
        appendItem(mydoc, txtsControl)
        appendItem(mydoc, txtsRules)

        Return mydoc.ToString
    End Function
    ''' <summary>
    ''' Assigns fields by fixed position. On Error Resume Next means a short record leaves the later
    ''' fields at their current values instead of failing.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim tStr() As String = Split(data, "|", -1, CompareMethod.Text)
        On Error Resume Next
        folderLocation = tStr(0)
        filename = tStr(1)
        optionsfile = tStr(2)
        chkAutoZoom = tStr(4)
        txtDWindow = myUVal(tStr(5))
        cboNodeBlock = tStr(13)
        cboTankBlock = tStr(14)
        cboReservoirBlock = tStr(15)
        cboValveBlock = tStr(16)
        cboPumpBlock = tStr(17)
        cboUnits = tStr(18)
        cboHeadLoss = tStr(19)
        txtdMinVelocity = myUVal(tStr(20))
        txtdMaxVelocity = myUVal(tStr(21))
        txtdMinPressure = myUVal(tStr(22))
        txtdMaxPressure = myUVal(tStr(23))
        cboDuration1 = tStr(24)
        cboHydraulic2 = tStr(25)
        cboRule3 = tStr(26)
        cboPattern4 = tStr(27)
        cboPatternStart5 = tStr(28)
        cboReport6 = tStr(29)
        cboReportStart7 = tStr(30)
        txtsControl = tStr(31)
        txtsRules = tStr(32)
    End Sub
    Public Sub New(ByVal drainclass As clsDrainNetwork1)
        parentClass = drainclass
    End Sub
End Class
''' <summary>
''' One section of options output: a header line followed by its data lines.
''' </summary>
Public Class clsepanetOptions
    Public header As String
    Public data As New List(Of String)
    Public Sub New(ByVal dHeader As String)
        header = dHeader
    End Sub
    Public Sub addData(ByVal tstr As String)
        data.Add(tstr)
    End Sub
    ''' <summary>
    ''' Surrounds the section with blank-space lines so consecutive sections stay separated in the
    ''' output list.
    ''' </summary>
    Public Sub writeout(ByVal output As List(Of String))
        output.Add(" ")
        output.Add(header)
        output.AddRange(data)
        output.Add(" ")
    End Sub
End Class
''' <summary>
''' One column of a report table: the value code passed to stringValue, the decimal places, two
''' heading lines and a width.
''' </summary>
Public Class clsEpaTable0Grid
    Public item As Integer
    Public decimals As Integer
    Public heading As String
    Public subHead As String
    Public columnWidth As Double
    Public Function makeString() As String
        Dim mydoc As New System.Text.StringBuilder
        appendItem(mydoc, item)
        appendItem(mydoc, decimals)
        appendItem(mydoc, heading)
        appendItem(mydoc, subHead)
        appendItem(mydoc, columnWidth.ToString("G17"))
        Return mydoc.ToString
    End Function
    ''' <summary>
    ''' On Error Resume Next lets a short or malformed record keep the current values of the
    ''' remaining fields. item is converted implicitly, so non-numeric text there leaves item
    ''' unchanged and parsing continues.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim tStr() As String = Split(data, "|", -1, CompareMethod.Text)
        On Error Resume Next
        item = tStr(0)
        decimals = Val(tStr(1))
        heading = tStr(2)
        subHead = tStr(3)
        columnWidth = myUVal(tStr(4))
    End Sub
End Class
''' <summary>
''' A named report table. It holds display settings, its columns in items and, for junction tables,
''' fitting names that choose which pits appear.
''' </summary>
Public Class clsEpaTable0
    Public txtsName As String
    Public cboLayer As String
    Public cboHeadStyle As String
    Public cboBodyStyle As String
    Public txtDHeadSize As Double
    Public txtdBodySize As Double
    Public cboTableLayout As String
    Public txtISettingValue As Integer
    Public cboTitleStyle As String
    Public txtdTitleSize As Double
    Public tableType As String
    Public items As New List(Of clsEpaTable0Grid)
    Public fittingNames As New List(Of String)
    ''' <summary>
    ''' The record has eleven "|" fields, then "\G#@", then the column records each ending in "\#@",
    ''' another "\G#@", and finally the fitting names. breakstring splits on the outer marker first,
    ''' so the two markers must stay distinct.
    ''' </summary>
    Public Function makeString() As String
        Dim mydoc As New System.Text.StringBuilder
        appendItem(mydoc, txtsName)
        appendItem(mydoc, cboLayer)
        appendItem(mydoc, cboHeadStyle)
        appendItem(mydoc, cboBodyStyle)
        appendItem(mydoc, txtDHeadSize.ToString("G17"))
        appendItem(mydoc, txtdBodySize.ToString("G17"))
        appendItem(mydoc, cboTableLayout)
        appendItem(mydoc, txtISettingValue)
        appendItem(mydoc, cboTitleStyle)
        appendItem(mydoc, txtdTitleSize.ToString("G17"))
        appendItem(mydoc, tableType)
        mydoc.Append("\G#@")
        mydoc.Append(returnItems)
        mydoc.Append("\G#@")

        For Each item In fittingNames
            appendItem(mydoc, item)
        Next
        Return mydoc.ToString
    End Function
    Public Function returnItems() As String
        Dim mydoc As New System.Text.StringBuilder
        For Each item In items
            mydoc.Append(item.makeString)
            mydoc.Append("\#@")
        Next
        Return mydoc.ToString
    End Function
    ''' <summary>
    ''' Rebuilds the columns from the middle section, ignoring blank pieces such as the empty one
    ''' after the last "\#@".
    ''' </summary>
    Public Sub createItems(ByVal data As String)
        Dim tstr() As String = Split(data, "\#@", -1, CompareMethod.Text)
        items.Clear()
        Dim item As clsEpaTable0Grid
        For Each Str As String In tstr
            If Trim(Str) = "" Then Continue For
            item = New clsEpaTable0Grid
            item.breakString(Str)
            items.Add(item)
        Next

    End Sub
    ''' <summary>
    ''' Splits the record into up to three sections. A blank table type becomes "Pipes", and missing
    ''' header fields keep their values through On Error Resume Next. A record with only the header
    ''' keeps the current columns and fitting names.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        Dim tStr() As String = Split(data, "\G#@", -1, CompareMethod.Text)
        Dim str1 As String() = Split(tStr(0), "|", -1, CompareMethod.Text)
        On Error Resume Next
        txtsName = str1(0)
        cboLayer = str1(1)
        cboHeadStyle = str1(2)
        cboBodyStyle = str1(3)
        txtDHeadSize = myUVal(str1(4))
        txtdBodySize = myUVal(str1(5))
        cboTableLayout = str1(6)
        txtISettingValue = Val(str1(7))
        cboTitleStyle = str1(8)
        txtdTitleSize = myUVal(str1(9))
        tableType = str1(10)
        If Trim(tableType) = "" Then tableType = "Pipes"
        If UBound(tStr) < 1 Then Exit Sub
        createItems(tStr(1))
        fittingNames.Clear()
        If UBound(tStr) < 2 Then Exit Sub
        str1 = Split(tStr(2), "|", -1, CompareMethod.Text)
        For Each item In str1
            If Trim(item) = "" Then Continue For
            fittingNames.Add(item)
        Next
    End Sub
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Produces one row per pipe or pit. Each row's text array has items.Count+1 slots, with column
    ''' i stored at i+1 and slot 0 left empty, so three columns give slots 0-3 with values in 1-3.
    ''' Table types other than Pipes and Junctions return an empty list.
    ''' </summary>
    Public Function createItems(ByVal parentNetwork As clsDrainNetwork1) As List(Of stringHolder)
        Dim mylist As New List(Of stringHolder)
        Dim thisholder As stringHolder
        Select Case tableType
            Case "Pipes"
                For Each pipe In parentNetwork.pipes
                    thisholder = New stringHolder
                    ReDim thisholder.text(items.Count)
                    For i = 0 To items.Count - 1
                        thisholder.text(i + 1) = pipe.stringValue(items(i).item, items(i).decimals)
                    Next

                    mylist.Add(thisholder)
                Next
            Case "Junctions"
                'this does not take in to account flow and the direction

                If fittingNames.Count = 0 Then
                    ' With no fitting filter, every pit is listed in network order.
                    processpits(parentNetwork, mylist)
                    Return mylist
                End If
                ' Flags are cleared so the per-prefix passes below report each pit at most once.
                For Each pit In parentNetwork.pits
                    pit.addedtotable = False
                Next
                'first find out what types we have
                Dim fittings As New List(Of String)
                ' Maps each bracketed code to a position; the found position plus one selects the
                ' matching entry in drawingData.pipeFittings.
                Dim options As New clsComboOptions
                options.addTRX2("[C]", "[Cap]")
                options.addTRX2("[E]", "[Elbow]")
                options.addTRX2("[T]", "[Tees]")
                options.addTRX2("[X]", "[X Crossing]")
                options.addTRX2("[Y]", "[Y]")
                options.addTRX2("[L]", "[Lateral]")
                options.addTRX2("[AT]", "[Angle T]")
                options.addTRX2("[D]", "[Deflection]")
                For Each fitStr In fittingNames
                    ' A name such as "[T]" selects every report prefix in that category. "[T]Name"
                    ' selects only the prefix of the group found by that name. Prefixes are
                    ' collected once each, in first-seen order.
                    Dim temstr As String() = Split(fitStr, "]", -1, CompareMethod.Text)
                    If Trim(temstr(1)) = "" Then
                        temstr(0) = temstr(0) & "]"
                        Dim pp = options.search(temstr(0))
                        If pp >= 0 Then
                            pp = pp + 1
                            For Each item In drawingData.pipeFittings(pp).returnpREFIXList
                                If fittings.Contains(item) = False Then fittings.Add(item)
                            Next
                        End If
                    Else
                        temstr(0) = temstr(0) & "]"
                        Dim pp = options.search(temstr(0))
                        If pp > 0 Then
                            pp = pp + 1
                            Dim item As clsXFitting1 = drawingData.pipeFittings(pp).findGroup(temstr(1))
                            If item IsNot Nothing Then
                                If fittings.Contains(item.txtSReportPrefix) = False Then
                                    fittings.Add(item.txtSReportPrefix)
                                End If
                            End If
                        End If
                    End If
                Next

                ' One pass runs per prefix, so rows come out grouped by prefix in the order the
                ' fittings were collected.
                For Each item In fittings
                    processpits(parentNetwork, mylist, item)
                Next

        End Select

        Return mylist
    End Function
    ''' <summary>
    ''' Adds rows for pits whose fitting prefix matches. Pits without a fitting type and pits
    ''' already reported are skipped. Each added pit is marked so a later prefix pass cannot add it
    ''' twice.
    ''' </summary>
    Public Sub processpits(ByVal parentNetwork As clsDrainNetwork1, ByVal thelist As List(Of stringHolder), ByVal reportPrefix As String)
        Dim thisholder As stringHolder
        For Each pit In parentNetwork.pits
            If pit.addedtotable = True Then Continue For
            If pit.fittingType Is Nothing Then Continue For
            If reportPrefix <> pit.fittingType.fittingPrefix Then Continue For
            pit.addedtotable = True
            thisholder = New stringHolder
            ReDim thisholder.text(items.Count)
            For i = 0 To items.Count - 1
                thisholder.text(i + 1) = pit.stringValue(items(i).item, items(i).decimals)
            Next
            thelist.Add(thisholder)
        Next
    End Sub
    ''' <summary>
    ''' Unfiltered version that adds one row for every pit; it neither checks nor sets addedtotable.
    ''' </summary>
    Public Sub processpits(ByVal parentNetwork As clsDrainNetwork1, ByVal thelist As List(Of stringHolder))
        Dim thisholder As stringHolder
        For Each pit In parentNetwork.pits
            thisholder = New stringHolder
            ReDim thisholder.text(items.Count)
            For i = 0 To items.Count - 1
                thisholder.text(i + 1) = pit.stringValue(items(i).item, items(i).decimals)
            Next
            thelist.Add(thisholder)
        Next
    End Sub
End Class
''' <summary>
''' The collection of report table definitions, stored one per line in the shared epa.tables file.
''' </summary>
Public Class clsEpaTable1
    Public tables As New List(Of clsEpaTable0)
    Public parentNetwork As clsDrainNetwork1
    ''' <summary>
    ''' Returns the first table whose trimmed name matches, or Nothing.
    ''' </summary>
    Public Function returnTable(ByVal name As String) As clsEpaTable0
        name = Trim(UCase(name))
        Dim tabletoreturn As clsEpaTable0 = Nothing
        For Each table In tables
            If Trim(UCase(table.txtsName)) = name Then Return table

        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Removes only the first matching table, then rewrites the file whether or not anything was
    ''' removed.
    ''' </summary>
    Public Sub delete(ByVal name As String)
        name = Trim(UCase(name))
        Dim tabletoreturn As clsEpaTable0 = Nothing
        For Each table In tables
            If Trim(UCase(table.txtsName)) = name Then
                tabletoreturn = table
                Exit For
            End If
        Next
        If tabletoreturn IsNot Nothing Then tables.Remove(tabletoreturn)
        write()
    End Sub
    Public Function returnList() As List(Of String)
        Dim lst As New List(Of String)
        For Each table In tables
            lst.Add(table.txtsName)
        Next
        Return lst
    End Function
    Public Sub fillcombo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        For Each item In tables
            cbo.Items.Add(item.txtsName)
        Next
    End Sub
    ''' <summary>
    ''' Seeds the shared file from the common template when it is missing, then loads one table per
    ''' line. With neither file present, the list is left empty.
    ''' </summary>
    Public Sub read()
        Dim tstr As String
        Dim alldata() As String
        tables.Clear()
        tstr = clsWaterNetworkFiles.waterepaTables
        If PBFileExists(tstr) = False Then
            tstr = clsWaterNetworkFiles.waterepaTablesCommon(True)
            If PBFileExists(tstr) = True Then
                My.Computer.FileSystem.CopyFile(clsWaterNetworkFiles.waterepaTablesCommon(True), clsWaterNetworkFiles.waterepaTables)
            End If
        End If
        tstr = clsWaterNetworkFiles.waterepaTables
        If PBFileExists(tstr) = False Then Exit Sub

        alldata = System.IO.File.ReadAllLines(clsWaterNetworkFiles.waterepaTables)
        Dim table As clsEpaTable0
        For Each Str As String In alldata
            table = New clsEpaTable0
            ' The table is added before breakstring runs, so every line produces an entry. A blank
            ' line becomes an unnamed Pipes table.
            tables.Add(table)
            table.breakstring(Str)
        Next
    End Sub
    ''' <summary>
    ''' Overwrites the whole file from the in-memory list, so the file order follows the list order.
    ''' </summary>
    Public Sub write()
        Dim alldata As New List(Of String)
        For Each table In tables
            alldata.Add(table.makeString)
        Next
        System.IO.File.WriteAllLines(clsWaterNetworkFiles.waterepaTables, alldata.ToArray)
    End Sub
End Class
''' <summary>
''' One job entry naming the table to use, its title, an active flag and a GUID.
''' </summary>
Public Class clsepanetJobTable0
    Public tableToUse As String
    Public title As String
    Public chkActive As String
    Public GUID As String
    Public Function makestring()
        Dim mydoc As New System.Text.StringBuilder
        appendItem(mydoc, tableToUse)
        appendItem(mydoc, title)
        appendItem(mydoc, chkActive)
        appendItem(mydoc, GUID)
        Return mydoc.ToString
    End Function
    ''' <summary>
    ''' This method has no error trap, unlike the other breakString methods here, so a record with
    ''' fewer than four fields throws.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim tstr() As String = Split(data, "|", -1, CompareMethod.Text)
        tableToUse = tstr(0)
        title = tstr(1)
        chkActive = tstr(2)
        GUID = tstr(3)
    End Sub
End Class
