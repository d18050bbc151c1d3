' Manages the set of component branching networks, each stored as a GUID-named subfolder under a
' PIPES folder in the data folder. The constructor loads every GUID folder into networks, then
' loads pipe settings from NPSettings.txt. Lookups scan networks in list order and return either
' the first match or the nearest result. locateConnections links other networks' downstream pipes
' onto pipes of the current network, and delete moves a network's folder aside before dropping it
' from the list. Option Compare Text makes every string = comparison in this file
' case-insensitive.
Option Compare Text
Imports Teigha.Geometry

Public Class clsDrainBranchingNetwork2NOGOOD
    ''' <summary>
    ''' Replaced with a fresh list by readNetworks, so references held from before a reload go
    ''' stale.
    ''' </summary>
    Public networks As New List(Of clsDrainBranchingNetwork1NOGOOD) 'component networks
    Public npPipeSettings As clsNPDefaults
    ''' <summary>
    ''' Moves the folder to Deleted\&lt;GUID&gt; under the base folder rather than erasing it,
    ''' creating each level first. The network leaves the list only after the move returns, so a
    ''' failed move leaves the list unchanged.
    ''' </summary>
    Public Sub delete(selectedNetwork As clsDrainBranchingNetwork1NOGOOD)
        Dim newfolder As String = pbFixed(baseFolder())
        newfolder = pbFixed(newfolder & "Deleted")
        My.Computer.FileSystem.CreateDirectory(newfolder)
        newfolder = pbFixed(newfolder & selectedNetwork.networkGUID)
        My.Computer.FileSystem.CreateDirectory(newfolder)
        Dim subfolder As String = selectedNetwork.networkFolder()
        My.Computer.FileSystem.MoveDirectory(subfolder, newfolder)
        networks.Remove(selectedNetwork)
    End Sub
    Public Function baseFolder() As String
        Dim bf As String = pbFixed(zdat.filePaths.datafolder) & "PIPES\"
        My.Computer.FileSystem.CreateDirectory(bf)
        Return bf
    End Function
    ''' <summary>
    ''' Asks each network for its nearest pipe and keeps the smallest distance; for example,
    ''' distances 4.2 then 1.5 pick the second network. The comparison is strict &lt;, so ties keep
    ''' the earlier network. If no network finds a pipe, it returns Nothing, returnDist comes back
    ''' as 1.0E+30 and pipeNetwork is left as passed in.
    ''' </summary>
    Public Function findPipe(pt As Point3d, ByRef pipeNetwork As clsDrainBranchingNetwork1NOGOOD, ByRef returnDist As Double) As clsDrainPipeOnBranch
        Dim minptDist As Double = 1.0E+30
        Dim thisptDist As Double
        Dim nearestPipe As clsDrainPipeOnBranch = Nothing
        Dim thispipe As clsDrainPipeOnBranch
        For Each network In networks
            thispipe = network.findpipe(pt, thisptDist)
            If Not thispipe Is Nothing Then
                If thisptDist < minptDist Then
                    minptDist = thisptDist
                    nearestPipe = thispipe
                    pipeNetwork = network
                End If
            End If
        Next
        returnDist = minptDist
        Return nearestPipe
    End Function
    ''' <summary>
    ''' For every other network, takes its first pit and checks each branch of the current network
    ''' for a pipe within tolerance of it. A hit records a connection to that network's downstream
    ''' pipe. One network can attach to several branches if its first pit is near more than one.
    ''' </summary>
    Public Sub locateConnections(currentnetwork As clsDrainBranchingNetwork1NOGOOD)
        Dim thispipe As clsDrainPipeOnBranch
        Dim thisConnection As clsConnections
        Dim connchainage As Double
        'clear out any connected pipes
        currentnetwork.clearPipeConnections()
        Dim dfs As clsDefaultValues = zdat.myDefaults
        Dim tolerance As Double = dfs.defaultDub(0.3, 1)
        For Each network In networks
            If network IsNot currentnetwork Then
                Dim nfp As clsDrainPitOnBranch = network.returnFirstPit
                For Each branch In currentnetwork.branches
                    thispipe = branch.findPipe(nfp.x, nfp.y, tolerance, connchainage)
                    If Not thispipe Is Nothing Then
                        'link current pipe FROM new network
                        thisConnection = New clsConnections
                        thisConnection.pipe = network.dspipe
                        thisConnection.chainage = connchainage
                        ' The offset along the host pipe from its downstream end: a chainage of
                        ' 125.0 on a pipe whose downstream chainage is 120.0 gives 5.0.
                        thisConnection.distanceFromDS = connchainage - thispipe.dsChainageOnBranch1
                        thispipe.connections.Add(thisConnection)
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Picks the network whose returnnearestPt distance is smallest, and outputs that network's
    ''' nearest point and pit. With an empty list it returns Nothing, sets nearpt to Nothing and
    ''' leaves dnearestPit untouched.
    ''' </summary>
    Public Function findNetwork(pt As Point3d, ByRef nearpt As clsXYPoint, ByRef dnearestPit As clsDrainPitOnBranch) As clsDrainBranchingNetwork1NOGOOD
        Dim minptDist As Double = 1.0E+30
        Dim thisptDist As Double
        Dim thispt, newPT As clsXYPoint
        Dim thispit As clsDrainPitOnBranch
        Dim nearestnetwork As clsDrainBranchingNetwork1NOGOOD = Nothing
        For Each network In networks
            thisptDist = network.returnnearestPt(pt, thispt, thispit)
            If thisptDist < minptDist Then
                minptDist = thisptDist
                newPT = thispt
                nearestnetwork = network
                dnearestPit = thispit
            End If
        Next
        nearpt = newPT
        Return nearestnetwork
    End Function
    Public Sub dumpData()
        For Each network In networks
            network.dumpData(True)
        Next
    End Sub
    Public Sub draw()
        For Each network In networks
            network.drawPitsOnScreen(False)
        Next
        ' The screen is refreshed once, after all networks have drawn, rather than once per
        ' network.
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
    End Sub
    Public Sub highlightBranches(highlight As Boolean)
        For Each network In networks
            network.quickhighlight(highlight)
        Next
    End Sub
    Public Sub highlightPipes(highlight As Boolean)
        For Each network In networks
            network.highlightPipes(highlight)
        Next
    End Sub
    Public Sub redrawPolyline()
        For Each network In networks
            network.redrawPolyline()
        Next
    End Sub
    ''' <summary>
    ''' npPipeSettings must exist before readsettings runs, because readsettings writes into it;
    ''' swapping these two lines would fail on Nothing.
    ''' </summary>
    Public Sub New()
        readNetworks()
        npPipeSettings = New clsNPDefaults
        readsettings()
    End Sub
    Public Sub saveSettings()
        Dim sFile As String = pbFixed(baseFolder()) & "NPSettings.txt"
        Dim sList As New List(Of String)
        sList.Add(npPipeSettings.makeString)
        System.IO.File.WriteAllLines(sFile, sList.ToArray)
    End Sub
    ''' <summary>
    ''' Only the first line is read. A missing file keeps the constructor's defaults, while an empty
    ''' file fails on sList(0).
    ''' </summary>
    Public Sub readsettings()
        Dim sFile As String = pbFixed(baseFolder()) & "NPSettings.txt"
        If PBFileExists(sFile) = False Then Exit Sub
        Dim sList() As String = System.IO.File.ReadAllLines(sFile)
        npPipeSettings.breakString(sList(0))
    End Sub
    ''' <summary>
    ''' Reads nothing from disk: networks stays the empty initial list and npPipeSettings stays
    ''' Nothing.
    ''' </summary>
    Public Sub New(clearOut As Boolean)
    End Sub
    Public Function networkByMainPolyID(polyID As String) As clsDrainBranchingNetwork1NOGOOD
        For Each netW As clsDrainBranchingNetwork1NOGOOD In networks
            ' Branch 0 is taken as the main line, so every network must have at least one branch.
            ' The text comparison ignores case, so upper-casing only the stored side still
            ' matches.
            If Trim(UCase(netW.branches(0).polylineID)) = polyID Then Return netW
        Next
        Return Nothing
    End Function
    Public Function networkByNumber(networkNumber As Integer) As clsDrainBranchingNetwork1NOGOOD
        For Each netW As clsDrainBranchingNetwork1NOGOOD In networks
            If netW.networkNumber = networkNumber Then Return netW
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' The untyped parameter is normalised to trimmed upper case before matching, and the first
    ''' match wins.
    ''' </summary>
    Public Function networkByName(networkName) As clsDrainBranchingNetwork1NOGOOD
        networkName = Trim(UCase(networkName))
        For Each netW As clsDrainBranchingNetwork1NOGOOD In networks
            If Trim(UCase(netW.name)) = networkName Then Return netW
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' The untyped return hands back a boxed Boolean. Only branch 0 is checked, with an untrimmed
    ''' comparison, unlike networkByMainPolyID.
    ''' </summary>
    Public Function polylineISMainLine(polyID As String)
        For Each netW As clsDrainBranchingNetwork1NOGOOD In networks
            If netW.branches(0).polylineID = polyID Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Stops at the first network whose own search succeeds; branch is filled by that search. On
    ''' failure, network is left as passed in.
    ''' </summary>
    Public Function findNetworkkAndBranch(polyID As String, ByRef network As clsDrainBranchingNetwork1NOGOOD, ByRef branch As clsDrainBranch0) As Boolean
        For Each netW As clsDrainBranchingNetwork1NOGOOD In networks
            If netW.findNetworkkAndBranch(branch, polyID) Then
                network = netW
                Return True
            End If
        Next
        Return False
    End Function
    Public Function polyLineReadAlready(polyID As String) As Boolean
        For Each network In networks
            If network.polyLineReadAlready(polyID) Then Return True
        Next
        Return False
    End Function
    Public Sub readNetworks()
        'first base folder
        Dim myPath As String = pbFixed(zdat.filePaths.datafolder) & "PIPES\"
        My.Computer.FileSystem.CreateDirectory(myPath)
        Dim dirList As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        dirList = My.Computer.FileSystem.GetDirectories(myPath)
        networks = New List(Of clsDrainBranchingNetwork1NOGOOD)
        Dim components() As String
        Dim result As String
        For Each myDir In dirList
            ' Takes the last non-empty path segment, so a path ending in "\" still yields the
            ' folder name rather than "".
            components = Split(myDir, "\")
            result = ""
            Dim ub As Integer = UBound(components)
            For iiT As Integer = ub To 0 Step -1
                If Trim(components(iiT)) <> "" Then
                    result = (components(iiT))
                    Exit For
                End If
            Next
            ' Only folders named as GUIDs become networks; other folders such as Deleted are
            ' skipped.
            If isGUID(result) Then
                'its a GUID
                Dim newnetwork As New clsDrainBranchingNetwork1NOGOOD
                networks.Add(newnetwork)
                newnetwork.networkGUID = result
                newnetwork.read()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Increments the counter and writes it back immediately, so each call uses up a number even if
    ''' the caller discards it. With no file it returns 1, and a file holding 7 yields 8. A
    ''' non-numeric first line reads as 0, giving 1.
    ''' </summary>
    Public Function getNextNetworkNumber() As Integer
        Dim SFolderL As String = pbFixed(zdat.filePaths.datafolder) & "PIPES\"
        My.Computer.FileSystem.CreateDirectory(SFolderL)
        Dim ifile As String = SFolderL & "NetworksCounter.txt"
        Dim nextNum As Integer
        If PBFileExists(ifile) Then
            Dim slist() = System.IO.File.ReadAllLines(ifile)
            nextNum = Val(slist(0)) + 1
        Else
            nextNum = 1
        End If
        Dim dlist As New List(Of String)
        ' The Integer is implicitly converted to its string form for the List(Of String).
        dlist.Add(nextNum)
        System.IO.File.WriteAllLines(ifile, dlist.ToArray)
        Return nextNum
    End Function
End Class
