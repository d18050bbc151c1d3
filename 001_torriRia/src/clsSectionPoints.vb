' Stores cut points of a section and groups them. clsSectionPoint0 is one point with coordinates,
' a visibility flag, codes and a triangle number. clsSectionPoint1 keeps a list of such points
' with end lookups, tolerance matching, filtering and flat-array export. clsSectionPoint2 holds a
' list of sections and walks each one against a profile section. Sections sort by the x of their
' first point, and a profile's lastPt cursor carries over between successive returnSections calls.
Option Compare Text
Option Explicit On
Imports System.Text
Imports rendaRo.MathStuff
Public Class clsSectionPoint0
    Public x As Double
    Public y As Double
    Public z As Double
    Public isVisible As Boolean
    Public triangleNo As Integer
    Public code1 As String
    Public code2 As String
    Public isBreak As Boolean
    ''' <summary>
    ''' Builds one line of text: the triangle number right-aligned in 10 characters, then x, y and
    ''' z, each passed to fPbFormat with 12 and 3.
    ''' </summary>
    Public Function makestring() As String
        Dim sb As New StringBuilder
        sb.Append(triangleNo.ToString.PadLeft(10))
        sb.Append(myUtility.fPbFormat(x, 12, 3))
        sb.Append(myUtility.fPbFormat(y, 12, 3))
        sb.Append(myUtility.fPbFormat(z, 12, 3))
        Return sb.ToString
    End Function
End Class

