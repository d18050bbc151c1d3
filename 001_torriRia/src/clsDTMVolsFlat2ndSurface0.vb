' Holds the settings for two volume-calculation setups that implement IDTMVolumes, plus the two
' row types they share. One setup compares a named surface with a flat or sloping plane, and the
' other compares two named surfaces. Each setup copies its boundary, height and depth lists to and
' from DataGridView rows, writes all its settings as one delimited string with makeString, and
' rebuilds them from such a string with breakString. That string has four sections split by
' "\G#@": the "|"-joined header fields, then the boundary items, then the height items, then the
' depth items, each item followed by "\#@". The header order written by makeString must match the
' indexes read by breakString in the same class, and each row type's makeString and breakString
' must agree in the same way.
Option Compare Text
Option Explicit On
Public Class clsDTMVolsFlat2ndSurface0
    Implements IDTMVolumes
    ''' <summary>
    ''' Name of the compared surface, returned by topSUrfaceName and shown in makeFormString.
    ''' </summary>
    Public cboSurface1Name As String
    Public cboSurface1TopOrBottom As String
    ''' <summary>
    ''' 1 means flat and 2 means sloping, as returnPlane treats them; returnPlane handles any other
    ''' value as flat, and makeFormString adds no plane text for it.
    ''' </summary>
    Public optFlatSUrfaceType As Integer
    Public txtDConstantLevel As Double
    Public txtdSurfaceX As Double
    Public txtDSurfaceY As Double
    Public txtdSurfaceBearing As Double
    Public txtdSlopePercent As Double
    ''' <summary>
    ''' Kept as text and written raw into the header; only the exact value "1" turns on
    ''' useTopSurfaceBoundary.
    ''' </summary>
    Public chkUseBoundaries As String
    Public txtdStartLevel As Double
    Public txtdLevelIncrement As Double
    Public txtDStartDepth As Double
    Public txtDDepthIncrement As Double
    Public txtdheightAdjustment As Double
    ''' <summary>
    ''' The read methods and breakString replace these lists with new instances rather than clearing
    ''' them, so a reference taken earlier keeps the old contents.
    ''' </summary>
    Public heightList As New List(Of clsDTMVolsDoubleItem)
    Public depthList As New List(Of clsDTMVolsDoubleItem)
    Public bdyList As New List(Of clsDTMVolsBdy)

    ''' <summary>
    ''' Written as header field 0 by makeString; breakString skips index 0 without checking it.
    ''' </summary>
    Public Function FID() As String Implements IDTMVolumes.FID
        Return "DTMVOL2NDFLAT"
    End Function
    ''' <summary>
    ''' Rebuilds bdyList from the grid and skips rows whose ID cell is blank or empty, such as a
    ''' trailing empty row. Pipes in the description become spaces because "|" separates item fields
    ''' in makeString, so "Pad|North" is stored as "Pad North". A blank active cell defaults to
    ''' "Yes".
    ''' </summary>
    Public Sub readFromBdyFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.readFromBdyFlex
        bdyList = New List(Of clsDTMVolsBdy)
        Dim aItem As clsDTMVolsBdy
        Dim tempRow As DataGridViewRow
        For Each tempRow In bdyFlex.Rows
            If Trim(tempRow.Cells(0).Value) <> "" Then
                aItem = New clsDTMVolsBdy
                aItem.polyID = tempRow.Cells(0).Value
                aItem.description = Replace(tempRow.Cells(1).Value, "|", " ")
                aItem.active = tempRow.Cells(2).Value
                If Trim(aItem.active) = "" Then aItem.active = "Yes"
                bdyList.Add(aItem)
            End If
        Next
    End Sub
    Public Sub writeToBdyFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.writeToBdyFlex
        Dim counter As Integer = 0
        clearFlex(bdyFlex, False)
        For Each aItem As clsDTMVolsBdy In bdyList
            ' Adds a row whenever counter + 2 exceeds the row count, which keeps the grid one row
            ' longer than the data; starting from 1 row, three items leave 4 rows with the last
            ' one empty.
            If counter + 2 > bdyFlex.Rows.Count Then bdyFlex.Rows.Add()
            Dim tempRow As DataGridViewRow = bdyFlex.Rows(counter)
            tempRow.Cells(0).Value = aItem.polyID
            tempRow.Cells(1).Value = aItem.description
            tempRow.Cells(2).Value = aItem.active
            counter += 1
        Next
    End Sub
    ''' <summary>
    ''' The parameter is named bdyFlex but receives the height grid. The format gives three decimals
    ''' and at least one integer digit, so 12.3456 shows as "12.346" and 0.5 as "0.500".
    ''' </summary>
    Public Sub writeToHeightFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.writeToHeightFlex
        Dim counter As Integer = 0
        clearFlex(bdyFlex, False)
        For Each aItem As clsDTMVolsDoubleItem In heightList
            If counter + 2 > bdyFlex.Rows.Count Then bdyFlex.Rows.Add()
            Dim tempRow As DataGridViewRow = bdyFlex.Rows(counter)
            tempRow.Cells(0).Value = Format(aItem.value, "######0.000")
            tempRow.Cells(1).Value = aItem.active
            counter += 1
        Next
    End Sub
    ''' <summary>
    ''' Val reads only the leading numeric part, using "." as the decimal sign whatever the culture,
    ''' so "2.5m" gives 2.5 and "abc" gives 0.
    ''' </summary>
    Public Sub readFromDepthFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.readFromDepthFlex
        depthList = New List(Of clsDTMVolsDoubleItem)
        Dim aItem As clsDTMVolsDoubleItem
        Dim tempRow As DataGridViewRow
        For Each tempRow In bdyFlex.Rows
            If Trim(tempRow.Cells(0).Value) <> "" Then
                aItem = New clsDTMVolsDoubleItem
                aItem.value = Val(tempRow.Cells(0).Value)
                aItem.active = tempRow.Cells(1).Value
                If Trim(aItem.active) = "" Then aItem.active = "Yes"
                depthList.Add(aItem)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same rules as readFromDepthFlex, but fills heightList from the height grid.
    ''' </summary>
    Public Sub readFromHeightFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.readFromHeightFlex
        heightList = New List(Of clsDTMVolsDoubleItem)
        Dim aItem As clsDTMVolsDoubleItem
        Dim tempRow As DataGridViewRow
        For Each tempRow In bdyFlex.Rows
            If Trim(tempRow.Cells(0).Value) <> "" Then
                aItem = New clsDTMVolsDoubleItem
                aItem.value = Val(tempRow.Cells(0).Value)
                aItem.active = tempRow.Cells(1).Value
                If Trim(aItem.active) = "" Then aItem.active = "Yes"
                heightList.Add(aItem)
            End If
        Next
    End Sub
    Public Sub writeToDepthFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.writeToDepthFlex
        Dim counter As Integer = 0
        clearFlex(bdyFlex, False)
        For Each aItem As clsDTMVolsDoubleItem In depthList
            If counter + 2 > bdyFlex.Rows.Count Then bdyFlex.Rows.Add()
            Dim tempRow As DataGridViewRow = bdyFlex.Rows(counter)
            tempRow.Cells(0).Value = Format(aItem.value, "######0.000")
            tempRow.Cells(1).Value = aItem.active
            counter += 1
        Next
    End Sub
    ''' <summary>
    ''' Only the top-or-bottom choice gets a default; the other strings stay Nothing, which the
    ''' &amp; operator in makeString writes as empty text.
    ''' </summary>
    Public Sub New()
        cboSurface1TopOrBottom = "Top"
    End Sub
    ''' <summary>
    ''' Numbers are written with the invariant culture so the decimal sign is always ".", which is
    ''' what Val in breakString reads; 12.5 is written "12.5" even where the local culture uses a
    ''' comma. With all lists empty, the string ends in "\G#@\G#@\G#@".
    ''' </summary>
    Public Function makeString() As String Implements IDTMVolumes.makeString
        Dim aString As String = FID() & "|"
        aString = aString & cboSurface1Name & "|" & cboSurface1TopOrBottom & "|"
        aString = aString & optFlatSUrfaceType.ToString & "|" & txtDConstantLevel.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & txtdSurfaceX.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        aString = aString & txtDSurfaceY.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & txtdSurfaceBearing.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        aString = aString & txtdSlopePercent.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & chkUseBoundaries & "|"
        aString = aString & txtdStartLevel.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & txtdLevelIncrement.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & txtDStartDepth.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        aString = aString & txtDDepthIncrement.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        aString = aString & txtdheightAdjustment.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        ' VB strings have no escape sequences, so the backslash is literal text in this marker.
        aString = aString + "\G#@"
        ' Every item is followed by "\#@", so splitting leaves an empty last piece that
        ' breakString drops through its blank check.
        For Each item As clsDTMVolsBdy In bdyList
            aString = aString + item.makeString & "\#@"
        Next
        aString = aString + "\G#@"
        For Each item As clsDTMVolsDoubleItem In heightList
            aString = aString + item.makestring & "\#@"
        Next
        aString = aString + "\G#@"
        For Each item As clsDTMVolsDoubleItem In depthList
            aString = aString + item.makestring & "\#@"
        Next
        Return aString
    End Function
    ''' <summary>
    ''' Builds a readable summary. Its numbers use the current culture, unlike makeString. Name
    ''' "Ground", type 1 and level 100 give "DTM and Flat Surface Ground Flat 100".
    ''' </summary>
    Public Function makeFormString() As String Implements IDTMVolumes.makeFormString
        Dim tempString As String = "DTM and Flat Surface "
        tempString = tempString & cboSurface1Name
        If optFlatSUrfaceType = 1 Then
            tempString = tempString & " Flat " & txtDConstantLevel.ToString
        End If
        If optFlatSUrfaceType = 2 Then
            ' The bearing is passed through fRadToDMS with 2 as the second argument before it is
            ' shown.
            tempString = tempString & " Sloping " & txtdSlopePercent.ToString & " " & fRadToDMS(txtdSurfaceBearing, 2)
        End If
        makeFormString = tempString
    End Function
    Public Sub breakString(ByVal data As String) Implements IDTMVolumes.breakString
        ' With Resume Next, any failing statement is skipped. A shorter header therefore leaves
        ' the fields past its end holding whatever values they had before the call.
        On Error Resume Next
        Dim aryStrings() As String
        aryStrings = Split(data, "\G#@")
        Dim tempString As String = aryStrings(0)
        ' Index 0 holds the FID, so settings start at index 1 in the order makeString writes them.
        Dim tempArray() As String = Split(tempString, "|")
        cboSurface1Name = tempArray(1)
        cboSurface1TopOrBottom = tempArray(2)
        optFlatSUrfaceType = Val(tempArray(3))
        txtDConstantLevel = Val(tempArray(4))
        txtdSurfaceX = Val(tempArray(5))
        txtDSurfaceY = Val(tempArray(6))
        txtdSurfaceBearing = Val(tempArray(7))
        txtdSlopePercent = Val(tempArray(8))
        chkUseBoundaries = tempArray(9)
        txtdStartLevel = Val(tempArray(10))
        txtdLevelIncrement = Val(tempArray(11))
        txtDStartDepth = Val(tempArray(12))
        txtDDepthIncrement = Val(tempArray(13))
        txtdheightAdjustment = Val(tempArray(14))
        ' The lists are replaced before any section is parsed, so earlier items never survive a
        ' breakString call.
        bdyList = New List(Of clsDTMVolsBdy)
        heightList = New List(Of clsDTMVolsDoubleItem)
        depthList = New List(Of clsDTMVolsDoubleItem)
        tempArray = Split(aryStrings(1), "\#@")
        Dim aItem As clsDTMVolsBdy
        Dim tempItem1 As clsDTMVolsDoubleItem
        For Each tempString In tempArray
            ' Skips the empty piece after the last "\#@" and any blank item.
            If Trim(tempString) <> "" Then
                aItem = New clsDTMVolsBdy
                aItem.breakString(tempString)
                bdyList.Add(aItem)
            End If
        Next
        tempArray = Split(aryStrings(2), "\#@")
        For Each tempString In tempArray
            If Trim(tempString) <> "" Then
                tempItem1 = New clsDTMVolsDoubleItem
                tempItem1.breakString(tempString)
                heightList.Add(tempItem1)
            End If
        Next
        tempArray = Split(aryStrings(3), "\#@")
        For Each tempString In tempArray
            If Trim(tempString) <> "" Then
                tempItem1 = New clsDTMVolsDoubleItem
                tempItem1.breakString(tempString)
                depthList.Add(tempItem1)
            End If
        Next
    End Sub

    Public Sub calculate() Implements IDTMVolumes.calculate
    End Sub

    Public ReadOnly Property useTopSurfaceBoundary As Boolean Implements IDTMVolumes.useTopSurfaceBoundary
        Get
            ' Option Compare Text makes = ignore case, but only "1" counts: " 1" or "True" give
            ' False.
            If chkUseBoundaries = "1" Then Return True Else Return False
        End Get
    End Property

    Public ReadOnly Property topSUrfaceName As String Implements IDTMVolumes.topSUrfaceName
        Get
            Return cboSurface1Name
        End Get
    End Property

    ''' <summary>
    ''' Appends to the caller's list without clearing it, so calling twice adds each active boundary
    ''' twice. An item is copied only when stringIsYes returns True for its active text; its ID and
    ''' description are copied across.
    ''' </summary>
    Public Sub addToBoundaryList(ByVal bdy As List(Of clsDTMBDYPoly0)) Implements IDTMVolumes.addToBoundaryList
        Dim aBDYPoly As clsDTMBDYPoly0
        For Each item As clsDTMVolsBdy In bdyList
            If stringIsYes(item.active) = True Then
                aBDYPoly = New clsDTMBDYPoly0
                aBDYPoly.elementID = item.polyID
                aBDYPoly.bdyDescription = item.description
                bdy.Add(aBDYPoly)
            End If
        Next
    End Sub
    Public ReadOnly Property bottomSUrfaceName As String Implements IDTMVolumes.bottomSUrfaceName
        Get
            ' A fixed text returned whatever the settings are; this setup stores no second surface
            ' name.
            Return "@#$FLAT"
        End Get
    End Property
    ''' <summary>
    ''' Type 2 returns all five stored values and exits. Every other value, including 1, falls
    ''' through to the flat case, which forces bearing and slope to 0. For example, type 1 with a
    ''' stored slope of 2.5 returns slope 0 with z equal to the constant level.
    ''' </summary>
    Public Sub returnPlane(ByRef x As Double, ByRef y As Double, ByRef z As Double, ByRef bearing As Double,
                           ByRef slope As Double) Implements IDTMVolumes.returnPlane
        Select Case optFlatSUrfaceType
            Case 1  'flat surface
            Case 2  'sloping
                x = txtdSurfaceX
                y = txtDSurfaceY
                z = txtDConstantLevel
                bearing = txtdSurfaceBearing
                slope = txtdSlopePercent
                Exit Sub
        End Select
        'flat surface
        x = txtdSurfaceX
        y = txtDSurfaceY
        z = txtDConstantLevel
        bearing = 0
        slope = 0
    End Sub


    ''' <summary>
    ''' The plane has no stored adjustment, so this is always 0; the top surface uses
    ''' txtdheightAdjustment.
    ''' </summary>
    Public ReadOnly Property bottomSurfaceHeightAdjustment As Double Implements IDTMVolumes.bottomSurfaceHeightAdjustment
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property topsurfaceHeightAdjustment As Double Implements IDTMVolumes.topsurfaceHeightAdjustment
        Get
            Return txtdheightAdjustment
        End Get
    End Property
