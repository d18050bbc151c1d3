' Keeps a numbered list of house connection label placements and moves it between a DataGridView,
' a text file and drawing calls. readFromflex and readfile each replace listofitems, and
' writetoflex and writetofile emit the same six item fields in the same order, so grid and file
' stay interchangeable. The file's first line is the header produced by makestring, and each later
' line is one item. The two plot methods walk the items and turn each into a chainage, an insert
' point and a text angle on an alignment, choosing a side from a lot polyline, then hand the
' result to the item's named drawing style. Option Compare Text makes the style-name comparisons
' and the Select Case string matches case-insensitive.
Option Compare Text
Imports System.Text
Imports RoadsDrainsCommunicator
Public Class clsPlotItemRandomHouseCon7
    ''' <summary>
    ''' One entry per label placement; readFromflex and readfile build a new list rather than
    ''' appending to the old one.
    ''' </summary>
    Public listofitems As New List(Of clsPlotItemRandomHouseCon8)
    ''' <summary>
    ''' Only round-tripped through makestring and breakstring in this class.
    ''' </summary>
    Public lastCounter As Integer
    ''' <summary>
    ''' Chooses the file name, is passed to every plot call, and is part of the xdata search in
    ''' deleteXDATA.
    ''' </summary>
    Public listNumber As Integer
    Public description As String
    ''' <summary>
    ''' breakstring resets values below 0.0001 to 1. The plot methods take a parameter of the same
    ''' name, which hides this field inside them.
    ''' </summary>
    Public scaleFactor As Double
    Public cboHouseType As String = "Sewer"
    ''' <summary>
    ''' returnScale multiplies every item offset in the plot methods, and plotCounter is bumped once
    ''' per plot call.
    ''' </summary>
    Public scaling As New clsLabelsCanoScale
    Public resetedits As Boolean
    Public Sub redrawData()

        Dim UndoRec As clsPlotDrawAllItems
        For Each plotitem In listofitems
            Dim allentriesNoXdata2 As List(Of clsMyObjectCollection)

            allentriesNoXdata2 = New List(Of clsMyObjectCollection)

        Next

    End Sub

    ''' <summary>
    ''' Compares trimmed, upper-cased style names, so "Lot" and " lot " count as the same style. It
    ''' keeps scanning after a hit, so each repeat raises its own message giving its 1-based row.
    ''' For example, with rows "A", "B", "a", only row 3 is reported. It returns True if any repeat
    ''' was found.
    ''' </summary>
    Public Function duplicatestyle() As Boolean
        Dim list1 As New HashSet(Of String)
        Dim usestyle As String
        Dim counter As Integer = 0
        Dim returnvalue As Boolean = False

        For Each a In listofitems
            usestyle = Trim(UCase(a.plotstyle))
            counter += 1
            If list1.Contains(usestyle) Then
                MsgBox("Error. " & a.plotstyle & " is used more than once line " & counter, MsgBoxStyle.OkOnly, "Civil Site Design")
                returnvalue = True
            Else
                list1.Add(usestyle)
            End If
        Next
        Return returnvalue
    End Function

    ''' <summary>
    ''' Any exception from the delete, such as a file that is not there, is swallowed and no error
    ''' reaches the caller.
    ''' </summary>
    Public Sub delete()
        Try
            My.Computer.FileSystem.DeleteFile(filename)

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Column order is style, distance, from, location, offset, scale. Rows with a blank style cell
    ''' are skipped, and Val turns non-numeric text into 0.
    ''' </summary>
    Public Sub readFromflex(ByVal flex As DataGridView)
        listofitems = New List(Of clsPlotItemRandomHouseCon8)
        For Each r As DataGridViewRow In flex.Rows
            If Trim(r.Cells(0).Value) <> "" Then
                Dim plotitem As New clsPlotItemRandomHouseCon8
                plotitem.plotstyle = r.Cells(0).Value
                plotitem.distance = Val(r.Cells(1).Value)
                plotitem.fromP = r.Cells(2).Value
                plotitem.location = r.Cells(3).Value
                plotitem.offset = Val(r.Cells(4).Value)

                plotitem.scale = Val(r.Cells(5).Value)
                ' A zero, negative or unreadable scale becomes 1, so a placement never ends up
                ' with a zero scale.
                If plotitem.scale <= 0 Then
                    plotitem.scale = 1
                End If

                listofitems.Add(plotitem)
            End If
        Next
    End Sub
    ''' <summary>
    ''' This is the inverse of readFromflex. The grid is cleared first, and addrowtoflexIfNeeded
    ''' makes sure row counter exists before it is written.
    ''' </summary>
    Public Sub writetoflex(ByVal flex As DataGridView)
        clearFlex(flex, False)
        ' Starts at -1 so that the first increment addresses row 0.
        Dim counter As Integer = -1
        For Each plotitem In listofitems
            counter += 1
            addrowtoflexIfNeeded(counter, flex)
            With flex.Rows(counter)
                .Cells(0).Value = plotitem.plotstyle
                .Cells(1).Value = Trim(myUtility.fPbFormat(plotitem.distance, 10, 3))

                .Cells(2).Value = plotitem.fromP
                .Cells(3).Value = plotitem.location
                .Cells(4).Value = Trim(myUtility.fPbFormat(plotitem.offset, 12, 3))
                .Cells(5).Value = Trim(myUtility.fPbFormat(plotitem.scale, 12, 3))
            End With
        Next
    End Sub

    ''' <summary>
    ''' Header line first, then one makeardstring line per item. The whole file at filename is
    ''' overwritten.
    ''' </summary>
    Public Sub writetofile()
        Dim storelist As New List(Of String)
        storelist.Add(makestring)
        For Each line In listofitems
            storelist.Add(line.makeardstring)
        Next
        IO.File.WriteAllLines(filename, storelist.ToArray)
    End Sub
    ''' <summary>
    ''' The file needs at least the header line, because filedata(0) is read outside any Try. A file
    ''' holding only the header yields an empty list.
    ''' </summary>
    Public Sub readfile()
        listofitems = New List(Of clsPlotItemRandomHouseCon8)
        Dim filedata() As String = System.IO.File.ReadAllLines(filename)
        breakstring(filedata(0))
        For a = 1 To UBound(filedata)
            Dim newitem As New clsPlotItemRandomHouseCon8
            newitem.breakstring(filedata(a))
            listofitems.Add(newitem)
        Next a
    End Sub
    ''' <summary>
    ''' Built from the base folder plus Labelling\HouseCon\ and the list number; for example,
    ''' listNumber 3 gives a name ending in Labelling\HouseCon\3.txt.
    ''' </summary>
    Public Function filename() As String
        filename = pbFixed(zdat.filePaths.baseFolder) & "Labelling\HouseCon\" & listNumber.ToString & ".txt"
    End Function

    ''' <summary>
    ''' Writes five pipe-terminated header fields, then the marker, then the scaling string. For
    ''' example, 5, 2, "Lot", 1 and "Sewer" give "5|2|Lot|1|Sewer|\G#@" followed by
    ''' scaling.makeString. The description must not contain "|" or the marker, or breakstring will
    ''' misread the fields.
    ''' </summary>
    Public Function makestring() As String
        Dim builder As New StringBuilder
        builder.Append(lastCounter)
        builder.Append("|")
        builder.Append(listNumber)
        builder.Append("|")
        builder.Append(description)
        builder.Append("|")
        builder.Append(scaleFactor)
        builder.Append("|")
        builder.Append(cboHouseType)
        builder.Append("|")
        ' The marker is a literal four-character string, since VB strings have no escapes.
        ' breakstring splits on it before splitting on "|".
        builder.Append("\G#@")
        builder.Append(scaling.makeString)
        Return builder.ToString
    End Function
    ''' <summary>
    ''' A short or malformed header throws inside the first Try. Fields assigned before the failure
    ''' keep their new values and later ones keep their old values. For example, with only four
    ''' fields, cboHouseType is left unchanged.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        Dim tempData() As String = Split(data, "\G#@")
        Try
            Dim arr() As String = Split(tempData(0), "|")
            lastCounter = Val(arr(0))
            listNumber = Val(arr(1))
            description = Trim(arr(2))
            scaleFactor = Val(arr(3))
            If scaleFactor < 0.0001 Then
                scaleFactor = 1
            End If
            cboHouseType = Trim(arr(4))
        Catch ex As Exception

        End Try
        ' scaling is replaced before parsing, so a line without the marker part leaves a fresh
        ' default scale object.
        scaling = New clsLabelsCanoScale
        Try
            scaling.breakstring(tempData(1))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a partial search name from RandPlotHouse and listNumber, collects the matching cache
    ''' entries, and deletes their xdata in one call.
    ''' </summary>
    Public Sub deleteXDATA()
        Dim allentriesNoXdata As New Dictionary(Of String, clsAutocadARDApplication)
        Dim searchName As String
        searchName = garsaTor.randomEntriesPartial(RandPlotHouse("", False), listNumber)
        allentriesNoXdata = zdat.myCache.matchKeyListAlignAnnotate(searchName)
        zdat.myCache.deleteXDATA(allentriesNoXdata)

    End Sub

    ''' <summary>
    ''' For each item, or only the one whose style equals namedstyle, this looks up the drawing
    ''' style, works out the chainage, finds which side of the alignment the lot polyline is nearer,
    ''' computes the offset insert point and angle, and calls the style's plot.
    ''' </summary>
    Public Sub plotOneNetwork(ByVal key As String,
                              ByVal plotHolder As clsPlotDrawAllItems, ByVal networkData As clsPlotTextItem0,
                              ByVal hcAlignment As clsMyAlignment,
                              ByVal plotting As List(Of clsMyObjectCollection), ByVal LotpolyHandle As String, ByVal scaleFactor As Double, ByVal namedstyle As String,
                              ByVal networkGUID As String, ByVal readonlyFlag As Boolean)

        Dim netForm As clsPlotDrawAllItems
        Dim ignoreOB As New clsIgnoreObjectModify
        Dim item4 As String
        Dim plotAngle As Double
        Dim startx As Double, starty As Double
        Dim vtx, vty As Double
        Dim LeftX, LeftY As Double
        Dim RightX, RightY As Double
        Dim LeftX0, LeftY0, RightX0, RightY0 As Double
        Dim startchain As Double
        Dim jukeChain As Double

        ' Scales every offset; for example, an item offset of 2 with returnScale 0.5 places the
        ' text 1 unit off the alignment.
        jukeChain = Me.scaling.returnScale

        ' Incremented once per call, not once per plotted item.
        Me.scaling.plotCounter += 1
        Dim settingsRS As New clsPlotSettings99
        settingsRS.resetEdits = Me.resetedits

        Dim singef As Boolean = False
        ' A non-blank namedstyle limits plotting to the first matching item; the loop exits after
        ' plotting it. The match is case-insensitive but not trimmed.
        If Trim(namedstyle) <> "" Then
            singef = True
        End If

        For Each plotThis In listofitems
            If singef = True Then
                If namedstyle <> plotThis.plotstyle Then
                    Continue For
                End If
            End If

            netForm = zdat.localPlotItems.getstyle(plotThis.plotstyle)
            ' Items whose style name is not found among the local plot items are skipped silently.
            If netForm Is Nothing Then
                Continue For
            End If

            ' The looked-up style shares the caller's plotVar before it draws.
            netForm.plotVar = plotHolder.plotVar

            item4 = plotThis.location

            startchain = plotThis.distance

            ' With the alignment running from 0 to 100 and a distance of 10: From Start gives 10,
            ' From End gives 90, From Middle gives 50 (the distance is ignored), and Top Pipe or
            ' Bottom Pipe add 10 to that pipe's middle chainage. Any other text behaves like From
            ' Start.
            Select Case plotThis.fromP
                Case "From Start"
                    startchain = startchain
                Case "From End"
                    startchain = hcAlignment.endingStation - startchain
                Case "From Middle"
                    startchain = (hcAlignment.endingStation + hcAlignment.startingStation) * 0.5
                Case "Top Pipe"
                    startchain = hcAlignment.topPipeMiddleChainage() + startchain
                Case "Bottom Pipe"
                    startchain = hcAlignment.dsPipeMiddleChainage() + startchain
                Case Else
                    startchain = startchain
            End Select



            plotAngle = 0.5 * pi - plotAngle
            ' Finds the point on the alignment at this chainage, plus two probe points 1000 units
            ' off on the negative side (stored as Left) and the positive side (stored as Right),
            ' for the polyline tests below.
            hcAlignment.pointLocationDrainage(startchain, 0, startx, starty, plotAngle)
            hcAlignment.pointLocationDrainage(startchain, -1000, LeftX0, LeftY0, plotAngle)
            hcAlignment.pointLocationDrainage(startchain, 1000, RightX0, RightY0, plotAngle)

            ' 999999999 means "no intersection"; the side choice below only trusts distances under
            ' 9999.
            Dim leftDistance As Double = 999999999
            Dim rightDistance As Double = 999999999
            ' Each probe line runs from the alignment point outward; when the lot polyline crosses
            ' it, the distance to the first crossing is recorded.
            If clsACW.intersectLWPolyWithLineFirst(LotpolyHandle, startx, starty, LeftX0, LeftY0, LeftX, LeftY) = True Then
                leftDistance = myUtility.distance(startx, starty, LeftX, LeftY)
            End If
            If clsACW.intersectLWPolyWithLineFirst(LotpolyHandle, startx, starty, RightX0, RightY0, RightX, RightY) = True Then
                rightDistance = myUtility.distance(startx, starty, RightX, RightY)
            End If
            Dim BoundLot As String
            Dim LotBound As String


            ' The nearer crossing marks BoundLot and the other side is LotBound. For example, left
            ' 12 and right 40 give BoundLot "L" and LotBound "R". Equal finite distances go to the
            ' Else branch and also pick "L". With no crossings, the defaults R/L stand.
            BoundLot = "R"
            LotBound = "L"
            vtx = 1
            If rightDistance < leftDistance Then
                If rightDistance < 9999 Then
                    BoundLot = "R"
                    LotBound = "L"
                End If
            Else
                If leftDistance < 9999 Then
                    BoundLot = "L"
                    LotBound = "R"
                End If
            End If

            vtx = 1
            ' This positive-side insert point is the one used for "Parallel to Pipe" and for any
            ' location text not listed below.
            hcAlignment.pointLocationDrainage(startchain, jukeChain * plotThis.offset * vtx, startx, starty, plotAngle)

            ' The transform π/2 − x undoes itself, so for "Parallel to Pipe" this line and the one
            ' after the Select leave the angle as it stood after the call above.
            plotAngle = 0.5 * pi - plotAngle


            '----------------Location---------------------
            Select Case item4
                Case "Parallel to Pipe"

                Case "Lot Side"
                    ' The offset sign follows the nearer boundary side, so the text sits on that
                    ' side of the alignment.
                    If BoundLot = "L" Then
                        vtx = 1
                    Else
                        vtx = -1
                    End If
                    hcAlignment.pointLocationDrainage(startchain, jukeChain * plotThis.offset * vtx, startx, starty, plotAngle)
                    plotAngle = 0.5 * pi - plotAngle

                    ' Tracing the angle a through the three transforms: π/2 − a, minus π, then π/2
                    ' − that, gives a + π. The text is therefore turned half a turn when the lot
                    ' boundary is on the left.
                    If BoundLot = "L" Then
                        plotAngle -= pi
                    End If
                Case "Boundary Side"

                    ' Mirrors "Lot Side" using LotBound, so the text goes to the side away from
                    ' the nearer crossing and is flipped when that side is "L".
                    If LotBound = "L" Then
                        vtx = 1
                    Else
                        vtx = -1
                    End If
                    hcAlignment.pointLocationDrainage(startchain, jukeChain * plotThis.offset * vtx, startx, starty, plotAngle)
                    plotAngle = 0.5 * pi - plotAngle

                    If LotBound = "L" Then
                        plotAngle -= pi
                    End If

                ' The offset is always on the positive side here, with no side test.
                Case "Square to Pipe"
                    Dim offsetamount As Double = jukeChain * plotThis.offset
                    hcAlignment.pointLocationDrainage(startchain, offsetamount, startx, starty, plotAngle)
                    plotAngle = 0.5 * pi - plotAngle

                    ' Traced from the angle a: π/2 − a, minus π/2, then π/2 − that, gives a + π/2,
                    ' a quarter turn across the pipe.
                    plotAngle -= 0.5 * pi

            End Select
            plotAngle = 0.5 * pi - plotAngle
            '---------------------------------------------------

            Dim npalign As String
            ' The plot key joins the caller's key and the style's combo name with "^".
            npalign = key & "^" & netForm.comboName

            ' This call passes the computed insert point and angle, with jukeChain as the scale,
            ' -1 in the font-size position and no stored text location.
            netForm.plot(RandPlotHouse(networkGUID, readonlyFlag),
                      plotting, False, listNumber, startx, starty, True, plotAngle, npalign, jukeChain, -1, Nothing, zdat.myCache, False, settingsRS, Nothing)


            If singef = True Then
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses the same chainage, side and angle logic as plotOneNetwork. However, the font size and
    ''' text position come from an existing entity's xdata, and plot receives 0,0 with False instead
    ''' of the computed insert point.
    ''' </summary>
    Public Sub plotOneNetworkOneItem(ByVal key As String,
                                     ByVal plotHolder As clsPlotDrawAllItems,
                                     ByVal networkData As clsPlotTextItem0,
                                     ByVal hcAlignment As clsMyAlignment,
                                     ByVal plotting As List(Of clsMyObjectCollection),
                                     ByVal polyHandle As String,
                                     ByVal scaleFactor As Double, ByVal namedstyle As String, ByVal xdatarandom As clsRandomMoveEntity,
                                     ByVal textLocation As clsAutocadEntityReturn, ByVal networkGUID As String, ByVal readonlyFlag As Boolean)
        Dim netForm As clsPlotDrawAllItems
        Dim ignoreOB As New clsIgnoreObjectModify
        Dim item4 As String
        Dim plotAngle As Double
        Dim startx As Double, starty As Double
        Dim vtx, vty As Double
        Dim LeftX, LeftY As Double
        Dim RightX, RightY As Double
        Dim LeftX0, LeftY0, RightX0, RightY0 As Double
        Dim startchain As Double
        Dim jukeChain As Double

        jukeChain = Me.scaling.returnScale

        Me.scaling.plotCounter += 1
        Dim settingsRS As New clsPlotSettings99
        settingsRS.resetEdits = Me.resetedits
        Dim singef As Boolean = False
        If Trim(namedstyle) <> "" Then
            singef = True
        End If

        ' The xdata must have at least four "|" fields before the marker, or arr2(3) throws.
        Dim arr1() As String = Split(xdatarandom.xdata, "\G#@")

        Dim arr2() As String = Split(arr1(0), "|")

        ' This replaces the ByVal textLocation argument with the entity position found in the
        ' xdata record, and only this local copy changes.
        textLocation = xdatarandom.entityXYFound
        ' The fourth field is read with Val and rounded into an Integer; for example, "3.6" gives
        ' 4.
        Dim fontsize As Integer = Val(arr2(3))
        For Each plotThis In listofitems
            If singef = True Then
                If namedstyle <> plotThis.plotstyle Then
                    Continue For
                End If
            End If

            netForm = zdat.localPlotItems.getstyle(plotThis.plotstyle)
            If netForm Is Nothing Then
                Continue For
            End If

            netForm.plotVar = plotHolder.plotVar

            item4 = plotThis.location

            startchain = plotThis.distance

            ' The chainage choice matches plotOneNetwork; for example, From End with distance 10
            ' on a 0 to 100 alignment gives 90.
            Select Case plotThis.fromP
                Case "From Start"
                    startchain = startchain
                Case "From End"
                    startchain = hcAlignment.endingStation - startchain
                Case "From Middle"
                    startchain = (hcAlignment.endingStation + hcAlignment.startingStation) * 0.5
                Case "Top Pipe"
                    startchain = hcAlignment.topPipeMiddleChainage() + startchain
                Case "Bottom Pipe"
                    startchain = hcAlignment.dsPipeMiddleChainage() + startchain
                Case Else
                    startchain = startchain
            End Select


            plotAngle = 0.5 * pi - plotAngle
            hcAlignment.pointLocationDrainage(startchain, 0, startx, starty, plotAngle)
            hcAlignment.pointLocationDrainage(startchain, -1000, LeftX0, LeftY0, plotAngle)
            hcAlignment.pointLocationDrainage(startchain, 1000, RightX0, RightY0, plotAngle)

            Dim leftDistance As Double = 999999999
            Dim rightDistance As Double = 999999999
            If clsACW.intersectLWPolyWithLineFirst(polyHandle, startx, starty, LeftX0, LeftY0, LeftX, LeftY) = True Then
                leftDistance = myUtility.distance(startx, starty, LeftX, LeftY)
            End If
            If clsACW.intersectLWPolyWithLineFirst(polyHandle, startx, starty, RightX0, RightY0, RightX, RightY) = True Then
                rightDistance = myUtility.distance(startx, starty, RightX, RightY)
            End If

            Dim BoundLot As String
            Dim LotBound As String


            BoundLot = "R"
            LotBound = "L"
            vtx = 1
            ' The side choice matches plotOneNetwork: the nearer crossing under 9999 wins, ties go
            ' to "L", and no crossing keeps R/L.
            If rightDistance < leftDistance Then
                If rightDistance < 9999 Then
                    BoundLot = "R"
                    LotBound = "L"
                End If
            Else
                If leftDistance < 9999 Then
                    BoundLot = "L"
                    LotBound = "R"
                End If
            End If

            vtx = 1
            hcAlignment.pointLocationDrainage(startchain, jukeChain * plotThis.offset * vtx, startx, starty, plotAngle)

            plotAngle = 0.5 * pi - plotAngle


            '----------------Location---------------------
            Select Case item4
                Case "Parallel to Pipe"

                Case "Lot Side"
                    If BoundLot = "L" Then
                        vtx = 1
                    Else
                        vtx = -1
                    End If
                    hcAlignment.pointLocationDrainage(startchain, jukeChain * plotThis.offset * vtx, startx, starty, plotAngle)
                    plotAngle = 0.5 * pi - plotAngle

                    If BoundLot = "L" Then
                        plotAngle -= pi
                    End If
                Case "Boundary Side"

                    If LotBound = "L" Then
                        vtx = 1
                    Else
                        vtx = -1
                    End If
                    hcAlignment.pointLocationDrainage(startchain, jukeChain * plotThis.offset * vtx, startx, starty, plotAngle)
                    plotAngle = 0.5 * pi - plotAngle

                    If LotBound = "L" Then
                        plotAngle -= pi
                    End If

                Case "Square to Pipe"
                    Dim offsetamount As Double = jukeChain * plotThis.offset
                    hcAlignment.pointLocationDrainage(startchain, offsetamount, startx, starty, plotAngle)
                    plotAngle = 0.5 * pi - plotAngle

                    plotAngle -= 0.5 * pi

            End Select
            ' Only plotAngle from this block reaches plot below; the startx and starty computed
            ' above are not passed.
            plotAngle = 0.5 * pi - plotAngle
            '---------------------------------------------------

            Dim npalign As String
            npalign = key & "^" & netForm.comboName


            ' Me.scaling.returnScale here equals jukeChain. fontsize and textLocation come from
            ' the xdata record.
            netForm.plot(RandPlotHouse(networkGUID, readonlyFlag),
                      plotting, False, listNumber, 0, 0, False, plotAngle, npalign, Me.scaling.returnScale, fontsize, textLocation, zdat.myCache, False, settingsRS, Nothing)

            If singef = True Then
                Exit For
            End If
        Next
    End Sub
End Class
