' Stores named profiles through a pipe network, each an ordered list of node IDs in which each
' neighbouring pair is resolved to a pipe through the parent network's findPipe.
' clsWaterNetworkProfiles0 holds one profile: it grows at either end, is trimmed around a node,
' measures its length, flags its pipes and draws a temporary preview. clsWaterNetworkProfiles1
' owns the profiles of one network, finds them by name, reorders them, and saves or reads them as
' one text file named from the network GUID. Each profile is written as a name line, then a
' settings line and a node line, and read fills whichever profile the last name line created.
' Option Compare Text makes string equality in this file case-insensitive.
Option Compare Text
Imports System.Windows.Forms

''' <summary>
''' One profile. profilePipes holds nodes, not pipes: each entry's pit1No is a node ID, and the pipe
''' between entries X and X+1 is looked up on demand, so n nodes span at most n-1 pipes.
''' </summary>
Public Class clsWaterNetworkProfiles0
    Implements IGenericDraw
    Public profileName As String
    Public profilePipes As List(Of clsWaterNetworkProfileSequence)
    Public missingPipes As List(Of Integer)
    ''' <summary>
    ''' Must be set before length, canAddSTART, flagpipes or tempDraw run, since they all look pipes
    ''' up through it; read sets it on each profile it creates.
    ''' </summary>
    Public parentNetwork As clsDrainNetwork1
    ''' <summary>
    ''' The four chk fields are kept as text and round-trip through makeString and breakstring in
    ''' this order.
    ''' </summary>
    Public chkDesign As String
    Public chkPlot As String
    Public chkLabel As String
    Public chkRoadProfile As String
    ''' <summary>
    ''' Sums ch.length of the pipe between each neighbouring pair of nodes; a pair with no pipe adds
    ''' nothing. For nodes 3, 4, 8 where only 3-4 exists, with length 10, the result is 10. Fewer
    ''' than two nodes give 0.
    ''' </summary>
    Public Function length() As Double
        length = 0
        Dim pit1No As Integer
        Dim pit2no As Integer
        Dim apipe As clsDrainPipes
        For X = 0 To profilePipes.Count - 2
            pit1No = profilePipes(X).pit1No
            pit2no = profilePipes(X + 1).pit1No

            If parentNetwork.findPipe(pit1No, pit2no, apipe) Then
                length = length + apipe.ch.length
            End If
        Next
        length = length
    End Function
    ''' <summary>
    ''' Keeps the nodes from the first occurrence of pitNo to the end: on 5, 7, 9, 12, deleteUpto(9)
    ''' leaves 9, 12 and returns True. If pitNo is absent or is the last node, fewer than two nodes
    ''' would remain, so the profile is left unchanged and False is returned.
    ''' </summary>
    Public Function deleteUpto(pitNo As Integer) As Boolean
        deleteUpto = False
        Dim newprofile As New List(Of clsWaterNetworkProfileSequence)
        Dim started As Boolean = False
        ' Reading element 0 requires at least one node.
        If profilePipes(0).pit1No = pitNo Then
            ' Nothing precedes the first node, so the profile is kept as it is.

            Return True


        End If
        For Each apipe In profilePipes
            If apipe.pit1No = pitNo Then started = True
            If started Then
                newprofile.Add(apipe)
            End If
        Next

        If newprofile.Count <= 1 Then Return False
        profilePipes = newprofile
        Return True
    End Function
    ''' <summary>
    ''' Keeps the nodes from the start through the first occurrence of pitNo: on 5, 7, 9, 12,
    ''' deleteAFter(7) leaves 5, 7. If pitNo is absent the loop copies every node, so the profile
    ''' keeps the same nodes and returns True when there are two or more.
    ''' </summary>
    Public Function deleteAFter(pitNo As Integer) As Boolean
        deleteAFter = False
        Dim newprofile As New List(Of clsWaterNetworkProfileSequence)
        Dim started As Boolean = False
        Dim lastItem As Integer
        lastItem = profilePipes.Count - 1
        If profilePipes(lastItem).pit1No = pitNo Then
            ' Nothing follows the last node, so the profile is kept as it is.

            Return True


        End If
        For Each apipe In profilePipes
            If apipe.pit1No = pitNo Then started = True
            newprofile.Add(apipe)
            If started Then Exit For

        Next

        ' A one-node result, as when pitNo is the first node, is rejected and the profile is left
        ' as it was.
        If newprofile.Count <= 1 Then Return False
        profilePipes = newprofile
        Return True
    End Function
    Public Sub draw(eyeShWR As clsEyeShotWrapper, fromChainage As Double, toChainage As Double, selectedPipeNo As Integer) Implements IGenericDraw.draw

    End Sub
    Public Sub addpit(apit As clsDrainPits)

    End Sub
    ''' <summary>
    ''' Both end lookups expect a non-empty profile.
    ''' </summary>
    Public Function returnLastPitNo() As Integer
        Dim lastItem As Integer
        lastItem = profilePipes.Count - 1
        Return profilePipes(lastItem).pit1No
    End Function
    Public Function returnfirstpitno() As Integer
        Dim lastItem As Integer = 0

        Return profilePipes(lastItem).pit1No
    End Function
    Public Sub maxminProfile(fromchainage As Double, tochainage As Double, maxMin As clsMaxMinXY) Implements IGenericDraw.maxminProfile

    End Sub
    Public Sub makeSureThereArePipeLevels()


    End Sub
    Public Sub computeProfiles()

    End Sub
    Public Sub assignPipeAndClass()

    End Sub
    Public Sub computeChainages()

    End Sub
    ''' <summary>
    ''' Appends the pit as the new last node without checking that a pipe joins it to the current
    ''' last node.
    ''' </summary>
    Public Function canAddEND(apit As clsDrainPits) As clsWaterNetworkProfileSequence
        Dim aprofileIt As New clsWaterNetworkProfileSequence
        aprofileIt.pit1No = apit.globalPitID
        profilePipes.Add(aprofileIt)
        Return aprofileIt
    End Function
    ''' <summary>
    ''' Prepends the pit only when the network has a pipe between it and the current first node; an
    ''' empty profile accepts any pit. On failure it shows both node IDs in a message and returns
    ''' Nothing, leaving the profile unchanged.
    ''' </summary>
    Public Function canAddSTART(apit As clsDrainPits) As clsWaterNetworkProfileSequence
        Dim i As Integer = 0
        Dim pipe As clsDrainPipes
        If profilePipes.Count = 0 Then
            Dim aprofileIt As New clsWaterNetworkProfileSequence
            aprofileIt.pit1No = apit.globalPitID
            profilePipes.Add(aprofileIt)
            Return aprofileIt
        Else


            i = 0
            If parentNetwork.findPipe(apit.globalPitID, profilePipes(i).pit1No, pipe) Then
                Dim aprofileIt As New clsWaterNetworkProfileSequence
                aprofileIt.pit1No = apit.globalPitID
                profilePipes.Insert(0, aprofileIt)

                Return aprofileIt
            Else
                Dim str As String
                str = "Error. Unable to join nodes"
                str = str + " " + CStr(apit.globalPitID) + "  " + CStr(profilePipes(i).pit1No)
                MsgBox(str, MsgBoxStyle.OkOnly, "Civil Site Design")
                Return Nothing
            End If
        End If
    End Function
    Public Sub New()
        profilePipes = New List(Of clsWaterNetworkProfileSequence)
        missingPipes = New List(Of Integer)


    End Sub
    ''' <summary>
    ''' Both delete methods remove one end node and do nothing on an empty profile.
    ''' </summary>
    Public Sub deleteLastPipe()
        Dim lastItem As Integer
        lastItem = profilePipes.Count - 1
        If lastItem < 0 Then Exit Sub
        profilePipes.RemoveAt(lastItem)

    End Sub
    Public Sub deleteFirstPipe()

        If profilePipes.Count > 0 Then profilePipes.RemoveAt(0)

    End Sub
    Public Sub save(output As List(Of String))
        output.Add(CStr(2010) & "/*\" & myalign.guidstuffCH(profileName, GUIDSTuff.output))
        output.Add(makeString())

        Dim str As New Text.StringBuilder
        str.Append(2012)
        str.Append("/*\")
        For Each pipeprofile In profilePipes
            appendItem(str, pipeprofile.pit1No)
            str.Append("\#@")
        Next
        output.Add(str.ToString)


    End Sub
    ''' <summary>
    ''' Rebuilds the node list from a node line's text. Blank pieces, such as the one after the
    ''' trailing "\#@", are skipped, and each other piece becomes a node ID through Val, which reads
    ''' its leading number.
    ''' </summary>
    Public Sub breakprofile(data As String)
        Dim Values() As String = Split(data, "\#@", , CompareMethod.Text)
        profilePipes.Clear()
        Dim profileSeq As clsWaterNetworkProfileSequence


        For Each value In Values
            If Trim(value) <> "" Then
                profileSeq = New clsWaterNetworkProfileSequence
                profileSeq.pit1No = Val(value)
                profilePipes.Add(profileSeq)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Builds the settings line: record number 2011, the separator, then the four chk fields in the
    ''' order breakstring reads them.
    ''' </summary>
    Public Function makeString() As String
        Dim str As New Text.StringBuilder
        str.Append(2011)
        str.Append("/*\")

        appendItem(str, chkDesign)
        appendItem(str, chkPlot)
        appendItem(str, chkLabel)
        appendItem(str, chkRoadProfile)
        Return str.ToString

    End Function
    ''' <summary>
    ''' Reads the four fields in the makeString order. Input with fewer than four "|"-separated
    ''' fields throws.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim Values() As String = Split(data, "|", , CompareMethod.Text)
        chkDesign = Values(0)
        chkPlot = Values(1)
        chkLabel = Values(2)
        chkRoadProfile = Values(3)
    End Sub
    ''' <summary>
    ''' Clears omitfromJoining on every pipe of the network before setting it on this profile's
    ''' pipes, so only one profile's pipes are marked at a time.
    ''' </summary>
    Public Sub flagpipes()
        Dim pipe1 As clsDrainPipes
        'unmark all pipes
        For Each adrainPipe In parentNetwork.pipes
            adrainPipe.omitfromJoining = False
        Next
        'mark pipes 
        For X = 0 To profilePipes.Count - 2
            If parentNetwork.findPipe(profilePipes(X).pit1No, profilePipes(X + 1).pit1No, pipe1) Then
                pipe1.omitfromJoining = True
            End If
        Next


    End Sub
    ''' <summary>
    ''' Draws a preview: a start block at the first node and a width-2 polyline for each
    ''' neighbouring pair that resolves to a pipe, all passed to the cache under the XPTMP key.
    ''' </summary>
    Public Sub tempDraw(update As Boolean)
        Dim anobj As New clsMyObjectCollection
        anobj.updateLines = True
        anobj.updateArcs = True
        anobj.updatePolyLines = True
        anobj.updateBlock = True
        Dim aline As clsAutocadLine
        Dim apoly As clsAutocadPolyLine
        Dim apipe As clsDrainPipes
        Dim ablock As clsAutocadBlock
        Dim LineData As String
        Dim x As Double
        Dim y As Double
        If profilePipes.Count > 0 Then
            ablock = New clsAutocadBlock
            ablock.name = "WSStartProfile.DWG"
            anobj.blocks.Add(ablock)
            ' The first node's coordinates come from the first pipe having it as ds1Pit or us2Pit;
            ' if no pipe has it, the block stays at 0, 0.
            For Each adrainPipe In parentNetwork.pipes
                If adrainPipe.ds1Pit.globalPitID = profilePipes(0).pit1No Then
                    x = adrainPipe.ds1Pit.x
                    y = adrainPipe.ds1Pit.y
                    Exit For
                ElseIf adrainPipe.us2Pit.globalPitID = profilePipes(0).pit1No Then
                    x = adrainPipe.us2Pit.x
                    y = adrainPipe.us2Pit.y
                    Exit For
                End If
            Next
            ablock.x = x
            ablock.y = y
        End If
        For pipeIndex = 0 To profilePipes.Count - 2
            If parentNetwork.findPipe(profilePipes(pipeIndex).pit1No, profilePipes(pipeIndex + 1).pit1No, apipe) Then

                aline = New clsAutocadLine
                ' Segment ends come from the pipe's ds1Pit and us2Pit, not from the profile order
                ' of the two nodes.
                aline.x1 = apipe.ds1Pit.x
                aline.y1 = apipe.ds1Pit.y
                aline.x2 = apipe.us2Pit.x
                aline.y2 = apipe.us2Pit.y


                apoly = New clsAutocadPolyLine
                apoly.addLine(aline)
                apoly.width = 2
                anobj.polylines.Add(apoly)
            End If
        Next
        LineData = "XPTMP"
        zdat.myCache.addEntities(LineData, False, Teigha.DatabaseServices.LineWeight.LineWeight000, anobj)
        ' With update False the drawing is not refreshed here, and the caller must do it.
        If update Then
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If
    End Sub
    ''' <summary>
    ''' Passes an empty collection under the same XPTMP key and update flags as tempDraw.
    ''' </summary>
    Public Sub tempdrawremove(update As Boolean)
        Dim anobj As New clsMyObjectCollection
        anobj.updateLines = True
        anobj.updateArcs = True
        anobj.updatePolyLines = True
        anobj.updateBlock = True
        Dim LineData As String


        LineData = "XPTMP"
        zdat.myCache.addEntities(LineData, False, Teigha.DatabaseServices.LineWeight.LineWeight200, anobj)
        If update Then
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If
    End Sub

    Public Function returnProfilePipeByCoords(x As Double, y As Double) As clsWaterNetworkProfileSequence

    End Function
    Public Function returnProfilePipesByChainage(chainage As Double) As clsWaterNetworkProfileSequence

    End Function
End Class
''' <summary>
''' Pairs a profile with a numeric key so List.Sort can order profiles through CompareTo.
''' </summary>
Public Class clsProfileSort
    Implements IComparable
    Public profile As clsWaterNetworkProfiles0
    Public sortValue As Double
    ''' <summary>
    ''' Sorts ascending by sortValue; equal values return 0.
    ''' List.Sort is not stable, so the order of equal entries is not kept.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        ' A Nothing argument is treated as sorting after this entry.
        If obj Is Nothing Then Return -1
        Dim otherSect As clsProfileSort = CType(obj, clsProfileSort)
        If Me.sortValue < otherSect.sortValue Then
            Return -1
        ElseIf Me.sortValue = otherSect.sortValue Then
            Return 0
        Else
            Return 1
        End If
    End Function

End Class
''' <summary>
''' Owns the profiles of one network; the network given to New names the file and is handed to each
''' profile read back.
''' </summary>
Public Class clsWaterNetworkProfiles1
    Public profiles As List(Of clsWaterNetworkProfiles0)
    Public parentNetwork As clsDrainNetwork1
    ''' <summary>
    ''' Either index out of range returns False and changes nothing.
    ''' </summary>
    Public Function swap(row1 As Integer, row2 As Integer) As Boolean
        swap = False
        If row1 < 0 Or row1 > profiles.Count - 1 Then Return False
        If row2 < 0 Or row2 > profiles.Count - 1 Then Return False
        Dim struc1 As clsWaterNetworkProfiles0
        struc1 = profiles.Item(row1)
        profiles.Item(row1) = profiles.Item(row2)
        profiles.Item(row2) = struc1
        swap = True
    End Function
    ''' <summary>
    ''' Computes each length once into a clsProfileSort entry, sorts ascending and rebuilds the
    ''' list; profiles of equal length may swap relative order.
    ''' </summary>
    Public Sub sortbylength()
        Dim asort As clsProfileSort
        Dim sortlist As New List(Of clsProfileSort)
        For Each ablob In profiles
            asort = New clsProfileSort
            asort.profile = ablob
            asort.sortValue = ablob.length()
            sortlist.Add(asort)
        Next
        sortlist.Sort()
        profiles.Clear()
        For Each anitem In sortlist
            profiles.Add(anitem.profile)
        Next
    End Sub
    ''' <summary>
    ''' Same as sortbylength but keyed on node count, so a 3-node profile comes before a 5-node one.
    ''' </summary>
    Public Sub sortbynodecount()
        Dim asort As clsProfileSort
        Dim sortlist As New List(Of clsProfileSort)
        For Each ablob In profiles
            asort = New clsProfileSort
            asort.profile = ablob
            asort.sortValue = ablob.profilePipes.Count
            sortlist.Add(asort)
        Next
        sortlist.Sort()
        profiles.Clear()
        For Each anitem In sortlist
            profiles.Add(anitem.profile)
        Next
    End Sub
    Public Sub New(network As clsDrainNetwork1)
        profiles = New List(Of clsWaterNetworkProfiles0)
        parentNetwork = network
    End Sub
    ''' <summary>
    ''' Replaces the whole file, so a profile no longer in the list disappears from it.
    ''' </summary>
    Public Sub save()
        Dim aData As New List(Of String)
        Dim fileName As String
        For Each profile In profiles
            profile.save(aData)
        Next

        fileName = clsWaterNetworkFiles.waterNetworkProfiles(parentNetwork.networkGUID.text)
        System.IO.File.WriteAllLines(fileName, aData)
    End Sub
    ''' <summary>
    ''' returnNetwork, nameExists and delete trim and upper-case both names, so " Main " matches
    ''' "main"; the first match wins.
    ''' </summary>
    Public Function returnNetwork(name As String) As clsWaterNetworkProfiles0
        For i = 0 To profiles.Count - 1
            If Trim(UCase(name)) = Trim(UCase(profiles.Item(i).profileName)) Then
                Return profiles.Item(i)
            End If
        Next
        Return Nothing
    End Function
    Public Function nameExists(name As String) As Boolean
        For i = 0 To profiles.Count - 1
            If Trim(UCase(name)) = Trim(UCase(profiles.Item(i).profileName)) Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Sub delete(name As String)
        For i = 0 To profiles.Count - 1
            If Trim(UCase(name)) = Trim(UCase(profiles.Item(i).profileName)) Then
                ' Leaving right after RemoveAt removes only the first match and stops before the
                ' shifted indexes are read.
                profiles.RemoveAt(i)
                Exit Sub
            End If
        Next

    End Sub
    Public Sub fillCombo(cbo As ComboBox)
        cbo.Items.Clear()
        For Each profile In profiles
            cbo.Items.Add(profile.profileName)
        Next
    End Sub
    ''' <summary>
    ''' Leaves the list empty when the GUID is blank or the file does not exist.
    ''' </summary>
    Public Sub read()
        profiles.Clear()
        If Trim(parentNetwork.networkGUID.text) = "" Then Exit Sub
        Dim data() As String
        Dim fileName As String
        Dim profile As clsWaterNetworkProfiles0
        Dim us As clsDrainPipes
        Dim uaa As String
        fileName = clsWaterNetworkFiles.waterNetworkProfiles(parentNetwork.networkGUID.text)
        If Not PBFileExists(fileName) Then Exit Sub
        data = System.IO.File.ReadAllLines(fileName)

        For Each line In data
            Dim segments() As String = Split(line, "/*\", , CompareMethod.Text)
            ' Val reads the number before the first separator; a number matching none of the three
            ' cases skips the line.
            Select Case CInt(Val(segments(0)))
                Case pipesEnumNew.epanetPipe
                    profile = New clsWaterNetworkProfiles0
                    profile.profileName = segments(1)
                    profile.parentNetwork = parentNetwork
                    ' Node and settings lines that follow fill this profile until the next name
                    ' line.
                    profiles.Add(profile)
                Case pipesEnumNew.pipeProfileNodes
                    profile.breakprofile(segments(1))

                Case pipesEnumNew.pipeProfileSettings
                    profile.breakstring(segments(1))

            End Select
        Next

    End Sub
End Class
