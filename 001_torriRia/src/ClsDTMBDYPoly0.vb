' Represents one boundary polygon, read from a lightweight polyline in the active drawing or built
' from three given points, as a 1-based, closed vertex array in bdycoords plus a clsPoly built
' from the same vertices. readPolyLine and addTriangle fill bdycoords, poly, area and usAble
' together. makeString and breakString carry the identifying fields as pipe-delimited text.
' listPointsInsideTriangles groups only the points whose BDYFlag and triangleNumber are already
' set, so it belongs after bdycoords has been filled.
Option Compare Text
Imports Civil_Site_Design
Imports BricscadApp
Imports BricscadDb
Imports csdControls
Imports Bricscad

<Serializable>
Public Class clsDTMBDYPoly0

    ''' <summary>
    ''' Holds the drawing handle that readPolyLine passes to HandleToObject.
    ''' </summary>
    Public elementID As String = ""
    Public bdyType As String = ""
    Public bdySetting As String = ""
    Public bdyDescription As String = ""
    ''' <summary>
    ''' 1-based: index 0 holds no point and, once filled, the last entry repeats the first so the
    ''' ring is closed.
    ''' </summary>
    Public bdycoords() As clsXYPoint
    ''' <summary>
    ''' True only after readPolyLine or addTriangle completes; False after too few vertices or any
    ''' failure in readPolyLine.
    ''' </summary>
    Public usAble As Boolean
    Public area As Double
    Public poly As New clsPoly

    ''' <summary>
    ''' Maps a triangle number to the bdycoords indices flagged inside it, each list in ascending
    ''' index order.
    ''' </summary>
    Public pointTriangleList As Dictionary(Of Integer, List(Of Integer))


    Public Sub New()

    End Sub

    Function makeString() As String
        Return FID() & "|" & elementID & "|" & bdyType & "|" & bdySetting & "|" & bdyDescription
    End Function
    Sub listPointsInsideTriangles()
        Dim n, u As Integer
        ' Rebuilt from empty on every call, so groupings from an earlier call never survive.
        pointTriangleList = New Dictionary(Of Integer, List(Of Integer))
        Dim itemlist As List(Of Integer)

        ' Throws if bdycoords has not been allocated; the scan starts at 1 because index 0 holds
        ' no point.
        u = UBound(bdycoords)
        '   every point ignored by the triangles is therefore inside
        For n = 1 To u
            If bdycoords(n).BDYFlag = bdyPtTriangleEnum.inside Then


                ' Points sharing a triangle number go into one list, e.g. points 3 and 7 both in
                ' triangle 12 give 12 -> {3, 7}.
                If (pointTriangleList.ContainsKey(bdycoords(n).triangleNumber)) Then
                    itemlist = pointTriangleList.Item(bdycoords(n).triangleNumber)
                    itemlist.Add(n)
                Else
                    itemlist = New List(Of Integer)
                    itemlist.Add(n)
                    pointTriangleList.Add(bdycoords(n).triangleNumber, itemlist)
                End If

            End If

        Next
    End Sub

    Sub breakString(data As String)
        Dim dataparts() As String = Split(data, "|")

        ' Field 0 is the FID tag and is skipped; with On Error Resume Next, a string with fewer
        ' than five fields leaves the missing fields at their previous values.
        On Error Resume Next
        elementID = dataparts(1)

        bdyType = dataparts(2)
        bdySetting = dataparts(3)
        bdyDescription = dataparts(4)
    End Sub


    Function FID() As String
        Return "DTMPBdy"
    End Function

    Private Function theSamePoint(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Boolean
        ' Both axes must differ by less than 0.0001 for the points to count as the same.
        If Math.Abs(x1 - x2) < 0.0001 And Math.Abs(y1 - y2) < 0.0001 Then Return True

        Return False
    End Function

    Sub addTriangle(x1 As Double, y1 As Double, x2 As Double, y2 As Double, x3 As Double, y3 As Double)


        ' Index 4 repeats vertex 1 to close the triangle, the same closed layout that readPolyLine
        ' produces.
        ReDim bdycoords(4)
        bdycoords(1) = New clsXYPoint()
        bdycoords(2) = New clsXYPoint()
        bdycoords(3) = New clsXYPoint()
        bdycoords(4) = New clsXYPoint()
        With bdycoords(1)
            .x = x1
            .y = y1
        End With
        With bdycoords(2)
            .x = x2
            .y = y2
        End With
        With bdycoords(3)
            .x = x3
            .y = y3
        End With
        With bdycoords(4)
            .x = x1
            .y = y1
        End With

        Dim t As Integer
        For t = 1 To UBound(bdycoords)
            poly.AddPoints(bdycoords(t).x, bdycoords(t).y, 0, "")
        Next
        area = poly.area
        usAble = True
    End Sub
    Sub readPolyLine(tolerance As Double)

        Dim db As AcadDocument = clsACW.acadDWG()
        Try
            Dim onepbdy As BricscadDb.AcadLWPolyline = db.HandleToObject(elementID)

            Dim coords() As Double = CType(onepbdy.Coordinates, Double())
            ' Replaced later from poly when there are enough vertices; on the early exit below,
            ' the polyline's own area remains.
            area = onepbdy.Area
            ReDim bdycoords(0)
            usAble = False

            ' Coordinates are flat x,y pairs, so a UBound below 5 means fewer than three vertices.
            If UBound(coords) < 5 Then
                Exit Sub
            End If

            ' One slot per vertex above the empty index 0; e.g. 10 doubles give UBound 9 and slots
            ' 1 to 5.
            ReDim bdycoords((UBound(coords) + 1) / 2)
            ' Despite its name, this counts the vertices kept so far.
            Dim rejected As Integer = 0
            Dim X1, y1, dist As Double
            For n = 0 To UBound(coords) Step 2
                ' The first vertex is always kept; each later one is dropped when it lies within
                ' tolerance of the last kept vertex, e.g. with tolerance 0.01, (0,0), (0.005,0),
                ' (10,0) keeps only the first and third.
                If rejected > 0 Then
                    dist = myUtility.distance(X1, y1, coords(n), coords(n + 1))
                    If dist < tolerance Then
                        Continue For
                    End If
                End If
                rejected = rejected + 1
                bdycoords(rejected) = New clsXYPoint()
                bdycoords(rejected).x = coords(n)
                bdycoords(rejected).y = coords(n + 1)
                X1 = bdycoords(rejected).x
                y1 = bdycoords(rejected).y
            Next
            ' A last vertex within 0.0001 of the first is snapped onto it exactly; otherwise a
            ' copy of the first is appended, growing the array when no vertex was dropped.
            If theSamePoint(bdycoords(1).x, bdycoords(1).y, bdycoords(rejected).x, bdycoords(rejected).y) Then
                bdycoords(rejected).x = bdycoords(1).x
                bdycoords(rejected).y = bdycoords(1).y
            Else
                rejected = rejected + 1
                ReDim Preserve bdycoords(rejected)
                bdycoords(rejected) = New clsXYPoint()
                bdycoords(rejected).x = bdycoords(1).x
                bdycoords(rejected).y = bdycoords(1).y
            End If
            ' Trims the slots left empty by dropped vertices.
            ReDim Preserve bdycoords(rejected)

            Dim t As Integer
            ' Restarts poly's point count so the polygon is rebuilt from the kept vertices.
            poly.counter = 0
            For t = 1 To rejected
                poly.AddPoints(bdycoords(t).x, bdycoords(t).y, 0, "")
            Next
            area = poly.area
            usAble = True
            ' Reversing a closed ring negates its signed area, so after the reversal below the
            ' stored area comes out positive and the vertices run the other way round.
            If (area < 0) Then
                'must reverse order

                Dim temp(UBound(bdycoords)) As clsXYPoint
                For t = 1 To UBound(bdycoords)
                    temp(t) = bdycoords(t)
                Next
                rejected = 0
                For t = UBound(bdycoords) To 1 Step -1
                    rejected += 1
                    bdycoords(rejected) = temp(t)
                Next
                poly = New clsPoly

                For t = 1 To UBound(bdycoords)
                    poly.AddPoints(bdycoords(t).x, bdycoords(t).y, 0, "")
                Next
                area = poly.area
            End If
        Catch ex As Exception
            ' Any failure, such as a handle that is not found or an object that is not a
            ' lightweight polyline, leaves an empty array and usAble False.
            ReDim bdycoords(0)
            usAble = False
        End Try

    End Sub

End Class
