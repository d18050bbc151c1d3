' Serialises grading boundary entries to pipe-delimited text and back, keeps them in an ordered
' list shown one per grid row, and draws hatched cut/fill cross-section outlines in a Bricscad
' drawing. Each entry class writes its fID tag first. clsGradeBL1 joins entries with "\#@" and,
' when reading, uses that tag to choose the class to build before letting the entry parse the
' rest. clsHatchSection feeds section points through clsHatchPoly, which gathers 2D vertices into
' a flat buffer and emits a lightweight polyline that is then closed and hatched. The remaining
' classes map GUIDs to display names, supply hatch pattern names to combo boxes, and store
' horizontal IP rows that are saved as tagged lines and chained into overlapping groups of four.
' Option Compare Text makes the string comparisons here ignore case, including the Select Case on
' record tags.
Option Compare Text
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

#Region "Single data classes"
''' <summary>
''' Fixed/float grade entry whose seven values live in public fields and round-trip through a
''' pipe-delimited record that starts with the fID tag.
''' </summary>
Public Class clsGradeBLFixFloat
    Implements IDataStore

    Sub New()

    End Sub

    Public Function makeARDString() As String Implements IDataStore.makeARDString
        ' The field order here must match the indices read in breakString; the tag at position 0
        ' is what clsGradeBL1.breakString uses to pick this class.
        Return fID & "|" & chain1.ToString & "|" & offset1.ToString & "|" & x2.ToString & "|" & y2.ToString & "|" & ignore & "|" & x1.ToString & "|" & y1.ToString
    End Function

    Public Sub breakString(data As String) Implements IDataStore.breakString
        Dim aVar() As String
        aVar = Split(data, "|")
        ' A record with fewer fields raises no error: each missing index is skipped and that field
        ' keeps its current value, while Val turns non-numeric text into 0.
        On Error Resume Next
        ' Index 0 holds the tag and is not stored.
        chain1 = Val(aVar(1))
        offset1 = Val(aVar(2))
        x2 = Val(aVar(3))
        y2 = Val(aVar(4))
        ignore = aVar(5)
        x1 = Val(aVar(6))
        y1 = Val(aVar(7))
    End Sub

    Public Sub adjustChainages(oldAlign As clsMyAlignment, newAlign As clsMyAlignment, reversing As Boolean) Implements IDataStore.adjustChainages

    End Sub

    Public Function alignmentInUse(alignmentName As String) As Boolean Implements IDataStore.alignmentInUse

    End Function

    Public Function chainagesInRange(startCh As Double, endCh As Double) As Boolean Implements IDataStore.chainagesInRange

    End Function

    Public Property editIDNumber As Integer Implements IDataStore.editIDNumber
        Get

        End Get
        Set(value As Integer)

        End Set
    End Property

    Public ReadOnly Property endChainage As Double Implements IDataStore.endChainage
        Get

        End Get
    End Property

    Public ReadOnly Property fID As String Implements IDataStore.fID
        Get
            ' The parser tests for GRADECHFIXFLOAT in upper case, and this mixed-case tag still
            ' matches because Option Compare Text makes that Select Case ignore case.
            Return "GradeChFixFloat"
        End Get
    End Property

    Public Property justAdded As Boolean Implements IDataStore.justAdded
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    Public Function makeFormString() As String Implements IDataStore.makeFormString
        Dim retval As String
        ' Only chain1, x2 and y2 appear in the grid text; offset1, x1 and y1 are serialised but
        ' not shown.
        retval = "Fixed/Float " & Trim(myUtility.fPbFormat(chain1, 10, 3)) & " " & Trim(myUtility.fPbFormat(x2, 10, 3)) & " " & Trim(myUtility.fPbFormat(y2, 10, 3))
        ' ignore is kept as text, and only the value "1" adds the IGNORE marker.
        If ignore = "1" Then retval = retval & "  IGNORE"
        makeFormString = retval
    End Function

    Public Sub readFromForm(form As Form) Implements IDataStore.readFromForm

    End Sub

    Public Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing

    End Sub

    Public ReadOnly Property startChainage As Double Implements IDataStore.startChainage
        Get

        End Get
    End Property

    Public Function surfaceNameInUse(surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse

    End Function

    Public Sub writeToForm(form As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm

    End Sub

    Public Sub writePanel(aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel

    End Sub

    Public Sub readFromPanel(aPanel As IEditor2) Implements IDataStore.readFromPanel

    End Sub

    Public Function make3dString() As List(Of String) Implements IDataStore.make3dString

    End Function

    Public Function alignmentsUsed() As List(Of String) Implements IDataStore.alignmentsUsed

    End Function

    Public Function roadsUsed() As List(Of String) Implements IDataStore.roadsUsed

    End Function


    Public Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed

    End Function
    Public chain1 As Double
    Public offset1 As Double
    Public x2 As Double
    Public y2 As Double
    Public ignore As String
    Public x1 As Double
    Public y1 As Double
End Class

''' <summary>
''' VIP entry that refers to one string object by name or GUID and carries an ignore flag.
''' </summary>
Public Class clsGradeBLVIP0
    Implements IDataStore

    Public Function makeARDString() As String Implements IDataStore.makeARDString
        ' Three fields: tag, object reference and ignore flag; breakString reads them back from
        ' indices 1 and 2.
        Return fID & "|" & objectName & "|" & ignore
    End Function

    Public Sub breakString(data As String) Implements IDataStore.breakString
        Dim aVar() As String
        aVar = Split(data, "|")
        ' Missing trailing fields are skipped and keep their previous values.
        On Error Resume Next
        objectName = aVar(1)
        ignore = aVar(2)
    End Sub


    Public Sub adjustChainages(oldAlign As clsMyAlignment, newAlign As clsMyAlignment, reversing As Boolean) Implements IDataStore.adjustChainages

    End Sub

    Public Function alignmentInUse(alignmentName As String) As Boolean Implements IDataStore.alignmentInUse

    End Function

    Public Function chainagesInRange(startCh As Double, endCh As Double) As Boolean Implements IDataStore.chainagesInRange

    End Function

    Public Property editIDNumber As Integer Implements IDataStore.editIDNumber
        Get

        End Get
        Set(value As Integer)

        End Set
    End Property

    Public ReadOnly Property endChainage As Double Implements IDataStore.endChainage
        Get

        End Get
    End Property

    Public ReadOnly Property fID As String Implements IDataStore.fID
        Get
            Return "GradeBLVIP"
        End Get
    End Property

    Public Property justAdded As Boolean Implements IDataStore.justAdded
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    Public Function makeFormString() As String Implements IDataStore.makeFormString
        Dim retval As String
        retval = "VIP Point on String  "
        ' Object references may be stored as GUIDs, which are shown by the name roadBridge
        ' resolves for them; any other value is shown as stored.
        If isGUID(objectName) Then
            retval = retval & roadBridge.nameForGradingGUID(objectName)
        Else
            retval = retval & objectName
        End If
        If ignore = "1" Then retval = retval & "  IGNORE"
        makeFormString = retval
    End Function

    Public Sub readFromForm(form As Form) Implements IDataStore.readFromForm

    End Sub

    Public Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing

    End Sub

    Public ReadOnly Property startChainage As Double Implements IDataStore.startChainage
        Get

        End Get
    End Property

    Public Function surfaceNameInUse(surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse

    End Function

    Public Sub writeToForm(form As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm

    End Sub

    Public Sub writePanel(aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel

    End Sub
    Public Sub readFromPanel(aPanel As IEditor2) Implements IDataStore.readFromPanel

    End Sub

    Public Function make3dString() As System.Collections.Generic.List(Of String) Implements IDataStore.make3dString

    End Function

    Public Function alignmentsUsed() As System.Collections.Generic.List(Of String) Implements IDataStore.alignmentsUsed

    End Function

    Public Function roadsUsed() As System.Collections.Generic.List(Of String) Implements IDataStore.roadsUsed

    End Function


    Public Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed

    End Function
    Public objectName As String
    Public ignore As String
End Class

''' <summary>
''' Whole-object entry: an object reference plus flags for including internal strings and for
''' ignoring the entry.
''' </summary>
Public Class clsGradeBLFullObject
    Implements IDataStore

    Public Function makeARDString() As String Implements IDataStore.makeARDString
        ' Fields are tag, object, include-internals flag and ignore flag, read back from indices 1
        ' to 3.
        Return fID & "|" & objectName & "|" & chkIncludeInternals & "|" & ignore
    End Function

    Public Sub breakString(data As String) Implements IDataStore.breakString
        Dim aVar() As String
        aVar = Split(data, "|")
        On Error Resume Next
        objectName = aVar(1)
        chkIncludeInternals = aVar(2)
        ignore = aVar(3)
    End Sub


    Public Sub adjustChainages(oldAlign As clsMyAlignment, newAlign As clsMyAlignment, reversing As Boolean) Implements IDataStore.adjustChainages

    End Sub

    Public Function alignmentInUse(alignmentName As String) As Boolean Implements IDataStore.alignmentInUse

    End Function

    Public Function chainagesInRange(startCh As Double, endCh As Double) As Boolean Implements IDataStore.chainagesInRange

    End Function

    Public Property editIDNumber As Integer Implements IDataStore.editIDNumber
        Get

        End Get
        Set(value As Integer)

        End Set
    End Property

    Public ReadOnly Property endChainage As Double Implements IDataStore.endChainage
        Get

        End Get
    End Property

    Public ReadOnly Property fID As String Implements IDataStore.fID
        Get
            Return "GradeBLOBJECT"
        End Get
    End Property

    Public Property justAdded As Boolean Implements IDataStore.justAdded
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    Public Function makeFormString() As String Implements IDataStore.makeFormString
        Dim retval As String
        retval = "Object  "
        If isGUID(objectName) Then
            retval = retval & roadBridge.nameForGradingGUID(objectName)
        Else
            retval = retval & objectName
        End If
        ' Both flags use "1" for set; any other text leaves the suffix off.
        If chkIncludeInternals = "1" Then retval = retval & "  Includes Internal Strings"
        If ignore = "1" Then retval = retval & "  IGNORE"
        makeFormString = retval
    End Function

    Public Sub readFromForm(form As Form) Implements IDataStore.readFromForm

    End Sub

    Public Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing

    End Sub

    Public ReadOnly Property startChainage As Double Implements IDataStore.startChainage
        Get

        End Get
    End Property

    Public Function surfaceNameInUse(surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse

    End Function

    Public Sub writeToForm(form As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm

    End Sub

    Public Sub writePanel(aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel

    End Sub
    Public Sub readFromPanel(aPanel As IEditor2) Implements IDataStore.readFromPanel

    End Sub

    Public Function make3dString() As System.Collections.Generic.List(Of String) Implements IDataStore.make3dString

    End Function

    Public Function alignmentsUsed() As System.Collections.Generic.List(Of String) Implements IDataStore.alignmentsUsed

    End Function

    Public Function roadsUsed() As System.Collections.Generic.List(Of String) Implements IDataStore.roadsUsed

    End Function


    Public Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed

    End Function
    Public objectName As String
    Public chkIncludeInternals As String
    Public ignore As String
End Class
#End Region

''' <summary>
''' Ordered list of grading entries of mixed types; the index in blList equals the grid row written
''' by writeToFlex, which is how deleteEntry, moveUp and moveDown address entries.
''' </summary>
Public Class clsGradeBL1
    Public blList As List(Of IDataStore)
    Sub New()
        blList = New List(Of IDataStore)
    End Sub

    Public Function makeString() As String
        Dim q As New Text.StringBuilder
        For Each bla As IDataStore In blList
            q.Append(bla.makeARDString)
            ' The separator follows every entry, so the result ends with "\#@" and an empty list
            ' gives an empty string.
            q.Append("\#@")
        Next
        makeString = q.ToString
    End Function

    Public Sub breakString(data As String)
        Dim avar() As String
        ' The trailing separator yields a final empty element; it and any element with an
        ' unrecognised tag match no case and are dropped.
        avar = Split(data, "\#@")
        ' Replaces the list, so earlier entries are discarded rather than merged.
        blList = New List(Of IDataStore)
        Dim bd0 As clsGradeBL0
        Dim bd2 As clsSpotHeights01
        Dim bd21 As clsGradeBLFixFloat
        Dim bd3 As clsGradeBLVIP0
        Dim bd4 As clsGradeBLFullObject
        ' One identifier object is reused, and splitString runs before each read of stringID.
        Dim sID As New clsStringIdentifier

        For Each bla As String In avar
            sID.splitString(bla, "|")
            ' The case labels are upper case, but Option Compare Text lets tags such as
            ' "GradeBLVIP" match. Each new entry receives the whole element, tag included, and
            ' parses from index 1.
            Select Case sID.stringID
                Case Is = "GRADECHFLOAT"
                    bd2 = New clsSpotHeights01
                    bd2.breakString(bla)
                    blList.Add(bd2)
                Case Is = "GRADECHFIXFLOAT"
                    bd21 = New clsGradeBLFixFloat
                    bd21.breakString(bla)
                    blList.Add(bd21)
                Case Is = "GRADECHBL"
                    bd0 = New clsGradeBL0
                    bd0.breakString(bla)
                    blList.Add(bd0)
                Case Is = "GRADEBLVIP"
                    bd3 = New clsGradeBLVIP0
                    bd3.breakString(bla)
                    blList.Add(bd3)
                Case Is = "GRADEBLOBJECT"
                    bd4 = New clsGradeBLFullObject
                    bd4.breakString(bla)
                    blList.Add(bd4)
            End Select
        Next
    End Sub

    Public Sub writeToFlex(ByVal flex As DataGridView)
        Call clearFlex(flex, False)
        ' Row i shows entry i, so grid row numbers can be passed straight to deleteEntry, moveUp
        ' and moveDown.
        Dim i As Integer = -1
        For Each bla As IDataStore In blList
            i += 1
            Call addrowtoflexIfNeeded(i, flex)
            flex.Rows(i).Cells(0).Value = bla.makeFormString
        Next
    End Sub

    Public Sub deleteEntry(ByVal rownum As Integer)
        ' Out-of-range row numbers do nothing.
        If rownum < 0 Then Exit Sub
        If rownum > blList.Count - 1 Then Exit Sub
        blList.RemoveAt(rownum)
    End Sub
    Public Sub moveUp(ByVal rowNum As Integer)
        ' Row 0 can't move up; negative rows reach swapRow, which rejects them.
        If rowNum = 0 Then Exit Sub
        If rowNum > blList.Count - 1 Then Exit Sub
        Call swapRow(rowNum, rowNum - 1)
    End Sub

    Public Sub moveDown(ByVal rowNum As Integer)
        ' The last row can't move down; with three entries, rowNum 2 exits and rowNum 1 swaps with
        ' 2.
        If rowNum >= blList.Count - 1 Then Exit Sub
        Call swapRow(rowNum, rowNum + 1)
    End Sub

    Private Sub swapRow(ByVal pos1 As Integer, ByVal pos2 As Integer)
        ' The swap is ignored unless both positions are valid indices.
        If pos1 < 0 Or pos2 < 0 Then Exit Sub
        If pos1 > blList.Count - 1 Then Exit Sub
        If pos2 > blList.Count - 1 Then Exit Sub
        Dim avar As IDataStore
        avar = blList.Item(pos1)
        blList.Item(pos1) = blList.Item(pos2)
        blList.Item(pos2) = avar
    End Sub


End Class

''' <summary>
''' Plain pair holding a GUID and its display name.
''' </summary>
Public Class clsGUIDLookup0
    Public GUID, theName As String
End Class
Public Class clsGUIDLookUp1
    ''' <summary>
    ''' Keyed by GUID with the dictionary's default comparer, which is case-sensitive regardless of
    ''' Option Compare Text.
    ''' </summary>
    Private guids As Dictionary(Of String, clsGUIDLookup0)
    Sub New()
        guids = New Dictionary(Of String, clsGUIDLookup0)
    End Sub

    Public Sub addEntry(GUID As String, name As String)

        ' The first name added for a GUID wins; later duplicates are ignored rather than
        ' overwriting it.
        If guids.ContainsKey(GUID) Then Exit Sub
        Dim g As New clsGUIDLookup0
        g.GUID = GUID
        g.theName = name
        guids.Add(GUID, g)
    End Sub

    Public Function lookupGUID(GUID As String) As String
        ' An unknown GUID comes back unchanged, so the caller still gets text to display.
        If guids.ContainsKey(GUID) Then
            lookupGUID = guids.Item(GUID).theName
        Else
            lookupGUID = GUID
        End If
    End Function
    Public Function lookupthename(name As String) As String
        ' Reverse lookup is a linear scan that trims and ignores case. If two GUIDs share a name,
        ' the first in dictionary enumeration order is returned, and a name with no match comes
        ' back unchanged.
        For Each ky As KeyValuePair(Of String, clsGUIDLookup0) In guids
            If Trim(UCase(ky.Value.theName)) = Trim(UCase(name)) Then
                lookupthename = ky.Value.GUID
                Exit Function
            End If
        Next
        lookupthename = name
    End Function
End Class
''' <summary>
''' Record linking a data id to a GUID and a user-facing name.
''' </summary>
Public Class clsGUIDNameRecord

    Public id As DataID
    Public guid As String
    Public userName As String

    Sub New(ByVal specID As DataID)
        id = specID
    End Sub

    Public Function makestring() As String
        Dim p As New System.Text.StringBuilder
        ' The enum id is written as its integer value first; breakString skips it because the
        ' constructor already sets id.
        appendItem(p, CStr(CInt(id)))
        appendItem(p, guid)
        appendItem(p, userName)
        makestring = p.ToString
    End Function


    ''' <summary>
    ''' Takes fields that are already split and needs at least three of them; index 0, the id, is
    ''' ignored.
    ''' </summary>
    Public Sub breakString(ByVal avar() As String)
        guid = avar(1)
        userName = avar(2)
    End Sub


End Class
''' <summary>
''' List of hatch pattern names for combo boxes, with built-in defaults that a text file can
''' replace.
''' </summary>
Public Class clsHatchPattern

    Private hatching() As String
    Private dataRead As Boolean
    Private Sub Class_Initialize_Renamed()

        ' Index 0 is unused; the defaults fill 1 to 8, and copyToCombo reads from 1.
        ReDim hatching(8)
        hatching(1) = "ANSI31"
        hatching(2) = "ANSI32"
        hatching(3) = "ANSI33"
        hatching(4) = "ANSI34"
        hatching(5) = "ANSI35"
        hatching(6) = "ANSI36"
        hatching(7) = "ANSI37"
        hatching(8) = "ANSI38"
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Private Sub readInHatching()
        Dim u As Integer
        Dim t As String
        ' Set before the file check, so a missing file is not looked for again and the defaults
        ' stay.
        dataRead = True
        Dim fileName As String = zdat.filePaths.commonFolder & "HatchingPats.txt"
        If Not PBFileExists(fileName) Then Exit Sub
        Dim aFile As New clsMyFileRead(fileName)

        aFile.setEof = True
        u = 0
        Do While Not aFile.eof
            t = aFile.lineInput
            ' Blank lines are skipped. Each non-blank line is written from index 1 and the array
            ' is cut to the count read, so a file with three patterns leaves exactly three and
            ' replaces all eight defaults. A file with no non-blank lines leaves the defaults
            ' untouched.
            If Trim(t) <> "" Then
                u = u + 1
                ReDim Preserve hatching(u)
                hatching(u) = Trim(t)
            End If
        Loop

    End Sub

    Public Sub copyToCombo(ByRef cbo As ComboBox)
        Dim t As Integer

        ' The pattern file is read lazily, on the first fill of a combo.
        If Not dataRead Then Call readInHatching()
        cbo.Items.Clear()
        For t = 1 To UBound(hatching)
            cbo.Items.Add(hatching(t))
        Next

    End Sub

End Class
''' <summary>
''' Gathers 2D vertices into xyz as x,y pairs and turns each run into a paper-space lightweight
''' polyline; counter is the index of the last value written, or -1 when empty.
''' </summary>
Public Class clsHatchPoly

    Private xyz() As Double
    Private counter As Integer
    Private lineType_Renamed As String
    Private layer As String
    Private lineColour As Integer
    Private isBreakline As Boolean
    Private lastX As Double
    Private lastY As Double
    Private polyli As BricscadDb.AcadLWPolyline
    Public tagNumber As Integer
    Private Sub Class_Initialize_Renamed()
        ' The far-off lastX/lastY values ensure the first point is never treated as a repeat.
        ReDim xyz(98)
        counter = -1
        lastX = -1.0E+30
        lastY = -1.0E+30
        tagNumber = -1
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub passInParameters(ByRef tLineType As String, ByRef tLayer As String, ByRef tcolour As Integer, Optional ByRef BreakLine As Boolean = False)
        lineType_Renamed = tLineType
        layer = tLayer
        lineColour = tcolour
        isBreakline = BreakLine
    End Sub
    Public Sub addXYZPoint(ByRef x As Double, ByRef y As Double, ByRef Z As Double)
        ' Coordinates below -1e10 act as a pen-up marker: the points so far are emitted as one
        ' polyline and the buffer starts over.
        If x < -10000000000.0# Or y < -10000000000.0# Then
            Call savePolyLine()
        Else
            ' A point within 0.001 of the previous one in both x and y is dropped, so no
            ' zero-length segments are stored; Z is never kept.
            If Math.Abs(lastX - x) < 0.001 And Math.Abs(lastY - y) < 0.001 Then
            Else
                counter = counter + 1
                ' Grows before a pair would overrun: when counter reaches 97, the test 99 > 98
                ' resizes to 195 before x and y go into slots 97 and 98.
                If counter + 2 > UBound(xyz) Then ReDim Preserve xyz(counter + 98)
                xyz(counter) = x
                counter = counter + 1
                xyz(counter) = y
                lastX = x
                lastY = y
            End If
        End If
    End Sub
    Public Sub savePolyLine()
        Dim Col As BricscadDb.AcadLayer
        Dim lTag As New clsLineTag
        Dim dataVar(1) As Object
        Dim dataTypes(1) As Short
        Dim acad As BricscadApp.AcadDocument

        acad = clsACW.acadDWG
        ' A counter below 3 means at most one vertex (one point leaves it at 1, two points at 3),
        ' too few for a polyline, so the buffer is reset and polyli cleared. claytonsPlot also
        ' discards the points without drawing.
        If counter < 3 Or zdat.claytonsPlot Then

            ReDim xyz(98)
            counter = -1
            lastX = -1.0E+30
            lastY = -1.0E+30
            polyli = Nothing
        Else
            ' Trims the buffer to exactly 2n coordinates, because the polyline is built from the
            ' whole array.
            ReDim Preserve xyz(counter)

            ' A polyline is created only for the LAYOUT and PREVIEW plot types.
            Select Case zdat.PBGlob.plotType
                Case Is = "LAYOUT", "PREVIEW"
                    polyli = acad.PaperSpace.AddLightWeightPolyline(xyz)
            End Select

            ' Styling runs only when a line type, a layer and a non-zero colour were all supplied;
            ' clsHatchSection passes colour 0, so its outlines skip this block.
            If Trim(lineType_Renamed) <> "" And Trim(layer) <> "" And lineColour <> 0 Then
                With polyli
                    If Trim(lineType_Renamed) = "" Then lineType_Renamed = "Continuous"
                    .Linetype = lineType_Renamed

                    On Error Resume Next
                    ' Assigning a missing layer raises an error, which is caught here; the layer
                    ' is then created with the requested colour and the assignment retried.
                    .Layer = layer
                    If Err.Number <> 0 Then
                        Col = clsACW.addLayer(layer)
                        Col.color = lineColour
                        .Layer = layer
                        Err.Clear()
                    End If
                    .color = -1
                    ' A tag is attached only when tagNumber was set; the default -1 leaves the
                    ' entity untagged.
                    If tagNumber >= 0 Then
                        lTag = New clsLineTag
                        lTag.tagNumber = tagNumber
                        ' In XData, group 1001 holds the registered application name and group
                        ' 1000 a string, here the serialised line tag.
                        dataTypes(0) = 1001
                        dataVar(0) = zdat.ExtendedNameForDrawings
                        dataTypes(1) = 1000
                        dataVar(1) = lTag.makeARDString
                        .SetXData(dataTypes, dataVar)

                    End If
                End With

                On Error GoTo 0

            End If

            ' The buffer is reset for the next run, while polyli is kept so returnPolyLine hands
            ' back the last polyline drawn.
            ReDim xyz(98)
            counter = -1
            lastX = -1.0E+30
            lastY = -1.0E+30
        End If

    End Sub
    Public Function returnPolyLine() As BricscadDb.AcadLWPolyline

        returnPolyLine = polyli

    End Function
End Class
''' <summary>
''' Draws one cross-section outline, closed, and hatches it with the cut or fill settings, either in
''' paper space or in a named layout.
''' </summary>
Public Class clsHatchSection


    Private design() As OLType
    Private previousPointWasIntersection As Boolean
    Private poly As clsHatchPoly
    Private acPoly As BricscadDb.AcadLWPolyline
    Private outerloop As Object
    Private hatchObj As BricscadDb.AcadHatch
    Private apoly As BricscadDb.AcadLWPolyline

    Public fillPattern As String
    Public cutPattern As String
    Public fillScale As Double
    Public cutScale As Double

    Public fillLayer As String
    Public cutLayer As String

    Public tagNumber As Integer

    Private pattern As String
    Private layer As String
    Private hScale As Double

    Private Sub Class_Initialize_Renamed()
        ' design(0) is unused; section points occupy 1 to UBound.
        ReDim design(0)
        Dim outerloop(0) As Object
        previousPointWasIntersection = False
        tagNumber = -1
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub addPoints(ByRef tDes() As OLType)
        ' Keeps a copy, so later changes to the caller's array don't reach this section.
        design = VB6.CopyArray(tDes)
    End Sub

    Public Sub hatchIt(ByRef hatchpattern As HatchType, layoutname As String, chainage As Double)
        Dim acad As BricscadApp.AcadDocument
        Dim row, col As Integer


        acad = clsACW.acadDWG

        row = UBound(design)

        ' Picks pattern, layer and scale for cut or fill; any other HatchType value keeps what the
        ' previous call set.
        Select Case hatchpattern
            Case Is = HatchType.cut
                pattern = cutPattern
                layer = cutLayer
                hScale = cutScale
            Case Is = HatchType.fill
                pattern = fillPattern
                layer = fillLayer
                hScale = fillScale

        End Select
        ' A blank layout name or "Plotting Preview" (any case) draws through clsHatchPoly into
        ' paper space; any other name draws into that layout.
        If Trim(layoutname) = "" Or UCase(layoutname) = UCase("Plotting Preview") Then
            poly = New clsHatchPoly()
            poly.passInParameters("Continuous", layer, 0, False)
            col = row
            ' If the last point repeats the first within 0.001 in both offset and level, it is
            ' left out because the outline is closed explicitly; six points with point 6 equal to
            ' point 1 give a five-vertex closed outline.
            If Math.Abs(design(1).offset - design(col).offset) < 0.001 Then
                If Math.Abs(design(1).level - design(col).level) < 0.001 Then col = col - 1
            End If
            For row = 1 To col
                poly.addXYZPoint(design(row).offset, design(row).level, 0)
            Next
            poly.savePolyLine()
            If Not zdat.claytonsPlot Then
                ' From here, drawing errors are skipped rather than raised.
                On Error Resume Next
                apoly = poly.returnPolyLine
                ' A fresh clsHatchPoly is made on each call, so this is Nothing when fewer than
                ' two vertices were kept or the plot type is not LAYOUT or PREVIEW, and then no
                ' hatch is added.
                If apoly Is Nothing Then Exit Sub
                apoly.Closed = True

                Call addHatchPaper(pattern, hScale, layer, apoly)

            End If

        Else
            '' Add the lines in a collection

            Dim data As New clsAutocadPolyLine

            col = row
            If Math.Abs(design(1).offset - design(col).offset) < 0.001 Then
                If Math.Abs(design(1).level - design(col).level) < 0.001 Then col = col - 1
            End If
            For row = 1 To col
                data.addNextPoint(design(row).offset, design(row).level)
            Next

            If Not zdat.claytonsPlot Then
                On Error Resume Next

                Dim col2 As New clsMyObjectCollection
                col2.updatePolyLines = True
                data.polyLineLayer = layer
                data.isClosed = True
                col2.polylines.Add(data)
                ' The tag ties the outline to its chainage, so 125.5 gives "XHCH125.5000"; the
                ' same text is used to fetch the drawn polyline back for hatching.
                col2.setOutXData = "XHCH" & Trim(Format(chainage, "########.0000"))
                Dim col3 As New clsAutocadEntities
                col3.layOutName = layoutname
                col3.addEntities(col2.setOutXData, False, Teigha.DatabaseServices.LineWeight.LineWeight000, col2)
                Call addHatchPaper(pattern, hScale, layer, col3.returnFirstPoly(col2.setOutXData), layoutname)
            End If
        End If

    End Sub
End Class

''' <summary>
''' One IP row held as seven clsDataStorage values; their order in formvar is the serialised field
''' order.
''' </summary>
Public Class clsHDIP0
    Public polyHandle As clsDataStorage
    Public IPNo As clsDataStorage
    Public x As clsDataStorage
    Public y As clsDataStorage
    Public txtdspiralin As clsDataStorage
    Public txtdradius As clsDataStorage
    Public txtdspiralout As clsDataStorage
    Public formvar As List(Of clsDataStorage)
    Sub New()
        polyHandle = New clsDataStorage("polyHandle", "", controltype.nonformItem)
        IPNo = New clsDataStorage("polyHandle", "", controltype.nonformItem)
        x = New clsDataStorage("x", "", controltype.nonformItem)
        y = New clsDataStorage("y", "", controltype.nonformItem)
        txtdspiralin = New clsDataStorage("txtdspiralin", "", controltype.textbox)
        txtdradius = New clsDataStorage("txtdradius", "", controltype.textbox)
        txtdspiralout = New clsDataStorage("txtdspiralout", "", controltype.textbox)
        formvar = New List(Of clsDataStorage)
        formvar.Add(polyHandle)
        formvar.Add(IPNo)
        formvar.Add(x)
        formvar.Add(y)
        formvar.Add(txtdspiralin)
        formvar.Add(txtdradius)
        formvar.Add(txtdspiralout)

    End Sub

    Public Sub breakString(data As String)
        Dim avar() As String
        avar = Split(data, "|")
        ' Fields map by position, avar(i) to formvar(i); extra fields are ignored and missing ones
        ' keep their current text.
        For i = 0 To formvar.Count - 1
            If i <= UBound(avar) Then
                formvar(i).text = avar(i)
                formvar(i).computeValue(0)
            End If
        Next
    End Sub
    Public Function makeString() As String
        Dim ou As New System.Text.StringBuilder
        ou.Append(3)
        ou.Append("/*\")
        For Each dta As clsDataStorage In formvar
            appendItem(ou, dta.text)
        Next

        makeString = ou.ToString
    End Function
End Class

''' <summary>
''' A window of four consecutive IPs, used to write the geometry around the IP held in P2.
''' </summary>
Public Class clsHDIPpAIRS
    Public P1 As clsHDIP0
    Public P2 As clsHDIP0
    Public p3 As clsHDIP0
    Public p4 As clsHDIP0


    ''' <summary>
    ''' Emits the four IPs' x,y values, then only P2's spiral-in, radius and spiral-out; every one
    ''' of P1 to p4 must be set, since each is read directly.
    ''' </summary>
    Public Function makestring()
        Dim ou As New System.Text.StringBuilder
        Dim mp As New List(Of clsDataStorage)
        mp.Add(P1.x)
        mp.Add(P1.y)
        mp.Add(P2.x)
        mp.Add(P2.y)
        mp.Add(p3.x)
        mp.Add(p3.y)
        mp.Add(p4.x)
        mp.Add(p4.y)
        mp.Add(P2.txtdspiralin)
        mp.Add(P2.txtdradius)
        mp.Add(P2.txtdspiralout)
        For Each dat As clsDataStorage In mp
            appendItem(ou, Trim(dat.text))
        Next
        makestring = ou.ToString
    End Function
End Class

Public Class clsHDIP1
    Public IPS As List(Of clsHDIP0)
    Public polyID As String
    Sub New()
        IPS = New List(Of clsHDIP0)
    End Sub
    Public Sub save(output As List(Of String))
        ' The header line holding the polyline id comes first, then one line per IP in list order.
        output.Add(CStr(2) & "/*\" & polyID)
        For Each par As clsHDIP0 In IPS
            output.Add(par.makeString)
        Next
    End Sub
    Public Sub addToPairList(pairs As List(Of clsHDIPpAIRS))
        Dim aPair As clsHDIPpAIRS
        Dim i As Integer
        ' Links polylines: the last pair from a previous call gets its p3 and p4 replaced by this
        ' polyline's first two IPs. That needs at least two IPs here whenever pairs is not empty.
        If pairs.Count > 0 Then
            i = pairs.Count - 1
            pairs(i).p3 = IPS(0)
            pairs(i).p4 = IPS(1)
        End If
        ' One pair per consecutive pair of IPs: P1 and P2 are the pair, p3 repeats P2, and p4 is
        ' the following IP or Nothing at the end. IPs A,B,C give (A,B,B,C) and (B,C,C,Nothing),
        ' and a later polyline D,E turns the second into (B,C,D,E).
        For i = 0 To IPS.Count - 2

            aPair = New clsHDIPpAIRS
            pairs.Add(aPair)
            aPair.P1 = IPS(i)
            aPair.P2 = IPS(i + 1)
            aPair.p3 = IPS(i + 1)
            aPair.p4 = Nothing
            If Not i + 2 > IPS.Count - 1 Then aPair.p4 = IPS(i + 2)

        Next

    End Sub
End Class
