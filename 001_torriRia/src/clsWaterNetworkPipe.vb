' Models one pipe link running from a downstream node ds1Node to an upstream node us2Node in a
' clsWaterNetwork, with end levels, geometry, flows and EPANET pump and valve data. Position and
' level helpers interpolate along the straight line from ds1Node to us2Node over pipeLength, so
' pipeLength must match the node spacing for the results to agree. makestring and breakstring
' exchange one flat record; breakstring looks nodes up in parentNetwork.nodeDict, so the network's
' nodes must be loaded before its pipes. The save, clear and restore methods let a caller lift one
' lock temporarily and put it back afterwards.
Option Compare Text

Public Class clsWaterNetworkPipe
    Public epaNETID As String
    Public epaNETcurveNumber As String
    Public pipeFamily As String
    Public pipeType As String
    Public actualPipe As IPipeType
    Public pipeClassHeader As clsPipeTable1
    Public ds1Node As clsWaterNetworkNode        'downstream node

    Public us2Node As clsWaterNetworkNode        'upstream node
    Public entityHandle As String
    Public entityType As pipeEntityType
    Public pipeNumber As Integer
    Public pipeLength As Double
    Public slopePercen As Double
    Public slope As Double
    Public pipeGeometry As clsWaterNetworkPipeGeometry
    Public dsLevels1 As clsWaterNetworkPipeLevels
    Public usLevels2 As clsWaterNetworkPipeLevels
    Public pipeFlows As clsWaterNetworkFlows
    Public foundInDrawing As Boolean
    Public parentNetwork As clsWaterNetwork
    ''' <summary>
    ''' Profile points are measured as stations from the downstream end; interpolatePVI treats index
    ''' 0 as the lowest station and the last index as the highest.
    ''' </summary>
    Public profilePVIsDStoUS As List(Of clsMYPVI)
    Public profilesurface As String
    ''' <summary>
    ''' interpolatePVI starts its interval search at this index, so intervals before it are never
    ''' examined.
    ''' </summary>
    Public lastPVILocation As Integer = 0
    Public epaNETPump As clsEPAPump0
    Public epanetValve As clsEPAValve0
    Sub highlowProfile(ByVal firstchainage As Double, ByVal secondchainage As Double, ByVal maxmin As clsMaxMinXY,
                       ByVal directionOK As Boolean, dsRunningChainage As Double)

        ' The range is normalised so either chainage order works; it is tested against the pipe's
        ' own stations, not running chainage.
        If firstchainage > secondchainage Then swapDouble(firstchainage, secondchainage)
        Dim newchainage As Double
        For i = 0 To lastProfileEntry()
            If inBetweenWithTolerance(Me.profilePVIsDStoUS(i).station, firstchainage, secondchainage, 0.001) Then
                'insert point 
                If directionOK Then
                    newchainage = dsRunningChainage + Me.profilePVIsDStoUS(i).station
                Else
                    ' A reversed pipe is measured from its upstream end: with pipeLength 50,
                    ' dsRunningChainage 100 and station 10, the point goes to 140 instead of 110.
                    newchainage = dsRunningChainage + Me.pipeLength - Me.profilePVIsDStoUS(i).station
                End If

                maxmin.checkPt(newchainage, Me.profilePVIsDStoUS(i).elevation)

            End If

        Next

    End Sub
    Function interpolatePVI(ByVal station As Double) As Double

        ' Stations within 0.0001 of either end, or beyond them, are clamped to that end's
        ' elevation; an empty list throws here.
        If station - 0.0001 <= Me.profilePVIsDStoUS(0).station Then
            interpolatePVI = Me.profilePVIsDStoUS(0).elevation
            Exit Function
        End If
        Dim count As Integer = Me.profilePVIsDStoUS.Count - 1

        If station + 0.0001 >= Me.profilePVIsDStoUS(count).station Then
            interpolatePVI = Me.profilePVIsDStoUS(count).elevation
            Exit Function
        End If

        ' If no interval from lastPVILocation onward brackets the station, the loop ends and the
        ' function returns 0.
        For i = Me.lastPVILocation To Me.profilePVIsDStoUS.Count - 2
            If inBetweenWithTolerance(station, Me.profilePVIsDStoUS(i).station, Me.profilePVIsDStoUS(i + 1).station, 0.001) Then
                interpolatePVI = myUtility.RoadPtsInterpolate(Me.profilePVIsDStoUS(i).station, Me.profilePVIsDStoUS(i).elevation,
                                                                  Me.profilePVIsDStoUS(i + 1).station, Me.profilePVIsDStoUS(i + 1).elevation, station)
                Exit Function

            End If
        Next i
    End Function
    Function lastProfileEntry() As Integer
        ' Gives -1 for an empty list, so loops up to it do not run.
        lastProfileEntry = Me.profilePVIsDStoUS.Count - 1
    End Function
    Sub getLevelsForWaterSupply()
        ' Fills a pipe end's invert from its own node's elevation only when the stored invert is
        ' below -9999999.
        If Me.dsLevels1.invertLevel < -9999999 Then Me.dsLevels1.invertLevel = Me.ds1Node.levels.elevationz
        If Me.usLevels2.invertLevel < -9999999 Then Me.usLevels2.invertLevel = Me.us2Node.levels.elevationz

    End Sub
    Sub computeProfilesUNUSED()

        Dim sfce As String = ""
        If Trim(sfce) = "" Then Exit Sub

        Dim sfceHere As Integer = zdat.mysurface.findSurface(sfce)
        Dim message As String
        If sfceHere = 0 Then

            message = "Error.  Unable to open surface"
            message += " " & sfce
            MsgBox(message, , "Civil Site Design")
            Exit Sub
        End If
        'create a profile
        Dim xx As New clsMyAlignment(False)
        xx.addHorizIP(Me.ds1Node.location.x, Me.ds1Node.location.y, 0, 0, 0, -1)
        xx.addHorizIP(Me.us2Node.location.x, Me.us2Node.location.y, 0, 0, 0, -1)
        Dim errorMess As Short
        xx.makeAlign(errorMess)
        xx.expandAlign()
        Dim sfces As New List(Of String)
        sfces.Add(sfce)
        Dim ddProfile As New clsMyProfile
        ddProfile.computeProfile(xx, sfces)
        Me.profilePVIsDStoUS = ddProfile.PVIs
        Me.profilesurface = sfce
    End Sub
    Sub assignPipeClassandSize()

        Me.pipeClassHeader = drawingData.pipeTables.returnPipeClass(Me.pipeFamily)


        ' pipeType is kept aside and written back, so the getAnyPipe call cannot leave the type
        ' name changed.
        Dim svValues As String = Me.pipeType
        If Me.pipeClassHeader Is Nothing Then
            drawingData.pipeTables.getAnyPipe(Me.pipeGeometry)
            Me.pipeType = svValues
        End If

        Me.actualPipe = drawingData.pipeTables.returnactualPipe(Me.pipeFamily, Me.pipeType)
        ' When the type is not in a known class, both the type name and the pipe object fall back
        ' to the class's first pipe; with no class and no match, actualPipe stays Nothing.
        If Me.actualPipe Is Nothing AndAlso Me.pipeClassHeader IsNot Nothing Then
            Me.pipeType = Me.pipeClassHeader.firstPipe()
            Me.actualPipe = Me.pipeClassHeader.firstPipe(True)
        End If

    End Sub
    Sub saveAndClearSettings(ByVal location As pipelock)
        ' Saving before clearing is what lets restoreSettings bring back the earlier lock; the
        ' reverse order would save NoLock.
        saveSettings(location)
        clearSettings(location)

    End Sub
    Sub clearSettings(ByVal location As pipelock)

        ' selectUS acts on the upstream levels, selectDS on the downstream levels and selectPipe
        ' on the size lock; any other value does nothing, and saveSettings and restoreSettings use
        ' the same mapping.
        Select Case location
            Case pipelock.selectUS
                Me.usLevels2.clear()

            Case pipelock.selectDS
                Me.dsLevels1.clear()

            Case pipelock.selectPipe
                Me.pipeGeometry.clearLock()
        End Select
    End Sub
    Sub restoreSettings(ByVal location As pipelock)

        Select Case location
            Case pipelock.selectUS
                Me.usLevels2.restore()

            Case pipelock.selectDS
                Me.dsLevels1.restore()

            Case pipelock.selectPipe
                Me.pipeGeometry.restore()
        End Select

    End Sub
    Sub saveSettings(ByVal location As pipelock)
        Select Case location
            Case pipelock.selectUS
                Me.usLevels2.save()

            Case pipelock.selectDS
                Me.dsLevels1.save()

            Case pipelock.selectPipe
                Me.pipeGeometry.saveLock()
        End Select
    End Sub
    Function offsetToPoint(ByVal x As Double, ByVal y As Double, ByRef distanceFromDs1 As Double, ByRef offset As Double) As Boolean

        ' pipeLength goes in through a local copy, so the field is unaffected by whatever
        ' qDistAlong does with that argument.
        Dim tt As Double = Me.pipeLength
        qDistAlong(Me.ds1Node.location.x, Me.ds1Node.location.y, Me.us2Node.location.x, Me.us2Node.location.y,
                            x, y, tt, distanceFromDs1, offset)

        ' True means the projection falls on the pipe itself, from 0 to pipeLength with a
        ' tolerance of 0.001; the offset is returned either way.
        Return inBetweenWithTolerance(distanceFromDs1, 0, Me.pipeLength, 0.001)

    End Function
    Sub coordsalong(ByVal proportion As Double, ByRef xv As Double, ByRef yv As Double)

        ' A proportion of 0 gives ds1Node and 1 gives us2Node; for example 0.25 on a 40 m pipe
        ' reads both coordinates 10 along the 0 to 40 range.
        Dim dista As Double = proportion * Me.pipeLength

        xv = myUtility.RoadPtsInterpolate(0, Me.ds1Node.location.x, Me.pipeLength,
                           Me.us2Node.location.x, dista)

        yv = myUtility.RoadPtsInterpolate(0, Me.ds1Node.location.y, Me.pipeLength,
                           Me.us2Node.location.y, dista)

    End Sub
    Function commonNode(ByVal anotherpipe As clsWaterNetworkPipe, ByRef matchingNode As clsWaterNetworkNode, ByRef positiononAnother As Integer, ByRef positionOnThis As Integer) As Boolean

        ' Pipes in networks with different names never match; with Option Compare Text the names
        ' are compared case-insensitively.
        If Not anotherpipe.parentNetwork.Name = Me.parentNetwork.Name Then
            positiononAnother = 0
            positionOnThis = 0
            Return False
        End If

        ' Nodes match by nodeNumber, checked ds-ds, ds-us, us-ds, us-us, and the first hit wins;
        ' position 1 means the downstream end, 2 the upstream end and 0 no match. With this pipe's
        ' nodes 3 and 7 and the other's 7 and 9, the second check matches and gives
        ' positiononAnother 1 and positionOnThis 2. matchingNode is left untouched when no match
        ' is found.
        If anotherpipe.ds1Node.nodeNumber = Me.ds1Node.nodeNumber Then
            matchingNode = Me.ds1Node
            positiononAnother = 1
            positionOnThis = 1
            Return True
        End If
        If anotherpipe.ds1Node.nodeNumber = Me.us2Node.nodeNumber Then
            matchingNode = Me.us2Node
            positiononAnother = 1
            positionOnThis = 2
            Return True
        End If


        If anotherpipe.us2Node.nodeNumber = Me.ds1Node.nodeNumber Then
            matchingNode = Me.ds1Node
            positiononAnother = 2
            positionOnThis = 1
            Return True
        End If
        If anotherpipe.us2Node.nodeNumber = Me.us2Node.nodeNumber Then
            matchingNode = Me.us2Node
            positiononAnother = 2
            positionOnThis = 2
            Return True
        End If

        positiononAnother = 0
        positionOnThis = 0
        Return False

    End Function
    Function stringValue(ByVal specItem As String,
                       ByVal decimals As Integer) As String


        specItem = Trim(UCase(specItem))

        Dim us As IPipeType
        Dim uaa As Double

    End Function

    Function getActualPipe(ByVal pipeClass As String, ByVal pipeSize As String) As IPipeType

        Try
            ' Both keys are trimmed and upper-cased before lookup, and any failure in either
            ' lookup returns Nothing instead of throwing.
            pipeClass = Trim(UCase(pipeClass))
            Dim x = drawingData.pipeTables.classes(pipeClass)
            pipeSize = Trim(UCase(pipeSize))
            Return x.pipelist(pipeSize)

        Catch ex As Exception
            Return Nothing

        End Try

    End Function


    Function makestring() As String


        Dim stringbuilder As New Text.StringBuilder
        ' Writes 26 fields, indexes 0 to 25, in exactly the order breakstring reads them; flow
        ' appears at both index 11 and index 23.
        appendItem(stringbuilder, Me.pipeNumber)
        appendItem(stringbuilder, Me.entityHandle)
        appendItem(stringbuilder, Me.entityType)
        appendItem(stringbuilder, Me.pipeLength.ToString("G17"))
        appendItem(stringbuilder, Me.ds1Node.nodeNumber)
        appendItem(stringbuilder, Me.us2Node.nodeNumber)
        appendItem(stringbuilder, Me.pipeFamily)
        appendItem(stringbuilder, Me.pipeType)
        appendItem(stringbuilder, Me.pipeGeometry.roughness.ToString("G17"))

        appendItem(stringbuilder, Me.dsLevels1.invertLevel.ToString("G17"))
        appendItem(stringbuilder, Me.usLevels2.invertLevel.ToString("G17"))

        appendItem(stringbuilder, Me.pipeFlows.flow.ToString("G17"))
        appendItem(stringbuilder, Me.epanetValve.txtdValveDiameter.ToString("G17"))
        appendItem(stringbuilder, Me.epanetValve.cboValveType)
        appendItem(stringbuilder, Me.epanetValve.txtdValveSetting.ToString("G17"))
        appendItem(stringbuilder, Me.epanetValve.txtdValueMinorLossCoeff.ToString("G17"))

        appendItem(stringbuilder, Me.pipeGeometry.pType)
        appendItem(stringbuilder, Me.epaNETPump.txtdPumpPower.ToString("G17"))
        appendItem(stringbuilder, Me.epaNETPump.txtdPumpSpeed.ToString("G17"))
        appendItem(stringbuilder, Me.epaNETPump.txtsPumpCurve)
        appendItem(stringbuilder, Me.epaNETPump.txtsPumpPattern)
        appendItem(stringbuilder, Me.epaNETPump.txtdDesignFlow)
        appendItem(stringbuilder, Me.epaNETPump.txtdDesignHead)

        appendItem(stringbuilder, Me.pipeFlows.flow.ToString("G17"))
        appendItem(stringbuilder, Me.pipeFlows.velocity.ToString("G17"))
        appendItem(stringbuilder, Me.pipeFlows.headloss.ToString("G17"))





        Return stringbuilder.ToString

    End Function

    Function returnMaxMinWithOffset(ByVal offset As Double) As clsMaxMinXY

        ' maxminCoords builds a new object on each call, so repeated calls never add up the
        ' offset.
        Dim val1 As clsMaxMinXY = Me.maxminCoords
        val1.applyOffset(offset)
        Return val1

    End Function
    Function maxminCoords() As clsMaxMinXY

        Dim val1 As New clsMaxMinXY
        val1.checkPt(Me.ds1Node.location.x, Me.ds1Node.location.y)
        val1.checkPt(Me.us2Node.location.x, Me.us2Node.location.y)
        Return val1

    End Function

    Sub breakstring(ByVal data As String)


        ' With Resume Next, a short record or an unknown node number skips only the failing
        ' assignment, so that field keeps its constructor value.
        On Error Resume Next
        Dim amount() As String = Split(data, "|")
        Me.pipeNumber = val(amount(0))

        Me.entityHandle = amount(1)
        Me.entityType = val(amount(2))
        Me.pipeLength = myUVal(amount(3))
        ' Nodes are looked up by number in the parent network, which replaces the placeholder
        ' nodes made in New with the network's own objects.
        Me.ds1Node = Me.parentNetwork.nodeDict(Val(amount(4)))
        Me.us2Node = Me.parentNetwork.nodeDict(Val(amount(5)))
        Me.pipeFamily = amount(6)
        Me.pipeType = amount(7)
        Me.pipeGeometry.roughness = myUVal(amount(8))

        Me.dsLevels1.invertLevel = myUVal(amount(9))
        Me.usLevels2.invertLevel = myUVal(amount(10))


        Me.pipeFlows.flow = myUVal(amount(11))
        Me.epanetValve.txtdValveDiameter = myUVal(amount(12))
        Me.epanetValve.cboValveType = amount(13)
        Me.epanetValve.txtdValveSetting = myUVal(amount(14))
        Me.epanetValve.txtdValueMinorLossCoeff = myUVal(amount(15))

        Me.pipeGeometry.pType = Val(amount(16))
        Me.epaNETPump.txtdPumpPower = myUVal(amount(17))
        Me.epaNETPump.txtdPumpSpeed = myUVal(amount(18))
        Me.epaNETPump.txtsPumpCurve = amount(19)
        Me.epaNETPump.txtsPumpPattern = amount(20)
        Me.epaNETPump.txtdDesignFlow = myUVal(amount(21))
        Me.epaNETPump.txtdDesignHead = myUVal(amount(22))

        ' This overwrites the flow read from index 11, so the later copy wins.
        Me.pipeFlows.flow = myUVal(amount(23))
        Me.pipeFlows.velocity = myUVal(amount(24))
        Me.pipeFlows.headloss = myUVal(amount(25))


    End Sub

    Sub New(ByVal network As clsWaterNetwork)
        MyBase.New()
        Me.parentNetwork = network
        ' Every sub-object is created here so serialisation and level code can read them; ds1Node
        ' and us2Node are new placeholder nodes, not taken from the network. pipeClassHeader and
        ' actualPipe stay Nothing until assignPipeClassandSize runs.
        Me.pipeGeometry = New clsWaterNetworkPipeGeometry
        Me.pipeGeometry.pType = pipesEnumNew.unassigned
        Me.epaNETPump = New clsEPAPump0
        Me.epanetValve = New clsEPAValve0

        Me.pipeFlows = New clsWaterNetworkFlows
        Me.ds1Node = New clsWaterNetworkNode(network)

        Me.us2Node = New clsWaterNetworkNode(network)

        Me.dsLevels1 = New clsWaterNetworkPipeLevels
        Me.usLevels2 = New clsWaterNetworkPipeLevels

    End Sub
    Function getLevel(ByVal distFromNode1 As Double) As Double

        ' The invert varies along the pipe from the downstream invert at distance 0 to the
        ' upstream invert at pipeLength.
        getLevel = myUtility.RoadPtsInterpolate(0, Me.dsLevels1.invertLevel, Me.pipeLength,
                           Me.usLevels2.invertLevel, distFromNode1)


    End Function
    Public Function getDist(ByVal x As Double, ByVal y As Double) As Double

        ' Measures straight-line distance to the downstream node only, not to the pipe line.
        getDist = myUtility.distance(x, y, Me.ds1Node.location.x, Me.ds1Node.location.y)

    End Function
End Class

Public Class clsWaterNetworkFlows
    Public flow As Double
    Public velocity As Double
    Public headloss As Double


End Class
''' <summary>
''' Holds one size lock plus a single saved slot; each saveLock overwrites the slot, and restore
''' copies it back.
''' </summary>
Public Class clsWaterNetworkPipeGeometry
    Public roughness As Double
    Public pType As pipesEnumNew
    Public numberOfPipes As Integer

    Public sizelock As pipelock
    Public sizeLOckSaved As pipelock
    Sub clearLock()
        Me.sizelock = pipelock.NoLock


    End Sub
    Sub saveLock()
        Me.sizeLOckSaved = Me.sizelock
    End Sub
    Sub restore()
        Me.sizelock = Me.sizeLOckSaved
    End Sub

End Class
