' Loads a speed table file into clsSpeedTable0 blocks and answers lookups by speed and maxSuper.
' read fills basicSpeedData and groups the blocks by speed into speedLookUP through addToSpeedList
' and findSpeed. It then sorts the listings and their tables and records the highest and lowest
' listing. smallestR chains nearestSpeed and SpeedListing.nearestMaxSuper. read must run before
' any lookup, because nearestSpeed reads highestSpeed and lowestSpeed.
Option Compare Text
Imports System.IO
Public Class clsSpeedTable1

    Public basicSpeedData As New List(Of clsSpeedTable0)
    Public road As clsDummyRoad
    Private speedLookUP As New List(Of SpeedListing)
    Private highestSpeed As SpeedListing = Nothing
    Private lowestSpeed As SpeedListing
    ''' <summary>
    ''' Cleared before parsing and set only after a full parse, so the same file is skipped on later
    ''' calls but a read that throws is retried.
    ''' </summary>
    Private lastReadFile As String = ""

    Public Sub New(ByVal theDraw As clsDummyRoad)
        road = theDraw
    End Sub

    Public Function smallestR(speedV As Integer, maxSuper As Double) As clsSpeedTable0
        Dim theSpeed As SpeedListing
        theSpeed = nearestSpeed(speedV)
        Dim nearestSpeedData As clsSpeedTable0
        nearestSpeedData = theSpeed.nearestMaxSuper(maxSuper)
        Return nearestSpeedData
    End Function

    ''' <summary>
    ''' Rounds up: requests at or past either end clamp to that listing, an exact match returns at
    ''' once, and otherwise the smallest positive difference wins. Example: speeds 50, 60, 70 and a
    ''' request of 62 give differences -12, -2 and 8, so 70 is returned.
    ''' </summary>
    Public Function nearestSpeed(speed As Integer) As SpeedListing
        If speed >= highestSpeed.speed Then Return highestSpeed
        If speed <= lowestSpeed.speed Then Return lowestSpeed
        Dim bestsofar = lowestSpeed
        Dim lowDiff As Integer
        lowDiff = 1000000
        For Each spd In speedLookUP
            Dim speddiff As Integer
            speddiff = spd.speed - speed
            If speddiff = 0 Then Return spd
            If speddiff > 0 Then
                If speddiff < lowDiff Then
                    bestsofar = spd
                    lowDiff = speddiff
                End If
            End If
        Next
        Return bestsofar
    End Function

    Public Sub read()
        Dim fileName As String
        fileName = pbFixed(zdat.filePaths.commonFolder)

        ' A non-blank entry in the combo box names the file in the common folder; otherwise the
        ' default name follows isImperial.
        If Trim(road.testfrmRoadSightDist7.cboSuperElevationFile.Text) <> "" Then
            fileName = pbFixed(fileName) + road.testfrmRoadSightDist7.cboSuperElevationFile.Text
        Else
            If zdat.myDefaults.isImperial Then
                fileName = pbFixed(fileName) + "ARD-Imperial-Speed.txt"
            Else
                fileName = pbFixed(fileName) + "ARD-AustRoads-Speed.txt"
            End If
        End If

        If lastReadFile = fileName Then Exit Sub
        lastReadFile = ""

        Dim lines() As String = File.ReadAllLines(fileName)

        Dim theline As String
        Dim valline As String
        basicSpeedData.Clear()
        speedLookUP.Clear()

        ' A block exists before the first '*', so data lines before any marker fill it. If the
        ' file opens with '*', this block stays empty with speed 0 and still gets its own listing.
        Dim BSD As New clsSpeedTable0
        basicSpeedData.Add(BSD)

        Dim newUSDataType As USTableTYPE
        Dim stage As Integer = 0
        Dim parts() As String
        ' After each '*', the first data line gives maxSuper,speed and later lines give
        ' radius,super,length,... Example: '6,80' then '250,6,40,,55' give a block with maxSuper 6
        ' and speed 80 and one row with lengths 40 and 55, the blank field skipped.
        For Each theline In lines
            valline = Trim(theline)
            If valline = "" Then
                'empty line, do nothing
            ElseIf valline = "*" Then
                stage = 0
                BSD = New clsSpeedTable0
                basicSpeedData.Add(BSD)
            Else
                Select Case stage
                    Case 0   'Stage 0, 1st line headed by *
                        parts = Split(theline, ",")
                        BSD.maxSuper = CInt(Val(parts(0)))
                        BSD.speed = CInt(Val(parts(1)))
                        stage += 1
                    Case 1 'stage 1
                        parts = Split(theline, ",")
                        newUSDataType = New USTableTYPE
                        BSD.values.Add(newUSDataType)
                        newUSDataType.radius = CInt(Val(parts(0)))
                        newUSDataType.super = Val(parts(1))
                        For cc = 2 To UBound(parts)
                            If Trim(parts(cc)) <> "" Then
                                newUSDataType.lengths.Add(CInt(Val(parts(cc))))
                            End If
                        Next
                End Select
            End If
        Next
        For Each item In basicSpeedData
            item.setMaxMin()
        Next
        For Each item In basicSpeedData
            addToSpeedList(item)
        Next
        ' The listings are sorted, then each table's values, then each listing's tables by
        ' maxSuper; nearestMaxSuper depends on that last ascending order.
        speedLookUP.Sort()
        For Each item In speedLookUP
            item.sortValues()
        Next
        For Each item In speedLookUP
            item.itemList.Sort()
        Next
        highestSpeed = speedLookUP(0)
        lowestSpeed = speedLookUP(0)
        For Each idx In speedLookUP
            If idx.speed > highestSpeed.speed Then highestSpeed = idx
            If idx.speed < lowestSpeed.speed Then lowestSpeed = idx
        Next
        lastReadFile = fileName
    End Sub

    Public Sub addToSpeedList(newitem As clsSpeedTable0)
        Dim FoundSpeed As SpeedListing
        FoundSpeed = findSpeed(newitem)
        If FoundSpeed Is Nothing Then
            FoundSpeed = New SpeedListing
            FoundSpeed.speed = newitem.speed
            speedLookUP.Add(FoundSpeed)
            FoundSpeed.itemList.Add(newitem)
        Else
            FoundSpeed.itemList.Add(newitem)
        End If
    End Sub

    Public Function findSpeed(newItem As clsSpeedTable0) As SpeedListing
        For Each item In speedLookUP
            If newItem.speed = item.speed Then
                Return item
            End If
        Next
        Return Nothing
    End Function

End Class
