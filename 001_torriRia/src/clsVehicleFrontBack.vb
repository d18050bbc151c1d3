' Places a vehicle outline at one position on a path. computeVectors turns bearing into a unit
' vector along the vehicle and a second one a quarter turn (pi/2) from it. computeVehicle must
' follow computeVectors, since it maps each table point out from the back position, with x moving
' along and y moving across.
Imports BricscadDb
Imports rallavioAssemblyOne

Public Class clsVehicleFrontBack
    Public front As clsXYPoint = New clsXYPoint
    Public back As clsXYPoint = New clsXYPoint
    Public backChainage As Double
    Public frontChainage As Double
    Public bearing As Double
    Public vehicleSHape As New List(Of clsXYPoint)

    Public along As New clsXYPoint 'dx,dy = 1   
    Public across As New clsXYPoint
    Public valid As Boolean
    Public Sub computeVectors()
        myUtility.sPBBandD(0, 0, bearing, 1.0#, along.x, along.y)
        myUtility.sPBBandD(0, 0, bearing + 1.570796326794895, 1.0#, across.x, across.y)
    End Sub
    Public Sub computeVehicle(vehicle As clsVehicleSweptSHape0)
        vehicleSHape.Clear()
        Dim x, y As Double
        Dim x1, y1 As Double
        Dim c As clsXYPoint
        For Each pt As clsSweptTable0 In vehicle.table


            ' With back at (10, 20), along (1, 0), across (0, 1) and a table point (2, 0.5), the
            ' shape point is (12, 20.5).
            x = back.x + pt.x.Value * along.x
            y = back.y + pt.x.Value * along.y

            x1 = x + pt.Y.Value * across.x
            y1 = y + pt.Y.Value * across.y

            c = New clsXYPoint(x1, y1)
            vehicleSHape.Add(c)

        Next
    End Sub
     
End Class
