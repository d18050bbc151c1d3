' Samples a polyline as a vehicle path. The polyline becomes a temporary alignment, and back
' positions are taken every spacing from its start. Each back position gets a front position
' vehicleLength further on, and only entries whose front lies on the alignment are valid and carry
' a bearing and direction vectors.
Imports BricscadDb
Imports System.IO : Imports System.Text
Imports rallavioAssemblyOne

Public Class clsVehicleSweptCalculations
    Public Function returnpathFromPolyline(poly As BricscadDb.AcadLWPolyline, spacing As Double, vehicleLength As Double) As List(Of clsVehicleFrontBack)
        Dim tfrom As New clsTempAlignmentFrame(poly)
        Dim itest As New clsMyAlignment(False)
        itest.alignid = 0
        tfrom.setUpNewAlignment(itest)
        Dim sta As Integer
        itest.makeAlign(sta)
        itest.expandAlign()
        Dim stationArray As List(Of clsVehicleFrontBack) = New List(Of clsVehicleFrontBack)
        Dim finished As Boolean = False
        Dim station As Double
        Dim east, north, bearing As Double
        Dim last As Double = itest.endingStation
        Dim v As clsVehicleFrontBack

        station = itest.startingStation
        ' spacing must be above zero for this loop to end. With start 0, end 10 and spacing 3, the
        ' back stations are 0, 3, 6 and 9.
        While finished = False
            itest.pointLocation(station, 0, east, north, bearing)
            v = New clsVehicleFrontBack
            stationArray.Add(v)
            v.backChainage = station
            v.back.x = east
            v.back.y = north

            station = station + spacing
            If station > last Then Exit While
        End While

        ' With vehicleLength 4, those fronts fall at 4, 7, 10 and 13. The first three are valid,
        ' since 10 equals the end, and the last is not. The bearing runs from the back point to
        ' the front point, not along the alignment at either one.
        For Each vehicle In stationArray
            station = vehicle.backChainage
            vehicle.frontChainage = vehicle.backChainage + vehicleLength
            If vehicle.frontChainage <= last Then
                itest.pointLocation(vehicle.frontChainage, 0, east, north, bearing)
                vehicle.front.x = east
                vehicle.front.y = north
                vehicle.valid = True
                vehicle.bearing = myUtility.calcbearing(vehicle.back.x, vehicle.back.y, vehicle.front.x, vehicle.front.y)
                vehicle.computeVectors()
            Else
                vehicle.valid = False
            End If
        Next
        Return stationArray
    End Function


End Class
