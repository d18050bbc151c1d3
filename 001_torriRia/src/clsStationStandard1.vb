' Holds one station selection group: spacing settings plus three lists of point-type choices
' (geometry, vertical curve and superelevation), each stored as clsStationStandard0 lines. read
' and save exchange a text file split into <Basics>, <Geometry>, <VC> and <Super> sections.
' fileName uses typeoflist to choose between a base group file and a per-road override file. The
' write methods fill DataGridViews, seeding empty lists from the combo options built in
' setupcombooptions, and the read methods rebuild the lists from the grids. Option Compare Text
' makes the ROADOVER equality checks case-insensitive.
Option Compare Text
Public Class clsStationStandard1
    Public geometryList As New List(Of clsStationStandard0)
    Public vclist As New List(Of clsStationStandard0)
    Public superList As New List(Of clsStationStandard0)

    ''' <summary>
    ''' makeString saves these settings in this order and breakString reads them back by position.
    ''' Both constructors default them to 10, 10, 10, 0.25, 40 and 1.
    ''' </summary>
    Public tangentspacing As Double
    Public spiralspacing As Double
    Public arcspacing As Double
    Public fraction As Double
    Public lengthcheck As Double
    Public optArcSetting As Integer
    Public stationSelectionGroupName As String
    ''' <summary>
    ''' A value of ROADOVER selects the per-road file in fileName and the override columns in the
    ''' grids. Any other value selects the base group file.
    ''' </summary>
    Public typeoflist As String
    Public RoadName As String
    Public roadListName As String
    ''' <summary>
    ''' Deletes whatever file fileName currently names. Any failure, such as a missing file, is
    ''' swallowed.
    ''' </summary>
    Public Sub delete()
        Try
            My.Computer.FileSystem.DeleteFile(Me.fileName)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Combo option sets that map stored item names to grid display text. setupcombooptions creates
    ''' them.
    ''' </summary>
    Dim cboVertical, cboHoriz, cboSuper As clsComboOptions
    ''' <summary>
    ''' Builds a base group. typeoflist stays unset, so fileName uses the StationGroups folder and
    ''' this group name.
    ''' </summary>
    Public Sub New(ByVal nametogive As String)
        Me.setupcombooptions()
        Me.tangentspacing = 10.0#
        Me.spiralspacing = 10.0#
        Me.arcspacing = 10.0#
        Me.fraction = 0.25
        Me.lengthcheck = 40.0#
        Me.optArcSetting = 1
        Me.stationSelectionGroupName = nametogive
        Me.setupcombooptions()
    End Sub
    ''' <summary>
    ''' Builds a road override list. typeoflist is ROADOVER, so fileName places roadListName under
    ''' the given road's folder, and stationSelectionGroupName stays unset.
    ''' </summary>
    Public Sub New(ByVal nametogive As String, currentRoadName As String)
        Me.setupcombooptions()
        Me.tangentspacing = 10.0#
        Me.spiralspacing = 10.0#
        Me.arcspacing = 10.0#
        Me.fraction = 0.25
        Me.lengthcheck = 40.0#
        Me.optArcSetting = 1
        Me.roadListName = nametogive
        Me.typeoflist = "ROADOVER"
        Me.RoadName = currentRoadName
        Me.setupcombooptions()
    End Sub

    ''' <summary>
    ''' For ROADOVER the path is datafolder, then Roads\&lt;RoadName&gt;\&lt;roadListName&gt;, with
    ''' .StatGroupRoad added only when the name lacks it; so Main and Main.StatGroupRoad name the
    ''' same file. Otherwise the path is StationGroups\&lt;group&gt;.StatGroup under baseFolder, and
    ''' only that folder is created here, so road folders must already exist.
    ''' </summary>
    Public Function fileName() As String
        Dim ret As String
        If typeoflist = "ROADOVER" Then
            If InStr(Me.roadListName, ".StatGroupRoad") > 0 Then
                ret = pbFixed(zdat.filePaths.datafolder) & "Roads\" & Me.RoadName & "\" & roadListName
                Return ret
            End If
            ret = pbFixed(zdat.filePaths.datafolder) & "Roads\" & Me.RoadName & "\" & roadListName & ".StatGroupRoad"
        Else
            ret = pbFixed(zdat.filePaths.baseFolder) & "StationGroups\"
            My.Computer.FileSystem.CreateDirectory(ret)
            ret = ret & Me.stationSelectionGroupName & ".StatGroup"
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Clears typeoflist so that fileName takes the base StationGroups path, then sets ROADOVER
    ''' afterwards. This overrides any typeoflist value read from the Basics line.
    ''' stationSelectionGroupName must name the base group beforehand, and the file may replace it.
    ''' </summary>
    Public Sub readbase()
        typeoflist = ""
        Call read()
        typeoflist = "ROADOVER"
    End Sub
    Public Sub read()

        ' A missing file leaves all lists and settings as they were. Otherwise the three lists are
        ' replaced before parsing begins.
        If PBFileExists(fileName) = False Then Exit Sub
        Me.geometryList = New List(Of clsStationStandard0)
        Me.vclist = New List(Of clsStationStandard0)
        Me.superList = New List(Of clsStationStandard0)

        Dim li() As String
        li = IO.File.ReadAllLines(Me.fileName)
        Dim pos As Integer = 0
        For Each l As String In li


            ' Any line containing "</" returns to state 0, where lines are ignored. Each opening
            ' tag decides which list the following lines fill, and the tag lines themselves are
            ' never parsed as data.
            If InStr(l, "</") > 0 Then
                pos = 0
            ElseIf InStr(l, "<Basics>") > 0 Then
                pos = 1
            ElseIf InStr(l, "<Geometry>") > 0 Then
                pos = 2
            ElseIf InStr(l, "<VC>") > 0 Then
                pos = 3
            ElseIf InStr(l, "<Super>") > 0 Then
                pos = 4
            Else
                Select Case pos
                    Case 0

                    Case 1
                        ' Basics lines go through breakString, so if the section holds several
                        ' lines, the last one wins.
                        Me.breakString(l)
                    Case 2
                        Dim f As New clsStationStandard0
                        f.breakstring(l)
                        Me.geometryList.Add(f)
                    Case 3
                        Dim f As New clsStationStandard0
                        f.breakstring(l)
                        Me.vclist.Add(f)
                    Case 4
                        Dim f As New clsStationStandard0
                        f.breakstring(l)
                        Me.superList.Add(f)

                End Select
            End If

        Next


    End Sub
    ''' <summary>
    ''' Writes the section layout that read parses, with one makeString line under Basics. It
    ''' overwrites the file at fileName.
    ''' </summary>
    Public Sub save()
        Dim t1 As New List(Of String)
        t1.Add("<Basics>")
        t1.Add(Me.makeString)
        t1.Add("</Basics>")
        t1.Add("<Geometry>")
        For Each f As clsStationStandard0 In Me.geometryList
            t1.Add(f.makeString)
        Next
        t1.Add("</Geometry>")
        t1.Add("<VC>")
        For Each f As clsStationStandard0 In Me.vclist
            t1.Add(f.makeString)
        Next
        t1.Add("</VC>")
        t1.Add("<Super>")
        For Each f As clsStationStandard0 In Me.superList
            t1.Add(f.makeString)
        Next
        t1.Add("</Super>")


        IO.File.WriteAllLines(Me.fileName, t1.ToArray)
    End Sub

    ''' <summary>
    ''' Each of the eight values is followed by a bar, for example
    ''' 10|10|10|0.25|40|1|ROADOVER|Group1|. An unset typeoflist or group name writes an empty
    ''' field.
    ''' </summary>
    Public Function makeString() As String
        Dim ret As New System.Text.StringBuilder
        ret.Append(Me.tangentspacing)
        ret.Append("|")
        ret.Append(Me.spiralspacing)
        ret.Append("|")
        ret.Append(Me.arcspacing)
        ret.Append("|")
        ret.Append(Me.fraction)
        ret.Append("|")
        ret.Append(Me.lengthcheck)
        ret.Append("|")
        ret.Append(Me.optArcSetting)
        ret.Append("|")
        ret.Append(Me.typeoflist)
        ret.Append("|")
        ret.Append(Me.stationSelectionGroupName)
        ret.Append("|")

        Return ret.ToString
    End Function
    Public Sub breakString(ByVal data As String)
        Dim br() As String
        br = Split(data, "|")
        ' Fields missing from a short line keep their earlier values: a line with five fields
        ' leaves optArcSetting, typeoflist and stationSelectionGroupName unchanged. Val turns
        ' non-numeric text into 0.
        On Error Resume Next
        tangentspacing = Val(br(0))
        spiralspacing = Val(br(1))
        arcspacing = Val(br(2))
        fraction = Val(br(3))
        lengthcheck = Val(br(4))
        optArcSetting = Val(br(5))
        typeoflist = Trim(br(6))
        stationSelectionGroupName = Trim(br(7))
    End Sub
    ''' <summary>
    ''' An empty list is first seeded with one entry per horizontal option, holding its ARDEnglish
    ''' name and no selection, so a new group shows every point type unticked.
    ''' </summary>
    Public Sub writeToGeometry(flex As DataGridView)
        Dim sp As clsStationStandard0
        If geometryList.Count = 0 Then
            For Each tmpvt As clsVariableTerms0 In cboHoriz.comboitems
                sp = New clsStationStandard0
                sp.itemname = tmpvt.ARDEnglish
                geometryList.Add(sp)
            Next
        End If
        writetoflex(flex, geometryList, cboHoriz)
    End Sub
    ''' <summary>
    ''' Seeds an empty list the same way as writeToGeometry, but from the vertical options.
    ''' </summary>
    Public Sub writeToVC(flex As DataGridView)
        Dim sp As clsStationStandard0
        If vclist.Count = 0 Then
            For Each tmpvt As clsVariableTerms0 In cboVertical.comboitems
                sp = New clsStationStandard0
                sp.itemname = tmpvt.ARDEnglish
                vclist.Add(sp)
            Next
        End If
        writetoflex(flex, vclist, cboVertical)
    End Sub
    ''' <summary>
    ''' Seeds an empty list the same way as writeToGeometry, but from the superelevation options.
    ''' </summary>
    Public Sub writeToSuper(flex As DataGridView)
        Dim sp As clsStationStandard0
        If superList.Count = 0 Then
            For Each tmpvt As clsVariableTerms0 In cboSuper.comboitems
                sp = New clsStationStandard0
                sp.itemname = tmpvt.ARDEnglish
                superList.Add(sp)
            Next
        End If
        writetoflex(flex, superList, cboSuper)
    End Sub

    Public Sub readsuper(flex As DataGridView)
        readfromflex(flex, superList, cboSuper)
    End Sub

    Public Sub readVertical(flex As DataGridView)
        readfromflex(flex, Me.vclist, cboVertical)
    End Sub
    Public Sub readHorizontal(flex As DataGridView)
        readfromflex(flex, Me.geometryList, cboHoriz)
    End Sub

    ''' <summary>
    ''' Rebuilds the given list from the grid and skips rows whose first cell is blank or empty.
    ''' combo.readText turns column 0 back into the stored item name. Column 1 sets selected to "1"
    ''' or "0". For ROADOVER lists, columns 2 and 3 set override and overridesetting to "1" only
    ''' when ticked; otherwise these stay unset.
    ''' </summary>
    Public Sub readfromflex(flex As DataGridView, namedlist As List(Of clsStationStandard0), combo As clsComboOptions)

        Dim sp As clsStationStandard0
        namedlist.Clear()
        For Each row As DataGridViewRow In flex.Rows
            If Trim(row.Cells(0).Value) = "" Then Continue For
            sp = New clsStationStandard0
            namedlist.Add(sp)
            sp.itemname = combo.readText(row.Cells(0).Value)

            sp.selected = "0"
            Try
                ' A blank or non-boolean cell makes CBool throw, and that entry is then treated as
                ' not selected.
                If CBool(row.Cells(1).Value) = True Then sp.selected = "1"
            Catch ex As Exception
            End Try
            If typeoflist = "ROADOVER" Then

                Try
                    If CBool(row.Cells(2).Value) = True Then sp.override = "1"
                Catch ex As Exception
                End Try
                Try
                    If CBool(row.Cells(3).Value) = True Then sp.overridesetting = "1"
                Catch ex As Exception
                End Try
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes one row per entry, adding rows when needed. Column 0 gets the translated display text
    ''' and column 1 the selection tick; for ROADOVER lists, columns 2 and 3 get the override ticks.
    ''' Each cell write sits in its own Try, so a grid without one of these columns just skips that
    ''' cell.
    ''' </summary>
    Private Sub writetoflex(flex As DataGridView, namedlist As List(Of clsStationStandard0), combo As clsComboOptions)
        Dim i As Integer
        i = -1
        For Each sp As clsStationStandard0 In namedlist

            i = i + 1
            addrowtoflexIfNeeded(i, flex)
            flex.Rows(i).Cells(0).Value = combo.translatedText(sp.itemname)
            Try
                If sp.selected = "1" Then
                    flex.Rows(i).Cells(1).Value = True
                Else
                    flex.Rows(i).Cells(1).Value = False
                End If
            Catch ex As Exception
            End Try
            Try
                If Me.typeoflist = "ROADOVER" Then
                    If sp.override = "1" Then
                        flex.Rows(i).Cells(2).Value = True
                    Else
                        flex.Rows(i).Cells(2).Value = False
                    End If
                End If
            Catch ex As Exception
            End Try
            Try
                If Me.typeoflist = "ROADOVER" Then
                    If sp.overridesetting = "1" Then
                        flex.Rows(i).Cells(3).Value = True
                    Else
                        flex.Rows(i).Cells(3).Value = False
                    End If
                End If
            Catch ex As Exception
            End Try

        Next
    End Sub

    ''' <summary>
    ''' Registers stored code and display label pairs for the horizontal, vertical and
    ''' superelevation point types. The write methods seed empty lists from these options, and the
    ''' grid methods translate through them.
    ''' </summary>
    Public Sub setupcombooptions()
        cboVertical = New clsComboOptions
        cboHoriz = New clsComboOptions
        cboSuper = New clsComboOptions

        cboHoriz.addTRX2("HTP", "TP")
        cboHoriz.addTRX2("HSC", "Spiral to Curve")
        cboHoriz.addTRX2("HCS", "Curve to Spiral")
        cboHoriz.addTRX2("HTS", "Tangent to Spiral")
        cboHoriz.addTRX2("HST", "Spiral to Tangent")
        cboHoriz.addTRX2("HIP", "IP")
        cboHoriz.addTRX2("HSE", "Secant")

        cboVertical.addTRX2("VIP", "Vertical IP")
        cboVertical.addTRX2("VBC", "Beginnning VC")
        cboVertical.addTRX2("VEC", "End VC")
        cboVertical.addTRX2("VHI", "High")
        cboVertical.addTRX2("VLO", "Low")

        cboSuper.addTRX2("SS", "Start Super")
        cboSuper.addTRX2("SSZ", "Start Zero")
        cboSuper.addTRX2("SSE", "Start Equal")
        cboSuper.addTRX2("SSM", "Start Max")
        cboSuper.addTRX2("SEM", "End Max")
        cboSuper.addTRX2("SEE", "End Equal")
        cboSuper.addTRX2("SEZ", "End Zero")
        cboSuper.addTRX2("SE", "End Super")


    End Sub
End Class
