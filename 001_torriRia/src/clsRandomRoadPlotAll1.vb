' Manages one numbered multi-road plot list: header defaults for code group, chainage manager,
' plot style, description, the no-xdata flag and scaling, plus a list of per-road rows. The
' constructor loads the list from a text file whose name comes from listNumber. It is edited
' through a DataGridView and written back with save. plot and plotEditEntity pass each row to
' roadBridge, with each row's own settings taking priority over the header defaults. The file also
' defines comparers that sort the road rows by a chosen column.
Option Compare Text

Imports System.Windows.Forms

Public Class clsRandomRoadPlotAll1
    Implements IRedrawLabels

    ''' <summary>
    ''' read and readfromflex replace this list with a new one, so references held elsewhere go
    ''' stale after those calls.
    ''' </summary>
    Public randomroadlist As New List(Of clsRandomRoadPlotAll0)

    Public txtsdescription As String
    Public cbocodeGroup As String
    Public cbochainageManager As String
    Public cboplotStyle As String
    ''' <summary>
    ''' Also written into the header record and read back by breakString, so loading a file can
    ''' overwrite it with the number stored in that file.
    ''' </summary>
    Public listNumber As Integer

    ''' <summary>
    ''' Stores "1" for true, and any other value counts as false. NOxData is the Boolean view of it.
    ''' </summary>
    Public chkNoXData As String
    Public scaling As clsLabelsCanoScale

    Sub New(ByVal tgroupnumber As Integer)
        ' listNumber must be set before read, because fileName builds the path from it.
        listNumber = tgroupnumber
        scaling = New clsLabelsCanoScale
        read()
    End Sub

    Sub delete()
        ' Any failure, including a missing file, is swallowed.
        Try
            My.Computer.FileSystem.DeleteFile(fileName)
        Catch ex As Exception

        End Try
    End Sub

    Public Function fileName() As String
        ' The folder is created on every call and creation errors are ignored. With listNumber 3
        ' the result is the base folder followed by Labelling\MultiRoads\3.txt.
        Dim returnValue As String = pbFixed(zdat.filePaths.baseFolder) & "Labelling\MultiRoads\"
        Try : My.Computer.FileSystem.CreateDirectory(returnValue) : Catch ex As Exception : End Try
        returnValue = returnValue & listNumber.ToString & ".txt"
        Return returnValue
    End Function

    Sub read()

        Dim afilename As String = fileName()
        ' The list is reset before the existence check, so a missing file gives an empty road list
        ' while the header fields keep their current values.
        randomroadlist = New List(Of clsRandomRoadPlotAll0)
        If PBFileExists(afilename) = False Then Exit Sub

        Dim lines() As String = IO.File.ReadAllLines(afilename)
        Dim mode As Integer
        ' Each tag line sets the section mode, and any line containing "</" returns to mode 0,
        ' where lines are ignored. Lines inside <Basics> overwrite this object's header through
        ' breakString, and each line inside <RoadData> becomes a new road row. A data line that
        ' itself contains "</" would end its section.
        For Each line As String In lines
            If InStr(line, "<Basics>") > 0 Then
                mode = 1
            ElseIf InStr(line, "<RoadData>") > 0 Then
                mode = 2
            ElseIf InStr(line, "</") > 0 Then
                mode = 0
            Else
                Select Case mode
                    Case 1
                        breakString(line)

                    Case 2
                        Dim trandom As New clsRandomRoadPlotAll0
                        trandom.breakString(line)
                        randomroadlist.Add(trandom)
                End Select
            End If
        Next line
    End Sub

    Sub createchainagemanagerfiles()
        For Each item As clsRandomRoadPlotAll0 In randomroadlist
            ' Called once per row, so a road listed twice gets createstandardchainageList twice.
            createstandardchainageList(item.RoadName)
        Next item
    End Sub

    Public Sub save()
        ' Writes exactly the tagged layout that read parses, replacing the whole file.
        Dim data As New List(Of String)
        data.Add("<Basics>")
        data.Add(makeString)
        data.Add("</Basics>")
        data.Add("<RoadData>")
        For Each item As clsRandomRoadPlotAll0 In randomroadlist
            data.Add(item.makeARDString)
        Next item
        data.Add("</RoadData>")

        IO.File.WriteAllLines(fileName, data.ToArray)
    End Sub

    Public Function makeString() As String
        Dim returnValue As New System.Text.StringBuilder
        appendItem(returnValue, txtsdescription)
        appendItem(returnValue, cbocodeGroup)
        appendItem(returnvalue, cbochainageManager)
        appendItem(returnvalue, cboplotStyle)
        appendItem(returnvalue, listNumber)
        appendItem(returnvalue, chkNoXData)
        ' The literal "\G#@" separates the pipe-delimited header fields from the scaling record,
        ' and breakString splits on this marker first.
        returnValue.Append("\G#@")
        returnValue.Append(Me.scaling.makeString)
        Return returnValue.ToString
    End Function

    Public Sub breakString(ByVal data As String)
        Dim splits() As String = Split(data, "\G#@")
        ' A failure at any header field, such as a missing index or a non-numeric listNumber,
        ' leaves that field and every later one unchanged, while earlier fields keep their new
        ' values.
        Try
            Dim componts() As String = Split(splits(0), "|")
            Me.txtsdescription = componts(0)
            Me.cbocodeGroup = componts(1)
            cbochainageManager = componts(2)
            Me.cboplotStyle = componts(3)
            listNumber = CInt(componts(4))
            Me.chkNoXData = componts(5)

        Catch ex As Exception

        End Try
        ' scaling is always replaced, so a record without the marker part ends up with a freshly
        ' constructed scaling rather than the previous one.
        scaling = New clsLabelsCanoScale
        Try
            scaling.breakstring(splits(1))
        Catch ex As Exception

        End Try
    End Sub

    Sub turnalloff()
        For Each itm As clsRandomRoadPlotAll0 In randomroadlist
            itm.chkSelect = "0"
        Next itm
    End Sub

    Public Sub writetoflex(ByVal flex As DataGridView)
        ' The grid columns are fixed: 0 check box, 1 road name, 2 road type, 3 code group, 4
        ' chainage manager, 5 plot style. readfromflex reads the same positions.
        clearFlex(flex, False)
        Dim counter As Integer = -1
        For Each item As clsRandomRoadPlotAll0 In randomroadlist
            counter = counter + 1
            addrowtoflexIfNeeded(counter, flex)
            With flex.Rows(counter)
                If item.chkSelect = "1" Then
                    .Cells(0).Value = True
                Else
                    .Cells(0).Value = False
                End If
                ' A road stored as a GUID is shown by its grading name, and readfromflex converts
                ' names starting with GR- back to the GUID.
                If isGUID(item.RoadName) = True Then
                    Dim zname As String = roadBridge.nameForGradingGUID(item.RoadName)
                    .Cells(1).Value = zname
                Else
                    .Cells(1).Value = item.RoadName
                End If
                .Cells(2).Value = item.roadType
                .Cells(3).Value = item.codeGroup
                .Cells(4).Value = item.chainageManager
                .Cells(5).Value = item.plotStyle
            End With
        Next
    End Sub

    Public Sub readfromflex(ByVal flex As DataGridView)
        ' The row count is taken from the list before it is rebuilt, so the grid must hold at
        ' least that many rows, and any extra grid rows are ignored. Each row becomes a new
        ' object, so the old rows' roadGUID and logicalsetting are not carried over.
        Dim maxRoad As Integer = randomroadlist.Count - 1
        randomroadlist = New List(Of clsRandomRoadPlotAll0)
        Dim roady As clsRandomRoadPlotAll0
        For int As Integer = 0 To maxRoad
            roady = New clsRandomRoadPlotAll0
            randomroadlist.Add(roady)

            With flex.Rows(int)
                Try
                    roady.chkSelect = "0"
                    ' A cell value that cannot be read as a Boolean leaves the row unselected.
                    If .Cells(0).Value Then roady.chkSelect = "1"
                Catch ex As Exception

                End Try

                roady.RoadName = .Cells(1).Value
                ' Option Compare Text makes this prefix test case-insensitive, so a name starting
                ' with gr- also triggers the lookup.
                If Mid(roady.RoadName, 1, 3) = "GR-" Then roady.RoadName = roadBridge.GUIDForGradingName(roady.RoadName)
                roady.roadType = .Cells(2).Value

                roady.codeGroup = .Cells(3).Value
                roady.chainageManager = .Cells(4).Value
                ' A blank chainage manager is stored as Standard.
                If Trim(roady.chainageManager) = "" Then roady.chainageManager = "Standard"

                roady.plotStyle = .Cells(5).Value

            End With
        Next int
    End Sub

    Public Sub addRoadandType(ByVal roadname As String, ByVal roadtype As String)
        ' Updates the type of an existing row, matched by trimmed, case-insensitive name, or
        ' appends a new row. The new row's chkSelect is empty, so plot treats it as unselected.
        Dim existsCount As Integer = roadnameexists(roadname)
        If existsCount >= 0 Then
            randomroadlist(existsCount).roadType = roadtype
        Else
            Dim trandom As New clsRandomRoadPlotAll0
            trandom.RoadName = roadname
            trandom.roadType = roadtype
            randomroadlist.Add(trandom)
        End If
    End Sub

    Public Function roadnameexists(ByVal roadname As String) As Integer
        ' Returns the index of the first row whose trimmed, upper-cased name matches, or -1 if
        ' none does. For example, " main rd" matches a row named "MAIN RD".
        roadname = Trim(UCase(roadname))
        For int As Integer = 0 To randomroadlist.Count - 1
            If Trim(UCase(randomroadlist(int).RoadName)) = roadname Then Return int
        Next int
        Return -1
    End Function

    Sub deleteXDATA() Implements IRedrawLabels.deleteXDATA
        'Deletes the x data for all roads in the diagram.
        Dim items As New Dictionary(Of String, clsAutocadARDApplication)
        ' The mask combines the XR-R3 prefix with listNumber, so only cached entities of this list
        ' are selected for xdata deletion.
        Dim tmask As String = garsaTor.randomEntriesPartial("XR-R3", listNumber)
        items = zdat.myCache.matchKeyListAlignAnnotate(tmask)
        zdat.myCache.deleteXDATA(items)
    End Sub

    Sub plot(ByVal moresettings As RoadsDrainsCommunicator.clsPlotSettings99)
        zdat.alreadyPlottedGlobal = New Dictionary(Of String, clsAutocadARDApplication)
        'this is the multi alignment plot.
        Dim tmask As String = garsaTor.randomEntriesPartial("XR-R3", listNumber)
        ' Snapshot of this list's cached entities taken before plotting. After every road has been
        ' passed to randomRoadPlot, whatever remains in this dictionary is passed to deleteKey.
        zdat.alreadyPlottedGlobal = zdat.myCache.matchKeyListAlignAnnotate(tmask)
        Dim logicalScale As Double = scaling.returnScale
        ' plotCounter advances once per plot call, not once per road.
        scaling.plotCounter += 1
        For Each road As clsRandomRoadPlotAll0 In Me.randomroadlist
            Dim chainMangerToUse As String = cbochainageManager
            Dim plotStyletouse As String = cboplotStyle
            Dim codeGroupToUse As String = cbocodeGroup
            ' A selected row replaces a header default only where its own value is not blank.
            ' Unselected rows are still sent to randomRoadPlot, but with a blank style, chainage
            ' manager and code group. For example, a selected row with a blank plotStyle and
            ' codeGroup "Kerb" uses cboplotStyle and "Kerb".
            If road.chkSelect = "1" Then
                If Trim(road.chainageManager) <> "" Then chainMangerToUse = road.chainageManager
                If Trim(road.plotStyle) <> "" Then plotStyletouse = road.plotStyle
                If Trim(road.codeGroup) <> "" Then codeGroupToUse = road.codeGroup
            Else
                chainMangerToUse = "" : plotStyletouse = "" : codeGroupToUse = ""
            End If

            roadBridge.randomRoadPlot(road.RoadName, plotStyletouse, chainMangerToUse, codeGroupToUse, listNumber, logicalScale, moresettings)
        Next road
        zdat.myCache.deleteKey(zdat.alreadyPlottedGlobal)
    End Sub

    Sub plotEditEntity(ByVal data As RoadsDrainsCommunicator.clsRandomMoveEntity)
        ' Decodes the edited entity's xdata into road name, chainage, code and plot style name,
        ' which drive a single-point replot.
        Dim splits As New clsSplitLabelling
        splits.breakstring(data.xdata)
        splits.splitroadkey()
        Dim maxRoad As String = UCase(Trim(splits.roadkey.roadname))
        Dim chainage As Double = splits.roadkey.chainage
        Dim code As String = splits.roadkey.code
        Dim plotStylename As String = splits.roadkey.plotStyleName

        'this is the multi alignment plot.
        Dim logicalScale As Double = scaling.returnScale
        scaling.plotCounter += 1
        Dim returnsettings As New RoadsDrainsCommunicator.clsPlotSettings99
        returnsettings.entityXYFound = data.entityXYFound
        ' Only selected rows whose trimmed, upper-cased name equals the decoded road name are
        ' replotted. The style passed is the one taken from the xdata, not the row's or the
        ' header's.
        For Each road As clsRandomRoadPlotAll0 In Me.randomroadlist
            If road.chkSelect = "1" Then
                If Trim(UCase(road.RoadName)) = maxRoad Then

                    Dim chainMangerToUse As String = cbochainageManager
                    If Trim(road.chainageManager) <> "" Then chainMangerToUse = road.chainageManager

                    roadBridge.randomRoadPlotOneRoad(road.RoadName, plotStylename, chainage, code, listNumber, data, logicalScale, returnsettings)
                End If
            End If
        Next road
    End Sub

    Function labelsDirectory() As String Implements IRedrawLabels.labelsDirectory
        ' Uses the MultiVC folder rather than the MultiRoads folder used by fileName, and lets
        ' directory-creation errors propagate.
        Dim returnValue As String = pbFixed(zdat.filePaths.baseFolder) & "Labelling\MultiVC\"
        My.Computer.FileSystem.CreateDirectory(returnValue)
        Return returnValue
    End Function


    ''' <summary>
    ''' Setting this changes fileName but does not reload the list; call Labelsreadfile afterwards
    ''' to load the other list.
    ''' </summary>
    Public Property LabelslistNumber As Integer
        Get
            Return listNumber
        End Get
        Set(value As Integer)
            listNumber = value
        End Set
    End Property

    Public Sub Labelsreadfile()
        read()
    End Sub

    Public Sub redrawLabels() Implements IRedrawLabels.redrawLabels

    End Sub

    Public Property NOxData As Boolean Implements IRedrawLabels.NOxData
        Get
            ' Only "1" reads as true.
            If chkNoXData = "1" Then Return True
            Return False
        End Get
        Set(value As Boolean)
            If value = True Then
                chkNoXData = "1"
            Else
                chkNoXData = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Always reports that an alignment exists and ignores assignments.
    ''' </summary>
    Public Property hasAlignment As Boolean Implements IRedrawLabels.hasAlignment
        Set(value As Boolean)
            'do nothing
        End Set
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Always returns an empty string, and assignments are ignored.
    ''' </summary>
    Public Property alignmentName As String Implements IRedrawLabels.alignmentName
        Get
            Return ""
        End Get
        Set(value As String)
            'do nothing
        End Set
    End Property

    Public Property descriptionINT As String Implements IRedrawLabels.descriptionINT
        Get
            Return txtsdescription
        End Get
        Set(value As String)
            txtsdescription = value
        End Set
    End Property

End Class

'======================================================

Public Class clsRNDSortByRoadName : Implements IComparer(Of clsRandomRoadPlotAll0)
    ''' <summary>
    ''' Null rows sort after non-null ones, and names compare in ascending order, ignoring case.
    ''' </summary>
    Public Function Compare(ByVal o1 As clsRandomRoadPlotAll0, ByVal o2 As clsRandomRoadPlotAll0) As Integer Implements System.Collections.Generic.IComparer(Of clsRandomRoadPlotAll0).Compare
        If o1 Is Nothing And o2 Is Nothing Then Return 0
        If o1 Is Nothing Then Return 1
        If o2 Is Nothing Then Return -1
        Return StrComp(o1.RoadName, o2.RoadName, CompareMethod.Text)
    End Function
