' Works out the superelevation (road camber), transition length, runout and widening for a
' horizontal curve from the design speed, radius, lane count and maximum camber. Setting the
' country loads the lookup tables: India's are built in code, and U.S.A. and Australia read a
' comma-separated text file from the common folder. The country must therefore be set before
' calculateSuper, which sends India to calcIndia and every other country to calcUS. Both read the
' shared property fields and return results through ByRef arguments. The return* methods list the
' terrain, lane, speed and maximum-camber choices that suit the loaded country.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports ardAssemblyOne
Public Class clsSuper
    Private theCountry As String
    Private theTerrain As String
    Private theSpeed As Double
    Private theCamber As Double
    Private theFriction As Double
    ''' <summary>
    ''' Held as a fraction (0.06 = 6%), while the US tables store maxSuper in percent, so calcUS
    ''' divides table values by 100 before comparing.
    ''' </summary>
    Private theMaximumCamber As Double
    ''' <summary>
    ''' Written only by setTransLengthFactor, and only for India with a recognised terrain word;
    ''' otherwise it keeps its previous value, which starts at zero.
    ''' </summary>
    Private IndianTransitionFactor As Double
    Private theRadius As Double
    ''' <summary>
    ''' Picks which transition-length column a US table row uses (see y in calcUS), and drives the
    ''' 1.5 factor and the widening for India.
    ''' </summary>
    Private theLanes As Integer

#Region "Property Settings"
    ''' <summary>
    ''' These codes match the numDec values -1 and -2 that fPBFormat treats as integer and string
    ''' layout.
    ''' </summary>
    Private Enum DataT
        IntegerT = -1
        stringt = -2
    End Enum
    Public Property country() As String
        Get
            country = theCountry
        End Get
        Set(ByVal value As String)
            ' The setter also loads the tables, so assigning a country replaces any loaded tables.
            ' Only "INDIA" and "U.S.A." are recognised, in any letter case, and every other value,
            ' empty included, is stored as "AUSTRALIA".
            theCountry = value
            If UCase(theCountry) = "INDIA" Then
                Call setUpIndiaSpeedTables()
            ElseIf UCase(theCountry) = "U.S.A." Then
                Call setUpUSSpeedTables("ARD-Imperial-Speed.txt")
            Else
                theCountry = "AUSTRALIA"
                Call setUpUSSpeedTables("ARD-AustRoads-Speed.txt")
            End If
        End Set
    End Property
    Public Property speed() As Double '=KPH, MPH
        Get
            speed = theSpeed
        End Get
        Set(ByVal value As Double)
            theSpeed = value
        End Set
    End Property
    Public Property normalCamber() As Double 'e.g. 0.10 = 10%
        Get
            normalCamber = theCamber
        End Get
        Set(ByVal value As Double)
            theCamber = value
        End Set
    End Property
    Public Property friction() As Double 'e.g. 0.10 = 10%
        Get
            friction = theFriction
        End Get
        Set(ByVal value As Double)
            theFriction = value
        End Set
    End Property
    Public Property maximumCamber() As Double 'e.g. 0.10 = 10%
        Get
            maximumCamber = theMaximumCamber
        End Get
        Set(ByVal value As Double)
            theMaximumCamber = value
        End Set
    End Property
    Public Property terrainClassification() As String
        Get
            terrainClassification = theTerrain
        End Get
        Set(ByVal value As String)
            theTerrain = value
        End Set
    End Property
    Public Property radius() As Double
        Get
            radius = theRadius
        End Get
        Set(ByVal value As Double)
            ' Stored as a positive value so that curve direction does not affect the table
            ' lookups; a radius of -350 is kept as 350.
            theRadius = Math.Abs(value)
        End Set
    End Property
    Public Property lanes() As Integer
        Get
            lanes = theLanes
        End Get
        Set(ByVal value As Integer)
            theLanes = value
        End Set
    End Property
