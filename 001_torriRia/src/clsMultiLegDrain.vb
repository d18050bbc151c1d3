' Stores one multi-leg drain definition for a chainage range on the left side, right side or both,
' and adds its legs to cross sections. Data comes from a saved string through breakString or from
' an editor panel through readFromPanel. Both paths parse the grid text into drainData with
' makeList, and makeARDString writes the same layout back. findDrain chooses the record for a
' chainage and side, then addDrainLeft or addDrainRight append its legs outward from the current
' edge point of the section arrays. Option Compare Text makes the "True" flag tests in makeList
' case-insensitive.
Option Compare Text

Imports csdControls

Public Class clsMultiLegDrain
    Implements RoadsDrainsCommunicator.IDataStore, IComparable

    ''' <summary>
    ''' Chainages start at -1e30, which means unset; setTestEnd treats an unset end as open.
    ''' </summary>
    Public txtD053EndChainage As Double
    Public txtD053StartChainage As Double
    ''' <summary>
    ''' Check box states, stored as "1" or "0".
    ''' </summary>
    Public chk053End As String
    Public chk053Start As String
    Public cbo053Side As modEnums.sItems
    ''' <summary>
    ''' Raw grid text, with rows separated by "\#@" and fields by "|". It is kept so that
    ''' makeARDString and writePanel can reproduce it, and drainData is always rebuilt from it.
    ''' </summary>
    Public drainGridData As String

    Public drainData As New clsMultiDrainGrid

    ''' <summary>
    ''' End bound that findDrain tests against, refreshed by setTestEnd.
    ''' </summary>
    Private testEndChainage As Double
    ''' <summary>
    ''' Becomes True after breakString or readFromPanel; while it is False, writePanel shows blank
    ''' chainages.
    ''' </summary>
    Private hasData As Boolean
    Private _editNumber As Integer
    Private _justAdded As Boolean
    Public Property editIDNumber() As Integer Implements RoadsDrainsCommunicator.IDataStore.editIDNumber
        Get
            Return _editNumber
        End Get
        Set(ByVal value As Integer)
            _editNumber = value
        End Set
    End Property

    Public Sub breakString(ByVal param As String) Implements IDataStore.breakString
        Dim brokenString() As String
        Dim brokenString2() As String

        brokenString = Split(param, "\G#@")

        brokenString2 = Split(brokenString(0), "|")

        On Error Resume Next

        Me.txtD053EndChainage = Val(brokenString2(1))
        Me.txtD053StartChainage = Val(brokenString2(2))
        Me.chk053End = brokenString2(3)
        Me.chk053Start = brokenString2(4)
        Me.cbo053Side = CInt(brokenString2(5))

        On Error Resume Next

        Me._editNumber = Val(brokenString2(6))

        Me.drainGridData = brokenString(1)
        Call makeList(Me.drainGridData)
        hasData = True
    End Sub

    ''' <summary>
    ''' Rebuilds drainData from grid text. Each non-blank row becomes the next line at indexes 1 to
    ''' n, blank rows are skipped, and the array is then cut to n. check and plot are set only when
    ''' their text is "True"; otherwise they stay 0 and Nothing. A blank label becomes "ML-" plus
    ''' the row's position in the split text, counted from 0, so the first row gets "ML-0".
    ''' </summary>
    Private Sub makeList(ByVal param As String)
        Dim lineCount As Integer
        Dim brokenString() As String
        Dim splitString() As String

        brokenString = Split(param, "\#@")
        Me.drainData = New clsMultiDrainGrid
        ' Sized one above the row count so every row fits from index 1; lineCount tracks how many
        ' rows are actually filled.
        ReDim Me.drainData.drainGrid(UBound(brokenString) + 1)
        For count As Integer = 0 To UBound(brokenString)
            If Trim(brokenString(count)) <> "" Then
                splitString = Split(brokenString(count), "|")
                lineCount = lineCount + 1
                Me.drainData.drainGrid(lineCount) = New clsMultiDrainGridOneLine
                With Me.drainData.drainGrid(lineCount)
                    .width = Val(splitString(0))
                    .depth = Val(splitString(1))
                    If splitString(2) = "True" Then .check = 1
                    .minDepth = Val(splitString(3))
                    .Label = Trim(splitString(4))
                    ' count includes blank rows, so generated labels can skip numbers.
                    If .Label = "" Then .Label = "ML-" & count.ToString

                    If splitString(5) = "True" Then .plot = "1"
                End With
            End If
        Next count
        ReDim Preserve Me.drainData.drainGrid(lineCount)
    End Sub

    ''' <summary>
    ''' One-line summary for lists, giving start, end and side number, with chainages shown to at
    ''' most three decimals.
    ''' </summary>
    Public Function makeFormString() As String Implements RoadsDrainsCommunicator.IDataStore.makeFormString
        Dim tStr As String

        tStr = "Create Drain"
        tStr = tStr & " (S)=" & Format$(Me.txtD053StartChainage, "#########0.###") & " "
        tStr = tStr & " (E)=" & Format$(Me.txtD053EndChainage, "#########0.###") & " "
        tStr = tStr & " (5)=" & CStr(Me.cbo053Side) & " "
        Return tStr

    End Function
    ''' <summary>
    ''' Writes the fields in the order breakString reads them: fID, end, start, the two flags, side
    ''' and edit number, then the grid text after "\G#@". Chainages keep up to three decimals, so
    ''' 100.25 is written as "100.25".
    ''' </summary>
    Public Function makeARDString() As String Implements RoadsDrainsCommunicator.IDataStore.makeARDString
        Dim tStr As String

        tStr = Me.fID & "|"
        tStr = tStr & Trim$(Format$(Me.txtD053EndChainage, "#######0.###")) & "|"
        tStr = tStr & Trim$(Format$(Me.txtD053StartChainage, "#######0.###")) & "|"
        tStr = tStr & Me.chk053End & "|"
        tStr = tStr & Me.chk053Start & "|"
        tStr = tStr & CStr(Me.cbo053Side) & "|"
        tStr = tStr & Me._editNumber.ToString & "|"
        tStr = tStr & "\G#@" & Me.drainGridData
        Return tStr

    End Function
    Public Sub writeToForm(ByVal aForm As System.Windows.Forms.Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements RoadsDrainsCommunicator.IDataStore.writeToForm

    End Sub


    ''' <summary>
    ''' Fills a clsEd2Tab54 panel; CType throws for any other panel type. The change range defaults
    ''' to ±1e30, meaning everything, and narrows to this record's chainages only when it holds
    ''' data. The grid is written from drainGridData in both cases.
    ''' </summary>
    Public Sub writePanel(ByVal aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements RoadsDrainsCommunicator.IDataStore.writePanel
        Dim thePanel As clsEd2Tab54

        thePanel = CType(aPanel, clsEd2Tab54)

        changeStartCh = -10 ^ 30
        changeEndCh = 10 ^ 30

        With thePanel
            If hasData Then
                .txtD053EndChainage.Text = Trim$(writeDoubleToTextBox(Me.txtD053EndChainage, 10, 3))
                .txtD053StartChainage.Text = Trim$(writeDoubleToTextBox(Me.txtD053StartChainage, 10, 3))
                Call SetCheckBox(.chk053End, Me.chk053End)
                Call SetCheckBox(.chk053Start, Me.chk053Start)
                .cbo053Side.Text = myCombos.textValue(Me.cbo053Side)
                changeStartCh = Me.txtD053StartChainage
                changeEndCh = Me.txtD053EndChainage
            Else
                .txtD053EndChainage.Text = ""
                .txtD053StartChainage.Text = ""
            End If
            Dim dataHolder As New clsFlexGridReader
            Call dataHolder.writeInToGrid(thePanel.flex53Drains, Me.drainGridData, 0)
        End With

    End Sub


    ''' <summary>
    ''' Reads the chainages, check boxes, side and grid back from the panel and marks the record as
    ''' holding data. The grid is parsed again so that drainData matches what was entered.
    ''' </summary>
    Public Sub readFromPanel(ByVal aPanel As IEditor2) Implements RoadsDrainsCommunicator.IDataStore.readFromPanel
        Dim thePanel As clsEd2Tab54
        Dim dataHolder As clsFlexGridReader

        thePanel = CType(aPanel, clsEd2Tab54)

        Me.hasData = True
        With thePanel
            Me.txtD053EndChainage = readTextBoxDouble(.txtD053EndChainage.Text)
            Me.txtD053StartChainage = readTextBoxDouble((.txtD053StartChainage.Text))
            Me.chk053End = Me.readCheckBox(.chk053End)
            Me.chk053Start = Me.readCheckBox(.chk053Start)
            Me.cbo053Side = myCombos.readComboLeftRightBoth((.cbo053Side.Text))
        End With

        dataHolder = New clsFlexGridReader
        Me.drainGridData = dataHolder.readFlexGrid(thePanel.flex53Drains, 0)
        Call Me.makeList(Me.drainGridData)
    End Sub

    Public Sub readFromForm(ByVal aForm As System.Windows.Forms.Form) Implements RoadsDrainsCommunicator.IDataStore.readFromForm

    End Sub

    ''' <summary>
    ''' Gives the "1"/"0" form used by the chk fields.
    ''' </summary>
    Private Function readCheckBox(ByVal chkBox As System.Windows.Forms.CheckBox) As String
        If chkBox.Checked = True Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
    ''' <summary>
    ''' Any value other than "1" leaves the box unchecked.
    ''' </summary>
    Private Sub SetCheckBox(ByVal chkBox As System.Windows.Forms.CheckBox, ByVal value As String)
        If value = "1" Then chkBox.Checked = True Else chkBox.Checked = False
    End Sub
    ''' <summary>
    ''' Orders records by start chainage only. Nothing sorts after this record, and an object that
    ''' is not an IDataStore makes the cast throw.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo

        If obj Is Nothing Then Return -1
        Dim otherclsDrain As RoadsDrainsCommunicator.IDataStore

        otherclsDrain = CType(obj, RoadsDrainsCommunicator.IDataStore)

        If Me.startChainage < otherclsDrain.startChainage Then
            Return -1
        ElseIf Me.startChainage = otherclsDrain.startChainage Then
            'return equal
            Return 0
        Else
            Return 1
        End If
    End Function
    Public ReadOnly Property startChainage() As Double Implements RoadsDrainsCommunicator.IDataStore.startChainage
        Get
            Return Me.txtD053StartChainage
        End Get
    End Property

    Public ReadOnly Property endChainage() As Double Implements RoadsDrainsCommunicator.IDataStore.endChainage
        Get

            Return Me.txtD053EndChainage
        End Get
    End Property

    Public ReadOnly Property fID() As String Implements RoadsDrainsCommunicator.IDataStore.fID
        Get
            Return "MU53"
        End Get
    End Property

    Public Property justAdded() As Boolean Implements RoadsDrainsCommunicator.IDataStore.justAdded
        Get
            Return _justAdded
        End Get
        Set(ByVal value As Boolean)
            _justAdded = value
        End Set
    End Property

    Public Sub showRangeInDrawing() Implements RoadsDrainsCommunicator.IDataStore.showRangeInDrawing

    End Sub

    ''' <summary>
    ''' Copies the chainages, flags and side into dObj; the grid text and drainData are not copied.
    ''' </summary>
    Public Sub DeepCopy(ByRef dObj As clsMultiLegDrain)
        With dObj
            .txtD053EndChainage = Me.txtD053EndChainage
            .txtD053StartChainage = Me.txtD053StartChainage
            .chk053End = Me.chk053End
            .chk053Start = Me.chk053Start
            .cbo053Side = Me.cbo053Side
        End With
    End Sub

    ''' <summary>
    ''' Starts unset: both chainages at -1e30, both checks off, side Both and an empty grid, so
    ''' testEndChainage begins at 1e30.
    ''' </summary>
    Public Sub New()
        Me.txtD053EndChainage = -10 ^ 30
        Call setTestEnd()
        Me.txtD053StartChainage = -10 ^ 30
        Me.chk053End = "0"
        Me.chk053Start = "0"
        cbo053Side = modEnums.sItems.Both
        Me.drainGridData = ""
    End Sub

    ''' <summary>
    ''' An end at or below -1e29 counts as unset and becomes 1e30, which leaves the range open
    ''' above. findDrain calls this before each test, so later changes to the end chainage reach
    ''' testEndChainage.
    ''' </summary>
    Private Sub setTestEnd()
        If Me.txtD053EndChainage > -10 ^ 29 Then
            Me.testEndChainage = Me.txtD053EndChainage
        Else
            Me.testEndChainage = 10 ^ 30
        End If
    End Sub

    ''' <summary>
    ''' Returns True and hands back drainData when this record covers chainage on the requested
    ''' side; a record set to Both matches either side. inBetweenWithTolerance tests from start to
    ''' testEndChainage with a tolerance of 0.001, so an unset end leaves the range open above
    ''' start. With start 100 and end 200, chainage 150 matches. multiDrain is left unchanged when
    ''' nothing matches.
    ''' </summary>
    Public Function findDrain(ByVal chainage As Double, ByVal side As modEnums.sItems, ByRef multiDrain As clsMultiDrainGrid) As Boolean
        findDrain = False

        If Me.cbo053Side = modEnums.sItems.Both Then
        ElseIf Me.cbo053Side <> side Then
            Exit Function
        End If

        Call setTestEnd()
        If inBetweenWithTolerance(chainage, Me.txtD053StartChainage, Me.testEndChainage, 0.001) = True Then
            multiDrain = Me.drainData
            findDrain = True
        End If
    End Function

    ''' <summary>
    ''' Builds the legs leftward from the section point at leftCounter: each leg lowers the offset
    ''' by its width and the level by its depth. Starting at offset 10 and level 50, legs of width 2
    ''' and depth 1, then width 3 and depth 0.5, give points (8, 49) and (5, 48.5). The legs are
    ''' added only if some checked leg ends more than its minDepth below the level fFindLevelOnRoad
    ''' finds on exist; otherwise the arrays are left unchanged.
    ''' </summary>
    Public Sub addDrainLeft(ByVal exist() As sectionTYPEQZ, ByRef leftCounter As Integer, ByVal offsets() As Double, ByVal levels() As Double, ByVal flags() As String, ByVal labels() As String)
        Dim couLevels(), couOffsets() As Double
        Dim i As Integer
        Dim isOK As Boolean
        Dim itemLevel As Double, offsetOut As Integer

        ReDim couOffsets(UBound(Me.drainData.drainGrid))
        ReDim couLevels(UBound(Me.drainData.drainGrid))
        couOffsets(0) = offsets(leftCounter)
        couLevels(0) = levels(leftCounter)

        isOK = False
        For i = 1 To UBound(Me.drainData.drainGrid)
            couLevels(i) = couLevels(i - 1) - Me.drainData.drainGrid(i).depth
            couOffsets(i) = couOffsets(i - 1) - Me.drainData.drainGrid(i).width
            ' After one checked leg passes, later legs are not tested.
            If isOK = False Then
                If Me.drainData.drainGrid(i).check = 1 Then
                    If fFindLevelOnRoad(exist, couOffsets(i), itemLevel, offsetOut) Then
                        If itemLevel - couLevels(i) > Me.drainData.drainGrid(i).minDepth Then
                            isOK = True
                        End If
                    End If
                End If
            End If
        Next i

        If isOK = False Then Exit Sub

        ' Points go into lower indexes, with leftCounter moving down one per leg, so the caller
        ' must leave room below it. Labels get an "L" prefix.
        For i = 1 To UBound(couOffsets)
            leftCounter = leftCounter - 1
            offsets(leftCounter) = couOffsets(i)
            levels(leftCounter) = couLevels(i)
            flags(leftCounter) = Me.drainData.drainGrid(i).plot
            labels(leftCounter) = "L" & Trim$(Me.drainData.drainGrid(i).Label)
        Next i


    End Sub

    ''' <summary>
    ''' Mirror of addDrainLeft: offsets grow by each width, points go into higher indexes above
    ''' rightCounter, and labels get an "R" prefix.
    ''' </summary>
    Public Sub addDrainRight(ByVal exist() As sectionTYPEQZ, ByRef rightCounter As Integer, ByVal offsets() As Double, ByVal levels() As Double, ByVal flags() As String, ByVal labels() As String)
        Dim couLevels(), couOffsets() As Double
        Dim i As Integer
        Dim isOK As Boolean
        Dim itemLevel As Double, offsetOut As Integer

        ReDim couOffsets(UBound(Me.drainData.drainGrid))
        ReDim couLevels(UBound(Me.drainData.drainGrid))
        couOffsets(0) = offsets(rightCounter)
        couLevels(0) = levels(rightCounter)

        isOK = False
        For i = 1 To UBound(Me.drainData.drainGrid)
            couLevels(i) = couLevels(i - 1) - Me.drainData.drainGrid(i).depth
            couOffsets(i) = couOffsets(i - 1) + Me.drainData.drainGrid(i).width
            If isOK = False Then
                If Me.drainData.drainGrid(i).check = 1 Then
                    If fFindLevelOnRoad(exist, couOffsets(i), itemLevel, offsetOut) Then
                        If itemLevel - couLevels(i) > Me.drainData.drainGrid(i).minDepth Then
                            isOK = True
                        End If
                    End If
                End If
            End If
        Next i

        If isOK = False Then Exit Sub

        For i = 1 To UBound(couOffsets)
            rightCounter = rightCounter + 1
            offsets(rightCounter) = couOffsets(i)
            levels(rightCounter) = couLevels(i)
            flags(rightCounter) = Me.drainData.drainGrid(i).plot
            labels(rightCounter) = "R" & Trim$(Me.drainData.drainGrid(i).Label)
        Next i

    End Sub

    ''' <summary>
    ''' Maps both chainages onto the new alignment through fixUpDesignChainage. If start then
    ''' exceeds end, as can happen when reversing, the two are swapped so that start stays at or
    ''' below end.
    ''' </summary>
    Public Sub adjustChainages(ByVal oldAlign As clsMyAlignment, ByVal newAlign As clsMyAlignment, ByVal reversing As Boolean) Implements RoadsDrainsCommunicator.IDataStore.adjustChainages
        newAlign.fixUpDesignChainage(oldAlign, Me.txtD053StartChainage, reversing)
        newAlign.fixUpDesignChainage(oldAlign, Me.txtD053EndChainage, reversing)
        If Me.txtD053StartChainage > Me.txtD053EndChainage Then
            swapDouble(Me.txtD053StartChainage, Me.txtD053EndChainage)
        End If
    End Sub
    Public Function alignmentInUse(ByVal alignmentName As String) As Boolean Implements RoadsDrainsCommunicator.IDataStore.alignmentInUse

    End Function

    Public Function surfaceNameInUse(ByVal surfaceName As String) As Boolean Implements RoadsDrainsCommunicator.IDataStore.surfaceNameInUse

    End Function


    Public Function chainagesInRange(ByVal startCh As Double, ByVal endCh As Double) As Boolean Implements RoadsDrainsCommunicator.IDataStore.chainagesInRange

    End Function
    Public Function make3dString() As System.Collections.Generic.List(Of String) Implements RoadsDrainsCommunicator.IDataStore.make3dString


    End Function

    ''' <summary>
    ''' This record reports no alignments; roadsUsed and surfacesUsed likewise return empty lists.
    ''' </summary>
    Public Function alignmentsUsed() As System.Collections.Generic.List(Of String) Implements RoadsDrainsCommunicator.IDataStore.alignmentsUsed
        Return New List(Of String)
    End Function

    Public Function roadsUsed() As System.Collections.Generic.List(Of String) Implements RoadsDrainsCommunicator.IDataStore.roadsUsed
        Return New List(Of String)
    End Function

    Public Function surfacesUsed() As System.Collections.Generic.List(Of String) Implements RoadsDrainsCommunicator.IDataStore.surfacesUsed
        Return New List(Of String)
    End Function

End Class
