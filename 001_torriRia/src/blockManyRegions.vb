Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' Collects the material regions of one cross-section. Regions is 1-based and element 0 is always
''' empty, so an empty collection has UBound 0.
''' </summary>
Public Class blockManyRegions

    Private Regions() As blockOneRegion
    Private lastSearchPosition As Integer
    Private dataSorted As Boolean
    Public chainage As Double

    Private Sub Class_Initialize_Renamed()
        ReDim Regions(0)
        lastSearchPosition = 0
        dataSorted = False
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub addRegion(ByRef newRegion As blockOneRegion)
        Dim p As Integer
        ' Each add grows the array by one. It stores a reference to the object, so later changes
        ' made by the caller show here.
        p = UBound(Regions) + 1
        ReDim Preserve Regions(p)
        Regions(p) = newRegion
        ' Any add makes the order stale. Readers sort again on demand.
        dataSorted = False
    End Sub

    Public Sub sortRegions()
        Dim i As Integer
        For i = 1 To UBound(Regions)
            ' sortKey is rebuilt here as material:name, overwriting any earlier value. Searches
            ' compare against this exact form.
            Regions(i).sortKey = Regions(i).material & ":" & Regions(i).name
        Next i
        ' Under Option Compare Text, the order ignores case.
        PBSortRegions(Regions, UBound(Regions))
        dataSorted = True
    End Sub

    Public Function findRegionBlockMany(ByRef searchName As String, ByRef material As String, ByRef regionName As String, ByRef area As Double, ByRef nextChainage As Double) As Boolean
        findRegionBlockMany = False
        '--This sub finds a region with a name as defined in SearchName
        '--It also returns the next chainage and area
        '--The normal parameters are: SearchName (what to find)
        '--                           Return parameters:
        '                              material name
        '                              region name
        '                              area
        '                              next chainage
        '--'Regions' is an array of Region classes
        '--Each class contains information as defined in the generic Regions class.
        '--That is,
        '  .name - name of region e.g. 'Exists' or 'Grass' - set by AddRegion
        '  .chainage - chainage of this region - set by AddRegion
        '  .material - e.g. 300, 675ECP or Pavement, Concrete_4 - used in calculating area between sections
        '  .x - array of offsets defining the x coordinates of the outside boundarie of the region - set by AddRegion
        '  .y - array of levels defining the y coordinates of the outside boundaries of the region - set by AddRegion
        '  .area - set by this function
        '  .xcentroid - set by AreaAndCentroid
        '  .sortKey 'Material':'RegionName'
        '  .processed  Boolean
        '  .returnArea
        '  .add(offsets, levels)
        '  .insideRegion(w1, w2)
        '  .areaAndCentroid()
        '--Also this function finds the next chainage
        If Not dataSorted Then Call sortRegions()
        ' Only the constructor and this line set lastSearchPosition, so every search scans from
        ' the first region.
        If lastSearchPosition = 0 Then lastSearchPosition = 1
        ' An empty collection returns False and leaves all outputs unchanged.
        If lastSearchPosition > UBound(Regions) Then
            Exit Function
        End If
        Dim i As Integer
        For i = lastSearchPosition To UBound(Regions)
            ' The match ignores case. Only the first region with a given key in sorted order can
            ' ever be returned; duplicates after it are unreachable.
            If Regions(i).sortKey = searchName Then
                findRegionBlockMany = True
                nextChainage = Regions(i).chainage 'Return nextChainage
                ' The outputs are written only on a match.
                area = Regions(i).returnArea() 'Return area
                material = Regions(i).material
                regionName = Regions(i).name
                Exit For
            End If
        Next i

    End Function

    ''' <summary>
    ''' This is a gapped exchange sort over minRow..MaxRow, and index 0 is never touched. The gap
    ''' halves each round. For example, 5 regions use gaps 2 and then 1. With fewer than 2 rows the
    ''' gap is 0 and nothing moves.
    ''' </summary>
    Private Sub PBSortRegions(ByRef SortArray() As blockOneRegion, ByVal MaxRow As Integer, Optional ByVal minRow As Integer = 1)
        '--This sub sorts the SortArray on the sort key
        '--The root element is SortArray(1) rather than SortArray(0)
        'UPGRADE_WARNING: Lower bound of array SortArray was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-E9F6-45BF-9ACB-3A929FC75059"'
        Dim i As Integer, j As Integer, k As Integer
        Dim limit As Integer
        Dim temp As blockOneRegion

        k = (MaxRow - minRow + 1) \ 2
        Do While k > 0
            limit = MaxRow - k
            Do
                j = 0
                For i = minRow To limit
                    'UPGRADE_WARNING: Couldn't resolve default property of object SortArray(i). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object SortArray(i + k). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                    If SortArray(i).sortKey > SortArray(i + k).sortKey Then
                        temp = SortArray(i) 'UPGRADE_WARNING: Couldn't resolve default property of object temp. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                        'UPGRADE_WARNING: Couldn't resolve default property of object SortArray(i). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                        SortArray(i) = SortArray(i + k)
                        'UPGRADE_WARNING: Couldn't resolve default property of object SortArray(i + k). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
                        SortArray(i + k) = temp
                        ' j records the last swap position, and 0 means the pass made no swap.
                        j = i
                    End If
                Next
                ' Entries after the last swap are already ordered for this gap, so the next pass
                ' stops short of them.
                limit = j - k
            Loop Until j = 0
            k = k \ 2
        Loop

    End Sub

    Public Sub printRegions(ByRef fnum As List(Of String))
        Dim i As Integer
        Dim rs As String
        rs = GETTEXT(2821, "Chainage")
        Call printLine1(fnum, rs & " " & Trim(myUtility.fPbFormat(chainage, 10, 3)))
        '--Make sure regions are sorted
        If Not dataSorted Then Call sortRegions()
        For i = 1 To UBound(Regions)
            ' Regions with an area at or below 0.00001 are left out.
            If Regions(i).returnArea > 0.00001 Then '--Only print if substantial
                Call printLine1(fnum, Regions(i).sortKey & " " & Trim(myUtility.fPbFormat(Regions(i).returnArea, 10, 3)))
            End If
        Next i
        Call printLine1(fnum, " ")
    End Sub

    ''' <summary>
    ''' This form is pipe-separated and adds the left and right extents. G17 writes enough digits
    ''' for the values to round-trip exactly.
    ''' </summary>
    Public Sub printRegions(ByRef fnum As List(Of String), ByVal getextents As Boolean)
        Dim i As Integer
        Dim rs As String
        Dim al As Double, ar As Double
        rs = GETTEXT(2821, "Chainage")
        Call printLine1(fnum, rs & " " & Trim(myUtility.fPbFormat(chainage, 10, 3)))
        '--Make sure regions are sorted
        If Not dataSorted Then Call sortRegions()
        For i = 1 To UBound(Regions)
            If Regions(i).returnArea > 0.00001 Then '--Only print if substantial
                Call Regions(i).returnOffsets(al, ar)
                Call printLine1(fnum, Regions(i).sortKey & "|" & Trim(myUtility.fPbFormat(Regions(i).returnArea, 10, 3)) & "|" & al.ToString("G17") & "|" & ar.ToString("G17"))
            End If
        Next i
        Call printLine1(fnum, " ")
    End Sub

    Public Function returnNumRegions() As Integer
        ' The count equals UBound because element 0 is unused.
        returnNumRegions = UBound(Regions)
    End Function

    Public Sub returnRegion(ByRef position As Integer, ByRef sName As String, ByRef area As Double)
        'UPGRADE_WARNING: Couldn't resolve default property of object sName. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        'UPGRADE_WARNING: Couldn't resolve default property of object area. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        If Not dataSorted Then Call sortRegions()
        ' position is in sorted order and must be 1 to returnNumRegions. Outside that range the
        ' array access throws.
        sName = Regions(position).sortKey
        area = Regions(position).returnArea()
    End Sub

    Public Sub returnBlockClasses(ByRef position As Integer, ByRef block As blockOneRegion)
        If Not dataSorted Then Call sortRegions()
        ' This hands back the stored object itself, so clearing processed also changes the entry
        ' held here.
        block = Regions(position)
        block.processed = False
    End Sub

End Class