#End Region
#Region "Tables setup"
    '*********************US
    Private Structure USSpeedTableTYPE
        ''' <summary>
        ''' maxSuper is in percent, speed is the design speed, and values() holds radius rows from
        ''' index 1, with index 0 left as an empty placeholder.
        ''' </summary>
        Dim maxSuper As Double
        Dim speed As Double
        Dim values() As USTableTYPE
    End Structure

    ''' <summary>
    ''' Filled from index 1, with one entry for each table block in the file; index 0 is never used.
    ''' </summary>
    Private USSpeedTable() As USSpeedTableTYPE
    Public Sub setUpUSSpeedTables(ByRef fileName As String)
        Dim input, fName As String
        Dim i, j As Integer
        Dim tempString() As String

        ' A blank name, "SPARE" or the name from ts(241) leaves the current tables as they are.
        If (Trim(fileName) = "") Then Exit Sub
        If (UCase(fileName) = "SPARE") Then Exit Sub
        If (UCase(fileName) = ts(241).U) Then Exit Sub
        fName = pbFixed(zdat.filePaths.commonFolder) & fileName
        ' The extension check is case-insensitive and looks anywhere in the path, so a name that
        ' already contains ".TXT" is left alone.
        If (InStr(fName, ".TXT", CompareMethod.Text) = 0) Then fName = fName & ".txt"

        ' With no file, one empty table remains, so the loops in calcUS and returnSpeeds still
        ' have a valid index 1 to read.
        If modStandardRoutines.pbFileExists(fName) = False Then
            j = 1
            ReDim USSpeedTable(j) ' start at row 1
            ReDim USSpeedTable(j).values(0) ' start at zero
            Exit Sub
        End If
        Dim f As New clsMyFileRead(fName)
        f.setEof = True
        j = 1
        ReDim USSpeedTable(j)
        ReDim USSpeedTable(j).values(0)
        While f.eof = False
            input = f.lineInput
            ' A line holding only "*" closes the current table and starts the next one, again with
            ' an empty row 0, so rows are added from index 1.
            If input = "*" Then
                j = j + 1
                ReDim Preserve USSpeedTable(j)
                ReDim Preserve USSpeedTable(j).values(0)
                Continue While
            End If
            tempString = Split(input, ",")
            ' A line with exactly two fields is the table header, giving maxSuper in percent and
            ' then speed; for example "6,70" means 6% at speed 70.
            If (UBound(tempString) = 1) Then
                USSpeedTable(j).maxSuper = Val(tempString(0))
                USSpeedTable(j).speed = Val(tempString(1))
            Else
                ' Any other line is appended as the next radius row: radius, super, then one
                ' transition length for each lane group. calcUS expects the rows to be listed from
                ' the largest radius down to the smallest.
                i = UBound(USSpeedTable(j).values) + 1
                ReDim Preserve USSpeedTable(j).values(i)
                USSpeedTable(j).values(i) = New USTableTYPE
                With USSpeedTable(j).values(i)
                    .radius = Val(tempString(0))
                    .super = Val(tempString(1))

                    ' Fields from the third onward are stored in order, so lengths(0) serves 2
                    ' lanes, lengths(1) serves 4 lanes and lengths(2) serves 6 lanes, following y
                    ' in calcUS.
                    For k As Integer = 2 To UBound(tempString)
                        .lengths.Add(Val(tempString(k)))
                        On Error GoTo 0
                    Next
                End With
            End If
        End While
        j = j - 1
    End Sub

    '******************** INDIA
    Private Structure IndiaSpeedTYPE
        Dim speed As Double
        Dim terrain As String
        Dim values() As IndiaTableTYPE
    End Structure

    Private Structure IndiaTableTYPE
        Dim radius As Double
        Dim transLen As Double
    End Structure

    Private IndiaSpeedTable(11) As IndiaSpeedTYPE
    Public Sub setUpIndiaSpeedTables()

        With IndiaSpeedTable(1)
            .speed = 100
            .terrain = "PLAIN ROLLING"
            ReDim .values(13)
            .values(1).radius = 360 : .values(1).transLen = 130
            .values(2).radius = 400 : .values(2).transLen = 115
            .values(3).radius = 500 : .values(3).transLen = 95
            .values(4).radius = 600 : .values(4).transLen = 80
            .values(5).radius = 700 : .values(5).transLen = 70
            .values(6).radius = 800 : .values(6).transLen = 60
            .values(7).radius = 900 : .values(7).transLen = 55
            .values(8).radius = 1000 : .values(8).transLen = 50
            .values(9).radius = 1000 : .values(9).transLen = 50
            .values(10).radius = 1200 : .values(10).transLen = 40
            .values(11).radius = 1500 : .values(11).transLen = 35
            .values(12).radius = 1800 : .values(12).transLen = 30
            .values(13).radius = 2000 : .values(13).transLen = 0
        End With
        With IndiaSpeedTable(2)
            .speed = 80
            .terrain = "PLAIN ROLLING"
            ReDim .values(11)
            .values(1).radius = 240 : .values(1).transLen = 90
            .values(2).radius = 300 : .values(2).transLen = 75
            .values(3).radius = 360 : .values(3).transLen = 60
            .values(4).radius = 400 : .values(4).transLen = 55
            .values(5).radius = 500 : .values(5).transLen = 45
            .values(6).radius = 600 : .values(6).transLen = 35
            .values(7).radius = 700 : .values(7).transLen = 35
            .values(8).radius = 800 : .values(8).transLen = 30
            .values(9).radius = 900 : .values(9).transLen = 30
            .values(10).radius = 1000 : .values(10).transLen = 30
            .values(11).radius = 1200 : .values(11).transLen = 0
        End With
        With IndiaSpeedTable(3)
            .speed = 65
            .terrain = "PLAIN ROLLING"
            ReDim .values(11)
            .values(1).radius = 150 : .values(1).transLen = 80
            .values(2).radius = 170 : .values(2).transLen = 70
            .values(3).radius = 200 : .values(3).transLen = 60
            .values(4).radius = 240 : .values(4).transLen = 50
            .values(5).radius = 300 : .values(5).transLen = 40
            .values(6).radius = 360 : .values(6).transLen = 35
            .values(7).radius = 400 : .values(7).transLen = 30
            .values(8).radius = 500 : .values(8).transLen = 25
            .values(9).radius = 600 : .values(9).transLen = 20
            .values(10).radius = 700 : .values(10).transLen = 20
            .values(11).radius = 800 : .values(11).transLen = 0
        End With
        With IndiaSpeedTable(4)
            .speed = 50
            .terrain = "PLAIN ROLLING"
            ReDim .values(10)
            .values(1).radius = 90 : .values(1).transLen = 75
            .values(2).radius = 100 : .values(2).transLen = 70
            .values(3).radius = 150 : .values(3).transLen = 45
            .values(4).radius = 170 : .values(4).transLen = 40
            .values(5).radius = 200 : .values(5).transLen = 30
            .values(6).radius = 240 : .values(6).transLen = 60
            .values(7).radius = 300 : .values(7).transLen = 25
            .values(8).radius = 360 : .values(8).transLen = 20
            .values(9).radius = 400 : .values(9).transLen = 20
            .values(10).radius = 500 : .values(10).transLen = 0
        End With
        With IndiaSpeedTable(5)
            .speed = 40
            .terrain = "PLAIN ROLLING"
            ReDim .values(8)
            .values(1).radius = 60 : .values(1).transLen = 75
            .values(2).radius = 90 : .values(2).transLen = 50
            .values(3).radius = 100 : .values(3).transLen = 45
            .values(4).radius = 150 : .values(4).transLen = 30
            .values(5).radius = 170 : .values(5).transLen = 25
            .values(6).radius = 200 : .values(6).transLen = 25
            .values(7).radius = 240 : .values(7).transLen = 20
            .values(8).radius = 300 : .values(8).transLen = 0
        End With
        With IndiaSpeedTable(6)
            .speed = 35
            .terrain = "PLAIN ROLLING"
            ReDim .values(8)
            .values(1).radius = 45 : .values(1).transLen = 70
            .values(2).radius = 60 : .values(2).transLen = 55
            .values(3).radius = 90 : .values(3).transLen = 40
            .values(4).radius = 100 : .values(4).transLen = 35
            .values(5).radius = 150 : .values(5).transLen = 25
            .values(6).radius = 170 : .values(6).transLen = 20
            .values(7).radius = 200 : .values(7).transLen = 20
            .values(8).radius = 240 : .values(8).transLen = 0
        End With
        With IndiaSpeedTable(7)
            .speed = 50
            .terrain = "MOUNTAINOUS STEEP"
            ReDim .values(11)
            .values(1).radius = 80 : .values(1).transLen = 55
            .values(2).radius = 90 : .values(2).transLen = 45
            .values(3).radius = 100 : .values(3).transLen = 45
            .values(4).radius = 125 : .values(4).transLen = 35
            .values(5).radius = 150 : .values(5).transLen = 30
            .values(6).radius = 170 : .values(6).transLen = 25
            .values(7).radius = 200 : .values(7).transLen = 20
            .values(8).radius = 250 : .values(8).transLen = 15
            .values(9).radius = 300 : .values(9).transLen = 15
            .values(10).radius = 400 : .values(10).transLen = 15
            .values(11).radius = 500 : .values(11).transLen = 0
        End With
        With IndiaSpeedTable(8)
            .speed = 40
            .terrain = "MOUNTAINOUS STEEP"
            ReDim .values(12)
            .values(1).radius = 50 : .values(1).transLen = 40
            .values(2).radius = 55 : .values(2).transLen = 40
            .values(3).radius = 70 : .values(3).transLen = 30
            .values(4).radius = 80 : .values(4).transLen = 25
            .values(5).radius = 90 : .values(5).transLen = 25
            .values(6).radius = 100 : .values(6).transLen = 20
            .values(7).radius = 125 : .values(7).transLen = 15
            .values(8).radius = 150 : .values(8).transLen = 15
            .values(9).radius = 170 : .values(9).transLen = 15
            .values(10).radius = 200 : .values(10).transLen = 15
            .values(11).radius = 250 : .values(11).transLen = 15
            .values(12).radius = 300 : .values(12).transLen = 0
        End With
        With IndiaSpeedTable(9)
            .speed = 30
            .terrain = "MOUNTAINOUS STEEP"
            ReDim .values(11)
            .values(1).radius = 30 : .values(1).transLen = 30
            .values(2).radius = 40 : .values(2).transLen = 25
            .values(3).radius = 50 : .values(3).transLen = 20
            .values(4).radius = 55 : .values(4).transLen = 20
            .values(5).radius = 70 : .values(5).transLen = 15
            .values(6).radius = 80 : .values(6).transLen = 15
            .values(7).radius = 90 : .values(7).transLen = 15
            .values(8).radius = 100 : .values(8).transLen = 15
            .values(9).radius = 125 : .values(9).transLen = 15
            .values(10).radius = 150 : .values(10).transLen = 15
            .values(11).radius = 170 : .values(11).transLen = 15
        End With
        With IndiaSpeedTable(10)
            .speed = 25
            .terrain = "MOUNTAINOUS STEEP"
            ReDim .values(11)
            .values(1).radius = 20 : .values(1).transLen = 35
            .values(2).radius = 25 : .values(2).transLen = 25
            .values(3).radius = 30 : .values(3).transLen = 25
            .values(4).radius = 40 : .values(4).transLen = 20
            .values(5).radius = 50 : .values(5).transLen = 15
            .values(6).radius = 55 : .values(6).transLen = 15
            .values(7).radius = 70 : .values(7).transLen = 15
            .values(8).radius = 80 : .values(8).transLen = 15
            .values(9).radius = 90 : .values(9).transLen = 15
            .values(10).radius = 100 : .values(10).transLen = 15
            .values(11).radius = 125 : .values(11).transLen = 0
        End With
        With IndiaSpeedTable(11)
            .speed = 20
            .terrain = "MOUNTAINOUS STEEP"
            ReDim .values(8)
            .values(1).radius = 14 : .values(1).transLen = 30
            .values(2).radius = 20 : .values(2).transLen = 20
            .values(3).radius = 25 : .values(3).transLen = 20
            .values(4).radius = 30 : .values(4).transLen = 15
            .values(5).radius = 40 : .values(5).transLen = 15
            .values(6).radius = 50 : .values(6).transLen = 15
            .values(7).radius = 55 : .values(7).transLen = 15
            .values(8).radius = 70 : .values(8).transLen = 15

        End With

    End Sub
#End Region
    ''' <summary>
    ''' Calculates the Super needed for the speed and radius
    ''' </summary>
    ''' <param name="superNeeded"></param>
    ''' <param name="transitionLength"></param>
    ''' <param name="runout"></param>
    ''' <param name="widening_Renamed"></param>
    ''' <param name="warningMessage"></param>
    Public Sub calculateSuper(ByRef superNeeded As Double, ByRef transitionLength As Double, ByRef runout As Double, ByRef widening_Renamed As Double, ByRef warningMessage As String)
        ' Australia and any unrecognised country share the US method, because both use the
        ' file-based table layout.
        Select Case UCase(theCountry)
            Case "INDIA"
                Call calcIndia(superNeeded, transitionLength, runout, widening_Renamed, warningMessage)
            Case "U.S.A."
                Call calcUS(superNeeded, transitionLength, runout, widening_Renamed, warningMessage)
            Case Else
                Call calcUS(superNeeded, transitionLength, runout, widening_Renamed, warningMessage)
        End Select
    End Sub

    ''' <summary>
    ''' Picks the table in three passes (nearest maximum camber, then nearest speed within that
    ''' camber, then the matching radius row). Results come back through the ByRef arguments, and
    ''' arguments that a branch does not set keep the caller's values.
    ''' </summary>
    Public Sub calcUS(ByRef superNeeded As Double, ByRef transitionLength As Double, ByRef runout As Double, ByRef widening_Renamed As Double, ByRef warningMessage As String)
        Dim i, j, tableNumber As Integer
        Dim tableEntry As Integer
        Dim errorNum As Integer
        Dim minimumVert As Double = 1000
        Dim minDiff As Double = 1000
        Dim diff As Double 'number to check if it is less than mindiff
        Dim maxSuper As Double 'minimum value of super from tables that matches the giivrn max super
        Dim tempSpeed As Double 'speed found that matches the max super value but not necessarily the speed given.
        Dim y As Integer 'intermediate value
        Dim z As Integer 'last entry in the values table used.
        Dim ustableToUse As Integer  'number of the table to use

        ' For a maximum camber of 0.07 and tables at 6% and 8%, the differences are 0.01 and 0.01;
        ' the strict "<" keeps the first table found, so a tie goes to the lower table index.
        For i = 1 To UBound(USSpeedTable)
            diff = Math.Abs(theMaximumCamber - USSpeedTable(i).maxSuper / 100)
            If (diff < minimumVert) Then
                minimumVert = diff
                tableNumber = i
            End If
        Next
        maxSuper = USSpeedTable(tableNumber).maxSuper / 100
        ' Among the tables with that maxSuper, the nearest speed wins; for example, speed 72 with
        ' 70 and 80 tables picks 70. The chosen table's speed then replaces the requested speed
        ' for the final pass.
        For i = 1 To UBound(USSpeedTable)
            If (Math.Abs(maxSuper - USSpeedTable(i).maxSuper / 100) < 0.001) Then
                diff = Math.Abs(theSpeed - USSpeedTable(i).speed)
                If (diff < minDiff) Then
                    minDiff = diff
                    ustableToUse = i
                End If
            End If
        Next
        tempSpeed = USSpeedTable(ustableToUse).speed
        warningMessage = ""
        ' This turns the lane count into a zero-based column of lengths: 2 lanes give 0, 4 give 1
        ' and 6 give 2. The division yields a Double that is rounded when stored in the Integer.
        y = theLanes / 2 - 1
        For i = 1 To UBound(USSpeedTable)
            If (Math.Abs(maxSuper - USSpeedTable(i).maxSuper / 100) < 0.001) Then
                If Math.Abs(tempSpeed - USSpeedTable(i).speed) < 1 Then
                    With USSpeedTable(i)
                        z = UBound(.values)
                        ' A radius at or above the first (largest) row needs no extra super, so
                        ' normal camber is returned with zero transition and zero widening. Runout
                        ' is not set on this path.
                        If (theRadius >= .values(1).radius - 0.0001) Then
                            superNeeded = normalCamber
                            widening_Renamed = 0
                            transitionLength = 0
                            Exit For
                        End If
                        ' A radius from 0 up to the smallest tabulated radius takes that last
                        ' row's values and also reports the minimum radius in the warning.
                        If inBetweenWithTolerance(theRadius, 0, .values(z).radius, 0.001) Then
                            Call setUpSuper(USSpeedTable(i), z, y, superNeeded, transitionLength, runout)
                            errorNum = 3505 : getMess1 = GETTEXT(errorNum, "Error. Radius too small. Minimum radius")
                            warningMessage = getMess1 & " " & _
                                Trim(myUtility.fPbFormat(.values(z).radius, 10, 3))

                            Exit For
                        End If
                        ' Walks adjacent pairs, with row j having the larger radius and row j+1
                        ' the smaller one. The first match returns straight away, so later tables
                        ' are not examined.
                        For j = 1 To z - 1
                            If (inBetweenWithTolerance(theRadius, .values(j).radius - 0.001, .values(j).radius + 0.001, 0.001)) Then
                                Call setUpSuper(USSpeedTable(i), j, y, superNeeded, transitionLength, runout)
                                Exit Sub
                            End If
                            ' When the radius falls strictly between two rows, the row with the
                            ' smaller radius is used, which carries the higher super; for example,
                            ' rows 500 and 400 with a radius of 450 use the 400 row.
                            tableEntry = j + 1
                            If (inBetweenWithTolerance(theRadius, .values(tableEntry).radius - 0.001, .values(tableEntry).radius + 0.001, 0.001)) Then
                                Call setUpSuper(USSpeedTable(i), tableEntry, y, superNeeded, transitionLength, runout)
                                Exit Sub
                            End If
                            'check if the radius is in between two values.
                            If (inBetweenWithTolerance(theRadius, .values(tableEntry).radius - 0.001, .values(j).radius + 0.001, 0.001)) Then
                                Call setUpSuper(USSpeedTable(i), tableEntry, y, superNeeded, transitionLength, runout)
                                Exit Sub
                            End If
                            'Else we are done: not found.
                        Next
                    End With
                End If
            End If
        Next
        Exit Sub
    End Sub

    Private Sub setUpSuper(ByVal table As USSpeedTableTYPE, ByVal tabelEntry As Integer, ByVal entryToUse As Integer, ByRef superneeded As Double, ByRef transitionlength As Double, ByRef runout As Double)
        ' If the row has no length for the requested lane column, the transition length falls back
        ' to 0. A zero length then means the row's super is replaced by the normal camber.
        superneeded = table.values(tabelEntry).super
        If (entryToUse <= table.values(tabelEntry).lengths.Count - 1) Then
            transitionlength = table.values(tabelEntry).lengths(entryToUse)
        Else
            transitionlength = 0
        End If
        If transitionlength = 0 Then superneeded = normalCamber
        ' The US tables give no runout, so it is always returned as 0.
        runout = 0
        Exit Sub

    End Sub
    ''' <summary>
    ''' Computes super from speed and radius, caps it at the maximum, and then takes the transition
    ''' length from the India table for the terrain and speed. The errorFlag from lookUpIndiaSuper
    ''' decides the warning text and whether widening is computed.
    ''' </summary>
    Public Sub calcIndia(ByRef superNeeded As Double, ByRef transitionLength As Double, ByRef runout As Double, ByRef widening_Renamed As Double, ByRef warningMessage As String)
        superNeeded = 0
        transitionLength = 0
        warningMessage = ""
        Dim requiredRadius As Double
        Dim errorFlag As Integer
        Dim temp As Double
        Dim errorNum As Integer

        ' Unset values are given defaults here and written back to the fields, so they remain in
        ' place for later calls.
        If (theMaximumCamber < 0.01) Then theMaximumCamber = 0.07
        If (theFriction = 0) Then theFriction = 0.15
        ' The radius and speed checks return early with super and transition at 0. In that case
        ' runout and widening are not touched.
        If (theRadius < 10) Then
            errorNum = 3506 : getMess1 = GETTEXT(errorNum, "Error. Invalid radius")
            warningMessage = getMess1 & " " & Trim(fPBFormat(theRadius, 10, 3))
            Exit Sub
        End If
        If theSpeed < 10 Then
            errorNum = 3507 : getMess1 = GETTEXT(errorNum, "Error. Speed not set")
            warningMessage = getMess1
            Exit Sub
        End If

        ' For example, speed 80 and radius 400 give 6400 / 90000 = 0.0711. That is above the
        ' default 0.07 maximum, so the cap below returns 0.07.
        superNeeded = theSpeed * theSpeed / (225 * theRadius) 'super is V^2 /(g*R)
        If (superNeeded > theMaximumCamber) Then superNeeded = theMaximumCamber

        Call lookUpIndiaSuper(requiredRadius, transitionLength, errorFlag)
        ' Any lane count above 1, including 2, multiplies the table length; for example, 55
        ' becomes 82.5.
        If theLanes > 1 Then transitionLength = transitionLength * (1.5)
        ' The value returned in temp becomes the new transition length, and runout is its excess
        ' over the table length. Runout must be worked out before transitionLength is overwritten.
        myUtility.RoadPtsInterpolate(superNeeded, 0, 0, transitionLength, -Math.Abs(normalCamber), temp)
        runout = temp - transitionLength
        transitionLength = temp
        ' The flag checks below are independent and each one overwrites warningMessage, so the
        ' last matching check sets the text.
        If errorFlag = 2 Then ' not in table at all
            errorNum = 3508 : getMess1 = GETTEXT(errorNum, "Error. No values found in the table")
            warningMessage = getMess1
        End If
        If errorFlag = -1 Then '  less than minimum radius
            errorNum = 3505 : getMess1 = GETTEXT(errorNum, "Error. Radius too small. Minimum radius")
            warningMessage = getMess1 & " " & Trim(myUtility.fPbFormat(requiredRadius, 10, 3))
        End If
        ' When the radius is beyond the table, the computed super is replaced by the normal camber
        ' and widening is left unchanged. Every other flag, errors included, goes on to compute
        ' widening.
        If errorFlag = 1 Then '  no super needed
            errorNum = 3509 : getMess1 = GETTEXT(errorNum, "Warning. No super needed")
            warningMessage = getMess1
            superNeeded = theCamber
        Else
            Call indianWidening(widening_Renamed)
        End If
        Exit Sub
    End Sub
    Public Sub indianWidening(ByRef widening_Renamed As Double)
        ' Only 2 and 4 lanes are handled; any other lane count leaves the caller's widening value
        ' as it was. The thresholds use a strict ">", so with 4 lanes a radius of exactly 100
        ' falls into the 60-100 band and gets 0.9.
        Select Case theLanes
            Case 4
                If (theRadius > 300) Then
                    widening_Renamed = 0
                ElseIf (theRadius > 100) Then
                    widening_Renamed = 0.6
                ElseIf (theRadius > 60) Then
                    widening_Renamed = 0.9
                ElseIf (theRadius > 40) Then
                    widening_Renamed = 1.2
                ElseIf (theRadius > 20) Then
                    widening_Renamed = 1.5
                Else
                    widening_Renamed = 1.5
                End If
            Case 2
                If (theRadius > 300) Then
                    widening_Renamed = 0
                ElseIf (theRadius > 100) Then
                    widening_Renamed = 0
                ElseIf (theRadius > 60) Then
                    widening_Renamed = 0
                ElseIf (theRadius > 40) Then
                    widening_Renamed = 0.6
                ElseIf (theRadius > 20) Then
                    widening_Renamed = 0.6
                Else
                    widening_Renamed = 0.9
                End If
        End Select
        Exit Sub
    End Sub

#Region "Indian Specific"
    Public Sub setTransLengthFactor()
        ' Only the single words PLAIN, ROLLING, STEEP and MOUNTAINOUS are matched, in any letter
        ' case; any other terrain leaves the factor unchanged.
        Select Case UCase(theCountry)
            Case "INDIA"
                Select Case UCase(theTerrain)
                    Case "PLAIN", "ROLLING"
                        IndianTransitionFactor = 2.7
                    Case "STEEP", "MOUNTAINOUS"
                        IndianTransitionFactor = 1.0
                End Select
        End Select
        Exit Sub
    End Sub
    ''' <summary>
    ''' Pads a value to a fixed width. Code -2 gives left-aligned text cut to the width, code -1
    ''' gives a right-aligned integer, and any other value is the number of decimals for a
    ''' right-aligned number.
    ''' </summary>
    Public Function fPBFormat(ByRef value As Object, ByRef TotalWidth As Integer, ByRef numDec As Integer) As String
        Dim dValue As String
        Dim formatString As Object
        Dim originalLength As Integer

        If numDec = -2 Then ' string
            dValue = (value & Space(TotalWidth))
            dValue = Microsoft.VisualBasic.Left(dValue, TotalWidth)
        ElseIf numDec = -1 Then ' integer
            dValue = VB6.Format(value, "#############0")
            originalLength = Len(dValue)
            If originalLength < TotalWidth Then dValue = Space(TotalWidth - originalLength) & dValue
        Else
            ' With a width of 10 and 3 decimals, the mask is "#####0.000", so 12.5 becomes
            ' "12.500" and is padded to "    12.500". A result longer than the width is returned
            ' without being cut.
            formatString = (New String("#"c, TotalWidth - numDec - 2)) & "0." & (New String("0"c, numDec))
            dValue = VB6.Format(value, formatString)
            originalLength = Len(dValue)
            If originalLength < TotalWidth Then dValue = Space(TotalWidth - originalLength) & dValue
        End If
        fPBFormat = dValue

        Exit Function
    End Function

    ''' <summary>
    ''' India tables list radii in ascending order from index 1. The result comes back as the
    ''' governing radius, its transition length and errorFlag: -1 for below the minimum, 0 for
    ''' found, 1 for above the table and 2 for no interval found.
    ''' </summary>
    Public Sub lookUpIndiaSuper(ByRef reqRadius As Double, ByRef trLength As Double, ByRef errorFlag As Integer)
        Dim n As Integer
        Dim i As Integer

        n = findIndiaTable()
        ' Below the smallest radius, the smallest radius is reported as the required minimum,
        ' along with its transition length.
        If theRadius < IndiaSpeedTable(n).values(1).radius Then
            reqRadius = IndiaSpeedTable(n).values(1).radius
            trLength = IndiaSpeedTable(n).values(1).transLen
            errorFlag = -1
            Exit Sub
        End If
        i = UBound(IndiaSpeedTable(n).values)
        ' Beyond the largest radius, no transition is needed and errorFlag 1 tells calcIndia to
        ' use the normal camber.
        If (theRadius > IndiaSpeedTable(n).values(i).radius) Then
            reqRadius = IndiaSpeedTable(n).values(1).radius
            trLength = 0
            errorFlag = 1
            Exit Sub
        End If
        For i = 1 To UBound(IndiaSpeedTable(n).values) - 1
            With IndiaSpeedTable(n)
                ' The lower row of the interval that holds the radius is used; for example, at
                ' speed 80 on plain terrain a radius of 450 lies between 400 and 500 and takes 55.
                ' A radius equal to the last row matches the pair before it, so 1200 takes the
                ' 1000 row's 30.
                If (.values(i).radius - 0.001 <= theRadius And .values(i + 1).radius + 0.001 > theRadius) Then
                    reqRadius = .values(i).radius
                    trLength = .values(i).transLen
                    errorFlag = 0
                    Exit Sub
                End If
            End With
        Next i
        ' Reached only when no adjacent pair brackets the radius.
        reqRadius = 0
        trLength = 0
        errorFlag = 2
        Exit Sub
    End Sub

    Public Function findIndiaTable() As Integer
        Dim i As Integer

        For i = 1 To 11
            ' The terrain only has to appear inside the table's label, so "ROLLING" matches tables
            ' 1 to 6 and "STEEP" matches tables 7 to 11. The speed must be within 1 of the table
            ' speed, so speed 50 picks table 4 or table 7 depending on the terrain.
            If InStr(IndiaSpeedTable(i).terrain, theTerrain, CompareMethod.Text) > 0 And Math.Abs(IndiaSpeedTable(i).speed - theSpeed) < 1 Then
                findIndiaTable = i
                Exit Function
            End If
        Next i
        ' When nothing matches, the first table (speed 100, plain or rolling) is used, so the
        ' lookups never see index 0.
        findIndiaTable = 1
    End Function
#End Region
    Private Sub Class_Initialize_Renamed()

    End Sub
    Public Sub New()
        MyBase.New()
        ' The initialiser has no body, so a new object starts with all fields at their defaults,
        ' and no tables are loaded until the country is assigned.
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' The array is resized and filled from index 1, and index 0 is left empty. Under Option
    ''' Compare Text the country cases match in any letter case. A country outside these cases
    ''' leaves the caller's array unchanged.
    ''' </summary>
    Public Sub returnTerrain(ByRef terrain() As String)
        Select Case theCountry
            Case "INDIA"
                ReDim terrain(4)
                terrain(1) = "PLAIN"
                terrain(2) = "ROLLING"
                terrain(3) = "MOUNTAINOUS"
                terrain(4) = "STEEP"
            Case "U.S.A."
                ReDim terrain(1)
                terrain(1) = "Not Applicable"
            Case "AUSTRALIA"
                ReDim terrain(1)
                terrain(1) = "Not Applicable"
        End Select

    End Sub

    ''' <summary>
    ''' The choices are returned as strings from index 1, and Australia adds a six-lane option,
    ''' which uses the third length column in the US-style tables.
    ''' </summary>
    Public Sub returnLanes(ByRef lanes() As String)
        Select Case theCountry
            Case "INDIA"
                ReDim lanes(2)
                lanes(1) = "2"
                lanes(2) = "4"
            Case "U.S.A."
                ReDim lanes(2)
                lanes(1) = "2"
                lanes(2) = "4"
            Case "AUSTRALIA"
                ReDim lanes(3)
                lanes(1) = "2"
                lanes(2) = "4"
                lanes(3) = "6"
        End Select

    End Sub

    Public Sub returnSpeeds(ByRef speed() As String)
        Dim i As Integer
        Dim lc As New clsListChecker
        Select Case theCountry
            Case "INDIA"
                For i = 1 To UBound(IndiaSpeedTable)
                    ' Speeds of 1 or less are skipped, so tables that were never filled, such as
                    ' the empty table left when the file is missing, do not appear in the list.
                    If IndiaSpeedTable(i).speed > 1 Then
                        lc.addEntry(Trim(Str(IndiaSpeedTable(i).speed)))
                    End If
                Next i
                lc.sortList()
                lc.returnList(speed)
            Case "U.S.A."
                For i = 1 To UBound(USSpeedTable)
                    If USSpeedTable(i).speed > 1 Then
                        lc.addEntry(Trim(Str(USSpeedTable(i).speed)))
                    End If
                Next i
                lc.sortList()
                lc.returnList(speed)
            Case "AUSTRALIA"
                For i = 1 To UBound(USSpeedTable)
                    If USSpeedTable(i).speed > 1 Then
                        lc.addEntry(Trim(Str(USSpeedTable(i).speed)))
                    End If
                Next i
                lc.sortList()
                lc.returnList(speed)
        End Select
    End Sub

    Public Sub returnMaxSuper(ByRef mSuper() As String)
        Dim i As Integer
        Dim lc As New clsListChecker

        Select Case theCountry
            Case "INDIA"
                ' India offers the fixed percentages 1 to 12, whereas the other countries list the
                ' maxSuper percentages that occur in their loaded tables.
                For i = 1 To 12
                    lc.addEntry(Trim(Str(i)))
                Next i
                lc.sortList()
                lc.returnList(mSuper)
            Case "U.S.A."
                For i = 1 To UBound(USSpeedTable)
                    If USSpeedTable(i).maxSuper > 1 Then
                        lc.addEntry(Trim(Str(USSpeedTable(i).maxSuper)))
                    End If
                Next i
                lc.sortList()
                lc.returnList(mSuper)
            Case "AUSTRALIA"
                For i = 1 To UBound(USSpeedTable)
                    If USSpeedTable(i).maxSuper > 1 Then
                        lc.addEntry(Trim(Str(USSpeedTable(i).maxSuper)))
                    End If
                Next i
                lc.sortList()
                lc.returnList(mSuper)
        End Select
    End Sub

End Class
