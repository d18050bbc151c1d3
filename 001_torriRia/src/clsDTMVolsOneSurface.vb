' Holds the settings for a one-surface volume: a surface name with a top/bottom choice, height
' adjustments, a boundary option, and three lists (boundaries, heights, depths). Each list is
' loaded from a DataGridView and written back to one. makeString turns everything into one line:
' pipe-separated header fields, then the lists, each opened by "\G#@" with items ended by "\#@".
' breakString parses that line back by position, so the two must keep the same field and list
' order. Through IDTMVolumes it offers its active boundaries and the first height adjustment,
' while calculate and returnPlane do nothing.
Option Compare Text

Public Class clsDTMVolsOneSurface
    Implements IDTMVolumes


    Public cboSurface1Name As String
    ''' <summary>
    ''' Defaults to "Top" until breakString overwrites it from the fifth header field.
    ''' </summary>
    Public cboSurface1TopOrBottom As String = "Top"

    Public txtdheightAdjustment1 As Double
    Public txtDSurface2Adjustment As Double
    ''' <summary>
    ''' Written with ToString and read back with Val, so it round-trips as a whole number.
    ''' </summary>
    Public optBoundary As Integer
    Public heightList As New List(Of clsDTMVolsDoubleItem)
    Public depthList As New List(Of clsDTMVolsDoubleItem)
    Public bdyList As New List(Of clsDTMVolsBdy)

    Function FID() As String Implements IDTMVolumes.FID
        FID = "DTMVOLONESURFACE"

    End Function
    ''' <summary>
    ''' Rebuilds bdyList from scratch, skipping rows whose first cell is blank. Pipes in a
    ''' description become spaces so they cannot split the "|"-separated string that makeString
    ''' builds. A blank active cell defaults to "Yes".
    ''' </summary>
    Public Sub readFromBdyFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.readFromBdyFlex
        bdyList = New List(Of clsDTMVolsBdy)
        Dim bdyRecord As clsDTMVolsBdy
        For Each row As DataGridViewRow In bdyFlex.Rows
            If Trim(row.Cells(0).Value) = "" Then
            Else
                bdyRecord = New clsDTMVolsBdy
                bdyRecord.polyID = row.Cells(0).Value
                bdyRecord.description = Replace(row.Cells(1).Value, "|", " ")
                bdyRecord.active = row.Cells(2).Value
                If Trim(bdyRecord.active) = "" Then bdyRecord.active = "Yes"
                bdyList.Add(bdyRecord)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Fills rows from index 0. A row is added whenever the next one would reach the last existing
    ''' row, so a row always remains below the one being written. For example, a grid with 1 row and
    ''' 2 items gains a row before each item and ends with 3 rows, the last empty.
    ''' </summary>
    Public Sub writeToBdyFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.writeToBdyFlex
        Dim rowCount As Integer = 0
        clearFlex(bdyFlex, False)
        For Each item In bdyList
            If rowCount + 2 > bdyFlex.Rows.Count Then bdyFlex.Rows.Add()
            Dim row As DataGridViewRow = bdyFlex.Rows(rowCount)
            row.Cells(0).Value = item.polyID
            row.Cells(1).Value = item.description
            row.Cells(2).Value = item.active
            rowCount += 1
        Next
    End Sub

    Public Sub writeToHeightFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.writeToHeightFlex
        Dim rowCount As Integer = 0
        clearFlex(bdyFlex, False)
        For Each item In heightList
            If rowCount + 2 > bdyFlex.Rows.Count Then bdyFlex.Rows.Add()
            Dim row As DataGridViewRow = bdyFlex.Rows(rowCount)
            ' "######0.000" always shows at least one integer digit and three decimals, so 12.5
            ' appears as "12.500" and 0.25 as "0.250".
            row.Cells(0).Value = Format(item.value, "######0.000")
            row.Cells(1).Value = item.active
            rowCount += 1
        Next
    End Sub
    ''' <summary>
    ''' Same rules as readFromHeightFlex, but fills depthList. The previous list is replaced, not
    ''' merged.
    ''' </summary>
    Public Sub readFromDepthFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.readFromDepthFlex
        depthList = New List(Of clsDTMVolsDoubleItem)
        Dim bdyRecord As clsDTMVolsDoubleItem
        For Each row As DataGridViewRow In bdyFlex.Rows
            If Trim(row.Cells(0).Value) = "" Then
            Else
                bdyRecord = New clsDTMVolsDoubleItem
                ' Val reads the leading number with '.' as the decimal point whatever the culture,
                ' and gives 0 for text that does not start with a number.
                bdyRecord.value = Val(row.Cells(0).Value)
                bdyRecord.active = row.Cells(1).Value
                If Trim(bdyRecord.active) = "" Then bdyRecord.active = "Yes"
                depthList.Add(bdyRecord)
            End If
        Next
    End Sub

    Public Sub readFromHeightFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.readFromHeightFlex
        heightList = New List(Of clsDTMVolsDoubleItem)
        Dim bdyRecord As clsDTMVolsDoubleItem
        For Each row As DataGridViewRow In bdyFlex.Rows
            If Trim(row.Cells(0).Value) = "" Then
            Else
                bdyRecord = New clsDTMVolsDoubleItem
                bdyRecord.value = Val(row.Cells(0).Value)
                bdyRecord.active = row.Cells(1).Value
                If Trim(bdyRecord.active) = "" Then bdyRecord.active = "Yes"
                heightList.Add(bdyRecord)
            End If
        Next
    End Sub

    Public Sub writeToDepthFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.writeToDepthFlex
        Dim rowCount As Integer = 0
        clearFlex(bdyFlex, False)
        For Each item In depthList
            If rowCount + 2 > bdyFlex.Rows.Count Then bdyFlex.Rows.Add()
            Dim row As DataGridViewRow = bdyFlex.Rows(rowCount)
            row.Cells(0).Value = Format(item.value, "######0.000")
            row.Cells(1).Value = item.active
            rowCount += 1
        Next
    End Sub

    Sub New()
    End Sub

    Function makeString() As String Implements IDTMVolumes.makeString
        makeString = FID() & "|"
        makeString &= cboSurface1Name & "|" & txtdheightAdjustment1.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        makeString &= optBoundary.ToString & "|" & cboSurface1TopOrBottom & "|"
        makeString &= txtDSurface2Adjustment.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        makeString &= "\G#@" 'list terminator
        For Each item In bdyList
            makeString &= item.makeString & "\#@"
        Next
        makeString &= "\G#@" 'list terminator
        For Each item In heightList
            makeString &= item.makestring & "\#@"
        Next
        makeString &= "\G#@" 'list terminator
        For Each formItem In Me.depthList
            makeString &= formItem.makestring & "\#@"
        Next
    End Function

    ''' <summary>
    ''' Builds the label shown for this calculation, e.g. "One Surface Ground".
    ''' </summary>
    Public Function makeFormString() As String Implements IDTMVolumes.makeFormString
        makeFormString = "One Surface "
        makeFormString &= cboSurface1Name

    End Function

    ''' <summary>
    ''' Segment 0 is the header and segments 1, 2 and 3 are the boundary, height and depth lists,
    ''' matching makeString. Field 0 of the header is the FID and is not read back. The lists are
    ''' replaced before parsing, and empty pieces (such as the one after each final "\#@") are
    ''' skipped.
    ''' </summary>
    Public Sub breakString(ByVal data As String) Implements IDTMVolumes.breakString
        On Error Resume Next
        Dim dataitems() As String = Split(data, "\G#@")
        Dim items() As String = Split(dataitems(0), "|")
        cboSurface1Name = items(1)
        txtdheightAdjustment1 = Val(items(2))
        optBoundary = Val(items(3))
        cboSurface1TopOrBottom = items(4)
        txtDSurface2Adjustment = Val(items(5))
        bdyList = New List(Of clsDTMVolsBdy)
        heightList = New List(Of clsDTMVolsDoubleItem)
        depthList = New List(Of clsDTMVolsDoubleItem)

        items = Split(dataitems(1), "\#@")
        Dim newItemList As clsDTMVolsBdy
        Dim newvolItem As clsDTMVolsDoubleItem
        For Each item In items
            If Trim(item) = "" Then Continue For
            newItemList = New clsDTMVolsBdy
            newItemList.breakString(item)
            bdyList.Add(newItemList)
        Next
        items = Split(dataitems(2), "\#@")
        For Each item In items
            If Trim(item) = "" Then Continue For
            newvolItem = New clsDTMVolsDoubleItem
            newvolItem.breakString(item)
            heightList.Add(newvolItem)
        Next
        items = Split(dataitems(3), "\#@")
        For Each item In items
            If Trim(item) = "" Then Continue For
            newvolItem = New clsDTMVolsDoubleItem
            newvolItem.breakString(item)
            depthList.Add(newvolItem)
        Next

    End Sub


    Sub calculate() Implements IDTMVolumes.calculate
    End Sub

    Public ReadOnly Property topSUrfaceName As String Implements IDTMVolumes.topSUrfaceName
        Get
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Returns the Boolean default, so this always reports False.
    ''' </summary>
    Public ReadOnly Property useTopSurfaceBoundary As Boolean Implements IDTMVolumes.useTopSurfaceBoundary
        Get
            Dim item As Boolean
            Return item
        End Get
    End Property
    ''' <summary>
    ''' Appends only entries whose active text passes stringIsYes, copying polyID to elementID and
    ''' the description. The passed list is not cleared first, so the entries are added after
    ''' whatever it already holds.
    ''' </summary>
    Public Sub addToBoundaryList(bdy As List(Of clsDTMBDYPoly0)) Implements IDTMVolumes.addToBoundaryList
        Dim newbdy As clsDTMBDYPoly0
        For Each item In bdyList
            If stringIsYes(item.active) = False Then Continue For
            newbdy = New clsDTMBDYPoly0
            newbdy.elementID = item.polyID
            newbdy.bdyDescription = item.description
            bdy.Add(newbdy)
        Next
    End Sub
    ''' <summary>
    ''' A fixed value that does not depend on any field of this object.
    ''' </summary>
    Public ReadOnly Property bottomSUrfaceName As String Implements IDTMVolumes.bottomSUrfaceName
        Get
            Return "@#$BOUNDARY"

        End Get
    End Property

    Sub returnPlane(ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef bearing As Double, ByRef slope As Double) Implements IDTMVolumes.returnPlane

    End Sub


    ''' <summary>
    ''' The bottom side never gets an adjustment. Only the top side reports one, taken from
    ''' txtdheightAdjustment1.
    ''' </summary>
    Public ReadOnly Property bottomSurfaceHeightAdjustment As Double Implements IDTMVolumes.bottomSurfaceHeightAdjustment
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property topsurfaceHeightAdjustment As Double Implements IDTMVolumes.topsurfaceHeightAdjustment
        Get
            Return txtdheightAdjustment1

        End Get
    End Property

End Class