End Class
''' <summary>
''' One boundary row. The active flag is kept as text ("Yes" by default from the grid) and tested
''' with stringIsYes.
''' </summary>
Public Class clsDTMVolsBdy
    Public polyID As String
    Public description As String
    Public active As String
    Public Sub New()
        polyID = ""
        description = ""
        active = ""
    End Sub
    ''' <summary>
    ''' The trailing "|" means a split yields an empty fourth piece that breakString ignores; ID
    ''' "B1", description "Pad" and active "Yes" give "B1|Pad|Yes|".
    ''' </summary>
    Public Function makeString() As String
        makeString = polyID & "|" & description & "|" & active & "|"
    End Function
    ''' <summary>
    ''' Has no error handler; data with fewer than two "|" raises an index error, which the callers
    ''' shown here skip under their On Error Resume Next.
    ''' </summary>
    Public Sub breakString(data As String)

        Dim tempArray() As String
        tempArray = Split(data, "|")
        polyID = tempArray(0)
        description = tempArray(1)
        active = tempArray(2)
    End Sub
End Class
''' <summary>
''' One height or depth value with its active flag as text.
''' </summary>
Public Class clsDTMVolsDoubleItem
    Public value As Double
    Public active As String
    ''' <summary>
    ''' Writes no trailing "|", so value 12.5 with "Yes" gives "12.5|Yes".
    ''' </summary>
    Public Function makestring() As String
        makestring = value.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & active
    End Function
    ''' <summary>
    ''' Needs at least one "|" in the data, or reading index 1 fails. Val reads the number with "."
    ''' as the decimal sign, matching makestring.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim tempArray() As String
        tempArray = Split(data, "|")
        value = Val(tempArray(0))
        active = tempArray(1)
    End Sub
End Class
''' <summary>
''' Uses the same grid, list and string handling as the flat-surface class, but with a second named
''' surface instead of a plane and a different header layout.
''' </summary>
Public Class clsDTMVolsTwoSurfaces
    Implements IDTMVolumes
    Public cboSurface1Name As String
    Public cboSurface1TopOrBottom As String
    Public txtdheightAdjustment1 As Double
    Public cboSurface2Name As String
    Public txtdheightAdjustment2 As Double
    Public heightList As New List(Of clsDTMVolsDoubleItem)
    Public depthList As New List(Of clsDTMVolsDoubleItem)
    Public bdyList As New List(Of clsDTMVolsBdy)
    Public chkUseBoundaries As String
    Public txtDStartLevel As Double
    Public txtdLevelIncrement As Double
    Public txtDStartDepth As Double
    Public txtDDepthIncrement As Double
    ''' <summary>
    ''' The cut and fill factors are only stored, serialized and restored in this class.
    ''' </summary>
    Public txtDCutFactor As Double
    Public txtDFillFactor As Double

    Public Function FID() As String Implements IDTMVolumes.FID
        Return "DTMVOLTWOSURFACES"
    End Function
    ''' <summary>
    ''' Same rules as the flat-surface readFromBdyFlex: blank IDs are skipped, pipes become spaces,
    ''' and active defaults to "Yes".
    ''' </summary>
    Public Sub readFromBdyFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.readFromBdyFlex
        bdyList = New List(Of clsDTMVolsBdy)
        Dim aItem As clsDTMVolsBdy
        Dim tempRow As DataGridViewRow
        For Each tempRow In bdyFlex.Rows
            If Trim(tempRow.Cells(0).Value) <> "" Then
                aItem = New clsDTMVolsBdy
                aItem.polyID = tempRow.Cells(0).Value
                aItem.description = Replace(tempRow.Cells(1).Value, "|", " ")
                aItem.active = tempRow.Cells(2).Value
                If Trim(aItem.active) = "" Then aItem.active = "Yes"
                bdyList.Add(aItem)
            End If
        Next
    End Sub
    Public Sub writeToBdyFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.writeToBdyFlex
        Dim counter As Integer = 0
        clearFlex(bdyFlex, False)
        For Each aItem As clsDTMVolsBdy In bdyList
            ' Keeps the grid one row longer than the data, as in the flat-surface class.
            If counter + 2 > bdyFlex.Rows.Count Then bdyFlex.Rows.Add()
            Dim tempRow As DataGridViewRow = bdyFlex.Rows(counter)
            tempRow.Cells(0).Value = aItem.polyID
            tempRow.Cells(1).Value = aItem.description
            tempRow.Cells(2).Value = aItem.active
            counter += 1
        Next
    End Sub
    Public Sub writeToHeightFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.writeToHeightFlex
        Dim counter As Integer = 0
        clearFlex(bdyFlex, False)
        For Each aItem As clsDTMVolsDoubleItem In heightList
            If counter + 2 > bdyFlex.Rows.Count Then bdyFlex.Rows.Add()
            Dim tempRow As DataGridViewRow = bdyFlex.Rows(counter)
            ' Three-decimal format, so 3 shows as "3.000".
            tempRow.Cells(0).Value = Format(aItem.value, "######0.000")
            tempRow.Cells(1).Value = aItem.active
            counter += 1
        Next
    End Sub
    ''' <summary>
    ''' Val keeps the leading number of each cell; a cell reading "x" gives 0 but is still added,
    ''' because only a blank cell is skipped.
    ''' </summary>
    Public Sub readFromDepthFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.readFromDepthFlex
        depthList = New List(Of clsDTMVolsDoubleItem)
        Dim aItem As clsDTMVolsDoubleItem
        Dim tempRow As DataGridViewRow
        For Each tempRow In bdyFlex.Rows
            If Trim(tempRow.Cells(0).Value) <> "" Then
                aItem = New clsDTMVolsDoubleItem
                aItem.value = Val(tempRow.Cells(0).Value)
                aItem.active = tempRow.Cells(1).Value
                If Trim(aItem.active) = "" Then aItem.active = "Yes"
                depthList.Add(aItem)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds heightList from the height grid under the same rules.
    ''' </summary>
    Public Sub readFromHeightFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.readFromHeightFlex
        heightList = New List(Of clsDTMVolsDoubleItem)
        Dim aItem As clsDTMVolsDoubleItem
        Dim tempRow As DataGridViewRow
        For Each tempRow In bdyFlex.Rows
            If Trim(tempRow.Cells(0).Value) <> "" Then
                aItem = New clsDTMVolsDoubleItem
                aItem.value = Val(tempRow.Cells(0).Value)
                aItem.active = tempRow.Cells(1).Value
                If Trim(aItem.active) = "" Then aItem.active = "Yes"
                heightList.Add(aItem)
            End If
        Next
    End Sub
    Public Sub writeToDepthFlex(ByVal bdyFlex As DataGridView) Implements IDTMVolumes.writeToDepthFlex
        Dim counter As Integer = 0
        clearFlex(bdyFlex, False)
        For Each aItem As clsDTMVolsDoubleItem In depthList
            If counter + 2 > bdyFlex.Rows.Count Then bdyFlex.Rows.Add()
            Dim tempRow As DataGridViewRow = bdyFlex.Rows(counter)
            tempRow.Cells(0).Value = Format(aItem.value, "######0.000")
            tempRow.Cells(1).Value = aItem.active
            counter += 1
        Next
    End Sub
    Public Sub New()
        cboSurface1TopOrBottom = "Top"
    End Sub
    ''' <summary>
    ''' Header order after the FID: surface 1 name, adjustment 1, surface 2 name, adjustment 2,
    ''' top-or-bottom, boundary flag, start level, level increment, start depth, depth increment,
    ''' cut factor, fill factor. breakString reads indexes 1 to 12 in this same order.
    ''' </summary>
    Public Function makeString() As String Implements IDTMVolumes.makeString
        Dim aString As String = FID() & "|"
        aString = aString & cboSurface1Name & "|" & txtdheightAdjustment1.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & cboSurface2Name & "|"
        aString = aString & txtdheightAdjustment2.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & cboSurface1TopOrBottom & "|"
        aString = aString & chkUseBoundaries & "|"
        aString = aString & txtDStartLevel.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & txtdLevelIncrement.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        aString = aString & txtDStartDepth.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & txtDDepthIncrement.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        aString = aString & txtDCutFactor.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & txtDFillFactor.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        aString = aString + "\G#@"
        For Each item As clsDTMVolsBdy In bdyList
            aString = aString + item.makeString & "\#@"
        Next
        aString = aString + "\G#@"
        For Each item As clsDTMVolsDoubleItem In heightList
            aString = aString + item.makestring & "\#@"
        Next
        aString = aString + "\G#@"
        For Each item As clsDTMVolsDoubleItem In depthList
            aString = aString + item.makestring & "\#@"
        Next
        Return aString
    End Function
    ''' <summary>
    ''' Two spaces separate the names, so "A" and "B" give "Two Surfaces A  B".
    ''' </summary>
    Public Function makeFormString() As String Implements IDTMVolumes.makeFormString
        Dim tempString As String = "Two Surfaces "
        tempString = tempString & cboSurface1Name & "  " & cboSurface2Name
        makeFormString = tempString
    End Function
    Public Sub breakString(ByVal data As String) Implements IDTMVolumes.breakString
        ' A failing statement is skipped, so missing header fields keep their previous values.
        On Error Resume Next
        Dim aryStrings() As String
        aryStrings = Split(data, "\G#@")
        Dim tempString As String = aryStrings(0)
        Dim tempArray() As String = Split(tempString, "|")
        ' Index 0 is the FID; the fields follow makeString's order.
        cboSurface1Name = tempArray(1)
        txtdheightAdjustment1 = Val(tempArray(2))
        cboSurface2Name = tempArray(3)
        txtdheightAdjustment2 = Val(tempArray(4))
        cboSurface1TopOrBottom = tempArray(5)
        chkUseBoundaries = tempArray(6)
        txtDStartLevel = Val(tempArray(7))
        txtdLevelIncrement = Val(tempArray(8))
        txtDStartDepth = Val(tempArray(9))
        txtDDepthIncrement = Val(tempArray(10))
        txtDCutFactor = Val(tempArray(11))
        txtDFillFactor = Val(tempArray(12))
        ' Replaced before parsing, so a missing section leaves that list empty.
        bdyList = New List(Of clsDTMVolsBdy)
        heightList = New List(Of clsDTMVolsDoubleItem)
        depthList = New List(Of clsDTMVolsDoubleItem)
        tempArray = Split(aryStrings(1), "\#@")
        Dim aItem As clsDTMVolsBdy
        Dim tempItem1 As clsDTMVolsDoubleItem
        For Each tempString In tempArray
            ' Drops the empty piece that follows the last "\#@".
            If Trim(tempString) <> "" Then
                aItem = New clsDTMVolsBdy
                aItem.breakString(tempString)
                bdyList.Add(aItem)
            End If
        Next
        tempArray = Split(aryStrings(2), "\#@")
        For Each tempString In tempArray
            If Trim(tempString) <> "" Then
                tempItem1 = New clsDTMVolsDoubleItem
                tempItem1.breakString(tempString)
                heightList.Add(tempItem1)
            End If
        Next
        tempArray = Split(aryStrings(3), "\#@")
        For Each tempString In tempArray
            If Trim(tempString) <> "" Then
                tempItem1 = New clsDTMVolsDoubleItem
                tempItem1.breakString(tempString)
                depthList.Add(tempItem1)
            End If
        Next
    End Sub

    Public Sub calculate() Implements IDTMVolumes.calculate
    End Sub

    Public ReadOnly Property topSUrfaceName As String Implements IDTMVolumes.topSUrfaceName
        Get
            Return cboSurface1Name
        End Get
    End Property

    Public ReadOnly Property useTopSurfaceBoundary As Boolean Implements IDTMVolumes.useTopSurfaceBoundary
        Get
            ' Only the exact text "1" turns this on.
            If chkUseBoundaries = "1" Then Return True Else Return False
        End Get
    End Property

    Public Sub addToBoundaryList(ByVal bdy As List(Of clsDTMBDYPoly0)) Implements IDTMVolumes.addToBoundaryList
        Dim aBDYPoly As clsDTMBDYPoly0
        For Each item As clsDTMVolsBdy In bdyList
            If stringIsYes(item.active) = True Then
                aBDYPoly = New clsDTMBDYPoly0
                aBDYPoly.elementID = item.polyID
                aBDYPoly.bdyDescription = item.description
                bdy.Add(aBDYPoly)
            End If
        Next
    End Sub
    Public ReadOnly Property bottomSUrfaceName As String Implements IDTMVolumes.bottomSUrfaceName
        Get
            ' The bottom is the second named surface; its adjustment comes from
            ' bottomSurfaceHeightAdjustment.
            Return cboSurface2Name
        End Get
    End Property
    ''' <summary>
    ''' Leaves all five arguments as the caller passed them.
    ''' </summary>
    Public Sub returnPlane(ByRef x As Double, ByRef y As Double, ByRef z As Double,
                           ByRef bearing As Double, ByRef slope As Double) Implements IDTMVolumes.returnPlane
    End Sub
    ''' <summary>
    ''' Adjustment 2 belongs to the bottom surface, and adjustment 1 to the top surface.
    ''' </summary>
    Public ReadOnly Property bottomSurfaceHeightAdjustment As Double Implements IDTMVolumes.bottomSurfaceHeightAdjustment
        Get
            Return txtdheightAdjustment2
        End Get
    End Property
    Public ReadOnly Property topsurfaceHeightAdjustment As Double Implements IDTMVolumes.topsurfaceHeightAdjustment
        Get
            Return txtdheightAdjustment1
        End Get
    End Property
End Class
