' Buffers points passed to addXYZPoint, then savePolyLine draws them in model space of the active
' document. polyType chooses between a lightweight 2D polyline and a 3D polyline, and either one
' is tagged with XData. passInParameters must be called first to supply the layer, colour,
' linetype and breakline details. A terminator point or a direct call to savePolyLine draws the
' buffer and empties it. A 3D polyline marked as a breakline is also passed to zdat.mysurface.
Option Compare Text

Imports Teigha.Geometry
Imports Teigha.DatabaseServices


Public Class clsSaveDrawingPolyLine
    ''' <summary>
    ''' Option Compare Text makes the "2D" test case-insensitive; any other value is treated as 3D.
    ''' </summary>
    Public polyType As String '"2D /3D"
    Private xyz As Teigha.Geometry.Point3dCollection
    Private lastXYZ As Point3d
    ''' <summary>
    ''' Index of the last buffered point; -1 means the buffer is empty.
    ''' </summary>
    Private counter As Integer
    Private lineType_Renamed As String
    Private breakLineName As String
    Private layer As String
    Private lineColour As myColourRec
    Private isBreakline As Boolean
    Private OID As ObjectId

    Private tempPoly As BricscadDb.Acad3DPolyline
    Private polyLi2d As BricscadDb.AcadLWPolyline

    Private stringName As String
    Private roadName As String
    Private stringID As String
    Private Sub Class_Initialize_Renamed()

        xyz = New Teigha.Geometry.Point3dCollection
        lastXYZ = Nothing
        counter = -1
    End Sub
    Public Sub New()
        Call Class_Initialize_Renamed()
    End Sub

    Public Sub passInParameters(ByRef tLineType As String, ByRef tLayer As String, ByRef tcolour As myColourRec, ByRef tbreaklinename As String, ByRef troadName As String, ByRef tstringName As String, ByRef tstringID As String, Optional ByRef BreakLine As Boolean = False)

        lineType_Renamed = tLineType
        layer = tLayer
        clsACW.addLayer(layer)
        lineColour = tcolour
        isBreakline = BreakLine
        breakLineName = tbreaklinename
        roadName = troadName
        stringName = tstringName
        stringID = tstringID
    End Sub

    Public Sub addXYZPoint(ByRef x As Double, ByRef y As Double, ByRef z As Double)
        ' An x or y below -1e10, or a z below -100000, marks the end of a line. The buffered
        ' points are saved and the terminator itself is not stored.
        If x < -10000000000.0 Or y < -10000000000.0 Or z < -100000 Then
            'if this situation occures then a terminator is passed in.

            savePolyLine()

            Exit Sub
        End If

        Select Case polyType
            Case "2D"
                ' From the second point on, a point within 0.001 of the previous one in both x and
                ' y is dropped. z is ignored in this test, so in 3D a point that differs only in
                ' height is also dropped. For example, (10, 10) followed by (10.0005, 10) keeps
                ' only the first.
                If counter >= 1 Then
                    If Math.Abs(x - lastXYZ.X) < 0.001 And Math.Abs(y - lastXYZ.Y) < 0.001 Then
                        Exit Sub
                    End If
                End If
                counter = counter + 1
                ' 2D points are stored with z set to 0.
                lastXYZ = New Point3d(x, y, 0)
                xyz.Add(lastXYZ)
            Case Else
                If counter >= 1 Then
                    If Math.Abs(x - lastXYZ.X) < 0.001 And Math.Abs(y - lastXYZ.Y) < 0.001 Then
                        Exit Sub
                    End If
                End If
                counter = counter + 1
                lastXYZ = New Point3d(x, y, z)

                xyz.Add(lastXYZ)
        End Select
    End Sub

    Public Sub savePolyLine(Optional setClosed As Boolean = False)
        Dim minPoints As Integer
        minPoints = 0
        Select Case polyType
            Case "2D"
                minPoints = 1
            Case Else
                minPoints = 1
        End Select


        ' A counter below 1 means fewer than two points. A single point gives counter 0 and is
        ' discarded without being drawn.
        If counter < minPoints Then
            xyz = New Teigha.Geometry.Point3dCollection
            counter = -1
            Exit Sub
        End If


        ' The layer is created with the given colour and linetype before anything is drawn on it.
        Call zdat.myLayers.createLayer(layer, lineColour, lineType_Renamed, 0, True)

        Select Case polyType
            Case "2D"
                'the lock document isn't really necessary, but appears to work better with it in place.
                Dim docLock As Bricscad.ApplicationServices.DocumentLock = Nothing
                Try
                    docLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument
                    Try
                        Using tr As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction()
                            Dim db As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
                            Dim bt As BlockTable = DirectCast(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)
                            Dim btr As BlockTableRecord = DirectCast(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                            Dim polyli As Teigha.DatabaseServices.Polyline = New Teigha.DatabaseServices.Polyline(xyz.Count)
                            Dim rb2 As New ResultBuffer
                            ' The entity is tagged with the value of garsaTor.polyLine2d under the
                            ' application name "_A_A".
                            rb2.Add(New TypedValue(1001, "_A_A"))
                            rb2.Add(New TypedValue(1000, garsaTor.polyLine2d))
                            polyli.XData = rb2

                            OID = btr.AppendEntity(polyli)
                            tr.AddNewlyCreatedDBObject(polyli, True)
                            ' This local counter hides the field, so the vertex loop leaves the
                            ' buffer state alone. Vertices are added at indices 0, 1, 2 and so on,
                            ' in buffer order.
                            Dim counter As Integer
                            counter = -1
                            For Each ip As Point3d In xyz
                                Dim point As Teigha.Geometry.Point2d
                                ' z is dropped; zero bulge and zero widths give straight segments.
                                point = New Teigha.Geometry.Point2d(ip.X, ip.Y)
                                counter = counter + 1
                                polyli.AddVertexAt(counter, point, 0, 0, 0)
                            Next

                            polyli.Layer = Trim(layer)
                            If setClosed = True Then
                                polyli.Closed = True
                            End If
                            ' The COM object is kept so return2DPoly can return it after the
                            ' transaction ends. It stays until the next 2D save.
                            polyLi2d = DirectCast(polyli.AcadObject, BricscadDb.AcadLWPolyline)
                            tr.Commit()
                        End Using
                    Catch ex As Exception
                        ' Exceptions are logged and not rethrown. Commit is skipped in that case,
                        ' but the buffer is still reset below.
                        debugPrintException(ex)
                    End Try
                Finally
                    docLock.Dispose()
                End Try

            Case Else

                Dim docLock As Bricscad.ApplicationServices.DocumentLock = Nothing
                Try
                    docLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument
                    Try
                        Using tr As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction()

                            Dim polyli As Teigha.DatabaseServices.Polyline3d
                            ' The polyline is built directly from the buffered points with their z
                            ' values, as a simple, open 3D polyline.
                            polyli = New Teigha.DatabaseServices.Polyline3d(Teigha.DatabaseServices.Poly3dType.SimplePoly, xyz, False)
                            Dim db As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
                            Dim bt As BlockTable = DirectCast(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)
                            Dim btr As BlockTableRecord = DirectCast(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)

                            Dim rb As New ResultBuffer
                            rb.Add(New TypedValue(1001, "_A_A"))
                            rb.Add(New TypedValue(1000, garsaTor.polyLine3d))
                            polyli.XData = rb

                            OID = btr.AppendEntity(polyli)
                            tr.AddNewlyCreatedDBObject(polyli, True)

                            ' A failure to set the layer is ignored, so the polyline is still
                            ' committed.
                            Try
                                polyli.Layer = Trim(layer)
                            Catch ex As Exception
                            End Try

                            ' The COM object is kept so it can be passed to addBreaklineAsPoly
                            ' below.
                            tempPoly = polyli.AcadObject
                            tr.Commit()
                        End Using
                    Catch ex As Exception
                        debugPrintException(ex)
                    End Try
                Finally
                    docLock.Dispose()
                End Try

                If isBreakline = True Then
                    zdat.mysurface.addBreaklineAsPoly(tempPoly, xyz, breakLineName, roadName, stringName, stringID)
                End If

        End Select

        ' The buffer is reset after every save attempt, so the next addXYZPoint starts a new
        ' polyline.
        xyz = New Teigha.Geometry.Point3dCollection
        counter = -1

    End Sub


    ''' <summary>
    ''' Discards the buffered points without drawing them; lastXYZ is kept.
    ''' </summary>
    Public Sub clear()
        xyz = New Teigha.Geometry.Point3dCollection
        counter = -1
    End Sub


    Public Function return2DPoly() As BricscadDb.AcadLWPolyline
        Return polyLi2d
    End Function


    ''' <summary>
    ''' Both branches return the same values. lastXYZ is not reset by a save, so after savePolyLine
    ''' this still gives the last point that was stored.
    ''' </summary>
    Public Sub returnLastXYPoint(ByRef x As Double, ByRef y As Double)
        Select Case polyType
            Case "2D"
                x = lastXYZ.X
                y = lastXYZ.Y
            Case Else
                x = lastXYZ.X
                y = lastXYZ.Y
        End Select
    End Sub

End Class
