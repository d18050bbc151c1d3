' Keeps the list of drain networks together with one shared set of default network settings, and
' saves both to a NetworkData.txt index file. The file starts with a record of type 1 holding the
' defaults, followed by one record of type 2 per network whose first field is that network's GUID.
' Reading the file rebuilds every network from its GUID, and deleting a network moves its GUID
' folder into a Deleted folder and rewrites the index. Lookups search the list by name, layer,
' GUID, number, object handle or nearest point, and the redraw routines draw each network before
' refreshing the drawing once. With Option Compare Text, string = comparisons here ignore case.
Option Compare Text
Imports Teigha.Geometry

Public Class clsDrainNetwork2
    ''' <summary>
    ''' Networks are saved in list order and reloaded in file order, so the order survives a save
    ''' and reload.
    ''' </summary>
    Public networks As New List(Of clsDrainNetwork1)

    ''' <summary>
    ''' Saving writes these entries in list order and breakString reads them back by position, so
    ''' inserting or reordering entries shifts every saved value after that point.
    ''' </summary>
    Public defaultNetworksSettings As List(Of clsDataStorage)

#Region "network defaults"

    ''' <summary>
    ''' Chooses whether pipeFolderName points at the common folder (True) or the drawing data folder
    ''' (False); readNetworkData sets it for a moment to check the common file.
    ''' </summary>
    Public isGlobal As Boolean
    ''' <summary>
    ''' Counts the networks whose trimmed name matches, ignoring case; for example "Main " and
    ''' "MAIN" both count, and 0 means the name is free.
    ''' </summary>
    Public Function checkname(newname As String) As Integer
        newname = Trim(UCase(newname))
        Dim count As Integer = 0
        For Each item As clsDrainNetwork1 In networks
            If Trim(UCase(item.txtsNetworkName.text)) = newname Then
                count = count + 1
            End If
        Next
        checkname = count
    End Function
    ''' <summary>
    ''' Its control name "z" is skipped by findData, so copying defaults into a new network never
    ''' overwrites the counter; it is the first entry added in New, so it is always the first saved
    ''' field.
    ''' </summary>
    Public networkCounter As New clsDataStorage("z", "", controltype.nonformItem)
    Public Sub assignPipeSize()

        For Each anetwork As clsDrainNetwork1 In networks
            anetwork.assignPipeClassAndSize
        Next
    End Sub
    Public Sub fillcombo(cbo As ComboBox)
        cbo.Items.Clear()
        For Each anetwork As clsDrainNetwork1 In networks
            cbo.Items.Add(anetwork.txtsNetworkName)
        Next
    End Sub
    ''' <summary>
    ''' While scanning, any pipe with no actualPipe is resolved from the pipe tables, falling back
    ''' to getAnyPipe; the scan stops at the first pipe whose family matches, so pipes after it are
    ''' left unresolved.
    ''' </summary>
    Public Function useclass(classname As String) As Boolean
        For Each anetwork As clsDrainNetwork1 In networks
            For Each apipe As clsDrainPipes In anetwork.pipes
                If apipe.actualPipe Is Nothing Then
                    apipe.actualPipe = drawingData.pipeTables.returnactualPipe(apipe.pipeFamily, apipe.pipeSize)
                    If apipe.actualPipe Is Nothing Then
                        drawingData.pipeTables.getAnyPipe(apipe)
                    End If
                End If

                If Trim(UCase(apipe.pipeFamily)) = Trim(UCase(classname)) Then
                    Return True
                End If
            Next
        Next
        useclass = False
    End Function
    ''' <summary>
    ''' The add order here fixes the field order of the saved defaults record; networkNumber,
    ''' networkGUID, cboNetworkType and txtsNetworkName are not added, so makeCOunterString does not
    ''' save them.
    ''' </summary>
    Public Sub New()

        defaultNetworksSettings = New List(Of clsDataStorage)

        defaultNetworksSettings.Add(networkCounter)
        defaultNetworksSettings.Add(cboDesignSUrface)
        defaultNetworksSettings.Add(cboExistingSUrface)
        defaultNetworksSettings.Add(cboLocation)
        defaultNetworksSettings.Add(cboDefaultClass)
        defaultNetworksSettings.Add(cboDefaultSize)
        defaultNetworksSettings.Add(cboReturnPeriodMajor)
        defaultNetworksSettings.Add(cboReturnPeriodMinor)
        defaultNetworksSettings.Add(chkUseClass)
        defaultNetworksSettings.Add(chkUseName)
        defaultNetworksSettings.Add(chkDrawSimple)
        defaultNetworksSettings.Add(txtdMinimumSlopePercen)
        defaultNetworksSettings.Add(txtdMinDropm)
        defaultNetworksSettings.Add(txtdSumpm)
        defaultNetworksSettings.Add(chkNumberNodes)
        defaultNetworksSettings.Add(chkPipes)
        defaultNetworksSettings.Add(cboDrawingLayer)
        defaultNetworksSettings.Add(txtdNodeSize)
        defaultNetworksSettings.Add(cboNodeStyle)
        defaultNetworksSettings.Add(txtdPipeSize)
        defaultNetworksSettings.Add(cboPipeStyle)
        defaultNetworksSettings.Add(cbo_CATCH_Layer)
        defaultNetworksSettings.Add(cbo_CATCH_Marker)
        defaultNetworksSettings.Add(chkpipeclass)
        defaultNetworksSettings.Add(chknetworkname)
    End Sub
    ''' <summary>
    ''' Copies the shared defaults into a newly made network's settings, one item at a time through
    ''' findData.
    ''' </summary>
    Public Sub updateDefaultsWHenNewNetwrokMade(newstuff As List(Of clsDataStorage))
        For Each anitem As clsDataStorage In newstuff
            findData(anitem)
        Next
    End Sub
    ''' <summary>
    ''' Finds defaults with the same trimmed control name, ignoring case, and copies their text into
    ''' the given item; if several defaults match, the last one wins, and an item with no match
    ''' keeps its value.
    ''' </summary>
    Public Sub findData(anitem As clsDataStorage)
        Dim target As String = Trim(UCase(anitem.controlName))
        Dim s As String
        If target = "Z" Then
            Return
        End If
        For Each aitem As clsDataStorage In defaultNetworksSettings
            s = Trim(UCase(aitem.controlName))
            If s = target Then
                anitem.setTextAndCompute(aitem.text, 0.0)
            End If
        Next
    End Sub
    ''' <summary>
    ''' On Error Resume Next makes a failed or keyword-answered GetPoint set Err instead of
    ''' throwing; a description containing "KEYWORD" opens the selection dialog limited to
    ''' specifiedtype, any other error returns Nothing, and a picked point returns the network
    ''' owning the nearest pipe.
    ''' </summary>
    Public Function getNetwork(prompt As String, specifiedtype As modEnums.pipesEnumNew, tolerance As Double) As clsDrainNetwork1

        Dim prompter As String = vbCrLf

        Err.Clear()

        On Error Resume Next

        prompter = prompt

        Dim pt As Point3d = clsACW.GetPoint(prompter)

        gPb.selectedpoint = pt

        Dim network As clsDrainNetwork1

        Dim pipe2 As clsDrainPipes

        If Err.Number <> 0 Then

            If InStr(UCase(Err.Description), "KEYWORD") = 0 Then

                getNetwork = Nothing

                Exit Function

            End If

            ' Normal exception handling is restored here, so errors raised by the dialog or the
            ' name lookup propagate to the caller.
            On Error GoTo 0

            Dim frm As New frmDrainSelectNetwork

            frm.specifiedtype = specifiedtype

            If Bricscad.ApplicationServices.Application.ShowModalDialog(frm) Then

                getNetwork = ytestRoutineMod1.drawingData.pipenetworks.returnNetworkByName(frm.networkName)

            Else

                getNetwork = Nothing

            End If

        Else
            ' findPipeAndNetwork applies no distance limit, so a point far from every pipe still
            ' returns a network whenever any network has a pipe.
            If findPipeAndNetwork(pt, pipe2, network) Then

                getNetwork = network

            Else
                getNetwork = Nothing
            End If

        End If

    End Function

    ''' <summary>
    ''' Moves the network's folder baseFolder\&lt;guid&gt; into the Deleted folder's &lt;guid&gt;
    ''' subfolder, clears its pits from the screen, drops it from the list and rewrites the index so
    ''' it is not reloaded; if the move throws, the list and index stay unchanged.
    ''' </summary>
    Public Sub delete(network As clsDrainNetwork1)

        Dim guid As String

        Dim deletefoldername As String

        Dim basepath As String = pbFixed(baseFolder())

        'now check for a deleted folder
        deletefoldername = pbFixed(basepath & "Deleted")
        ' CreateDirectory does nothing when the folder already exists, so repeated deletes can
        ' reuse the Deleted folder.
        My.Computer.FileSystem.CreateDirectory(deletefoldername)

        guid = network.networkGUID.text
        deletefoldername = pbFixed(deletefoldername & guid)
        My.Computer.FileSystem.CreateDirectory(deletefoldername)


        Dim fromdirectory As String = pbFixed(pbFixed(baseFolder()) & network.networkGUID.text)
        My.Computer.FileSystem.MoveDirectory(fromdirectory, deletefoldername)
        network.deletepitsonscreen()
        networks.Remove(network)
        savenetworkData()


    End Sub
#End Region

#Region "new network"
    Public Function trialNetwork(existingnetwork As clsDrainNetwork1, layer As String, handle As String, pickedpoint As Point3d, existpipes As List(Of clsLinePipe)) As Boolean

    End Function
#End Region

#Region "drawing"



    Public Sub redrawpIPES()
        For Each anetwork As clsDrainNetwork1 In networks

            anetwork.drawNodesAndPipes(False)
        Next

        ' The drawing is refreshed once, after all networks are drawn, rather than once per
        ' network.
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

    End Sub
    Public Sub redrawpolyline()
        For Each anetwork As clsDrainNetwork1 In networks

            anetwork.drawNodesAndPipes(False)
        Next

        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
    End Sub

#End Region
#Region "searches"

    ''' <summary>
    ''' Returns the first network whose trimmed layer matches, ignoring case; when nothing matches
    ''' the ByRef network is left as passed in.
    ''' </summary>
    Public Function layerIsNetwork(layer As String, ByRef network As clsDrainNetwork1) As Boolean
        layer = Trim(UCase(layer))
        For Each anetwork As clsDrainNetwork1 In networks
            If Trim(UCase(anetwork.layer)) = layer Then
                network = anetwork
                Return True
            End If
        Next
        Return False
    End Function
    Public Sub draw()


        For Each network As clsDrainNetwork1 In networks

            network.drawNodesAndPipes(False)

        Next

        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
    End Sub
    ''' <summary>
    ''' Returns the first network that reports the handle through containshandle; foundnetwork is
    ''' untouched on False.
    ''' </summary>
    Public Function objectInNetwork(objecthandle As String, ByRef foundnetwork As clsDrainNetwork1) As Boolean

        For Each network As clsDrainNetwork1 In networks
            If network.containshandle(objecthandle) Then
                foundnetwork = network
                Return True

            End If

        Next
        Return False
    End Function
    ''' <summary>
    ''' Adds one to the stored counter, for example "7" gives 8, stores the new value and saves the
    ''' index straight away so the number is not reissued after a reload.
    ''' </summary>
    Public Function getnextnetworkNo() As Integer
        getnextnetworkNo = Val(networkCounter.text) + 1
        networkCounter.text = getnextnetworkNo
        savenetworkData()
    End Function
    Public Function returnNetworkByName(name As String) As clsDrainNetwork1
        name = Trim(UCase(name))
        For Each pp As clsDrainNetwork1 In networks
            If Trim(UCase(pp.txtsNetworkName.text)) = name Then
                Return pp
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Network folders named by GUID live here; unlike pipeFolderName, this always uses the data
    ''' folder whatever isGlobal says, and it creates the folder if needed.
    ''' </summary>
    Public Function baseFolder() As String
        Dim folder As String

        folder = pbFixed(zdat.filePaths.datafolder) & "PIPES\"
        My.Computer.FileSystem.CreateDirectory(folder)
        Return folder
    End Function
    ''' <summary>
    ''' Returns the full path of NetworkData.txt, not a folder, creating the PIPES folder under the
    ''' chosen root first.
    ''' </summary>
    Public Function pipeFolderName() As String

        Dim folder As String
        Dim fn As String

        If isGlobal = False Then
            folder = pbFixed(zdat.filePaths.datafolder) & "PIPES\"
            My.Computer.FileSystem.CreateDirectory(folder)
            fn = pbFixed(folder) & "NetworkData.txt"
        Else
            folder = pbFixed(zdat.filePaths.commonFolder) & "PIPES\"
            My.Computer.FileSystem.CreateDirectory(folder)
            fn = pbFixed(folder) & "NetworkData.txt"
        End If
        Return fn
    End Function
    ''' <summary>
    ''' Replaces the whole index file with the defaults record followed by one record per network
    ''' from saveGUIDforNetworks, in list order.
    ''' </summary>
    Public Sub savenetworkData()

        Dim ss As New List(Of String)

        ss.Add(makeCOunterString)

        For Each apit As clsDrainNetwork1 In networks
            ss.Add(apit.saveGUIDforNetworks())
        Next


        IO.File.WriteAllLines(pipeFolderName(), ss.ToArray)


    End Sub

#End Region
#Region "save and read"
    Public cboDesignSUrface As New clsDataStorage("cboDesignSurface", "", controltype.combo)
    Public cboExistingSUrface As New clsDataStorage("cboExistingSUrface", "", controltype.combo)
    Public cboLocation As New clsDataStorage("cboLocation", "", controltype.combo)
    Public cboDefaultClass As New clsDataStorage("cboDefaultClass", "", controltype.combo)
    Public cboDefaultSize As New clsDataStorage("cboDefaultSize", "", controltype.combo)
    Public cboReturnPeriodMajor As New clsDataStorage("cboReturnPeriodMajor", "", controltype.combo)
    Public cboReturnPeriodMinor As New clsDataStorage("cboReturnPeriodMinor", "", controltype.combo)
    Public chkUseClass As New clsDataStorage("chkUseClass", "", controltype.check)
    Public chkUseName As New clsDataStorage("chkUseName", "", controltype.check)
    Public chkDrawSimple As New clsDataStorage("chkDrawSimple", "", controltype.check)
    Public networkNumber As clsDataStorage
    Public networkGUID As clsDataStorage

    Public txtdMinimumSlopePercen As New clsDataStorage("txtdMinimumSlopePercen", "", controltype.textbox)
    Public txtdMinDropm As New clsDataStorage("txtdMinDropm", "", controltype.textbox)
    Public txtdSumpm As New clsDataStorage("txtdSumpm", "", controltype.textbox)
    Public chkNumberNodes As New clsDataStorage("chkNumberNodes", "", controltype.check)
    Public chkPipes As New clsDataStorage("chkPipes", "", controltype.check)
    Public cboDrawingLayer As New clsDataStorage("cboDrawingLayer", "", controltype.combo)
    Public txtdNodeSize As New clsDataStorage("txtdNodeSize", "", controltype.textbox)
    Public cboNodeStyle As New clsDataStorage("cboNodeStyle", "", controltype.combo)
    Public txtdPipeSize As New clsDataStorage("txtdPipeSize", "", controltype.textbox)
    Public cboPipeStyle As New clsDataStorage("cboPipeStyle", "", controltype.combo)
    Public cbo_CATCH_Layer As New clsDataStorage("cbo_CATCH_Layer", "", controltype.combo)
    Public cbo_CATCH_Marker As New clsDataStorage("cbo_CATCH_Marker", "", controltype.combo)

    Public chkpipeclass As New clsDataStorage("chkpipeclass", "", controltype.check)
    Public chknetworkname As New clsDataStorage("chknetworkname", "", controltype.check)
    Public cboNetworkType As New clsDataStorage("cboNetworkType", "", controltype.combo)
    Public txtsNetworkName As New clsDataStorage("txtsNetworkName", "", controltype.textbox)
    Public Function makeCOunterString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append(1)
        sb.Append("/*\")
        For Each adat As clsDataStorage In defaultNetworksSettings
            If adat.useValue Then
                appendItem(sb, adat.Value.ToString("G17"))
            Else
                appendItem(sb, adat.text)
            End If
        Next
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Assigns "|" fields to defaults by position; if the record is short, for example 20 fields
    ''' against 25 settings, the last 5 keep their current values, and extra fields are ignored.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim zz() As String = Split(data, "|")
        Dim item As clsDataStorage
        For n As Integer = 0 To defaultNetworksSettings.Count - 1
            item = defaultNetworksSettings(n)
            If n <= UBound(zz) Then
                defaultNetworksSettings(n).textProp = zz(n)

                ' Numeric settings are parsed with myUVal; the others have their value worked out
                ' from the text through computeVal.
                If item.useValue = True Then
                    item.Value = myUVal(zz(n))
                Else
                    defaultNetworksSettings(n).computeVal(0)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' If the local index is missing, a common index, when present, is copied into the local file
    ''' and then read; the network list is cleared only once an index file is known to exist.
    ''' </summary>
    Public Sub readNetworkData()
        Dim filecontents() As String
        Dim filecontents2() As String
        Dim filecontents3() As String
        Dim adrainnet As clsDrainNetwork1
        Dim typ As Double
        If PBFileExists(pipeFolderName) = False Then
            If isGlobal = False Then
                ' Switching isGlobal makes pipeFolderName return the common file; it is reset to
                ' False on both branches so later saves go to the local file.
                isGlobal = True

                If PBFileExists(pipeFolderName) Then
                    filecontents = IO.File.ReadAllLines(pipeFolderName())
                    isGlobal = False
                    IO.File.WriteAllLines(pipeFolderName, filecontents)
                Else
                    isGlobal = False
                    Exit Sub
                End If
            End If
        End If
        If PBFileExists(pipeFolderName) = False Then Exit Sub
        filecontents = IO.File.ReadAllLines(pipeFolderName())
        networks.Clear()
        For Each line As String In filecontents
            If Trim(line) <> "" Then
                filecontents2 = Split(line, "/*\")

                filecontents3 = Split(filecontents2(0), "-")

                typ = Val(filecontents3(0))

                ' Records of any other type, including the type 3 records made by
                ' clsNetworkCOunters, are skipped here.
                Select Case typ
                    Case 1

                        breakString(filecontents2(1))
                    Case 2
                        adrainnet = New clsDrainNetwork1


                        filecontents3 = Split(filecontents2(1), "|")

                        ' The GUID is set before read() is called, so read() runs with the GUID
                        ' already assigned.
                        adrainnet.networkGUID.text = filecontents3(0)

                        adrainnet.read()

                        networks.Add(adrainnet)


                End Select
            End If
        Next

    End Sub
#End Region

#Region "network munlsOpBj"
    ''' <summary>
    ''' Tracks the smallest distance over all networks, but records a network only when that new
    ''' minimum is also below tolerance; with tolerance 1 and distances 3 then 0.5 the second
    ''' network is returned, and if no distance is below 1 the result is Nothing.
    ''' </summary>
    Public Function findNetwork(point As Point3d, tolerance As Double) As clsDrainNetwork1
        Dim mindist As Double = 10 ^ 30
        Dim nearestNetwork As clsDrainNetwork1 = Nothing
        Dim dist As Double
        For Each anetwork As clsDrainNetwork1 In networks
            dist = anetwork.nearestDist(point)
            If dist < mindist Then
                mindist = dist
                If dist < tolerance Then
                    nearestNetwork = anetwork
                End If
            End If
        Next
        Return nearestNetwork
    End Function
    ''' <summary>
    ''' Returns True when any network reports a nearest pipe; because the test is a strict &lt;, a
    ''' tie keeps the earlier network; with no pipes both ByRef outputs are set to Nothing.
    ''' </summary>
    Public Function findPipeAndNetwork(point As Point3d, ByRef pipe As clsDrainPipes, ByRef network As clsDrainNetwork1) As Boolean
        Dim mindist As Double = 10 ^ 30
        Dim nearestNetwork As clsDrainNetwork1 = Nothing
        Dim nearestpipe As clsDrainPipes
        Dim dist As Double
        Dim newpipe As clsDrainPipes
        findPipeAndNetwork = False
        For Each anetwork As clsDrainNetwork1 In networks
            If anetwork.nearestPipe(point, dist, newpipe) Then
                If dist < mindist Then
                    mindist = dist
                    nearestpipe = newpipe
                    nearestNetwork = anetwork
                    findPipeAndNetwork = True
                End If
            End If

        Next
        pipe = nearestpipe
        network = nearestNetwork

    End Function
    ''' <summary>
    ''' Works the same way as findPipeAndNetwork but for pits; note that nearestPit takes the pit
    ''' before the distance.
    ''' </summary>
    Public Function findPitAndNetwork(point As Point3d, ByRef pit As clsDrainPits, ByRef network As clsDrainNetwork1) As Boolean
        Dim mindist As Double = 10 ^ 30
        Dim nearestNetwork As clsDrainNetwork1 = Nothing
        Dim nearestpipe As clsDrainPits
        Dim dist As Double
        Dim newpipe As clsDrainPits
        findPitAndNetwork = False
        For Each anetwork As clsDrainNetwork1 In networks
            If anetwork.nearestPit(point, newpipe, dist) Then
                If dist < mindist Then
                    mindist = dist
                    nearestpipe = newpipe
                    nearestNetwork = anetwork
                    findPitAndNetwork = True
                End If
            End If

        Next
        pit = nearestpipe
        network = nearestNetwork

    End Function

    ''' <summary>
    ''' The stored number text is compared with the integer, so text "3" matches networkID 3; the
    ''' first match is returned.
    ''' </summary>
    Public Function findNetworkByNumnber(networkID As Integer) As clsDrainNetwork1
        For Each ppmn As clsDrainNetwork1 In networks
            If ppmn.networkNumber.text = networkID Then
                Return ppmn
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Matches the trimmed GUID, ignoring case; returns Nothing when no network has it.
    ''' </summary>
    Public Function findNetworkByGUID(guid As String) As clsDrainNetwork1
        guid = Trim(UCase(guid))
        For Each aNetwork As clsDrainNetwork1 In networks
            If Trim(UCase(aNetwork.networkGUID.text)) = guid Then
                Return aNetwork
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the first network on the layer, ignoring case and surrounding spaces.
    ''' </summary>
    Public Function findNetworkByLayer(layer As String) As clsDrainNetwork1
        For Each anetwork As clsDrainNetwork1 In networks
            If Trim(UCase(anetwork.layer)) = Trim(UCase(layer)) Then
                Return anetwork
            End If
        Next
        Return Nothing
    End Function
#End Region

End Class


Public Class clsNetworkCOunters

    Public pitcounter As Integer
    Public pipecounter As Integer
    Public pumpcounter As Integer
    Public tankcounter As Integer
    Public reservoircounter As Integer
    Public catchmentCounter As Integer


    Public Function makestring() As String


        Dim sb As New System.Text.StringBuilder
        ' Record type 3 marks a counters record, as opposed to the type 1 defaults and type 2
        ' network records.
        sb.Append(3)
        sb.Append("/*\")
        appendItem(sb, pitcounter)
        appendItem(sb, pipecounter)
        appendItem(sb, pumpcounter)
        appendItem(sb, tankcounter)
        appendItem(sb, reservoircounter)
        appendItem(sb, catchmentCounter)

        Return sb.ToString
    End Function
    Public Sub breakstring(data As String)
        Dim zz() As String = Split(data, "|")
        pitcounter = Val(zz(0))
        pipecounter = Val(zz(1))
        pumpcounter = Val(zz(2))
        tankcounter = Val(zz(3))
        reservoircounter = Val(zz(4))
        catchmentCounter = Val(zz(5))

    End Sub


End Class