End Class

Public Class clsRNDSortByCodeGroup : Implements IComparer(Of clsRandomRoadPlotAll0)
    ''' <summary>
    ''' Sorts by trimmed code group in descending order, with nulls last.
    ''' </summary>
    Public Function Compare(ByVal o1 As clsRandomRoadPlotAll0, ByVal o2 As clsRandomRoadPlotAll0) As Integer Implements System.Collections.Generic.IComparer(Of clsRandomRoadPlotAll0).Compare
        If o1 Is Nothing And o2 Is Nothing Then Return 0
        If o1 Is Nothing Then Return 1
        If o2 Is Nothing Then Return -1
        Return 0 - StrComp(UCase(Trim(o1.codeGroup)), UCase(Trim(o2.codeGroup)), CompareMethod.Text)
    End Function
End Class

Public Class clsRNDSortByPlotStyle : Implements IComparer(Of clsRandomRoadPlotAll0)
    ''' <summary>
    ''' Sorts by trimmed plot style in descending order, with nulls last.
    ''' </summary>
    Public Function Compare(ByVal o1 As clsRandomRoadPlotAll0, ByVal o2 As clsRandomRoadPlotAll0) As Integer Implements System.Collections.Generic.IComparer(Of clsRandomRoadPlotAll0).Compare
        If o1 Is Nothing And o2 Is Nothing Then Return 0
        If o1 Is Nothing Then Return 1
        If o2 Is Nothing Then Return -1
        Return 0 - StrComp(UCase(Trim(o1.plotStyle)), UCase(Trim(o2.plotStyle)), CompareMethod.Text)
    End Function
