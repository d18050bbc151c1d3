Option Compare Text
Public Class clsPipeRoadProfile1
    Public roadname As String 'profile name
    Public pipes As List(Of clsPipeRoadProfile0)
    Public Sub lookupPipes()
        Dim nnew As clsDrainBranchingNetwork2NOGOOD = drawingData.drainNOGOOD
        ' Records the networks already prepared, so assignPipeClassAndSize runs once per network
        ' ID even when many pipes share a network.
        Dim test As New Dictionary(Of Integer, Integer)
        For Each pp As clsPipeRoadProfile0 In pipes

            pp.theNetwork = nnew.networkByNumber(pp.networkID)
            If pp.theNetwork IsNot Nothing Then
                If Not test.ContainsKey(pp.networkID) Then
                    pp.theNetwork.assignPipeClassAndSize()
                    test.Add(pp.networkID, pp.networkID)
                End If
            ' When the network is not found, thepipe stays Nothing, and assignChainagesToPipes
            ' then skips this pipe.
            pp.thepipe = pp.theNetwork.returnPipe(pp.pipeID)
            End If
        Next
    End Sub
    Public Sub assignChainagesToPipes()
        Dim an As Integer = myalign.findAlignment(roadname)

        Dim oX As Double, oY As Double
        Dim chainage As Double, offset As Double, tan As Double 'output from AlignmentRoutines
        Dim start1 As New clsXYPoint, start2 As New clsXYPoint
        Dim end1 As New clsXYPoint, end2 As New clsXYPoint
        myalign.pointLocation(an, myalign.startingStation(an), -100, start1.x, start1.y, tan)
        myalign.pointLocation(an, myalign.startingStation(an), +100, start2.x, start2.y, tan)
        myalign.pointLocation(an, myalign.endingStation(an), -100, end1.x, end1.y, tan)
        myalign.pointLocation(an, myalign.endingStation(an), +100, end2.x, end2.y, tan)

        'now assign chainages...
        For Each pp As clsPipeRoadProfile0 In pipes
            If pp.thepipe IsNot Nothing Then
                pp.dsPosition = New clsPipePositionOnRoad
                oX = pp.thepipe.dsPitObject1.x
                oY = pp.thepipe.dsPitObject1.y

                ' This length is passed only to the downstream lookup; the upstream call below
                ' leaves it out.
                Dim OFFSETLENGTH As Double = 1000
                Try
                    myalign.stationOffset(an, oX, oY, chainage, offset, tan, OFFSETLENGTH)
                    pp.dsPosition.ChainageOnRoad = chainage
                    pp.dsPosition.LengthFromStart = 0
                    pp.dsPosition.status = pipeOnRoad.onRoad
                    pp.dsPosition.Offset = offset
                Catch ex As Exception
                    pp.dsPosition.status = pipeOnRoad.noOverlap
                End Try

                oX = pp.thepipe.usPitObject2.x
                oY = pp.thepipe.usPitObject2.y
                pp.usPosition = New clsPipePositionOnRoad
                Try
                    myalign.stationOffset(an, oX, oY, chainage, offset, tan)
                    pp.usPosition.ChainageOnRoad = chainage
                    pp.usPosition.LengthFromStart = 0

                    pp.usPosition.status = pipeOnRoad.onRoad

                    pp.usPosition.Offset = offset
                Catch ex As Exception
                    pp.usPosition.status = pipeOnRoad.noOverlap
                End Try

            End If

        Next

    End Sub
    ''' <summary>
    ''' The constructor reads the file at once, so pipes matches what is on disk.
    ''' </summary>
    Public Sub New(ByVal droadName As String)
        roadname = droadName
        pipes = New List(Of clsPipeRoadProfile0)
        read()

    End Sub
    Public Function fileName() As String
        ' Each call makes sure the PIPES and ROADPROFILES folders exist, so read and save can rely
        ' on the folder being there.
        Dim fname As String = pbFixed(zdat.filePaths.dataFolder) & "PIPES\"
        My.Computer.FileSystem.CreateDirectory(fname)
        fname &= "ROADPROFILES\"
        My.Computer.FileSystem.CreateDirectory(fname)
        fname &= roadname & ".PIPES"
        fileName = fname
    End Function
    Public Sub read()
        If Not PBFileExists(fileName) Then Exit Sub
        Dim contents As String() = IO.File.ReadAllLines(Me.fileName)
        For Each x As String In contents
            ' Blank lines are skipped, so they never become empty pipe entries.
            If Trim(x) <> "" Then
                Dim p As New clsPipeRoadProfile0
                p.breakstring(x)
                pipes.Add(p)
            End If
        Next
    End Sub
    Public Sub save()
        Dim contents As New List(Of String)
        For Each pp As clsPipeRoadProfile0 In pipes
            contents.Add(pp.makestring)
        Next
        ' Overwrites the whole file with one line per pipe. Each line keeps only pipeID, networkID
        ' and plotsetting, so positions and the linked network and pipe must be rebuilt after each
        ' read.
        IO.File.WriteAllLines(fileName, contents.ToArray)
    End Sub
End Class
