Option Compare Text

''' <summary>
''' One setout point. makec3dString writes "PN,x,y,z,label", so PN 12 at 100.5, 200, 3.25 labelled
''' KB gives "12,100.5,200,3.25,KB" where "." is the decimal separator.
''' </summary>
Public Class clsC3DPtSetout0

    Public x As Double
    Public y As Double
    Public z As Double
    Public label As String
    Public PN As Integer
    Public chainage As Double
    Public offset As Double

    Public Function makec3dString() As String

        Dim theString As String
        theString = PN.ToString & "," & x.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & y.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & z.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & label
        Return theString

    End Function

End Class

Public Class clsC3DPtSetout1
    Public roadName As String
    Public ptList As New List(Of clsC3DPtSetout0)

    Public roadSettings As clsc3dPointsSetout0 'for storing the chainage, offset conditions for the points for this road

End Class

Public Class clsC3DSuper0
    ''' <summary>
    ''' Nine slots, 0 to 8. returnSuper reads 1 to 4 for the left side and 5 to 8 for the right, and
    ''' never reads slot 0.
    ''' </summary>
    Public superArray(8) As Double
    Public chainage As Double
    Public superSpecified As Boolean
    Public PositionID As String
End Class
Public Class clsC3DSuper100
    Public curveName As String
    Public superItems As New List(Of clsC3DSuper0)
    ''' <summary>
    ''' Index of the segment found by the last getslope call. Calls at increasing chainage resume
    ''' from it instead of scanning from the start.
    ''' </summary>
    Private lastItem As Integer = 0
    ''' <summary>
    ''' Both chainage ends assume superItems holds at least one item.
    ''' </summary>
    Public Function lastchainage() As Double
        Dim it As Integer = superItems.Count - 1
        Return superItems(it).chainage
    End Function
    Public Function firstChainage() As Double
        Return superItems(0).chainage
    End Function
    ''' <summary>
    ''' superItems needs at least two items in increasing chainage order. position picks the
    ''' superArray slot. Returns 0 when no segment contains the chainage.
    ''' </summary>
    Public Function getslope(ByVal position As Integer, ByVal chainage As Double) As Double

        Dim theSuper As Double, slope As Double
        If inBetweenWithTolerance(chainage, superItems(lastItem).chainage, superItems(lastItem + 1).chainage, 0.001) Then
            myUtility.RoadPtsInterpolate(superItems(lastItem).chainage, superItems(lastItem).superArray(position), _
                                superItems(lastItem + 1).chainage, superItems(lastItem + 1).superArray(position), chainage, slope)
            theSuper = slope
            Return theSuper

        Else

            Dim iI As Integer
            ' Going back before the cached segment restarts the search at the first item.
            ' Otherwise the search carries on from the cached one.
            If chainage < superItems(lastItem).chainage Then lastItem = 0
            For iI = lastItem To superItems.Count - 2
                If inBetweenWithTolerance(chainage, superItems(iI).chainage, superItems(iI + 1).chainage, 0.001) Then
                    lastItem = iI
                    myUtility.RoadPtsInterpolate(superItems(iI).chainage, superItems(iI).superArray(position), _
                                        superItems(iI + 1).chainage, superItems(iI + 1).superArray(position), chainage, slope)
                    theSuper = slope
                    Exit For
                End If
            Next

        End If
        Return theSuper

    End Function
End Class
Public Class clsc3dsuper101
    Public curves As New List(Of clsC3DSuper100)
    Private lastCUrvePosition As Integer = 0
    'this setting will note whether we have already calculated the suerelevation for these curves - so that we only do this once
    Public superCalculated As Boolean
    Public checkSuperAGain As Boolean
End Class
Public Class clsC3DSuper1OUT
    Public super() As clsC3DSuper0
    Public superCalculated As Boolean 'flag to note that we have calculated the super chainages and super statuses on this output instance

    ''' <summary>
    ''' Creates numCh+1 entries, indices 0 to numCh, each filled so none is Nothing.
    ''' </summary>
    Public Sub New(ByVal numCh As Integer) 'numChis the total number of super vertices adding up all the curves to be included

        ReDim super(numCh)

        For i As Integer = 0 To numCh
            super(i) = New clsC3DSuper0
        Next
    End Sub
    Public Sub addChainage(ByVal position As Integer, ByVal chainage As Double)
        ' Only positions 1 to numCh are written. Position 0 and anything outside
        ' are ignored without error.
        If position > 0 And position <= UBound(super) Then
            super(position).chainage = chainage
            super(position).superSpecified = True
        End If
    End Sub
    Public Function superSpecified(ByVal position As Integer) As Boolean
        ' Out-of-range positions read as unspecified rather than throwing.
        If position < 1 Or position > UBound(super) Then
            Return False
        End If
        Return super(position).superSpecified
    End Function
    ''' <summary>
    ''' position must lie within 0 to numCh, as it is not range-checked here.
    ''' </summary>
    Public Function returnSuper(ByVal position, ByVal side, ByVal superType) As Double
        Dim theSuper As Double

        ' Under Option Compare Text a lowercase "l" also counts as left. Any other side, including
        ' an empty one, uses the right-hand slots.
        If Mid(side, 1, 1) = "L" Then
            Select Case UCase(superType)
                Case Is = ts(119).U 'asset area
                    theSuper = super(position).superArray(3)
                Case Is = ts(120).U 'breakline
                    theSuper = super(position).superArray(1)
                Case Is = ts(121).U 'kerb line
                    theSuper = super(position).superArray(4)
                Case Is = ts(122).U 'verge line
                    theSuper = super(position).superArray(2)
                Case Else

            End Select
        Else
            Select Case UCase(superType)
                Case Is = ts(119).U 'asset area
                    theSuper = super(position).superArray(7)
                Case Is = ts(120).U 'breakline
                    theSuper = super(position).superArray(5)
                Case Is = ts(121).U 'kerb line
                    theSuper = super(position).superArray(8)
                Case Is = ts(122).U 'verge line
                    theSuper = super(position).superArray(6)
                ' An unrecognised type returns 0, on either side.
                Case Else

            End Select
        End If
        Return theSuper

    End Function

End Class

Public Class clsVolCentroid
    Public x As Double 'chainage of the group centroid
    Public y As Double 'lateral location of the gorup centroid
    Public area As Double 'signed area y some stuff in between it is planar the area weighted sum of lower and upper polygon areas (check the planar trapezium rule)

End Class

Public Class clsProcessCentroidLists

    ''' <summary>
    ''' Sums both lists, then halves the totals. For example, back cut 10 and forward cut 6 give
    ''' cutVol 8.
    ''' </summary>
    Public Sub compute(ByVal radiusAtZero As Double, ByVal theta As Double, ByVal backList As List(Of clsVolCentroid), ByVal forwardList As List(Of clsVolCentroid), ByRef cutVol As Double, ByRef fillVol As Double)
        'takes the back list forward list Returns the volumes methodolgy say its the sum of the centroid volumes
        cutVol = 0
        fillVol = 0
        processAList(radiusAtZero, theta, backList, cutVol, fillVol)
        processAList(radiusAtZero, theta, forwardList, cutVol, fillVol)
        'the volumes have been doubled because so we need only take half of them at the end as half are between the back pairs and the other have between the forward pairs
        cutVol = cutVol * 0.5
        fillVol = fillVol * 0.5

    End Sub

    ''' <summary>
    ''' Adds to cutvol and fillVol without resetting them, so callers must start them at 0, as
    ''' compute does.
    ''' </summary>
    Public Sub processAList(ByVal radiusAtZero As Double, ByVal theta As Double, ByVal genericList As List(Of clsVolCentroid), ByRef cutvol As Double, ByRef fillVol As Double)
        'takes a generic list and returns the volume in the list for giving the height of the numerical integration at zero
        Dim lHeight As Double

        ' Each entry adds area * |radiusAtZero - x| * theta. For example, area 2, x 95,
        ' radiusAtZero 100 and theta 0.1 add 2 * 5 * 0.1 = 1.
        For Each y As clsVolCentroid In genericList
            lHeight = Math.Abs(radiusAtZero - y.x) 'the distance to the centroid of the group of polygons - by the trapezium rule  we want the arithmetic average of the lengths of the parallel lines cutting the polygons in the assumed linear interpolate between the upper and lower polygons - since the intersecting lines are evenly spaced - this gives the volume of this wedge
            If y.area > 0 Then 'by calculating the area the direction is taken account of 
                cutvol = cutvol + y.area * lHeight * theta
            Else
                ' Zero and negative areas go to fill, so fillVol comes out zero or negative.
                fillVol = fillVol + y.area * lHeight * theta
            End If
        Next
    End Sub

End Class
