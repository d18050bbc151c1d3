' Lets the user pick a polyline as a traverse, copies its vertices into module-level arrays, and
' opens a modeless traverse form seeded with the first vertex. fulltraverse calls getpolyline
' first, and getpolyline leaves polycoords_TRAV as flat x,y pairs, or as a one-element array when
' nothing usable was picked. Helpers compute plane distances and north-based bearings, convert
' N/S…E/W quadrant bearings to radians, and format degree-minute-second strings. searchforpt
' leaves a matched or newly added survey point in oPoint, and setxdataarray works on that oPoint,
' so it must run after oPoint is set.
Option Compare Text

Imports System.Math
Imports System.Runtime.InteropServices
Imports Bricscad.ApplicationServices
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Teigha.Colors

Imports BricscadGe = Teigha.Geometry
Imports BricscadCm = Teigha.Colors

Module Mod_traverse
    Private LASTPOLY() As Double
    Public polycoords_TRAV() As Double
    Private originalcoords() As Double
    Private adjustedpoly_TRAV() As Double
    Private currentbasefolder As String

    Public Sub fulltraverse()
        Call getpolyline()

        On Error GoTo error_handler

        ' getpolyline shrinks the array to one element on cancel or error, so the form opens only
        ' after a successful pick.
        If UBound(polycoords_TRAV) > 0 Then
            EndPoint(0) = polycoords_TRAV(0)
            EndPoint(1) = polycoords_TRAV(1)
            EndPoint(2) = 0

            Dim frmTraverse As New FORM_LinzTRAVERSE
            Bricscad.ApplicationServices.Application.ShowModelessDialog(frmTraverse)
        End If

error_handler:
        On Error GoTo 0
        Err.Clear()
    End Sub

    ''' <summary>
    ''' A lightweight polyline's coordinates are flat x,y pairs, so four vertices give eight values
    ''' and an upper bound of 7.
    ''' </summary>
    Public Sub getpolyline()
        Dim result As Object, varntype As Object, valarray As Object, i As Long
tryagain:
        On Error GoTo error_handler

        sub_registry.App.ActiveDocument.Utility.GetEntity(acadpoly, varntype, "Select Traverse Line : ")

        On Error Resume Next
        numdims = 2
        numvertices = 2

        If UCase(acadpoly.ObjectName) = "ACDBPOLYLINE" Then
            valarray = acadpoly.coordinates
            ReDim polycoords_TRAV(UBound(valarray))
            For i = 0 To UBound(polycoords_TRAV)
                polycoords_TRAV(i) = valarray(i)
            Next i
            Debug.Print(UBound(polycoords_TRAV))

            LASTPOLY = polycoords_TRAV
            GoTo goodexit
        Else
            ' NOT A POLYLINE
            Err.Clear()
            ' Retry jumps back to the prompt, while Cancel leaves a one-element array that callers
            ' read as no selection.
            result = MsgBox("Not a Polyline", vbRetryCancel, "Select a Polyline")
            If result = vbCancel Then
                ReDim polycoords_TRAV(0)
                GoTo L0
            Else
                GoTo tryagain
            End If
        End If

goodexit:

        Dim pl_Closed As Boolean
        pl_Closed = acadpoly.Closed

        ' For a closed polyline the first vertex is appended again so the last leg returns to the
        ' start; a closed square's bound grows from 7 to 9, with x0,y0 at 8 and 9.
        If pl_Closed = True Then
            ReDim Preserve polycoords_TRAV(UBound(polycoords_TRAV) + 2)
            polycoords_TRAV(UBound(polycoords_TRAV) - 1) = polycoords_TRAV(0)
            polycoords_TRAV(UBound(polycoords_TRAV)) = polycoords_TRAV(1)
        End If

        ' The snapshot includes the appended closing vertex.
        originalcoords = polycoords_TRAV

L0:
        Exit Sub
