' Keeps one numbered set of vertical-curve label settings for many roads and plots them through
' roadBridge. The set is stored in a text file named after listNumber under the Labelling\MultiVC
' folder: one header line in a <Basics> section, then one line per road in <RoadData>. read and
' save handle the file, and makeString and breakString handle the header line. writetoflex and
' readfromflex move the road entries to and from a grid. plot and plotEditEntity build style
' parameters in which a road's own style overrides the set default. listNumber must be set before
' any file or plot call, because it picks the file and tags the plot parameters and xdata keys.
Option Compare Text
Imports RoadsDrainsCommunicator

Public Class clsRandomVCPlotAll1
    Implements IRedrawLabels
    ''' <summary>
    ''' read and readfromflex replace this list with a new instance rather than clearing it, so a
    ''' reference taken earlier keeps the old entries.
    ''' </summary>
    Public randomroadlist As New List(Of clsRandomVCPlotAll0)
    Dim txtsDescription As String
    Public cboStartStyle As String
    Public cboEndStyle As String
    Public cboDetailsStyle As String
    Public cboHighLow As String
    Public cboTangent As String
    Public cboIPStyle As String
    Public cboTangentStyleUphill As String
    ''' <summary>
    ''' Holds "1" or "0" as text; NOxData maps it to a Boolean, and any other value reads as False.
    ''' </summary>
    Public chkNoXData As String
    ''' <summary>
    ''' Also stored inside the header line, so breakString can overwrite it with the value saved in
    ''' the file.
    ''' </summary>
    Public listNumber As Integer
    ''' <summary>
    ''' Serialized after the "\G#@" separator in the header line; each plot call increments its
    ''' plotCounter.
    ''' </summary>
    Public scaling As New clsLabelsCanoScale
    ''' <summary>
    ''' Any failure, such as a missing or locked file, is swallowed, so the call never throws.
    ''' </summary>
    Public sub delete()
        Try
            My.Computer.FileSystem.DeleteFile(fileName)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Creates the folder on every call and ignores failures; for example, listNumber 3 gives
    ''' "&lt;base&gt;Labelling\MultiVC\3.txt".
    ''' </summary>
    Public Function fileName() As String
        Dim folder As String = pbFixed(zdat.filePaths.baseFolder) & "Labelling\MultiVC\"
        Try
            My.Computer.FileSystem.CreateDirectory(folder)
        Catch ex As Exception

        End Try
        fileName = folder & listNumber.ToString & ".txt"
    End Function
    ''' <summary>
    ''' Always starts from an empty list, so a missing file leaves no roads, and the header fields
    ''' keep their current values.
    ''' </summary>
    Public Sub read()
        Dim myFile As String = fileName()
        randomroadlist = New List(Of clsRandomVCPlotAll0)
        If PBFileExists(myFile) = False Then Exit Sub
        Dim lines() As String = IO.File.ReadAllLines(myFile)

        Dim sectionvar As Integer
        For Each line As String In lines
            ' Markers are found with case-insensitive InStr, and the opening tags are tested
            ' first. Any other line containing "</" counts as a closing marker and is skipped as
            ' data.
            If InStr(line, "<Basics>", vbTextCompare) > 0 Then
                sectionvar = 1
            ElseIf InStr(line, "<RoadData>", vbTextCompare) > 0 Then
                sectionvar = 2
            ElseIf InStr(line, "</", vbTextCompare) > 0 Then
                sectionvar = 0
            Else
                ' Lines outside both sections (sectionvar 0) are ignored. Every Basics line
                ' overwrites the header fields, so the last one wins.
                Select Case sectionvar
                    Case 1
                        Call breakString(line)
                    Case 2
                        Dim Rd As New clsRandomVCPlotAll0
                        Rd.breakString(line)
                        randomroadlist.Add(Rd)
                End Select
            End If

        Next
    End Sub
    ''' <summary>
    ''' Writes the exact layout that read expects and replaces the whole file.
    ''' </summary>
    Public sub save()
        Dim lines As New List(Of String)
        lines.Add("<Basics>")
        lines.Add(makeString)
        lines.Add("</Basics>")
        lines.Add("<RoadData>")
        For Each rnd As clsRandomVCPlotAll0 In randomroadlist
            lines.Add(rnd.makeARDString)
        Next
        lines.Add("</RoadData>")
        IO.File.WriteAllLines(fileName, lines.ToArray)

    End Sub
    ''' <summary>
    ''' breakString reads these back by position after splitting on "|", so the order here and there
    ''' must stay in step; listNumber sits at index 4.
    ''' </summary>
    Public Function makeString() As String
        Dim sb As New Text.StringBuilder
        appendItem(sb, txtsDescription)
        appendItem(sb, cboStartStyle)
        appendItem(sb, cboEndStyle)
        appendItem(sb, cboDetailsStyle)
        appendItem(sb, CStr(listNumber))
        appendItem(sb, cboHighLow)
        appendItem(sb, cboTangent)
        appendItem(sb, cboIPStyle)
        appendItem(sb, cboTangentStyleUphill)
        appendItem(sb, chkNoXData)
        sb.Append("\G#@")
        sb.Append(scaling.makeString)
        Return sb.ToString
    End Function
    Public Sub breakString(data As String)
        ' Part 0 holds the pipe-separated header fields and part 1 holds the scaling string.
        Dim splitLine() As String = Split(data, "\G#@", , vbTextCompare)
        ' If the line has too few fields, or listNumber isn't numeric, the swallowed exception
        ' stops the assignments there. Earlier fields take new values and later ones keep their
        ' old values.
        Try
            Dim mainbit() As String = Split(splitLine(0), "|", , vbTextCompare)
            txtsDescription = Trim(mainbit(0))
            cboStartStyle = Trim(mainbit(1))
            cboEndStyle = Trim(mainbit(2))
            cboDetailsStyle = Trim(mainbit(3))
            listNumber = CInt(Trim(mainbit(4)))
            cboHighLow = Trim(mainbit(5))
            cboTangent = Trim(mainbit(6))
            cboIPStyle = Trim(mainbit(7))
            cboTangentStyleUphill = Trim(mainbit(8))
            chkNoXData = Trim(mainbit(9))
        Catch ex As Exception

        End Try
        ' Scaling is reset before parsing, so a line without "\G#@" makes splitLine(1) throw and
        ' leaves a default scale.
        scaling = New clsLabelsCanoScale
        Try
            scaling.breakstring(splitLine(1))
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Writes one grid row per road into columns 0–7. Tangent-uphill and IP styles have no column.
    ''' </summary>
    Public Sub writetoflex(flex As Windows.Forms.DataGridView)
        Call clearFlex(flex, False)
        Dim rowIndex As Integer = -1
        For Each rnd As clsRandomVCPlotAll0 In randomroadlist
            rowIndex += 1
            Call addrowtoflexIfNeeded(rowIndex, flex)
            Dim r As Windows.Forms.DataGridViewRow = flex.Rows(rowIndex)
            If rnd.chkSelect = "1" Then
                r.Cells(0).Value = True
            Else
                r.Cells(0).Value = False
            End If
            ' Road names stored as GUIDs are shown by their grading name; readfromflex maps "GR-"
            ' names back.
            If isGUID(rnd.RoadName) Then
                Dim desc As String = roadBridge.nameForGradingGUID(rnd.RoadName)
                r.Cells(1).Value = desc
            Else
                r.Cells(1).Value = rnd.RoadName
            End If

            r.Cells(2).Value = rnd.roadType
            r.Cells(3).Value = rnd.startStyle
            r.Cells(4).Value = rnd.endStyle
            r.Cells(5).Value = rnd.detailsStyle
            r.Cells(6).Value = rnd.hiloStyle
            r.Cells(7).Value = rnd.tangentStyle

        Next

    End Sub
    ''' <summary>
    ''' Reads as many rows as the list held before, not the grid's row count, so the grid must have
    ''' at least that many rows. Extra rows are ignored. Fields with no column, such as
    ''' tangentStyleUphill and IPStyle, take a new entry's defaults.
    ''' </summary>
    Public Sub readfromflex(flex As Windows.Forms.DataGridView)
        Dim lastrow As Integer = randomroadlist.Count - 1
        randomroadlist = New List(Of clsRandomVCPlotAll0)
        For loopindex As Integer = 0 To lastrow
            Dim Rnd As New clsRandomVCPlotAll0
            randomroadlist.Add(Rnd)
            Dim r As Windows.Forms.DataGridViewRow = flex.Rows(loopindex)
            Try
                Rnd.chkSelect = "0"
                ' If the cell value can't be converted, the entry stays unselected ("0").
                If CBool(r.Cells(0).Value) = True Then Rnd.chkSelect = "1"
            Catch ex As Exception

            End Try
            Rnd.RoadName = CStr(r.Cells(1).Value)
            ' Under Option Compare Text this prefix test is case-insensitive, so "gr-" also maps
            ' back to a GUID.
            If Mid(Rnd.RoadName, 1, 3) = "GR-" Then Rnd.RoadName = roadBridge.GUIDForGradingName(Rnd.RoadName)
            Rnd.roadType = CStr(r.Cells(2).Value)
            Rnd.startStyle = CStr(r.Cells(3).Value)
            Rnd.endStyle = CStr(r.Cells(4).Value)
            Rnd.detailsStyle = CStr(r.Cells(5).Value)
            Rnd.hiloStyle = CStr(r.Cells(6).Value)
            Rnd.tangentStyle = CStr(r.Cells(7).Value)
        Next
    End Sub
    ''' <summary>
    ''' Adds a road, or updates only the type of a road that already exists. Its styles and
    ''' selection are kept.
    ''' </summary>
    Public Sub addRoadandType(roadname As String, roadtype As String)
        Dim index As Integer = roadnameexists(roadname)
        If index >= 0 Then
            randomroadlist(index).roadType = roadtype
        Else
            Dim clas As New clsRandomVCPlotAll0
            clas.RoadName = roadname
            clas.roadType = roadtype
            randomroadlist.Add(clas)

        End If
    End Sub
    ''' <summary>
    ''' Compares names trimmed and upper-cased; returns the index of the first match, or -1 when
    ''' none match.
    ''' </summary>
    Public Function roadnameexists(roadname As String) As Integer
        roadname = Trim(UCase(roadname))
        Dim lastrow As Integer = randomroadlist.Count - 1
        For loopindex As Integer = 0 To lastrow
            If Trim(UCase(randomroadlist(loopindex).RoadName)) = roadname Then Return loopindex
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Builds a key from "XR-VC8" and listNumber, finds the matching cached entities and deletes
    ''' their xdata.
    ''' </summary>
    Public Sub deleteXDATA() Implements IRedrawLabels.deleteXDATA
        Dim dic As New Dictionary(Of String, clsAutocadARDApplication)
        Dim xdataid As String = garsaTor.randomEntriesPartial("XR-VC8", CStr(listNumber))
        dic = zdat.myCache.matchKeyListAlignAnnotate(xdataid)
        zdat.myCache.deleteXDATA(dic)
    End Sub
    Public Sub turnALLOff()
        Dim lastrow As Integer = randomroadlist.Count - 1
        For loopindex As Integer = 0 To lastrow
            randomroadlist(loopindex).chkSelect = "0"
        Next
    End Sub
    ''' <summary>
    ''' Calls roadBridge once for every road, selected or not. An unselected road gets only the G,
    ''' S, optional R and NOX parameters.
    ''' </summary>
    Public Sub plot(resetedit As Boolean)
        Dim dscale As Double = scaling.returnScale

        scaling.plotCounter += 1
        For Each Rnd As clsRandomVCPlotAll0 In randomroadlist
            Dim paramList As New List(Of clsPlotting)

            ' The override argument is a non-blank literal here, so these items are always added;
            ' the value travels in plotItem and the name in plotStyle.
            Call addtoparameters("G", "G", listNumber.ToString, paramList)
            Call addtoparameters("S", "S", CStr(dscale), paramList)
            If resetedit = True Then
                Call addtoparameters("R", "R", CStr(True), paramList)
            End If
            Call addtoparameters("NOX", "NOX", chkNoXData, paramList)
            ' Example: cboStartStyle "A" with a blank road start style adds a PVCB item styled
            ' "A"; if the road's start style is "B", the item is styled "B".
            If Rnd.chkSelect = "1" Then
                Call addtoparameters(cboStartStyle, Rnd.startStyle, "PVCB", paramList)
                Call addtoparameters(cboEndStyle, Rnd.endStyle, "PVCE", paramList)
                Call addtoparameters(cboDetailsStyle, Rnd.detailsStyle, "PVCD", paramList)
                Call addtoparameters(cboHighLow, Rnd.hiloStyle, "PVCHL", paramList)
                Call addtoparameters(cboTangent, Rnd.tangentStyle, "PVCT", paramList)
                Call addtoparameters(cboTangentStyleUphill, Rnd.tangentStyleUphill, "PVCUT", paramList)
                Call addtoparameters(cboIPStyle, Rnd.IPStyle, "PVCIP", paramList)
            End If
            roadBridge.randomVCPlot(Rnd.RoadName, paramList)
        Next
        ' Runs once, after every road has been sent.
        zdat.myCache.deleteKey(zdat.alreadyPlottedGlobal)
    End Sub

    ''' <summary>
    ''' A non-blank override replaces the default. If both are blank, no item is added, so that
    ''' label part is left out.
    ''' </summary>
    Public Sub addtoparameters(defaultstyle As String, overridestyle As String, constValue As String, paramList As List(Of clsPlotting))
        If Trim(overridestyle) <> "" Then
            defaultstyle = overridestyle
        End If
        If Trim(defaultstyle) <> "" Then
            Dim item As New clsPlotting
            item.plotItem = constValue
            item.plotStyle = defaultstyle
            paramList.Add(item)
        End If
    End Sub
    ''' <summary>
    ''' Decodes the road name, chainage, code and plot style from the entity's xdata, then replots
    ''' only selected roads whose name matches.
    ''' </summary>
    Public Sub plotEditEntity(data As clsRandomMoveEntity)
        Dim splitter As New clsSplitLabelling

        splitter.breakstring(data.xdata)
        splitter.splitroadkey()
        Dim roadname As String = UCase(Trim(splitter.roadkey.roadname))
        Dim chainage As Double = splitter.roadkey.chainage
        Dim code As String = splitter.roadkey.code
        Dim plotstylename As String = splitter.roadkey.plotStyleName
        Dim dscale As Double = scaling.returnScale

        scaling.plotCounter += 1
        Dim paramList As New clsPlotSettings99
        For Each rnd As clsRandomVCPlotAll0 In randomroadlist
            If rnd.chkSelect = "1" Then
                ' Both sides are trimmed and upper-cased, so the match ignores case and padding.
                If Trim(UCase(rnd.RoadName)) = roadname Then
                    Dim overrideENDStyle As String = cboEndStyle
                    If Trim(rnd.endStyle) <> "" Then
                        overrideENDStyle = rnd.endStyle
                    End If
                    roadBridge.randomRoadPlotOneRoad(rnd.RoadName, plotstylename, chainage, code, CStr(listNumber), data, dscale, paramList)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same folder as fileName, but a CreateDirectory failure here is not caught and reaches the
    ''' caller.
    ''' </summary>
    Public Function labelsDirectory() As String Implements IRedrawLabels.labelsDirectory
        Dim folder As String = pbFixed(zdat.filePaths.baseFolder) & "Labelling\MultiVC\"
        My.Computer.FileSystem.CreateDirectory(folder)
        labelsDirectory = folder
    End Function
    Public Property LabelslistNumber As Integer
        Get
            Return listNumber
        End Get
        Set(value As Integer)
            Me.listNumber = value
        End Set
    End Property
    Public Sub Labelsreadfile()
        Call read()
    End Sub
    Public Sub redrawLabels() Implements IRedrawLabels.redrawLabels
        Call plot(False)
    End Sub
    Public Property NOxData As Boolean Implements IRedrawLabels.NOxData
        Get
            If chkNoXData = "1" Then
                Return True
            Else
                Return False
            End If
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
    ''' Always reports True; assignments are ignored.
    ''' </summary>
    Public Property hasAlignment As Boolean Implements IRedrawLabels.hasAlignment
        Get
            Return True
        End Get
        Set(value As Boolean)

        End Set
    End Property
    ''' <summary>
    ''' Always returns an empty name; assignments are ignored.
    ''' </summary>
    Public Property alignmentName As String Implements IRedrawLabels.alignmentName
        Get
            Return ""
        End Get
        Set(value As String)

        End Set
    End Property
    Public Property descriptionINT As String Implements IRedrawLabels.descriptionINT
        Get
            Return txtsDescription
        End Get
        Set(value As String)
            txtsDescription = value
        End Set
    End Property