Public Class clsSectionPoint1
    Implements IComparable

    Public cutPts As New List(Of clsSectionPoint0)
    ''' <summary>
    ''' Index into cutPts where returnSections last found its start. It persists between calls, so
    ''' rising start values resume the search there instead of at the first point.
    ''' </summary>
    Private lastPt As Integer = 0

    Public Function endcoords(ByRef xx As Double, ByRef yy As Double) As Boolean
        If cutPts.Count <= 0 Then Return False
        Dim n As Integer = cutPts.Count - 1
        xx = cutPts(n).x
        yy = cutPts(n).y
        Return True
    End Function
    ''' <summary>
    ''' Straight-line distance between the first and last points, ignoring the points between them.
    ''' On an empty list the index becomes -1 and the call throws.
    ''' </summary>
    Public Function chord() As Double
        Dim n As Integer = cutPts.Count - 1
        Return myUtility.distance(cutPts(0).x, cutPts(0).y, cutPts(n).x, cutPts(n).y)
    End Function
    ''' <summary>
    ''' Does nothing unless at least one of the two flags is "1". The minimum grade change arrives
    ''' as a percentage and is divided by 100, and the filter always runs left to right over cutPts.
    ''' </summary>
    Public Sub filter(ByVal chkGradeChange As String, ByVal txtdminGradeCh As Double, ByVal chkDistFilter As String, ByVal disttolerance As Double, convertToOffsetAndLevel As Boolean)
        If chkGradeChange <> "1" And chkDistFilter <> "1" Then Return
        Dim sf As New clsSectionFilter(cutPts)
        sf.chkUseChordOffsetTol4 = chkDistFilter
        sf.distTol3 = disttolerance
        sf.chkUseGradeCH1 = chkGradeChange
        sf.minGradeCh1 = txtdminGradeCh / 100
        sf.cboProcess = "LtoR"
        sf.filterIt(convertToOffsetAndLevel)
    End Sub
    ''' <summary>
    ''' Orders by the x of the first point; equal x returns 0. Both sections need at least one
    ''' point.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim other As clsSectionPoint1 = DirectCast(obj, clsSectionPoint1)
        If cutPts(0).x < other.cutPts(0).x Then Return -1
        If cutPts(0).x = other.cutPts(0).x Then Return 0
        Return 1
    End Function
    Public Sub endLimits(ByRef startPt As Double, ByRef endPt As Double)
        startPt = cutPts(0).x
        endPt = cutPts(cutPts.Count - 1).x
    End Sub
    Public Function thereAreOutPoints() As Boolean
        For i As Integer = 0 To cutPts.Count - 1
            If cutPts(i).isVisible = False Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Only the last stored point is checked, so a point whose x is within 0.001 of it is dropped,
    ''' while a repeat of an earlier point still gets in.
    ''' </summary>
    Public Sub addNewPt(pt As clsSectionPoint0)
        If cutPts.Count = 0 Then
            cutPts.Add(pt)
        ElseIf Math.Abs(pt.x - cutPts(cutPts.Count - 1).x) < 0.001 Then
            Exit Sub ' this is a duplicate point!!!
        Else
            cutPts.Add(pt)
        End If
    End Sub
    Public Sub returnSections(startPt As Double, endPt As Double, ByVal newSections As clsSectionPoint2)
        ' The scan restarts from the first point when startPt lies left of the cursor point. From
        ' the cursor, the first segment whose x range holds startPt within 0.0005 is passed to
        ' RoadPtsInterpolate, and the cursor stays on that segment's first point.
        If startPt < cutPts(lastPt).x Then lastPt = 0
        Dim np1 As New clsSectionPoint1
        newSections.cutSections.Add(np1)
        Dim found = False
        For i As Integer = lastPt To cutPts.Count - 2
            If inBetweenWithTolerance(startPt, cutPts(i).x, cutPts(i + 1).x, 0.0005) Then
                Dim newPoint1 As New clsSectionPoint0
                myUtility.RoadPtsInterpolate(cutPts(i).x, cutPts(i).y, cutPts(i + 1).x, cutPts(i + 1).y, startPt, newPoint1.y)
                lastPt = i
                found = True
                Exit For
            End If
        Next
        If Not found Then
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Flattens the points into x, y, z triples. Three points give a nine-element array (indices 0
    ''' to 8), and an empty section gives an array with no elements.
    ''' </summary>
    Public Sub makeLDTArray(ByRef data() As Double)
        ReDim data(cutPts.Count * 3 - 1)
        Dim n As Integer
        For Each pt As clsSectionPoint0 In cutPts
            data(n) = pt.x : n += 1
            data(n) = pt.y : n += 1
            data(n) = pt.z : n += 1
        Next

    End Sub
    Public Function count() As Integer
        Return cutPts.Count
    End Function
    ''' <summary>
    ''' Both coordinates must lie within 0.01 of the first point's, each checked on its own; an
    ''' empty section never matches.
    ''' </summary>
    Public Function startPointMatches(ByVal startx As Double, ByVal starty As Double) As Boolean
        If cutPts.Count = 0 Then Return False
        If Math.Abs(startx - cutPts(0).x) > 0.01 Then Return False
        If Math.Abs(starty - cutPts(0).y) > 0.01 Then Return False
        Return True
    End Function
    ''' <summary>
    ''' startx, starty, endx and endy return 0 for an empty section rather than failing.
    ''' </summary>
    Public Function startx() As Double
        Dim p As Double
        If cutPts.Count > 0 Then
            p = cutPts(0).x
        Else
        End If
        Return p
    End Function
    Public Function starty() As Double
        Dim p As Double
        If cutPts.Count > 0 Then
            p = cutPts(0).y
        Else
        End If
        Return p
    End Function
    Public Function endx() As Double
        Dim p As Double
        If cutPts.Count > 0 Then
            Dim n As Integer = cutPts.Count - 1
            p = cutPts(n).x
        Else
        End If
        Return p
    End Function
    Public Function endy() As Double
        Dim p As Double
        If cutPts.Count > 0 Then
            Dim n As Integer = cutPts.Count - 1
            p = cutPts(n).y
        Else
        End If
        Return p
    End Function
    ''' <summary>
    ''' Compares against the last point with the same 0.01 tolerance, whatever the parameter names
    ''' say.
    ''' </summary>
    Public Function endPointMatches(ByVal startx As Double, ByVal starty As Double) As Boolean
        If cutPts.Count = 0 Then Return False
        Dim n As Integer = cutPts.Count - 1
        If Math.Abs(startx - cutPts(n).x) > 0.01 Then Return False
        If Math.Abs(starty - cutPts(n).y) > 0.01 Then Return False
        Return True
    End Function
    Public Sub New()

    End Sub
End Class

Public Class clsSectionPoint2

    Public cutSections As New List(Of clsSectionPoint1)

    Public Sub updateInsAndOuts(ByVal INS As clsSectionPoint2, ByRef newOuts As clsSectionPoint2, newProfile As clsSectionPoint1)
        Dim chainageStart As Double
        Dim chainageEnd As Double
        Dim newIn As New clsSectionPoint2

        ' Each section's first and last x are passed to newProfile.returnSections as start and
        ' end. Because that method keeps its cursor, sections in ascending order let each search
        ' carry on from the previous one.
        For Each item As clsSectionPoint1 In cutSections
            item.endLimits(chainageStart, chainageEnd)
            newProfile.returnSections(chainageStart, chainageEnd, newIn)
        Next
    End Sub
    Public Sub New()

    End Sub
End Class