error_handler:
        ' Reached when GetEntity fails, for example when nothing is picked, and gives the same
        ' one-element result as Cancel.
        ReDim polycoords_TRAV(0)
        On Error GoTo 0
    End Sub

    Public Sub getlinzbasefolder()
        On Error Resume Next
        Dim fullbasefolder = currentbasefolder
        Dim homefolder
        If Left(fullbasefolder, 1) = "\" Then
            homefolder = Mid(fullbasefolder, 1, Len(fullbasefolder) - 1)
        End If
        Dim scriptdir = fullbasefolder & "\settings\"
    End Sub

    ''' <summary>
    ''' Uses only x and y, ignoring elevation; (0,0) to (3,4) gives 5.
    ''' </summary>
    Function calcdistance(ByRef spt As Object, ByRef ept As Object) As Double
        Dim deltax As Double
        Dim deltay As Double
        deltax = spt(0) - ept(0)
        deltay = spt(1) - ept(1)
        calcdistance = Math.Sqrt(deltax * deltax + deltay * deltay)
    End Function

    ''' <summary>
    ''' AngleFromXAxis counts counterclockwise from east; subtracting it from pi/2 gives a
    ''' clockwise-from-north bearing, wrapped into 0 to 2pi. Due south has an angle of 3pi/2, gives
    ''' -pi, and wraps to pi.
    ''' </summary>
    Function calcbearing(ByRef spt As Object, ByRef ept As Object) As Double
        Dim bear As Double
        bear = sub_registry.App.ActiveDocument.Utility.AngleFromXAxis(spt, ept)
        calcbearing = 1.570796326794895 - bear
        If calcbearing < 0 Then calcbearing = calcbearing + 6.28318530717958
    End Function

    ''' <summary>
    ''' Reuses an existing point lying within 0.0015 units of the coordinates; otherwise adds a new
    ''' point, numbered 0 when a point list already exists.
    ''' </summary>
    Public Sub searchforpt(pointcoords)
        Call CreateLayer("Traverse_Pts", 7)
        oPoint = Nothing
        oPoint.Easting = pointcoords(0)
        oPoint.Northing = pointcoords(1)
        oPoint.Elevation = 0
        oPoint.Rawdescription = "UnAssigned"

        ' With no point list yet, the point is added directly without a search.
        If all_pointsarray Is Nothing = True Then
            Call stringer_addpoint(oPoint)
            Call setxdataarray()
            GoTo L0
        End If

        For Each point In all_pointsarray.Values.ToList()
            Dim pointdistance As Double
            pointdistance = c3dpointdist(pointcoords, point)
            If pointdistance < 0.0015 Then
                oPoint = point
                GoTo L0
            End If
        Next

        oPoint.Number = 0
        Call stringer_addpoint(oPoint)
        Call setxdataarray()
L0:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Compares only easting and northing, so points differing only in elevation measure as
    ''' coincident.
    ''' </summary>
    Public Function c3dpointdist(ByRef BasePoint As Object, ByRef c3dpoint As SURVEYPOINT) As Double
        Dim x As Double, y As Double
        x = BasePoint(0) - (c3dpoint.Easting)
        y = BasePoint(1) - (c3dpoint.Northing)
        c3dpointdist = Math.Sqrt((x ^ 2) + (y ^ 2))
    End Function

    ''' <summary>
    ''' Makes oPoint's block reference carry a 13-entry LinzData record: code 1001 is the
    ''' application name, 1070 at index 7 is an integer, and the rest are 1000 strings.
    ''' </summary>
    Public Sub setxdataarray()
        Dim i As Object, data As Object, xdatatypes As Object, resbuf(12) As Short, Data2(12) As Object
        oPoint.blockref.GetXData("LinzData", xdatatypes, data)

        resbuf(0) = 1001 : resbuf(1) = 1000 : resbuf(2) = 1000 : resbuf(3) = 1000 : resbuf(4) = 1000 : resbuf(5) = 1000 : resbuf(6) = 1000
        resbuf(7) = 1070 : resbuf(8) = 1000 : resbuf(9) = 1000 : resbuf(10) = 1000 : resbuf(11) = 1000 : resbuf(12) = 1000

        ' A point with no record receives the full default set.
        If IsArray(data) = False Then
            Data2(0) = "LinzData"
            Data2(1) = ""
            Data2(2) = ""
            Data2(3) = "monument"
            Data2(4) = "reliable"
            Data2(5) = "new"
            Data2(6) = "boundary"
            Data2(7) = 1
            Data2(8) = "No"
            Data2(9) = ""
            Data2(10) = ""
            Data2(11) = ""
            Data2(12) = "3"
            oPoint.blockref.SetXData(resbuf, Data2)
            GoTo L0
        End If

        ' A shorter record is copied and padded, with index 7 set to 1 and other missing entries
        ' empty.
        If UBound(data) < 12 Then
            Data2(0) = "LinzData"
            For i = 0 To UBound(data)
                Data2(i) = data(i)
            Next
            For i = UBound(data) + 1 To 12
                If i = 7 Then
                    Data2(i) = 1
                Else
                    Data2(i) = ""
                End If
            Next
            oPoint.blockref.SetXData(resbuf, Data2)
        Else
            Data2(0) = "LinzData"
            Data2(1) = data(1)
            Data2(2) = data(2)
            Data2(3) = data(3)
            Data2(4) = data(4)
            Data2(5) = data(5)
            Data2(6) = data(6)
            Data2(7) = data(7)
            Data2(8) = data(8)
            Data2(9) = data(9)
            Data2(10) = data(10)
            Data2(11) = data(11)
            Data2(12) = data(12)
        End If

        ' An empty last field falls back to "3", including records padded above.
        If Len(Data2(12)) = 0 Then Data2(12) = "3"

        ' Fields 1, 2 and 9 are comma lists that must hold the same number of items; "a,b" against
        ' "c" gives bounds 1 and 0, so fields 1, 2, 9 and 10 are cleared.
        If Not UBound(Split(CStr(Data2(1)), ",")) = UBound(Split(CStr(Data2(2)), ",")) Or Not UBound(Split(CStr(Data2(1)), ",")) = UBound(Split(CStr(Data2(9)), ",")) Then
            Data2(1) = "" : Data2(2) = "" : Data2(9) = "" : Data2(10) = ""
            MsgBox(Format(oPoint.Number, "") & " radiation data has been reset")
        End If

        oPoint.blockref.SetXData(resbuf, Data2)