End Class
''' <summary>
''' Ascending text order by road name; Nothing entries sort after all others.
''' </summary>
Public Class clsRNDSortByRoadNameVC
    Implements IComparer(Of clsRandomVCPlotAll0)

    Public Function Compare(ByVal o1 As clsRandomVCPlotAll0, ByVal o2 As clsRandomVCPlotAll0) As Integer Implements IComparer(Of clsRandomVCPlotAll0).Compare
        If o1 Is Nothing And o2 Is Nothing Then
            Return 0
        ElseIf o1 Is Nothing Then
            Return 1
        ElseIf o2 Is Nothing Then
            Return -1
        Else
            Return StrComp(o1.RoadName, o2.RoadName, CompareMethod.Text)
        End If

    End Function
End Class
''' <summary>
''' The negated StrComp gives descending order by trimmed, upper-cased start style. The Nothing
''' checks are not negated, so Nothing still sorts last.
''' </summary>
Public Class clsRNDSortByPlotStyleVCStart
    Implements IComparer(Of clsRandomVCPlotAll0)
    Public Function Compare(ByVal o1 As clsRandomVCPlotAll0, ByVal o2 As clsRandomVCPlotAll0) As Integer Implements IComparer(Of clsRandomVCPlotAll0).Compare
        If o1 Is Nothing And o2 Is Nothing Then
            Return 0
        ElseIf o1 Is Nothing Then
            Return 1
        ElseIf o2 Is Nothing Then
            Return -1
        Else
            Return -StrComp(UCase(Trim(o1.startStyle)), UCase(Trim(o2.startStyle)), CompareMethod.Text)
        End If

    End Function
End Class
Public Class clsRNDSortByPlotStyleVCEnd
    Implements IComparer(Of clsRandomVCPlotAll0)
    Public Function Compare(ByVal o1 As clsRandomVCPlotAll0, ByVal o2 As clsRandomVCPlotAll0) As Integer Implements IComparer(Of clsRandomVCPlotAll0).Compare
        If o1 Is Nothing And o2 Is Nothing Then
            Return 0
        ElseIf o1 Is Nothing Then
            Return 1
        ElseIf o2 Is Nothing Then
            Return -1
        Else
            Return -StrComp(UCase(Trim(o1.endStyle)), UCase(Trim(o2.endStyle)), CompareMethod.Text)
        End If

    End Function
End Class
Public Class clsRNDSortByPlotStyleVCDetails
    Implements IComparer(Of clsRandomVCPlotAll0)

    Public Function Compare(ByVal o1 As clsRandomVCPlotAll0, ByVal o2 As clsRandomVCPlotAll0) As Integer Implements IComparer(Of clsRandomVCPlotAll0).Compare
        If o1 Is Nothing And o2 Is Nothing Then
            Return 0
        ElseIf o1 Is Nothing Then
            Return 1
        ElseIf o2 Is Nothing Then
            Return -1
        Else
            Return -StrComp(UCase(Trim(o1.detailsStyle)), UCase(Trim(o2.detailsStyle)), CompareMethod.Text)
        End If

    End Function
End Class
Public Class clsRNDSortByPlotStyleVCHiLo
    Implements IComparer(Of clsRandomVCPlotAll0)

    Public Function Compare(ByVal o1 As clsRandomVCPlotAll0, ByVal o2 As clsRandomVCPlotAll0) As Integer Implements IComparer(Of clsRandomVCPlotAll0).Compare
        If o1 Is Nothing And o2 Is Nothing Then
            Return 0
        ElseIf o1 Is Nothing Then
            Return 1
        ElseIf o2 Is Nothing Then
            Return -1
        Else
            Return -StrComp(UCase(Trim(o1.hiloStyle)), UCase(Trim(o2.hiloStyle)), CompareMethod.Text)
        End If

    End Function
End Class
Public Class clsRNDSortByPlotStyleVCTangent
    Implements IComparer(Of clsRandomVCPlotAll0)

    Public Function Compare(ByVal o1 As clsRandomVCPlotAll0, ByVal o2 As clsRandomVCPlotAll0) As Integer Implements IComparer(Of clsRandomVCPlotAll0).Compare
        If o1 Is Nothing And o2 Is Nothing Then
            Return 0
        ElseIf o1 Is Nothing Then
            Return 1
        ElseIf o2 Is Nothing Then
            Return -1
        Else
            Return -StrComp(UCase(Trim(o1.tangentStyle)), UCase(Trim(o2.tangentStyle)), CompareMethod.Text)
        End If

    End Function
End Class
''' <summary>
''' Descending order, so selected entries ("1") come before unselected ones ("0"); Nothing sorts
''' last.
''' </summary>
Public Class clsRNDSortByChkOnVC
    Implements IComparer(Of clsRandomVCPlotAll0)

    Public Function Compare(ByVal o1 As clsRandomVCPlotAll0, ByVal o2 As clsRandomVCPlotAll0) As Integer Implements IComparer(Of clsRandomVCPlotAll0).Compare
        If o1 Is Nothing And o2 Is Nothing Then
            Return 0
        ElseIf o1 Is Nothing Then
            Return 1
        ElseIf o2 Is Nothing Then
            Return -1
        Else
            Return -StrComp(o1.chkSelect, o2.chkSelect, CompareMethod.Text)
        End If

    End Function
End Class
''' <summary>
''' Ascending order by trimmed, upper-cased road type, unlike the descending style comparers.
''' </summary>
Public Class clsRNDSortByRoadTypeVC
    Implements IComparer(Of clsRandomVCPlotAll0)

    Public Function Compare(ByVal o1 As clsRandomVCPlotAll0, ByVal o2 As clsRandomVCPlotAll0) As Integer Implements IComparer(Of clsRandomVCPlotAll0).Compare
        If o1 Is Nothing And o2 Is Nothing Then
            Return 0
        ElseIf o1 Is Nothing Then
            Return 1
        ElseIf o2 Is Nothing Then
            Return -1
        Else
            Return StrComp(UCase(Trim(o1.roadType)), UCase(Trim(o2.roadType)), CompareMethod.Text)
        End If

    End Function
End Class

''' <summary>
''' A plain holder of text and heading settings with no behaviour of its own.
''' </summary>
Public Class clsRawData
    Public txtsHeading1 As String
    Public txtsHeading2 As String
    Public txtIDrawingID As Integer
    Public cboTextLayer As String
    Public cboTextStyle As String
    Public txtDTextHeight As Double
    Public txtSTextPrefix As String
    Public cboDecimals As String
    Public txtSTextSuffix As String
    Public txtDRowHeight As Double
    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public txtDHeadingHeight As Double
End Class
