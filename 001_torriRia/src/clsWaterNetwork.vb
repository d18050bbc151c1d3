' Keeps a water supply network of pipes and nodes in step with line, lightweight polyline and arc
' entities on one model space layer, and exports it as an EPANET input file. read loads three
' GUID-keyed text files (network header, nodes, pipes), and write saves them back in the same
' formats. networkDWGUpdate clears the found flags and rescans the layer, matching entities to
' pipes by handle and pipe ends to nodes by coordinate string. It then drops anything not found
' and rebuilds the lookup dictionaries. The drawing methods place labels and blocks keyed by
' xdata, and the update methods assign EPANET roles to selected pipes and nodes. quickEpa writes
' the .INP file and launches EPANET through a batch file. Option Compare Text makes every string
' comparison here case-insensitive, including the Select Case on the head loss setting.
Option Compare Text
Imports Bricscad.Runtime
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports System.Text
Imports ArdApplication
Imports torriRia.pipesNameSpace
Public Class clsWaterNetwork

    ''' <summary>
    ''' Curve numbers handed out to pumps during assignEpaNETIDs. The list is replaced on every
    ''' call, and getNextCurveNumber appends each number it returns.
    ''' </summary>
    Public curveNumbers As List(Of Integer)
    ''' <summary>
    ''' Names all three files through clsWaterNetworkFiles and prefixes every xdata key built by
    ''' garsaTor. createNetworkWATERSUPPLY creates a new one when it is blank, and readnetwork
    ''' overwrites it with the first field of the header line.
    ''' </summary>
    Public GUID As String
    ''' <summary>
    ''' Third field of the header line. It also prefixes the batch file name in quickEpa, and write
    ''' saves nothing when it contains "]]".
    ''' </summary>
    Public Name As String  'name is a drawing name for the network

    ''' <summary>
    ''' Set by createNetworkWATERSUPPLY and saved as the second header field. The drawing methods
    ''' use their own local layer "0" and never this field.
    ''' </summary>
    Public layer As String 'this is the model space layer that holds the network
    ''' <summary>
    ''' Read back with Val, so a non-numeric field loads as 0.
    ''' </summary>
    Public networkNo As Integer
    ''' <summary>
    ''' Main pipe storage. copyDeletePipes replaces the list object itself, so any reference to the
    ''' old list keeps the removed pipes.
    ''' </summary>
    Public pipes As List(Of clsWaterNetworkPipe)
    ''' <summary>
    ''' Main node storage. Like pipes, it is replaced as a new list by copyDeleteNodes rather than
    ''' edited in place.
    ''' </summary>
    Public nodes As List(Of clsWaterNetworkNode)
    Public profiles As clsWaterNetworkProfiles1
    'does not need to persist
    Public networkEditTime As Date
    ''' <summary>
    ''' Nodes by nodeNumber, rebuilt by buildNodes. The update methods use it to turn the numbers
    ''' read from label xdata back into nodes.
    ''' </summary>
    Public nodeDict As Dictionary(Of Integer, clsWaterNetworkNode)
    ''' <summary>
    ''' Pipes by entity handle string. Membership here decides whether a scanned entity is an
    ''' existing pipe or a new one.
    ''' </summary>
    Public pipeDict As Dictionary(Of String, clsWaterNetworkPipe)
    ''' <summary>
    ''' Filled only by fillPipeDictByNumber. clear and buildDictionaries leave it alone, so it
    ''' reflects the pipes as they were at the last such call.
    ''' </summary>
    Public pipeDictByNumber As Dictionary(Of Integer, clsWaterNetworkPipe)
    ''' <summary>
    ''' When pipeDict was last rebuilt. buildPipes(True) skips the rebuild while this is later than
    ''' networkEditTime.
    ''' </summary>
    Public pipeDictTime As Date
    ''' <summary>
    ''' Same role as pipeDictTime, but for nodeDict and nodeCoords.
    ''' </summary>
    Public nodeDictTime As Date

    ''' <summary>
    ''' Nodes by coordinate string. It is rebuilt from nodes by buildNodes, added to by addDsNode1 and
    ''' addUSNode2, and is not saved to file.
    ''' </summary>
    Public nodeCoords As Dictionary(Of String, clsWaterNetworkNode)
    ''' <summary>
    ''' Highest pipe number issued. It is saved in the header so numbers are not reused after
    ''' reloading, and removing pipes never lowers it.
    ''' </summary>
    Public lastPipeNo As Integer
    ''' <summary>
    ''' Highest node number issued, saved and never lowered in the same way as lastPipeNo.
    ''' </summary>
    Public lastNodeNo As Integer
    ''' <summary>
    ''' EPANET settings such as block names, units, head loss formula, times, folder and file name.
    ''' It is saved as the second line of the network file.
    ''' </summary>
    Public exportToEpaNet As clsWaterexporttoepanet
    ''' <summary>
    ''' Saved through saveData by writeNetwork when set. clear sets it to Nothing.
    ''' </summary>
    Public tables As clsepanetJobTable1
    Public Sub sizePipes()

    End Sub
    ''' <summary>
    ''' Must run before read, readnodes or readpipes, because New leaves the lists and dictionaries
    ''' as Nothing and those methods call Clear on them. pipeDictByNumber is not created here.
    ''' </summary>
    Public Sub clear()


        ' Setting both dictionary times a day before networkEditTime makes the next
        ' buildDictionaries call see them as stale and rebuild.
        pipeDictTime = Now.AddDays(-1)
        nodeDictTime = Now.AddDays(-1)
        networkEditTime = Now
        pipes = New List(Of clsWaterNetworkPipe)
        nodes = New List(Of clsWaterNetworkNode)
        nodeDict = New Dictionary(Of Integer, clsWaterNetworkNode)
        pipeDict = New Dictionary(Of String, clsWaterNetworkPipe)
        nodeCoords = New Dictionary(Of String, clsWaterNetworkNode)


        exportToEpaNet = New clsWaterexporttoepanet(Nothing)
        tables = Nothing
    End Sub

    ''' <summary>
    ''' Returns the pipe nearest to (x, y) among pipes whose along-distance falls within the pipe.
    ''' qDistAlong gets both end node locations and fills dist and distFromEdge1. A pipe qualifies
    ''' only when dist lies between 0 and pipeLength within 0.001. Among those, the smallest
    ''' absolute distFromEdge1 wins. The test uses the straight line between the end nodes even for
    ''' arcs. Returns Nothing when no pipe qualifies.
    ''' </summary>
    Public Function findPipe(x As Double, y As Double) As clsWaterNetworkPipe
        ' Starting at 1.0E+30 lets the first qualifying pipe always replace it. The strict
        ' less-than keeps the earlier pipe on a tie.
        Dim smallestDistance As Double = 1.0E+30
        Dim distFromEdge1 As Double
        Dim dist As Double
        Dim ds As Double
        Dim retpipe As clsWaterNetworkPipe = Nothing
        For Each apipe In pipes
            ds = apipe.pipeLength
            qDistAlong(apipe.ds1Node.location.x, apipe.ds1Node.location.y, apipe.us2Node.location.x, apipe.us2Node.location.y, x, y, ds, dist, distFromEdge1)
            If inBetweenWithTolerance(dist, 0, apipe.pipeLength, 0.001) Then
                distFromEdge1 = Math.Abs(distFromEdge1)
                If distFromEdge1 < smallestDistance Then
                    smallestDistance = distFromEdge1
                    retpipe = apipe
                End If
            End If
        Next
        Return retpipe
    End Function
    ''' <summary>
    ''' Dictionary.Add throws if two pipes share a pipeNumber.
    ''' </summary>
    Public Sub fillPipeDictByNumber()
        pipeDictByNumber = New Dictionary(Of Integer, clsWaterNetworkPipe)
        For Each apipe In pipes
            pipeDictByNumber.Add(apipe.pipeNumber, apipe)
        Next
    End Sub
    ''' <summary>
    ''' Pre-increments, so with lastPipeNo at 7 this returns 8 and leaves 8 stored. A fresh network
    ''' starts at 1.
    ''' </summary>
    Public Function getNextPipeNo() As Integer
        lastPipeNo += 1
        Return lastPipeNo
    End Function
    ''' <summary>
    ''' Issues node numbers for addDsNode1 and addUSNode2, using the same pre-increment as
    ''' getNextPipeNo.
    ''' </summary>
    Public Function getNextPitNo() As Integer
        lastNodeNo += 1
        Return lastNodeNo
    End Function
    ''' <summary>
    ''' Leaves every field at its default. clear supplies the collections.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub setUpTables()

    End Sub


    ''' <summary>
    ''' Does anything only when the network file for GUID does not exist yet. In that case the first
    ''' line of the common settings file seeds exportToEpaNet. An existing network gets its settings
    ''' from readnetwork instead. exportToEpaNet must already exist, for example from clear.
    ''' </summary>
    Public Sub readsettings()
        Dim s As String
        Dim myStrings As String()
        s = clsWaterNetworkFiles.waterNetwork(GUID)
        If PBFileExists(s) = False Then
            s = clsWaterNetworkFiles.waterCommonSettings(True)
            If PBFileExists(s) Then
                myStrings = System.IO.File.ReadAllLines(clsWaterNetworkFiles.waterCommonSettings(True))
                exportToEpaNet.breakString(myStrings(0))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns False without touching any list unless all three files exist. readnetwork runs first
    ''' because it can replace GUID, and the other two readers build their paths from GUID. Nodes
    ''' are read and indexed before pipes. The closing buildDictionaries normally finds both
    ''' dictionaries freshly stamped and skips them.
    ''' </summary>
    Public Function read() As Boolean
        Dim s As String
        s = clsWaterNetworkFiles.waterNetworkPipes(GUID)
        If PBFileExists(s) = False Then Return False
        s = clsWaterNetworkFiles.waterNetworkNodes(GUID)
        If PBFileExists(s) = False Then Return False
        s = clsWaterNetworkFiles.waterNetwork(GUID)
        If PBFileExists(s) = False Then Return False
        readnetwork()
        readnodes()
        readpipes()
        buildDictionaries()

        Return True


    End Function
    ''' <summary>
    ''' Reads a tagged line format in which the text before the first "|" names the record,
    ''' upper-cased before matching. A &lt;NODE&gt; line starts a new node. &lt;LEVELS&gt;,
    ''' &lt;STRUCTURE&gt; and &lt;EPANET&gt; lines fill parts of the most recently started node, so
    ''' their order in the file matters. Lines with other tags are ignored. A missing file leaves
    ''' nodes empty and clears both node dictionaries.
    ''' </summary>
    Public Sub readnodes()
        Dim s As String
        Dim myStrings As String()
        Dim bits As String()
        Dim atomName As String
        Dim anode As clsWaterNetworkNode = Nothing
        s = clsWaterNetworkFiles.waterNetworkNodes(GUID)
        nodes.Clear()
        If Not PBFileExists(s) Then
            buildNodes(False)
            Exit Sub
        End If
        myStrings = System.IO.File.ReadAllLines(s)
        For Each st In myStrings
            bits = Split(st, "|")
            atomName = UCase(bits(0))
            Select Case atomName
                Case "<NODE>"
                    anode = New clsWaterNetworkNode(Me)
                    anode.breakString(st)
                    nodes.Add(anode)
                Case "<LEVELS>"
                    anode.levels.breakstring(st)
                Case "<STRUCTURE>"
                    anode.pit.breakString(st)
                Case "<EPANET>"
                    anode.epaNetStuff.breakString(st)
            End Select
        Next
        ' Forced rebuild, so nodeCoords matches the loaded nodes and later pipe ends at the same
        ' coordinates reuse them.
        buildNodes(False)
    End Sub


    ''' <summary>
    ''' Blank node, tank and reservoir block names fall back to the default before drawing. Pump and
    ''' valve names are not defaulted, so leaving them blank stops those blocks from being drawn.
    ''' Nodes are drawn first, then pipes, and the drawing is refreshed once at the end when
    ''' requested.
    ''' </summary>
    Public Sub drawNodesAndPipes(updateDrawing As Boolean)
        fixBlocks(exportToEpaNet.cboNodeBlock)
        fixBlocks(exportToEpaNet.cboTankBlock)
        fixBlocks(exportToEpaNet.cboReservoirBlock)
        drawNodes(False)
        drawPipes(False)
        If updateDrawing Then
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If
    End Sub
    ''' <summary>
    ''' Because the argument is ByRef, the default name is written back into the exportToEpaNet
    ''' setting that was passed in.
    ''' </summary>
    Public Sub fixBlocks(ByRef block As String)
        If Trim(block) = "" Then block = "WSNode.Dwg"
    End Sub
    ''' <summary>
    ''' Each of the two passes works the same way. It first collects the cached objects whose xdata
    ''' matches the network's key prefix into deletelist. It then builds one set-out object per pipe
    ''' under a key made from GUID and pipeNumber, removing that key from deletelist. After drawing
    ''' them, it deletes whatever is left in deletelist. Objects for surviving pipes are therefore
    ''' updated, and those for removed pipes are erased.
    ''' </summary>
    Public Sub drawPipes(updateDrawing As Boolean)
        Dim aSetOut As clsMyObjectCollection
        Dim blocks2Delete As List(Of clsMyObjectCollection)
        Dim aText As clsAutocadText
        Dim aBlock As clsAutocadBlock
        Dim layer As String
        ' Blocks and labels always go on layer "0". The local variable hides the layer field, and
        ' addLayer is called on it before anything is drawn.
        layer = "0"
        If Trim(layer) = "" Then layer = "0"
        clsACW.addLayer(layer)

        Dim nodeBlock As String
        Dim tankBlock As String
        Dim valveBlock As String
        Dim pumpBlock As String
        Dim reservoirBlock As String
        nodeBlock = exportToEpaNet.cboNodeBlock
        tankBlock = exportToEpaNet.cboTankBlock
        valveBlock = exportToEpaNet.cboValveBlock
        pumpBlock = exportToEpaNet.cboPumpBlock
        reservoirBlock = exportToEpaNet.cboReservoirBlock

        '-------------------draw the blocks-------------------------------------------
        'draw the blocks first
        Dim xKey As String
        Dim deletelist As New Dictionary(Of String, clsAutocadARDApplication)
        Dim pitBlock As String
        xKey = garsaTor.waterSupplyPipeBlock(GUID)
        ' Replaces the empty dictionary created just above with the cached objects found for the
        ' pipe block prefix.
        deletelist = zdat.myCache.matchKeyListAlignAnnotate(xKey)

        blocks2Delete = New List(Of clsMyObjectCollection)

        Dim drewPit As Boolean
        For Each pipe In pipes
            aBlock = New clsAutocadBlock
            ' Plain EPANET pipes get an empty name and are skipped by the Trim check, so only
            ' pumps and valves receive a block.
            Select Case pipe.pipeGeometry.pType
                Case pipesEnumNew.epanetPipe
                    aBlock.name = ""
                Case pipesEnumNew.epaNETPump
                    aBlock.name = pumpBlock
                Case pipesEnumNew.epaNETValve
                    aBlock.name = valveBlock
            End Select
            If Trim(aBlock.name) = "" Then Continue For
            aSetOut = New clsMyObjectCollection
            aSetOut.updateText = True
            aSetOut.updateBlock = True
            drewPit = True
            aSetOut.blocks.Add(aBlock)
            'set given values
            aBlock.x = (pipe.ds1Node.location.x + pipe.us2Node.location.x) / 2
            aBlock.y = (pipe.ds1Node.location.y + pipe.us2Node.location.y) / 2
            aBlock.blockLayer = layer

            blocks2Delete.Add(aSetOut)
            aSetOut.setOutXData = garsaTor.waterSupplyPipeBlock(GUID, pipe.pipeNumber)
            ' Removing the key means deleteKey will not erase the existing block for this pipe.
            If deletelist.ContainsKey(aSetOut.setOutXData) Then
                deletelist.Remove(aSetOut.setOutXData)
            End If

        Next
        ' Drawing must come before deleteKey, and deletelist must hold only keys no pipe claimed,
        ' otherwise current blocks would be erased.
        zdat.myCache.drawSetOutObjects(blocks2Delete)
        zdat.myCache.deleteKey(deletelist)

        'now draw the text
        xKey = garsaTor.waterSupplyPipeText(GUID)
        deletelist = zdat.myCache.matchKeyListAlignAnnotate(xKey)

        blocks2Delete = New List(Of clsMyObjectCollection)
        For Each pipe In pipes
            drewPit = False
            aSetOut = New clsMyObjectCollection
            ' Trim("1") = "1" is always true, so every pipe gets a label.
            If Trim("1") = "1" Then
                drewPit = True
                aSetOut.updateText = True
                aSetOut.updateBlock = True
                aText = New clsAutocadText
                aSetOut.text.Add(aText)
                'set the given values

                aText.x = (pipe.ds1Node.location.x + pipe.us2Node.location.x) / 2
                aText.y = (pipe.ds1Node.location.y + pipe.us2Node.location.y) / 2
                aText.textLayer = layer
                ' Pipe 12 is labelled "P-12", centred on the same midpoint used for its block.
                aText.text = "P-" & pipe.pipeNumber
                aText.horizontalMode = TextHorizontalMode.TextMid
                aText.verticalMode = TextVerticalMode.TextVerticalMid
                blocks2Delete.Add(aSetOut)
                ' Label keys differ from block keys, so each pass keeps its own delete list.
                aSetOut.setOutXData = garsaTor.waterSupplyPipeText(GUID, pipe.pipeNumber)
                If deletelist.ContainsKey(aSetOut.setOutXData) Then
                    deletelist.Remove(aSetOut.setOutXData)
                End If
            End If


        Next
        zdat.myCache.drawSetOutObjects(blocks2Delete)
        zdat.myCache.deleteKey(deletelist)

        If updateDrawing Then
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If


    End Sub
    ''' <summary>
    ''' Follows the same collect, draw, delete-leftovers pattern as drawPipes, placed at each node's
    ''' location. Junction and unassigned nodes use the node block, reservoirs and tanks their own
    ''' blocks. A node whose block name is blank gets no block. Every node gets a text label showing
    ''' its node number.
    ''' </summary>
    Public Sub drawNodes(updateDrawing As Boolean)
        Dim aSetOut As clsMyObjectCollection
        Dim blocks2Delete As List(Of clsMyObjectCollection)
        Dim aText As clsAutocadText
        Dim aBlock As clsAutocadBlock
        Dim layer As String
        layer = "0"
        If Trim(layer) = "" Then layer = "0"
        clsACW.addLayer(layer)

        Dim nodeBlock As String
        Dim tankBlock As String
        Dim valveBlock As String
        Dim pumpBlock As String
        Dim reservoirBlock As String
        nodeBlock = exportToEpaNet.cboNodeBlock
        tankBlock = exportToEpaNet.cboTankBlock
        valveBlock = exportToEpaNet.cboValveBlock
        pumpBlock = exportToEpaNet.cboPumpBlock
        reservoirBlock = exportToEpaNet.cboReservoirBlock

        '-------------------draw the blocks-------------------------------------------
        'draw the blocks first
        Dim xKey As String
        Dim deleteList As New Dictionary(Of String, clsAutocadARDApplication)
        Dim pitBlock As String
        xKey = garsaTor.waterSupplyNodeBlock(GUID)
        ' Collects the existing node blocks for this network's prefix as candidates for deletion.
        deleteList = zdat.myCache.matchKeyListAlignAnnotate(xKey)

        blocks2Delete = New List(Of clsMyObjectCollection)

        Dim drewPit As Boolean
        For Each node In nodes
            aBlock = New clsAutocadBlock

            Select Case node.epaNetStuff.jType
                Case epaNetJunctionType.unassigned, epaNetJunctionType.junction
                    aBlock.name = nodeBlock
                Case epaNetJunctionType.reservoir
                    aBlock.name = reservoirBlock
                Case epaNetJunctionType.tank
                    aBlock.name = tankBlock
            End Select
            If Trim(aBlock.name) = "" Then Continue For
            aSetOut = New clsMyObjectCollection
            aSetOut.updateBlock = True
            drewPit = True
            aSetOut.blocks.Add(aBlock)
            'set given values
            aBlock.x = node.location.x
            aBlock.y = node.location.y
            aBlock.blockLayer = layer

            aSetOut.setOutXData = garsaTor.waterSupplyNodeBlock(GUID, node.nodeNumber)
            ' Dictionary.Remove returns False for a missing key instead of throwing, so no
            ' ContainsKey check is needed here.
            deleteList.Remove(aSetOut.setOutXData)

            blocks2Delete.Add(aSetOut)

        Next
        zdat.myCache.drawSetOutObjects(blocks2Delete)
        zdat.myCache.deleteKey(deleteList)

        'now draw the text
        blocks2Delete = New List(Of clsMyObjectCollection)

        xKey = garsaTor.waterSupplyNodeText(GUID)
        deleteList = zdat.myCache.matchKeyListAlignAnnotate(xKey)

        For Each node In nodes
            ' Always true, so every node is labelled.
            If Trim("1") = "1" Then
                aSetOut = New clsMyObjectCollection
                aSetOut.updateText = True
                aSetOut.updateBlock = True
                aText = New clsAutocadText
                aSetOut.text.Add(aText)
                'set the given values

                aText.x = node.location.x
                aText.y = node.location.y
                aText.textLayer = layer
                ' The Integer node number is converted to text implicitly.
                aText.text = node.nodeNumber
                aText.horizontalMode = TextHorizontalMode.TextMid
                aText.verticalMode = TextVerticalMode.TextVerticalMid
                ' getNodeList later finds nodes by looking for this same key prefix in the xdata
                ' of selected labels. This is why tank, reservoir and junction edits work only
                ' when the labels are picked.
                aSetOut.setOutXData = garsaTor.waterSupplyNodeText(GUID, node.nodeNumber)
                blocks2Delete.Add(aSetOut)

                If deleteList.ContainsKey(aSetOut.setOutXData) Then
                    deleteList.Remove(aSetOut.setOutXData)
                End If
            End If


        Next
        zdat.myCache.drawSetOutObjects(blocks2Delete)
        zdat.myCache.deleteKey(deleteList)


        If updateDrawing Then
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If
    End Sub
    ''' <summary>
    ''' Each line of the pipes file becomes one pipe through breakstring. Afterwards
    ''' buildPipes(False) re-indexes by entity handle, which throws if two loaded pipes share a
    ''' handle. A missing file leaves pipes empty and clears pipeDict.
    ''' </summary>
    Public Sub readpipes()
        Dim s As String
        Dim myStrings As String()
        Dim apipe As clsWaterNetworkPipe
        s = clsWaterNetworkFiles.waterNetworkPipes(GUID)
        pipes.Clear()

        If Not PBFileExists(s) Then
            buildPipes(False)
            Exit Sub
        End If
        myStrings = System.IO.File.ReadAllLines(s)
        For Each st In myStrings
            apipe = New clsWaterNetworkPipe(Me)
            apipe.breakstring(st)
            pipes.Add(apipe)
        Next

        buildPipes(False)
    End Sub

    ''' <summary>
    ''' Saves in the order network header, pipes, nodes. The "]]" check uses a case-insensitive
    ''' InStr and skips all three files.
    ''' </summary>
    Public Sub write()
        Dim s As String
        If InStr(Name, "]]", CompareMethod.Text) > 0 Then Exit Sub  'fix for an error when running under testing

        writeNetwork()
        writePipes()
        writeNodes()

    End Sub
    Public Sub readnetwork()

        Dim s As String
        Dim myStrings() As String
        Dim bits() As String
        s = clsWaterNetworkFiles.waterNetwork(GUID)
        myStrings = System.IO.File.ReadAllLines(s)
        'now break the lines

        bits = Split(myStrings(0), "|")
        ' Replaces the GUID used to find the file with the one stored in it.
        GUID = bits(0)
        layer = bits(1)
        Name = bits(2)
        networkNo = Val(bits(3))
        ' Val turns a malformed counter into 0, after which new numbers would restart at 1.
        lastPipeNo = Val(bits(4))
        lastNodeNo = Val(bits(5))
        ' exportToEpaNet is replaced before the second line is read. If that line is missing or
        ' has no separator, the exception is swallowed and the settings are left at a freshly
        ' constructed object's values.
        Try
            exportToEpaNet = New clsWaterexporttoepanet(Nothing)
            exportToEpaNet.breakString(Strings.Split(myStrings(1), "/*\")(1))
        Catch ex As Exception

        End Try

    End Sub
    Public Sub writeNetwork()
        Dim myStrings As New List(Of String)
        myStrings.Add(makestring())
        myStrings.Add(exportToEpaNet.makestring)
        System.IO.File.WriteAllLines(clsWaterNetworkFiles.waterNetwork(GUID), myStrings.ToArray)
        If tables IsNot Nothing Then
            tables.saveData()
        End If
    End Sub
    ''' <summary>
    ''' The field order here must match the indices readnetwork reads: GUID, layer, Name, networkNo,
    ''' lastPipeNo, lastNodeNo.
    ''' </summary>
    Public Function makestring() As String
        Dim sb As StringBuilder = New StringBuilder()
        appendItem(sb, GUID)
        appendItem(sb, layer)
        appendItem(sb, Name)
        appendItem(sb, networkNo)
        appendItem(sb, lastPipeNo)
        appendItem(sb, lastNodeNo)
        Return sb.ToString
    End Function
    ''' <summary>
    ''' One line per pipe, matching readpipes, which turns every line back into a pipe.
    ''' </summary>
    Public Sub writePipes()
        Dim outstring As New List(Of String)
        For Each apipe In pipes
            outstring.Add(apipe.makestring())
        Next
        Dim s As String = clsWaterNetworkFiles.waterNetworkPipes(GUID)
        System.IO.File.WriteAllLines(s, outstring.ToArray)
    End Sub
    ''' <summary>
    ''' Each node contributes a group of lines through AddRange. readnodes attaches every tagged
    ''' line to the node started by the &lt;NODE&gt; line before it.
    ''' </summary>
    Public Sub writeNodes()
        Dim outstring As New List(Of String)
        For Each anode In nodes
            outstring.AddRange(anode.makeString)
        Next
        Dim s As String = clsWaterNetworkFiles.waterNetworkNodes(GUID)
        System.IO.File.WriteAllLines(s, outstring.ToArray)
    End Sub

    ''' <summary>
    ''' Refreshes the dictionaries first if stale, then answers by entity handle. Only pipes are
    ''' searched.
    ''' </summary>
    Public Function searchForEntity(handle As String) As Boolean
        buildDictionaries()
        If pipeDict.ContainsKey(handle) Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Nodes are rebuilt before pipes, each only when its timestamp is not later than
    ''' networkEditTime.
    ''' </summary>
    Public Sub buildDictionaries()

        buildNodes(True)
        buildPipes(True)


    End Sub
    Public Sub buildNodes(checkTime As Boolean)
        ' The dictionary is rebuilt only when it is not newer than the last edit. Passing False forces
        ' a rebuild. Dictionary.Add throws if two nodes share a number.
        If checkTime Then If nodeDictTime > networkEditTime Then Exit Sub
        nodeDict.Clear()
        nodeCoords.Clear()
        For Each anode In nodes
            nodeDict.Add(anode.nodeNumber, anode)
            ' The indexer overwrites instead of throwing. If two nodes round to the same
            ' coordinate string, the later node owns the key while both stay in nodeDict.
            nodeCoords(clsACW.makeCoordString(anode.location.x, anode.location.y)) = anode
        Next
        ' Stamping Now makes later checked calls skip the rebuild until networkEditTime is moved
        ' past it.
        nodeDictTime = Now

    End Sub

    ''' <summary>
    ''' Rebuilt only when stale unless checkTime is False. Dictionary.Add throws if two pipes carry
    ''' the same entityHandle.
    ''' </summary>
    Public Sub buildPipes(checkTime As Boolean)
        If checkTime Then If pipeDictTime > networkEditTime Then Exit Sub
        pipeDict.Clear()

        For Each apipe In pipes
            pipeDict.Add(apipe.entityHandle, apipe)
        Next
        pipeDictTime = Now
    End Sub
    ''' <summary>
    ''' The order is required. Flags are cleared, the layer scan marks whatever it finds, and the
    ''' copyDelete calls drop everything left unmarked. Stamping networkEditTime after the scan
    ''' makes the final buildDictionaries rebuild, so the dictionaries lose the deleted pipes and
    ''' nodes.
    ''' </summary>
    Public Sub networkDWGUpdate()
        setFlags()
        createNetworkWATERSUPPLY(layer)
        copyDeleteNodes()
        copyDeletePipes()

        networkEditTime = Now
        buildDictionaries()
    End Sub
    ''' <summary>
    ''' Keeps only nodes marked usedInDrawing during the scan. A node no remaining pipe end touched
    ''' is dropped, and its number is not reused.
    ''' </summary>
    Public Sub copyDeleteNodes()
        Dim newList As New List(Of clsWaterNetworkNode)
        For Each anode In nodes
            If anode.usedInDrawing Then newList.Add(anode)
        Next
        nodes = newList
    End Sub
    ''' <summary>
    ''' Keeps only pipes whose entity was found in the last scan.
    ''' </summary>
    Public Sub copyDeletePipes()
        Dim newlist As New List(Of clsWaterNetworkPipe)
        For Each apipe In pipes
            If apipe.foundInDrawing Then newlist.Add(apipe)
        Next
        pipes = newlist
    End Sub
    ''' <summary>
    ''' Clears the flags so the next scan starts from nothing found. The checked rebuild lets the
    ''' scan look up handles in current dictionaries when they are stale.
    ''' </summary>
    Public Sub setFlags()
        For Each apipe In pipes
            apipe.foundInDrawing = False
        Next
        For Each anode In nodes
            anode.usedInDrawing = False
        Next
        buildDictionaries()
    End Sub
    ''' <summary>
    ''' Scans every model space entity on dlayer and stores dlayer in the layer field. For a
    ''' POLYLINE, LINE or ARC already in pipeDict by handle, the pipe is marked found, its length is
    ''' refreshed and its end nodes are checked against the entity's end points. Any other entity of
    ''' those types becomes a new numbered pipe with nodes taken from its start and end points.
    ''' Other entity types are ignored. The start point always becomes ds1Node and the end point
    ''' us2Node, so pipe direction follows the direction the entity was drawn.
    ''' </summary>
    Public Sub createNetworkWATERSUPPLY(dlayer As String)
        layer = dlayer
        ' A network that has never been saved gets a new GUID here, which also fixes its file
        ' names and xdata keys.
        If Trim(GUID) = "" Then GUID = System.Guid.NewGuid.ToString
        Dim ss As Bricscad.EditorInput.SelectionSet = clsACW.selectionSetModelSpace(layer)
        Dim ids As ObjectIdCollection = New ObjectIdCollection(ss.GetObjectIds())
        Dim myNode As Entity
        Dim us As clsWaterNetworkNode
        Dim uaa As clsWaterNetworkNode
        Dim aPipe As clsWaterNetworkPipe
        Dim myPolyline As Polyline
        Dim myLine As Line
        Dim myArc As Arc
        Dim lwpolyline As BricscadDb.AcadLWPolyline
        Dim line As BricscadDb.AcadLine = Nothing
        Dim arc As BricscadDb.AcadArc
        Dim ignore As New clsIgnoreObjectModify


        Using acTrans As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
            For Each id As ObjectId In ids

                myNode = acTrans.GetObject(id, OpenMode.ForRead)
                ' Compares the managed type name, so only Polyline, Line and Arc match. Polyline2d
                ' and Polyline3d entities have different type names and are skipped.
                Select Case UCase(myNode.GetType.Name)
                    Case "POLYLINE"
                        myPolyline = myNode
                        lwpolyline = myPolyline.AcadObject
                        ' Pipes are matched through the handle string of the COM object, the same
                        ' value stored in entityHandle.
                        If pipeDict.ContainsKey(lwpolyline.Handle) Then
                            aPipe = pipeDict(lwpolyline.Handle)
                            aPipe.foundInDrawing = True
                            ' Length is taken along the entity, bulges and arc sweep included,
                            ' while drawing positions use the chord between the nodes.
                            aPipe.pipeLength = myPolyline.Length
                            ' Keeps the current node when the point is within 0.0001 of it on both
                            ' axes. Otherwise the pipe is moved to a node at the new point.
                            FIXDsNode1(aPipe, myPolyline.StartPoint.X, myPolyline.StartPoint.Y)
                            FIXUSNode2(aPipe, myPolyline.EndPoint.X, myPolyline.EndPoint.Y)
                        Else
                            aPipe = New clsWaterNetworkPipe(Me)
                            aPipe.foundInDrawing = True
                            pipes.Add(aPipe)
                            ' Consumes a new pipe number even for pipes that are never saved.
                            aPipe.pipeNumber = getNextPipeNo()
                            aPipe.entityType = pipeEntityType.polyLine
                            aPipe.pipeLength = myPolyline.Length
                            aPipe.entityHandle = lwpolyline.Handle
                            addDsNode1(aPipe, myPolyline.StartPoint.X, myPolyline.StartPoint.Y)
                            addUSNode2(aPipe, myPolyline.EndPoint.X, myPolyline.EndPoint.Y)

                        End If
                    Case "LINE"
                        myLine = myNode
                        line = myLine.AcadObject

                        If pipeDict.ContainsKey(line.Handle) Then
                            aPipe = pipeDict(line.Handle)
                            aPipe.foundInDrawing = True
                            aPipe.pipeLength = myLine.Length
                            FIXDsNode1(aPipe, myLine.StartPoint.X, myLine.StartPoint.Y)
                            FIXUSNode2(aPipe, myLine.EndPoint.X, myLine.EndPoint.Y)
                        Else
                            aPipe = New clsWaterNetworkPipe(Me)
                            aPipe.foundInDrawing = True
                            aPipe.entityType = pipeEntityType.line
                            aPipe.pipeNumber = getNextPipeNo()
                            aPipe.pipeLength = myLine.Length
                            aPipe.entityHandle = line.Handle
                            pipes.Add(aPipe)
                            addDsNode1(aPipe, myLine.StartPoint.X, myLine.StartPoint.Y)
                            addUSNode2(aPipe, myLine.EndPoint.X, myLine.EndPoint.Y)
                        End If
                    Case "ARC"
                        myArc = myNode
                        arc = myArc.AcadObject

                        If pipeDict.ContainsKey(arc.Handle) Then
                            aPipe = pipeDict(arc.Handle)
                            aPipe.foundInDrawing = True
                            aPipe.pipeLength = myArc.Length
                            FIXDsNode1(aPipe, myArc.StartPoint.X, myArc.StartPoint.Y)
                            FIXUSNode2(aPipe, myArc.EndPoint.X, myArc.EndPoint.Y)
                        Else
                            aPipe = New clsWaterNetworkPipe(Me)
                            aPipe.foundInDrawing = True
                            aPipe.entityType = pipeEntityType.arc
                            aPipe.pipeNumber = getNextPipeNo()
                            aPipe.pipeLength = myArc.Length
                            aPipe.entityHandle = arc.Handle
                            pipes.Add(aPipe)
                            addDsNode1(aPipe, myArc.StartPoint.X, myArc.StartPoint.Y)
                            addUSNode2(aPipe, myArc.EndPoint.X, myArc.EndPoint.Y)
                        End If
                End Select
            Next
            ' Objects are only opened for reading, so the commit changes nothing in the drawing.
            acTrans.Commit()
        End Using
        ignore.resetIgnoreSetting()

        ' networkEditTime is not changed here, so this rebuilds only dictionaries that were
        ' already stale. networkDWGUpdate forces the full refresh afterwards.
        buildDictionaries()

    End Sub

    ''' <summary>
    ''' Only pipes that are unassigned or already plain pipes are changed; pumps and valves keep
    ''' their settings. A blank class or size and a roughness of zero or less keep the old values.
    ''' The minor loss coefficient is always written. Returns 0 when no selected entity is a known
    ''' pipe, otherwise 1, even if every match was a pump or valve.
    ''' </summary>
    Public Function updatePipeProperties(entitylist As ObjectIdCollection, pipeclass As String, pipesize As String, roughness As Double, minorLossCoeff As Double) As Integer

        Dim aPipe As clsWaterNetworkPipe
        Dim us As String
        Dim pipesTocount As List(Of clsWaterNetworkPipe)
        pipesTocount = getPipes(entitylist)
        If pipesTocount.Count = 0 Then Return 0
        For Each aPipe In pipesTocount
            If aPipe.pipeGeometry.pType = pipesEnumNew.unassigned Or aPipe.pipeGeometry.pType = pipesEnumNew.epanetPipe Then
                ' An unassigned pipe becomes a plain EPANET pipe as soon as it is edited here.
                aPipe.pipeGeometry.pType = pipesEnumNew.epanetPipe
                If Trim(pipeclass) <> "" Then
                    aPipe.pipeFamily = pipeclass
                End If
                If Trim(pipesize) <> "" Then
                    aPipe.pipeType = pipesize

                End If
                If roughness > 0 Then
                    aPipe.pipeGeometry.roughness = roughness

                End If
                aPipe.epanetValve.txtdValueMinorLossCoeff = minorLossCoeff
            End If
        Next

        Return 1
    End Function
    ''' <summary>
    ''' Pumps are left alone. Every other selected pipe, plain pipes included, becomes a valve with
    ''' all four values overwritten.
    ''' </summary>
    Public Sub updateValveProperties(entitylist As ObjectIdCollection, diam As Double, vType As String, setting As Double, loss As Double)
        Dim pipelist As List(Of clsWaterNetworkPipe)
        pipelist = getPipes(entitylist)
        If pipelist.Count = 0 Then Exit Sub
        For Each apipe In pipelist
            If apipe.pipeGeometry.pType = pipesEnumNew.epaNETPump Then Continue For
            apipe.pipeGeometry.pType = pipesEnumNew.epaNETValve
            apipe.epanetValve.txtdValveDiameter = diam
            apipe.epanetValve.cboValveType = vType
            apipe.epanetValve.txtdValveSetting = setting
            apipe.epanetValve.txtdValueMinorLossCoeff = loss
        Next

    End Sub
    ''' <summary>
    ''' Valves are left alone. Every other selected pipe becomes a pump, and all six pump values are
    ''' overwritten.
    ''' </summary>
    Public Sub updatePumpProperties(entitylist As ObjectIdCollection, power As Double, speed As Double, curve As String, pattern As String, pumpflow As Double, pumphead As Double)
        Dim pipelist As List(Of clsWaterNetworkPipe)
        pipelist = getPipes(entitylist)
        If pipelist.Count = 0 Then Exit Sub
        For Each apipe In pipelist
            If apipe.pipeGeometry.pType = pipesEnumNew.epaNETValve Then Continue For
            apipe.pipeGeometry.pType = pipesEnumNew.epaNETPump
            apipe.epaNETPump.txtdPumpPower = power
            apipe.epaNETPump.txtdPumpSpeed = speed
            apipe.epaNETPump.txtsPumpCurve = curve
            apipe.epaNETPump.txtsPumpPattern = pattern
            apipe.epaNETPump.txtdDesignFlow = pumpflow
            apipe.epaNETPump.txtdDesignHead = pumphead
        Next
    End Sub
    ''' <summary>
    ''' Maps selected entities to pipes through pipeDict by handle. Entities that are not lines,
    ''' lightweight polylines or arcs, or that are not in the dictionary, are dropped. The
    ''' dictionary is not rebuilt here, so it must already be current. An empty selection gives an
    ''' empty list.
    ''' </summary>
    Public Function getPipes(entitylist As ObjectIdCollection) As List(Of clsWaterNetworkPipe)
        Dim us As String
        Dim thelist As New List(Of clsWaterNetworkPipe)
        Dim myNode As Entity
        Dim uaa As clsWaterNetworkNode
        Dim uab As clsWaterNetworkNode
        Dim aPipe As clsWaterNetworkPipe
        Dim myPolyline As Polyline
        Dim myLine As Line
        Dim myArc As Arc
        Dim lwpolyline As BricscadDb.AcadLWPolyline
        Dim line As BricscadDb.AcadLine = Nothing
        Dim arc As BricscadDb.AcadArc
        Dim ignore As New clsIgnoreObjectModify

        Using acTrans As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction

            For Each id As ObjectId In entitylist
                myNode = acTrans.GetObject(id, OpenMode.ForRead)
                aPipe = Nothing
                us = UCase(myNode.GetType.Name)
                If us = "POLYLINE" Then
                    myPolyline = myNode
                    lwpolyline = myPolyline.AcadObject
                    If pipeDict.ContainsKey(lwpolyline.Handle) Then aPipe = pipeDict(lwpolyline.Handle)
                ElseIf us = "LINE" Then
                    myLine = myNode
                    line = myLine.AcadObject
                    If pipeDict.ContainsKey(line.Handle) Then aPipe = pipeDict(line.Handle)
                ElseIf us = "ARC" Then
                    myArc = myNode
                    arc = myArc.AcadObject
                    If pipeDict.ContainsKey(arc.Handle) Then aPipe = pipeDict(arc.Handle)
                End If
                ' aPipe is reset for every entity, so a miss cannot carry the previous match
                ' forward.
                If aPipe IsNot Nothing Then thelist.Add(aPipe)
            Next
            acTrans.Commit()
        End Using
        ignore.resetIgnoreSetting()

        Return thelist


    End Function

    ''' <summary>
    ''' Overload for tanks. Reservoirs are skipped, and every other listed node, junctions included,
    ''' becomes a tank with all six tank values overwritten. Numbers that getNodeList returns but
    ''' nodeDict lacks are ignored.
    ''' </summary>
    Public Sub updateNodeProperties(entityList As ObjectIdCollection, bottomelev As Double, initiallev As Double, minlev As Double, maxlev As Double, diam As Double, volcve As String)

        Dim ignore As New clsIgnoreObjectModify
        Dim anode As clsWaterNetworkNode
        Dim nodesTomodify As List(Of Integer)
        nodesTomodify = getNodeList(entityList)
        If nodesTomodify.Count = 0 Then Exit Sub

        For Each nodenumber In nodesTomodify
            If nodeDict.ContainsKey(nodenumber) Then
                anode = nodeDict(nodenumber)
                If anode.epaNetStuff.jType = epaNetJunctionType.reservoir Then Continue For
                anode.epaNetStuff.jType = epaNetJunctionType.tank
                anode.epaNetStuff.txtdTankBottom = bottomelev
                anode.epaNetStuff.txtdTankInitial = initiallev
                anode.epaNetStuff.txtdTankMinimum = minlev
                anode.epaNetStuff.txtdTankMaximum = maxlev
                anode.epaNetStuff.txtdTankDiameter = diam
                anode.epaNetStuff.txtsVolumeCurve = volcve

            End If
        Next
        ignore.resetIgnoreSetting()

    End Sub
    ''' <summary>
    ''' Tanks are skipped. Every other listed node becomes a reservoir with the given head and head
    ''' pattern.
    ''' </summary>
    Public Sub updateReservoirs(entityList As ObjectIdCollection, head As Double, curve As String)

        Dim ignore As New clsIgnoreObjectModify
        Dim anode As clsWaterNetworkNode
        Dim nodesTomodify As List(Of Integer)
        nodesTomodify = getNodeList(entityList)
        If nodesTomodify.Count = 0 Then Exit Sub

        For Each nodenumber In nodesTomodify
            If nodeDict.ContainsKey(nodenumber) Then
                anode = nodeDict(nodenumber)
                If anode.epaNetStuff.jType = epaNetJunctionType.tank Then Continue For
                anode.epaNetStuff.jType = epaNetJunctionType.reservoir
                anode.epaNetStuff.txtdhead = head
                anode.epaNetStuff.txtsHeadPattern = curve
            End If
        Next
        ignore.resetIgnoreSetting()


    End Sub

    ''' <summary>
    ''' Overload for junctions. Only junction or unassigned nodes change; they become junctions with
    ''' the given demand and pattern. Tanks and reservoirs are left untouched.
    ''' </summary>
    Public Sub updateNodeProperties(entityList As ObjectIdCollection, junctionType As epaNetJunctionType, demand As Double, pattern As String)

        Dim ignore As New clsIgnoreObjectModify
        Dim anode As clsWaterNetworkNode
        Dim nodesTomodify As List(Of Integer)
        nodesTomodify = getNodeList(entityList)
        If nodesTomodify.Count = 0 Then Exit Sub

        For Each nodenumber In nodesTomodify
            If nodeDict.ContainsKey(nodenumber) Then
                anode = nodeDict(nodenumber)
                If anode.epaNetStuff.jType = epaNetJunctionType.junction Or anode.epaNetStuff.jType = epaNetJunctionType.unassigned Then
                    anode.epaNetStuff.demand = demand
                    anode.epaNetStuff.jType = epaNetJunctionType.junction
                    anode.epaNetStuff.pattern = pattern
                End If
            End If
        Next
        ignore.resetIgnoreSetting()


    End Sub

    ''' <summary>
    ''' Nodes are found through the xdata of their text labels, not from geometry. An entity
    ''' qualifies when its third xdata value contains this network's node-text key prefix. The node
    ''' number is the third "|" field of that value, so a value whose third field is "15" adds node
    ''' 15. Entities with fewer than three xdata values are skipped, and Val turns a non-numeric
    ''' field into 0.
    ''' </summary>
    Public Function getNodeList(entityList As ObjectIdCollection) As List(Of Integer)
        Dim us As String
        Dim thelist As New List(Of Integer)
        Dim myNode As Entity
        Dim uaa As clsWaterNetworkNode
        Dim uab As clsWaterNetworkNode
        Dim uac As clsWaterNetworkNode
        Dim aPipe As clsWaterNetworkPipe
        Dim myPolyline As Polyline
        Dim myLine As Line
        Dim myArc As Arc
        Dim lwpolyline As BricscadDb.AcadLWPolyline
        Dim line As BricscadDb.AcadLine
        Dim arc As BricscadDb.AcadArc


        Using acTrans As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction

            For Each id As ObjectId In entityList
                Dim xval() As String
                Dim txval As Long
                clsACW.getXData(id, xval, txval, fixforlong)
                If UBound(xval) < 2 Then Continue For
                If InStr(xval(2), garsaTor.waterSupplyNodeText(GUID), CompareMethod.Text) > 0 Then
                    Dim bits As String()
                    bits = Split(xval(2), "|")
                    thelist.Add(Val(bits(2)))

                End If
            Next
            acTrans.Commit()
        End Using


        Return thelist
    End Function
    ''' <summary>
    ''' For example, a node at (100, 50) stays when the start point is at (100.00005, 50) but not at
    ''' (100.01, 50). In that case addDsNode1 finds or creates a node at the new point, and the old
    ''' node survives only if another pipe end still marks it used.
    ''' </summary>
    Public Sub FIXDsNode1(apipe As clsWaterNetworkPipe, x As Double, y As Double)
        If Math.Abs(x - apipe.ds1Node.location.x) < 0.0001 Then
            If Math.Abs(y - apipe.ds1Node.location.y) < 0.0001 Then
                apipe.ds1Node.usedInDrawing = True
                Exit Sub
            End If
        End If
        addDsNode1(apipe, x, y)
        apipe.ds1Node.usedInDrawing = True


    End Sub
    ''' <summary>
    ''' Same check for the end-point node.
    ''' </summary>
    Public Sub FIXUSNode2(apipe As clsWaterNetworkPipe, x As Double, y As Double)
        If Math.Abs(x - apipe.us2Node.location.x) < 0.0001 Then
            If Math.Abs(y - apipe.us2Node.location.y) < 0.0001 Then
                apipe.us2Node.usedInDrawing = True
                Exit Sub
            End If
        End If
        addUSNode2(apipe, x, y)
        apipe.us2Node.usedInDrawing = True


    End Sub

    ''' <summary>
    ''' Pipe ends that produce the same coordinate string share one node, and that string alone
    ''' decides connectivity. A newly created node and a reused node are both marked used
    ''' here.
    ''' </summary>
    Public Sub addDsNode1(pipe As clsWaterNetworkPipe, x As Double, y As Double)
        Dim key As String
        key = clsACW.makeCoordString(x, y)
        Dim anode As clsWaterNetworkNode
        If nodeCoords.ContainsKey(key) Then
            anode = nodeCoords(key)
            anode.usedInDrawing = True
            pipe.ds1Node = anode
        Else

            anode = New clsWaterNetworkNode(Me)
            anode.usedInDrawing = True
            ' New nodes take the next node number. Adding their coordinate key lets any later pipe
            ' end at the same point share the node.
            anode.nodeNumber = getNextPitNo()
            anode.location.x = x
            anode.location.y = y
            nodes.Add(anode)
            nodeCoords.Add(key, anode)
            pipe.ds1Node = anode


        End If


    End Sub
    ''' <summary>
    ''' Same as addDsNode1, but sets us2Node for a pipe's end point.
    ''' </summary>
    Public Sub addUSNode2(pipe As clsWaterNetworkPipe, x As Double, y As Double)
        Dim key As String
        key = clsACW.makeCoordString(x, y)
        Dim anode As clsWaterNetworkNode
        If nodeCoords.ContainsKey(key) Then
            anode = nodeCoords(key)
            anode.usedInDrawing = True
            pipe.us2Node = anode
        Else

            anode = New clsWaterNetworkNode(Me)
            anode.usedInDrawing = True
            anode.nodeNumber = getNextPitNo()
            anode.location.x = x
            anode.location.y = y
            nodes.Add(anode)
            nodeCoords.Add(key, anode)
            pipe.us2Node = anode


        End If

    End Sub
    ''' <summary>
    ''' Counts tank nodes. quickEpa refuses to export when this and the reservoir count are both
    ''' zero.
    ''' </summary>
    Public Function epaNETCountTanks() As Integer
        Dim count As Integer = 0
        For Each anode In nodes
            If anode.epaNetStuff.jType = epaNetJunctionType.tank Then count += 1
        Next
        Return count
    End Function
    Public Function epaNETCountReservoirs() As Integer
        Dim count As Integer = 0
        For Each anode In nodes
            If anode.epaNetStuff.jType = epaNetJunctionType.reservoir Then count += 1
        Next
        Return count
    End Function
    ''' <summary>
    ''' Writes an EPANET input file section by section and starts EPANET on it. It stops with a
    ''' message when the network has no tank or reservoir, or when the user declines the roughness
    ''' warning; both happen before any file is written. Node IDs and pump IDs and curve numbers are
    ''' assigned first, so every section refers to the same IDs. After writing the .INP file it
    ''' deletes the previous .out file, writes a batch file and runs it. Shell returns at once, so
    ''' the export does not wait for results.
    ''' </summary>
    Public Sub quickEpa(curveLookUp As clsEpaCurve1)
        Dim mystrings As New List(Of String)
        Dim curves As New List(Of String)
        Dim aLine As String
        ' Always at least one integer digit and three decimals, so 12.5 becomes "12.500".
        Dim fmt As String = "############0.000"

        Dim curvenumber As New List(Of Integer)

        'check for no reservoirs or tanks
        Dim numtanks As Integer = epaNETCountTanks()
        Dim numReservoirs As Integer = epaNETCountReservoirs()
        Dim mystring As String
        If numtanks + numReservoirs = 0 Then
            mystring = "Error.  No tanks or reservoirs specified"
            MsgBox(mystring, vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        assignEpaNETIDs()


        mystrings.Add("[TITLE]")
        mystrings.Add("Export from CSD")

        mystrings.Add(" ")
        mystrings.Add("[JUNCTIONS]")
        mystrings.Add(";ID        Elev       Demand")
        mystrings.Add(";---------------------------")
        For Each anode In nodes
            If anode.epaNetStuff.jType = epaNetJunctionType.junction Or anode.epaNetStuff.jType = epaNetJunctionType.unassigned Then
                ' G17 writes elevation and demand with enough digits to round-trip the Double
                ' exactly. The demand pattern name follows.
                mystrings.Add(anode.epaNETID & "    " & anode.levels.elevationz.ToString("G17") & "   " & anode.epaNetStuff.demand.ToString("G17") & "  " & anode.epaNetStuff.pattern)
            End If
        Next
        mystrings.Add(" ")
        mystrings.Add("[RESERVOIRS]")
        mystrings.Add(";ID              " & vbTab & "Head        " & vbTab & "Pattern  ")
        For Each anode In nodes
            If anode.epaNetStuff.jType = epaNetJunctionType.reservoir Then
                ' The + operator concatenates here because both sides are strings.
                aLine = anode.epaNETID + "           "
                aLine = aLine & Format(anode.epaNetStuff.txtdhead, fmt)
                mystrings.Add(aLine)
            End If
        Next
        mystrings.Add(" ")
        mystrings.Add("[TANKS]")
        mystrings.Add(";ID              " & vbTab & "Elevation   " & vbTab & "InitLevel   " & vbTab & "MinLevel    " & vbTab & "MaxLevel    " & vbTab & "Diameter    " & vbTab & "MinVol      " & vbTab & "VolCurve")
        For Each anode In nodes
            If anode.epaNetStuff.jType = epaNetJunctionType.tank Then
                aLine = anode.epaNETID & "       "
                aLine = aLine & Format(anode.epaNetStuff.txtdTankBottom, fmt) & "     "
                aLine = aLine & Format(anode.epaNetStuff.txtdTankInitial, fmt) & "     "
                aLine = aLine & Format(anode.epaNetStuff.txtdTankMinimum, fmt) & "     "
                aLine = aLine & Format(anode.epaNetStuff.txtdTankMaximum, fmt) & "     "
                aLine = aLine & Format(anode.epaNetStuff.txtdTankDiameter, fmt) & "     "
                ' MinVol is always written as 0 and no volume curve column follows, so
                ' txtsVolumeCurve is not exported.
                aLine = aLine & Format(0.0, fmt) & "     "
                mystrings.Add(aLine)
            End If
        Next
        mystrings.Add(" ")
        mystrings.Add("[PIPES]")
        mystrings.Add(";ID    NODE1     NODE2      Length     Diam      Roughness")
        mystrings.Add(";---------------------------------------------------------")
        Dim myPipeTable As clsPipeTable1
        Dim myPipe As IPipeType
        Dim [myClass] As clsDrainepaNETPipe
        Dim roughnessRange As New clsMaxMinXY

        For Each apipe In pipes
            ' Pumps and valves are written in their own sections instead of under [PIPES].
            If apipe.pipeGeometry.pType = pipesEnumNew.epaNETPump Or apipe.pipeGeometry.pType = pipesEnumNew.epaNETValve Then Continue For
            ' Diameter comes from the pipe table for the pipe's family and size, both upper-cased.
            ' An unknown size falls back to a clsPipeTable0 with internal diameter 0.1 and
            ' roughness 0.00001. Only the diameter is taken from the table; the exported roughness
            ' is the pipe's own.
            myPipeTable = drawingData.pipeTables.classes(UCase(apipe.pipeFamily))
            If myPipeTable.pipelist.ContainsKey(UCase(apipe.pipeType)) Then
                myPipe = myPipeTable.pipelist(UCase(apipe.pipeType))
            Else
                myPipe = New clsPipeTable0
                With CType(myPipe, clsPipeTable0)
                    .setinternalDiameter3(0.1)
                    .setpiperoughness9(0.00001)
                End With
            End If

            Dim internalDiam As Double
            Dim stringdia As String
            ' Metric output multiplies by 1000 with one decimal, so 0.15 gives "150.0". Otherwise
            ' it multiplies by 12 with two decimals, so 0.5 gives "6.00".
            If zdat.myDefaults.isMetric Then
                internalDiam = myPipe.internalDiameter3 * 1000
                stringdia = Format(internalDiam, "######0.0")

            Else
                internalDiam = myPipe.internalDiameter3 * 12
                stringdia = Format(internalDiam, "######0.00")
            End If

            ' The link runs from ds1Node to us2Node, so flow sign follows the drawing direction of
            ' the entity. Length is trimmed to three decimals, and roughness is written with
            ' default formatting.
            mystrings.Add("P" & apipe.pipeNumber & "   " & apipe.ds1Node.epaNETID & "   " & apipe.us2Node.epaNETID & "   " & Trim(Format(apipe.pipeLength, "#####0.000")) & "  " & stringdia & "  " & apipe.pipeGeometry.roughness)
            ' Only the x range matters; it accumulates the smallest and largest roughness over the
            ' exported pipes.
            roughnessRange.checkPt(apipe.pipeGeometry.roughness, 0)
            'check roughness

        Next
        mystring = "Roughness range "
        mystring = mystring & " from " & roughnessRange.xMin & "  " & roughnessRange.xMax
        ' The check uses the same head loss setting written under [OPTIONS]. With roughness 0.5
        ' under "H-W", xMin is below 60, so the user is asked. Any answer but Yes ends the export
        ' with nothing written.
        Select Case exportToEpaNet.cboHeadLoss
            Case "H-W"
                If roughnessRange.xMin < 60 Or roughnessRange.xMax > 300 Then
                    mystring = mystring & "  is outside the recommended range of 110 to 140.  Continue?"
                    Dim result As MsgBoxResult
                    result = MsgBox(mystring, vbYesNo, "Civil Site Design")
                    If result <> vbYes Then
                        Exit Sub

                    End If
                End If
            Case "D-W"
                ' The D-W limits depend on the mUnits text rather than isMetric, which the
                ' diameter conversion above uses.
                If Trim(UCase(zdat.myDefaults.mUnits)) = "METRIC" Then
                    If roughnessRange.xMin < 0.001 Or roughnessRange.xMax > 20 Then
                        mystring = mystring & "  is outside the recommended range of 0.0015 to 10.  Continue?"
                        Dim result As MsgBoxResult
                        result = MsgBox(mystring, vbYesNo, "Civil Site Design")
                        If result <> vbYes Then
                            Exit Sub
                        End If

                    End If
                Else
                    If roughnessRange.xMin < 0.003 Or roughnessRange.xMax > 15 Then
                        mystring = mystring & "  is outside the recommended range of 0.005 to 10.  Continue?"
                        Dim result As MsgBoxResult
                        result = MsgBox(mystring, vbYesNo, "Civil Site Design")
                        If result <> vbYes Then
                            Exit Sub
                        End If
                    End If

                End If
            Case "C-M"
                If roughnessRange.xMin < 0.008 Or roughnessRange.xMax > 0.03 Then
                    mystring = mystring & "  is outside the recommended range of 0.011 to 0.017. Continue?"
                    Dim result As MsgBoxResult
                    result = MsgBox(mystring, vbYesNo, "Civil Site Design")
                    If result <> vbYes Then
                        Exit Sub
                    End If

                End If
        End Select

        mystrings.Add(" ")
        mystrings.Add("[PUMPS]")
        mystrings.Add(";ID              " & vbTab & "Node1           " & vbTab & "Node2           " & vbTab & "Parameters")
        For Each apipe In pipes
            If apipe.pipeGeometry.pType <> pipesEnumNew.epaNETPump Then Continue For
            ' A pump on pipe 7 between nodes J3 and J4 with curve C1 is written as "U7  J3  J4
            ' HEAD C1". The U and C values come from assignEpaNETIDs.
            aLine = apipe.epaNETID & "      "
            aLine = aLine & apipe.ds1Node.epaNETID & "     "
            aLine = aLine & apipe.us2Node.epaNETID & "     "
            aLine = aLine & "HEAD " & apipe.epaNETcurveNumber
            mystrings.Add(aLine)
            curves.Add(";PUMP " & apipe.epaNETID)
            MsgBox("check this")
            ' Each pump's curve is a single point made from its design flow and design head.
            curves.Add(apipe.epaNETcurveNumber & "   " & apipe.epaNETPump.txtdDesignFlow.ToString & "  " & apipe.epaNETPump.txtdDesignHead)
        Next
        mystrings.Add(" ")
        mystrings.Add("[VALVES]")
        mystrings.Add(";ID              " & vbTab & "Node1           " & vbTab & "Node2           " & vbTab & "Diameter    " & vbTab & "Type" & vbTab & "Setting     " & vbTab & "MinorLoss   ")
        For Each apipe In pipes
            If apipe.pipeGeometry.pType <> pipesEnumNew.epaNETValve Then Continue For
            ' Valve IDs are built here from the pipe number; assignEpaNETIDs gives valves no ID.
            aLine = "V" & apipe.pipeNumber & "      "
            aLine = aLine & apipe.ds1Node.epaNETID & "     "
            aLine = aLine & apipe.us2Node.epaNETID & "     "
            aLine = aLine & Format(apipe.epanetValve.txtdValveDiameter, fmt) & "     "
            aLine = aLine & apipe.epanetValve.cboValveType & "     "
            aLine = aLine & Format(apipe.epanetValve.txtdValveSetting, fmt) & "     "
            aLine = aLine & Format(apipe.epanetValve.txtdValueMinorLossCoeff, fmt)
            mystrings.Add(aLine)
        Next
        mystrings.Add(" ")
        mystrings.Add("[CURVES]")
        mystrings.Add(";ID              " & vbTab & "X-Value     " & vbTab & "Y-Value")
        ' Pump curves go under [CURVES] first, and curveLookUp then appends its own curves and,
        ' after a blank line, its patterns.
        mystrings.AddRange(curves)
        curveLookUp.writeToEpaNet(mystrings)

        mystrings.Add(" ")
        curveLookUp.writepatterns(mystrings)

        Dim options As List(Of clsepanetOptions)
        ' Option sections are appended in the order fillOptions builds them.
        options = fillOptions()
        For Each option1 In options
            option1.writeout(mystrings)

        Next

        Dim aXT As clsMaxMinXY
        ' Node extents, adjusted by applyOffset(50), give only the [BACKDROP] dimensions.
        ' [COORDINATES] uses the raw node locations.
        aXT = extents()
        aXT.applyOffset(50)

        mystrings.Add(" ")
        mystrings.Add("[COORDINATES]")
        mystrings.Add(";  Node        X        Y")
        mystrings.Add(";------------------------")
        For Each anode In nodes
            ' Every node is listed, whatever its type, using the IDs assigned at the start of the
            ' export.
            mystrings.Add(anode.epaNETID & "   " & anode.location.x.ToString("G17") & "  " & anode.location.y.ToString("G17"))

        Next

        mystrings.Add(" ")
        mystrings.Add("[BACKDROP]")
        mystrings.Add("DIMENSIONS    " & Format(aXT.xMin, fmt) & " " & Format(aXT.yMin, fmt) & " " & Format(aXT.xMax, fmt) & " " & Format(aXT.yMax, fmt))
        mystrings.Add("UNITS         " & "Meters")
        mystrings.Add("FILE")
        mystrings.Add("OFFSET       0.000     0.000")

        mystrings.Add(" ")
        mystrings.Add("[END]")

        'now output the result
        Dim fileName As String = pbFixed(exportToEpaNet.folderLocation) & exportToEpaNet.filename & ".INP"
        System.IO.File.WriteAllLines(fileName, mystrings.ToArray)
        Dim dquote As String = Chr(34)
        Dim epaNETInputName As String = exportToEpaNet.filename & ".inp"
        Dim epanetOutputName As String = exportToEpaNet.filename & ".out"
        Dim epanetReportName As String = exportToEpaNet.filename & ".rpt"
        Try
            ' Removing the previous output file means an older one cannot be mistaken for this
            ' run's results. Failures, such as a missing file, are ignored.
            My.Computer.FileSystem.DeleteFile(pbFixed(exportToEpaNet.folderLocation) & epanetOutputName)

        Catch ex As Exception

        End Try


        ' The batch file is named from the network Name and the export file name. It runs the
        ' EPANET command line program with the quoted input, report and output paths in that
        ' order.
        Dim batchFileName As String = pbFixed(exportToEpaNet.folderLocation) & Name & "-" & exportToEpaNet.filename & ".bat"
        Dim epaNetExeName As String = "C:\Program Files (x86)\EPANET2\epanet2d.exe"
        Dim batFileContents As String = dquote & epaNetExeName & dquote & " " & dquote & pbFixed(exportToEpaNet.folderLocation) & epaNETInputName & dquote & " " & dquote & pbFixed(exportToEpaNet.folderLocation) & epanetReportName & dquote & " " & dquote & pbFixed(exportToEpaNet.folderLocation) & epanetOutputName & dquote

        System.IO.File.WriteAllText(batchFileName, batFileContents)
        Shell(dquote & batchFileName & dquote, AppWinStyle.MinimizedFocus)
        Exit Sub

    End Sub
    ''' <summary>
    ''' Builds the fixed option sections, each a header plus data lines that writeout emits.
    ''' [REACTIONS] is added twice: first with only its column comment, then with its values. Time
    ''' settings, units and head loss come from exportToEpaNet; everything else is constant.
    ''' </summary>
    Public Function fillOptions() As List(Of clsepanetOptions)
        Dim foundOption As Boolean
        Dim anOption As clsepanetOptions
        Dim options As New List(Of clsepanetOptions)
        anOption = New clsepanetOptions("[REACTIONS]")
        options.Add(anOption)
        anOption.addData(";Type     " & vbTab & "Pipe/Tank       " & vbTab & "Coefficient")
        anOption = New clsepanetOptions("[CONTROLS]")
        options.Add(anOption)
        anOption = New clsepanetOptions("[RULES]")
        options.Add(anOption)
        anOption = New clsepanetOptions("[ENERGY]")
        options.Add(anOption)
        anOption.addData("Global Efficiency  " & vbTab & "75")
        anOption.addData("Global Price       " & vbTab & "0")
        anOption.addData("Demand Charge      " & vbTab & "0")
        anOption = New clsepanetOptions("[EMITTERS]")
        options.Add(anOption)
        anOption.addData(";Junction        " & vbTab & "Coefficient")
        anOption = New clsepanetOptions("[QUALITY]")
        options.Add(anOption)
        anOption.addData(";Node            " & vbTab & "InitQual")
        anOption = New clsepanetOptions("[SOURCES]")
        options.Add(anOption)
        anOption.addData(";Node            " & vbTab & "Type        " & vbTab & "Quality     " & vbTab & "Pattern")
        anOption = New clsepanetOptions("[REACTIONS]")
        options.Add(anOption)
        anOption.addData("Order Bulk            " & vbTab & "1")
        anOption.addData("Order Tank            " & vbTab & "1")
        anOption.addData("Order Wall            " & vbTab & "1")
        anOption.addData("Global Bulk           " & vbTab & "0")
        anOption.addData("Global Wall           " & vbTab & "0")
        anOption.addData("Limiting Potential    " & vbTab & "0")
        anOption.addData("Roughness Correlation " & vbTab & "0")
        anOption = New clsepanetOptions("[MIXING]")
        options.Add(anOption)
        anOption.addData(";Tank            " & vbTab & "Model")
        anOption = New clsepanetOptions("[TIMES]")
        options.Add(anOption)
        anOption.addData(" Duration          " & exportToEpaNet.cboDuration1)
        anOption.addData("Hydraulic Timestep " & vbTab & exportToEpaNet.cboHydraulic2)
        anOption.addData("Quality Timestep    0:05 ")
        anOption.addData("Rule Timestep       " & exportToEpaNet.cboRule3)
        anOption.addData("Pattern Timestep   " & exportToEpaNet.cboPattern4)
        anOption.addData("Pattern Start      " & exportToEpaNet.cboPatternStart5)
        anOption.addData(" Report Timestep   " & exportToEpaNet.cboReport6)
        anOption.addData(" Report Start      " & exportToEpaNet.cboReportStart7)
        anOption.addData("Start ClockTime    " & vbTab & "12 am")
        anOption.addData(" Statistic         " & vbTab & "None")
        anOption = New clsepanetOptions("[REPORT]")
        options.Add(anOption)
        anOption.addData("Status             " & vbTab & "FULL")
        anOption.addData("Summary            " & vbTab & "FULL")
        anOption.addData(" NODES                  ALL")
        anOption.addData("LINKS                  ALL")
        anOption.addData("Page               " & vbTab & "0")
        anOption = New clsepanetOptions("[OPTIONS]")
        options.Add(anOption)
        anOption.addData("Units              " & vbTab & exportToEpaNet.cboUnits)
        anOption.addData("Headloss           " & vbTab & exportToEpaNet.cboHeadLoss)
        anOption.addData("Specific Gravity   " & vbTab & "1")
        anOption.addData("Viscosity          " & vbTab & "1")
        anOption.addData("Trials             " & vbTab & "40")
        anOption.addData("Accuracy           " & vbTab & "0.001")
        anOption.addData("CHECKFREQ          " & vbTab & "2")
        anOption.addData("MAXCHECK           " & vbTab & "10")
        anOption.addData("DAMPLIMIT          " & vbTab & "0")
        anOption.addData("Unbalanced         " & vbTab & "Continue 10")
        anOption.addData("Pattern            " & vbTab & "1")
        anOption.addData("Demand Multiplier  " & vbTab & "1.0")
        anOption.addData(" Emitter Exponent   " & vbTab & "0.5")
        anOption.addData("Quality            " & vbTab & "None mg/L")
        anOption.addData("Diffusivity        " & vbTab & "1")
        anOption.addData("Tolerance          " & vbTab & "0.01")

        Return options
    End Function
    ''' <summary>
    ''' Minimum and maximum of the node locations only. Pipe bulges and arcs are not included.
    ''' </summary>
    Public Function extents() As clsMaxMinXY
        Dim xt As New clsMaxMinXY
        For Each anode In nodes
            xt.checkPt(anode.location.x, anode.location.y)
        Next
        Return xt
    End Function
    ''' <summary>
    ''' Junctions and unassigned nodes get J, tanks T and reservoirs R, followed by the node number. Nodes of any other
    ''' type keep whatever ID they already had. Curve numbers restart at 1 on every export because
    ''' the list is replaced.
    ''' </summary>
    Public Sub assignEpaNETIDs()
        curveNumbers = New List(Of Integer)
        For Each anode In nodes
            If anode.epaNetStuff.jType = epaNetJunctionType.junction Or anode.epaNetStuff.jType = epaNetJunctionType.unassigned Then
                anode.epaNETID = "J" & anode.nodeNumber
            ElseIf anode.epaNetStuff.jType = epaNetJunctionType.tank Then
                anode.epaNETID = "T" & anode.nodeNumber
            ElseIf anode.epaNetStuff.jType = epaNetJunctionType.reservoir Then
                anode.epaNETID = "R" & anode.nodeNumber
            End If
        Next
        Dim curvenumber As Integer

        For Each apipe In pipes
            If apipe.pipeGeometry.pType = pipesEnumNew.epaNETPump Then
                apipe.epaNETID = "U" & apipe.pipeNumber
                ' On a fresh list, successive pumps receive 1, 2, 3 and so get curve IDs C1, C2,
                ' C3. Pipes that are not pumps get no epaNETID here.
                curvenumber = getNextCurveNumber(curveNumbers)
                apipe.epaNETcurveNumber = "C" & curvenumber
            Else

            End If
        Next

    End Sub
    ''' <summary>
    ''' Returns the smallest number from 1 to 999 not yet in the list and records it, so {1, 2, 4}
    ''' yields 3. When all 999 are taken it returns 999 without recording it.
    ''' </summary>
    Public Function getNextCurveNumber(curveNumbers As List(Of Integer)) As Integer
        For i As Integer = 1 To 999
            If curveNumbers.Contains(i) Then Continue For
            curveNumbers.Add(i)
            Return i
        Next
        Return 999
    End Function

    ''' <summary>
    ''' Samples node elevations from a surface. It stops when findSurface returns 0, and a node
    ''' whose height lookup throws keeps its previous elevation. Afterwards, any pipe invert level
    ''' below -999999 is set to the elevation of the node at that end, so inverts follow the updated
    ''' node levels.
    ''' </summary>
    Public Sub applylevelstopitsUnused()
        Dim mysurfaces As clsMySurfaces
        mysurfaces = zdat.mysurface
        Dim surfaceno As Integer
        Dim z As String = ""
        surfaceno = mysurfaces.findSurface(z)
        If surfaceno = 0 Then
            Exit Sub
        End If
        For Each pit In nodes
            Dim elev As Double
            Try
                elev = zdat.mysurface.getHeight(surfaceno, pit.location.x, pit.location.y)
                pit.levels.elevationz = elev
            Catch ex As Exception

            End Try

        Next

        For Each apipe In pipes
            If apipe.dsLevels1.invertLevel < -999999 Then
                apipe.dsLevels1.invertLevel = apipe.ds1Node.levels.elevationz
            End If
            If apipe.usLevels2.invertLevel < -999999 Then
                apipe.usLevels2.invertLevel = apipe.us2Node.levels.elevationz
            End If
        Next
    End Sub
#Region "clash"
    ''' <summary>
    ''' Wraps every pipe in a clsWaterClashBasicPipe sized with maxradius and adds the wrapper to
    ''' both pipelist and the RTree. The tree entry uses the wrapper's boxMaxMin rectangle, which is
    ''' also stored in rect, so the caller can reach the same wrapper from a spatial query or from
    ''' the list.
    ''' </summary>
    Public Sub addpipesToBoundingBox(bb As torriRia.myBoundingBox.RTree(Of clsWaterClashBasicPipe), pipelist As List(Of clsWaterClashBasicPipe), maxradius As Double)
        Dim apipe As clsWaterClashBasicPipe
        Dim arect As myBoundingBox.Rectangle
        For Each apipe1 In pipes
            apipe = New clsWaterClashBasicPipe

            apipe.addPipe(apipe1, maxradius)
            pipelist.Add(apipe)

            arect = New myBoundingBox.Rectangle(apipe.boxMaxMin.xmin, apipe.boxMaxMin.ymin, apipe.boxMaxMin.xMax, apipe.boxMaxMin.ymax)
            apipe.rect = arect
            bb.Add(arect, apipe)

        Next

    End Sub
#End Region
End Class