L0:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Expects a quadrant bearing such as "N30E": the first character is N or S, the last is E or
    ''' W, and the middle must be numeric or the result is 0.
    ''' </summary>
    Public Function convert_american_angle(ByVal incoming_angle As String) As Double
        On Error GoTo error_handler

        Dim NS As String
        NS = Mid(incoming_angle, incoming_angle.Length, 1)
        Dim ddd As String
        ddd = Mid(incoming_angle, 2, incoming_angle.Length - 2)

        If IsNumeric(ddd) Then Else GoTo error_handler

        Dim degs As Double
        degs = Val(ddd)

        ' The middle number goes through MOD_REDUCE_RW5.STR_DMSTODECI and is then scaled from
        ' degrees to radians.
        degs = MOD_REDUCE_RW5.STR_DMSTODECI(degs) * (3.14159265358979 / 180)
        Dim radangle As Double

        ' Each case produces a clockwise-from-north azimuth, so S30W becomes 180+30 = 210 degrees;
        ' a first character other than N or S leaves it 0.
        Select Case Mid(incoming_angle, 1, 1)

            Case "N"
                If NS = "E" Then
                    radangle = degs
                Else
                    radangle = 6.28318530717958 - degs
                End If
            Case "S"
                If NS = "E" Then
                    radangle = 3.14159265358979 - degs
                Else
                    radangle = 3.14159265358979 + degs
                End If
        End Select

        ' Turns the azimuth into a counterclockwise-from-east angle: N30E gives 60 degrees, and
        ' S30W gives 90-210 = -120, which wraps to 240.
        Dim trad = 1.570796326794895 - radangle
        If trad < 0 Then trad = 6.28318530717958 + trad

        convert_american_angle = trad

        Exit Function

error_handler:
        MsgBox("Invalid Data",, Nothing)
        convert_american_angle = 0
        Exit Function
    End Function

    ''' <summary>
    ''' Returns text that already has a degree sign unchanged; otherwise reads DDD.MMSS, so
    ''' "123.4530" becomes 123°  45'  30" and "90" becomes 90°.
    ''' </summary>
    Public Function degminsecs(ByRef dmsangle As String) As String
        Dim decpos As Short
        Dim degs As Object, mins As String
        decpos = InStr(dmsangle, ".")

        degs = Fix(Val(dmsangle))
        If InStr(dmsangle, Chr(176)) > 0 Then
            degminsecs = dmsangle
        Else
            If decpos > 0 Then
                mins = Mid(dmsangle, decpos + 1)
                degminsecs = Format(degs, "##0") & Chr(176) & "  " & Left(mins, 2) & "'"
                If Len(mins) > 2 Then
                    degminsecs = degminsecs & "  " & Left(Mid(mins, 3), 2) & Chr(34)
                End If
            Else
                degminsecs = Format(degs, "##0") & Chr(176)
            End If
        End If
    End Function
End Module