End Class

Public Class clsRNDSortByChainageManager : Implements IComparer(Of clsRandomRoadPlotAll0)
    ''' <summary>
    ''' Sorts by trimmed chainage manager in descending order, with nulls last.
    ''' </summary>
    Public Function Compare(ByVal o1 As clsRandomRoadPlotAll0, ByVal o2 As clsRandomRoadPlotAll0) As Integer Implements System.Collections.Generic.IComparer(Of clsRandomRoadPlotAll0).Compare
        If o1 Is Nothing And o2 Is Nothing Then Return 0
        If o1 Is Nothing Then Return 1
        If o2 Is Nothing Then Return -1
        Return 0 - StrComp(UCase(Trim(o1.chainageManager)), UCase(Trim(o2.chainageManager)), CompareMethod.Text)
    End Function
End Class

Public Class clsRNDSortByChkOn : Implements IComparer(Of clsRandomRoadPlotAll0)
    ''' <summary>
    ''' The result is negated so that selected rows ("1") come before unselected ones ("0"), with
    ''' nulls last.
    ''' </summary>
    Public Function Compare(ByVal o1 As clsRandomRoadPlotAll0, ByVal o2 As clsRandomRoadPlotAll0) As Integer Implements System.Collections.Generic.IComparer(Of clsRandomRoadPlotAll0).Compare
        If o1 Is Nothing And o2 Is Nothing Then Return 0
        If o1 Is Nothing Then Return 1
        If o2 Is Nothing Then Return -1
        Return 0 - StrComp(o1.chkSelect, o2.chkSelect, CompareMethod.Text)
    End Function
End Class

Public Class clsRNDSortByRoadType : Implements IComparer(Of clsRandomRoadPlotAll0)
    ''' <summary>
    ''' Sorts by trimmed road type in ascending order, ignoring case, with nulls last.
    ''' </summary>
    Public Function Compare(ByVal o1 As clsRandomRoadPlotAll0, ByVal o2 As clsRandomRoadPlotAll0) As Integer Implements System.Collections.Generic.IComparer(Of clsRandomRoadPlotAll0).Compare
        If o1 Is Nothing And o2 Is Nothing Then Return 0
        If o1 Is Nothing Then Return 1
        If o2 Is Nothing Then Return -1
        Return StrComp(UCase(Trim(o1.roadType)), UCase(Trim(o2.roadType)), CompareMethod.Text)
    End Function
End Class
