Imports System.Collections.Generic

Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

''' <summary>
''' One step of the vehicle: its front, its rear, the cut-in point and the spine bearing.
''' </summary>
Public Class yclsVehiclePosition
    Public rearChainage As Double
    Public rearXY As New clsXYPoint

    Public frontChainage As Double
    Public frontWheelBear As Double
    Public frontXY As New clsXYPoint
    Public cutInPoint As New clsXYPoint

    'vb6 name clsYClsVehiclePostion

    'this is the defining point in the spine of the truck, at the
    'boundary of the minimum turning circle.
    'it may coincide with the rear position if the rear wheels are not turning
    'it may coincide with the plane of the tracks if the rear and front wheels are turning
    'when the rear wheels are turning, the point of the radius of the rear wheels is this point
    'and it lies in the line of the spine of the truck.

    Public spineBearing As Double

    ''' <summary>
    ''' Zero on a new position, so computeInitialPosition takes the rear point as the cut-in point.
    ''' </summary>
    Public rearWheelAngle As Double
    ''' <summary>
    ''' Draws a rectangle track wide and wheelbase long behind the front point, as five vertices.
    ''' The fifth returns to the first, so the polyline stays open but looks closed. For a track of
    ''' 2.5, the first corner is 1.25 off the front, square to the spine.
    ''' </summary>
    Public Sub drawPoly(vehicleSpecification As clsVehicleSpecification)

        Try
            Using tr As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
                Dim doc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument ' get current document
                Dim db As Database = doc.Database
                ' open the ModelSpace of the Drawing BlockTable for Write
                Dim bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite)
                Dim btr As BlockTableRecord = bt(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)

                Dim pl As New Polyline
                Dim p As Teigha.Geometry.Point2d

                Dim SW As New ytestRoutineMod1.clsXYPointPipes
                Dim NE As New ytestRoutineMod1.clsXYPointPipes

                modPublics.myUtility.sPBBandD(frontXY.x, frontXY.y,
                         spineBearing + Math.PI / 2,
                         vehicleSpecification.trackWidth / 2,
                         SW.x, SW.y)
                p = New Point2d(SW.x, SW.y)
                pl.AddVertexAt(pl.NumberOfVertices, p, 0, 0, 0)

                modPublics.myUtility.sPBBandD(SW.x, SW.y,
                         spineBearing - Math.PI,
                         vehicleSpecification.wheelBase,
                         NE.x, NE.y)
                p = New Point2d(NE.x, NE.y)
                pl.AddVertexAt(pl.NumberOfVertices, p, 0, 0, 0)

                modPublics.myUtility.sPBBandD(NE.x, NE.y,
                         spineBearing - Math.PI / 2,
                         vehicleSpecification.trackWidth,
                         SW.x, SW.y)
                p = New Point2d(SW.x, SW.y)
                pl.AddVertexAt(pl.NumberOfVertices, p, 0, 0, 0)

                modPublics.myUtility.sPBBandD(SW.x, SW.y,
                        spineBearing,
                        vehicleSpecification.wheelBase,
                        NE.x, NE.y)
                p = New Point2d(NE.x, NE.y)
                pl.AddVertexAt(pl.NumberOfVertices, p, 0, 0, 0)

                modPublics.myUtility.sPBBandD(NE.x, NE.y,
                            spineBearing + Math.PI / 2,
                            vehicleSpecification.trackWidth,
                            SW.x, SW.y)
                p = New Point2d(SW.x, SW.y)
                pl.AddVertexAt(pl.NumberOfVertices, p, 0, 0, 0)

                btr.AppendEntity(pl)
                tr.AddNewlyCreatedDBObject(pl, True)
                ' Any failure before Commit leaves the drawing unchanged, and the exception is
                ' passed on to the caller.
                tr.Commit()
            End Using
        Catch ex As Exception
            Throw
        End Try

    End Sub

End Class
Public Class clsVehicleSpecification
    Public wheelBase As Double
    Public trackWidth As Double
End Class
''' <summary>
''' Steps the front along the alignment by increment and drags the rear after it. Every step is
''' drawn.
''' </summary>
Public Class clsMoveVehicle
    Public oldposition As yclsVehiclePosition
    Public newposition As yclsVehiclePosition
    Public vehicleSpecification As clsVehicleSpecification
    Public alignment As clsMyAlignment
    ''' <summary>
    ''' In chainage units. Smaller steps track the curve more closely and draw more outlines.
    ''' </summary>
    Public increment As Double = 1

    Public Sub moveVehicle()

        'vb6 name clsYClsVehicleMovement

        computeInitialPosition()
        Dim maxchainage As Double = alignment.endingStation
        Dim endOfDrive As Boolean = False
        While endOfDrive = False

            ' Stops at once if the start is already past the end, as when the wheelbase exceeds
            ' the alignment length.
            If oldposition.frontChainage > maxchainage Then
                endOfDrive = True
            Else

                newposition = New yclsVehiclePosition
                newposition.frontChainage = oldposition.frontChainage + increment
                ' A step past the end is not drawn, so the last outline may stop up to one
                ' increment short of the end.
                If newposition.frontChainage > maxchainage Then
                    endOfDrive = True
                Else
                    'calc co-ords of the front of the truck
                    Dim returnValue As Boolean =
                        alignment.pointLocation(newposition.frontChainage, 0,
                                                newposition.frontXY.x, newposition.frontXY.y,
                                                newposition.frontWheelBear)

                    'find midpoint of lastFront and thisFront
                    Dim midPointOfFrontWheels As New ytestRoutineMod1.clsXYPointPipes
                    midPointOfFrontWheels.x = (newposition.frontXY.x + oldposition.frontXY.x) * 0.5
                    midPointOfFrontWheels.y = (newposition.frontXY.y + oldposition.frontXY.y) * 0.5

                    'calc pt where line intersects boundary
                    Dim intersectingPoints As New List(Of clsXYPoint)
                    ' Looks along the line from the midpoint of the old and new front positions
                    ' through the old cut-in point. It finds where that line crosses a circle of
                    ' radius wheelbase around the new front.
                    modPublics.myUtility.lineCircleIntersect(midPointOfFrontWheels.x, midPointOfFrontWheels.y, oldposition.cutInPoint.x, oldposition.cutInPoint.y,
                                        newposition.frontXY.x, newposition.frontXY.y,
                                        vehicleSpecification.wheelBase,
                                        intersectingPoints)
                    'choose look for point that has lower chainage going back


                    Dim dists As New List(Of Double)
                    ' The crossing nearest the old cut-in point is kept, so the rear moves on
                    ' steadily instead of jumping to the far side of the circle.
                    For Each cp As clsXYPoint In intersectingPoints
                        dists.Add(modPublics.myUtility.distance(oldposition.cutInPoint.x, oldposition.cutInPoint.y, cp.x, cp.y))
                    Next

                    Dim mindist As Double = 1.0E+30
                    Dim minIndex As Integer = -1
                    For k As Integer = 0 To dists.Count - 1
                        If dists(k) < mindist Then
                            mindist = dists(k)
                            minIndex = k
                        End If
                    Next

                    newposition.cutInPoint = intersectingPoints(minIndex)

                    ' The spine runs from the cut-in point to the front. The rear is then set a
                    ' full wheelbase behind the front along it.
                    newposition.spineBearing = modPublics.myUtility.calcbearing(newposition.cutInPoint.x, newposition.cutInPoint.y,
                           newposition.frontXY.x, newposition.frontXY.y)

                    modPublics.myUtility.sPBBandD(newposition.frontXY.x, newposition.frontXY.y,
                             newposition.spineBearing - Math.PI,
                             vehicleSpecification.wheelBase,
                             newposition.rearXY.x, newposition.rearXY.y)

                    newposition.drawPoly(vehicleSpecification)
                    ' The new position becomes the base for the next step's midpoint and cut-in
                    ' search.
                    oldposition = newposition

                End If

            End If
        End While

    End Sub

    ''' <summary>
    ''' Puts the rear at chainage 0 and the front at chainage wheelBase. On a curve the straight
    ''' chord between them is shorter than the wheelbase.
    ''' </summary>
    Public Sub computeInitialPosition()

        oldposition = New yclsVehiclePosition

        'The front tire is lined up with the alignment...

        With oldposition

            .rearChainage = 0
            Dim misc As Double
            alignment.pointLocation(.rearChainage, 0, .rearXY.x, .rearXY.y, misc)

            .frontChainage = vehicleSpecification.wheelBase
            alignment.pointLocation(.frontChainage, 0, .frontXY.x, .frontXY.y, .frontWheelBear)

            ' Stored as π/2 minus the bearing from pointLocation. A bearing of 0 becomes π/2.
            .frontWheelBear = Math.PI / 2 - .frontWheelBear ' 90 degrees minus the angle
            'now the initial thing is

            .spineBearing = modPublics.myUtility.calcbearing(.rearXY.x, .rearXY.y, .frontXY.x, .frontXY.y)

        End With

        ' With the rear wheels not steering, the cut-in point is the rear point itself.
        If Math.Abs(oldposition.rearWheelAngle) < 0.001 Then
            oldposition.cutInPoint.x = oldposition.rearXY.x
            oldposition.cutInPoint.y = oldposition.rearXY.y
        Else
        End If

        oldposition.drawPoly(vehicleSpecification) ' just to see if I'm on the right track!

    End Sub
End Class
