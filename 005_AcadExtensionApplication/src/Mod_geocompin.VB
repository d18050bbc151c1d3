Option Compare Text

Imports System
Imports System.Math
Imports Bricscad.ApplicationServices
Imports Teigha.Geometry
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows
Imports Bricscad.EditorInput
Imports System.Security.Cryptography
Imports BricscadDb


Module Mod_geocompin

    Dim Geocompts, Geocompstrfile, coordfilename As String
    Dim initialdir As String
    Dim i As Short
    Dim result, initdirect As String
    Dim CIVILPTS() As surveypoint
    Dim dataline As String
    Dim DATAARRAY

    Dim geocomp_POINTSARRAY() As Double
    Dim POINTSARRAY2D() As Double
    Dim LINEARRAY
    Dim LastPt As Integer
    Dim pt1 As Integer
    Dim pt2 As Integer
    Dim pt3 As Integer

    Dim CURLAYER As String
    Dim lastlayer As String

    Dim pline As Acad3DPolyline
    Dim pline2d As AcadLWPolyline
    Dim polycoords_GEO
    Dim poly2dcoords() As Double
    Dim poly3dcoords() As Double
    Dim POLYACTIVE As Boolean
    Dim vccentre
    Dim BrgToCtre As Double
    Dim newpolarpt
    Dim alpha As Double
    Dim BULGE1 As Double
    Dim BULGE2 As Double
    Dim drawnCircle As AcadCircle
    Dim arcpoint1(2) As Double
    Dim arcpoint2(2) As Double
    Dim arcpoint3(2) As Double
    Dim do3dline As Boolean
    Dim curplinelayer2d As String
    Dim curplinelayer3d As String


    Sub geocompIN()

        On Error Resume Next
        If UBound(templateassign) < 1 Then
            registry()
        End If

        Dim civpointnum2
        Dim templayer As String
        Dim CURPOINT As surveypoint


        Dim Geocompgui As gettemplatefile_form
        Geocompgui = New gettemplatefile_form
        Geocompgui.cd_gettemplate.Filter = "Geocomp|*.PTS"
        Geocompgui.cd_gettemplate.Title = "Select Geocomp PTS File"
        Geocompgui.cd_gettemplate.ShowDialog()
        Geocompts = Geocompgui.cd_gettemplate.FileName
        Geocompgui.Close()

        If Geocompts = "" Then Exit Sub

        LastPt = 0

        On Error GoTo GEOCOMP

        'get text file name for geocomp points
        For i = (Len(Geocompts)) To 1 Step -1
            If Mid(Geocompts, i, 1) = "." Then
                coordfilename = Mid(Geocompts, 1, i) & "TXT"
                Geocompstrfile = Mid(Geocompts, 1, i) & "STR"
                Exit For
            End If
        Next


        FileClose(4)
        FileOpen(4, Geocompts, OpenMode.Input)
        counter = 0
        Do While Not EOF(4)
            dataline = LineInput(4)
            DATAARRAY = Split(dataline, ",")
            counter += 1
            ReDim Preserve CIVILPTS(counter)
            CIVILPTS(counter).Number = counter
            CIVILPTS(counter).Easting = DATAARRAY(0)
            CIVILPTS(counter).Northing = DATAARRAY(1)
            CIVILPTS(counter).Elevation = DATAARRAY(2)
            CIVILPTS(counter).Rawdescription = ""
        Loop

        FileClose(4)


        FileOpen(4, Geocompstrfile, OpenMode.Input)
        POLYACTIVE = False

        civpointnum2 = 0
        Do While Not EOF(4)
            layer2d = ""
            dataline = LineInput(4)
            DATAARRAY = Split(dataline, ",")

            DATAARRAY(5) = Replace(DATAARRAY(5), Chr(34), "")

            pt1 = DATAARRAY(0)
            pt2 = DATAARRAY(1)
            pt3 = DATAARRAY(2)


            'designate the layer for the line
            templayer = DATAARRAY(4)

            checktemplate(templayer)

            If layer2d = "" Then
                layer2d = DATAARRAY(4)
                layer3d = "TOPO3D_" & layer2d
            End If


            If layer3d = "" Then
                layer3d = "TOPO3D_" & layer2d
            End If


            If InStr(1, DATAARRAY(5), "   ") > 0 Then
                DATAARRAY(5) = Trim(Mid(DATAARRAY(5), 1, InStr(1, DATAARRAY(5), "   ")))
            Else
                If Len(DATAARRAY(5)) = 0 Then
                    DATAARRAY(5) = DATAARRAY(4)
                End If
            End If


            If pt1 > 0 Then
                If CIVILPTS(pt1).Rawdescription = "" Then
                    CIVILPTS(pt1).Rawdescription = DATAARRAY(5)
                Else
                    CIVILPTS(pt1).Rawdescription = ((CIVILPTS(pt1).Rawdescription & " ") & DATAARRAY(5))
                End If
            End If

            Select Case CInt(DATAARRAY(3))

                Case 1 'polyline segment
                    If Left(CIVILPTS(pt1).Rawdescription, Len(DATAARRAY(4))) <> DATAARRAY(4) Then
                        CIVILPTS(pt1).Rawdescription = DATAARRAY(4) & " " & CIVILPTS(pt1).Rawdescription
                    End If

                    drawline()

                Case 3 'DRAW BEZIER CURVE  3 POINTS

                    If Left(CIVILPTS(pt1).Rawdescription, Len(DATAARRAY(4))) <> DATAARRAY(4) Then
                        CIVILPTS(pt1).Rawdescription = DATAARRAY(4) & " " & CIVILPTS(pt1).Rawdescription
                    End If


                    templayer = DATAARRAY(4)
                    checktemplate(templayer)


                    If POLYACTIVE Then
                        drawlines()
                    End If


                    arcpoint1(0) = CIVILPTS(pt1).Easting
                    arcpoint1(1) = CIVILPTS(pt1).Northing
                    arcpoint1(2) = CIVILPTS(pt1).Elevation

                    arcpoint2(0) = CIVILPTS(pt2).Easting
                    arcpoint2(1) = CIVILPTS(pt2).Northing
                    arcpoint2(2) = CIVILPTS(pt2).Elevation

                    If CIVILPTS(pt2).Rawdescription = "" Then
                        CIVILPTS(pt2).Rawdescription = CIVILPTS(pt1).Rawdescription
                    End If


                    arcpoint3(0) = CIVILPTS(DATAARRAY(2)).Easting
                    arcpoint3(1) = CIVILPTS(DATAARRAY(2)).Northing
                    arcpoint3(2) = CIVILPTS(DATAARRAY(2)).Elevation

                    If CIVILPTS(pt3).Rawdescription = "" Then
                        CIVILPTS(pt3).Rawdescription = CIVILPTS(pt1).Rawdescription
                    End If

                    CreateLayer(layer2d, 7)


                    Call CREATE3ptARC()


                Case 4  'draw arc from start point, centre point and end point
                    If Left(CIVILPTS(pt1).Rawdescription, Len(DATAARRAY(4))) <> DATAARRAY(4) Then
                        CIVILPTS(pt1).Rawdescription = DATAARRAY(4) & " " & CIVILPTS(pt1).Rawdescription
                    End If


                    If POLYACTIVE Then
                        drawlines()
                    End If

                    templayer = DATAARRAY(4)
                    checktemplate(templayer)

                    arcpoint1(0) = CIVILPTS(pt1).Easting
                    arcpoint1(1) = CIVILPTS(pt1).Northing
                    arcpoint1(2) = CIVILPTS(pt1).Elevation

                    arcpoint2(0) = CIVILPTS(Math.Abs(CInt(DATAARRAY(1)))).Easting
                    arcpoint2(1) = CIVILPTS(Math.Abs(CInt(DATAARRAY(1)))).Northing
                    arcpoint2(2) = CIVILPTS(Math.Abs(CInt(DATAARRAY(1)))).Elevation

                    If CIVILPTS(Math.Abs(CInt(DATAARRAY(1)))).Rawdescription = "" Then
                        CIVILPTS(Math.Abs(CInt(DATAARRAY(1)))).Rawdescription = CIVILPTS(pt1).Rawdescription
                    End If

                    arcpoint3(0) = CIVILPTS(DATAARRAY(2)).Easting
                    arcpoint3(1) = CIVILPTS(DATAARRAY(2)).Northing
                    arcpoint3(2) = CIVILPTS(DATAARRAY(2)).Elevation

                    If CIVILPTS(pt3).Rawdescription = "" Then
                        CIVILPTS(pt3).Rawdescription = CIVILPTS(pt1).Rawdescription
                    End If

                    CreateLayer(layer2d, 7)

                    Call CREATE2ptARC()


                Case 6  'draw circle with centre pt2 through pt3
                    If POLYACTIVE Then
                        drawlines()
                    End If


                    arcpoint1(0) = CIVILPTS(pt2).Easting
                    arcpoint1(1) = CIVILPTS(pt2).Northing
                    arcpoint1(2) = CIVILPTS(pt2).Elevation

                    arcpoint2(0) = CIVILPTS(pt3).Easting
                    arcpoint2(1) = CIVILPTS(pt3).Northing
                    arcpoint2(2) = CIVILPTS(pt3).Elevation

                    CIVILPTS(pt3).Rawdescription = "CIRCLE PT"


                    CreateLayer(layer2d, 7)
                    drawnCircle = App.ActiveDocument.ModelSpace.AddCircle(arcpoint1, distance(arcpoint1, arcpoint2))
                    drawnCircle.Layer = layer2d

                    CIVILPTS(pt2).Rawdescription = (DATAARRAY(4) & " " & Format(distance(arcpoint1, arcpoint2), "0.000") & " " & Trim(DATAARRAY(5)))

                Case 5 'end polyline
                    If POLYACTIVE Then
                        drawlines()
                    End If

                    POLYACTIVE = False

            End Select
        Loop

        FileClose(4)

        FileClose(1)

        If POLYACTIVE Then
            drawlines()
        End If


CHILDNOSTR:


        For i = 1 To UBound(CIVILPTS)
            With CIVILPTS(i)
                CURPOINT.Easting = .Easting
                CURPOINT.Northing = .Northing
                CURPOINT.Elevation = .Elevation
                CURPOINT.True_elevation = .Elevation
                CURPOINT.Rawdescription = .Rawdescription
                CURPOINT.Number = .Number
            End With
            stringer_addpoint(CURPOINT)
        Next

        FileClose(1)


        Exit Sub


GEOCOMP:
        Debug.Print(Err.Description)
        Err.Clear()
        Resume Next

    End Sub

    Sub CREATE3ptARC()

        Dim arc_caculate
        Dim elevslope
        Dim arcincspacing
        Dim interval
        Dim TOTINC
        Dim arcspacing
        Dim elevdiff
        Dim zeroheight
        Dim TBULGE
        Dim newbulgedirection1
        Dim radii, arccentrebrng, arcendbrng As Double
        Dim alpha1, alpha3, chorddist, includedangle As Double
        Dim reversebulgedirection As Integer
        Dim distbt2pts1, distbt2pts2, new_angle1, new_angle2 As Double
        Dim arc3isclosed As Boolean
        Dim endarc As AcadArc
        Dim arraystartindex As Integer
        Dim templayer As String

        templayer = DATAARRAY(4)
        checktemplate(templayer)

        If layer2d = "" Then
            layer2d = DATAARRAY(4)
            layer3d = "TOPO3D_" & layer2d
        End If

        If layer3d = "" Then
            layer3d = "TOPO3D_" & layer2d
        End If

        alpha1 = ANGLEFROMXAXIS(arcpoint1, arcpoint2)
        alpha3 = ANGLEFROMXAXIS(arcpoint2, arcpoint3)

        arc3isclosed = True
        If arcpoint1(2) < -900 Then arc3isclosed = False
        If arcpoint2(2) < -900 Then arc3isclosed = False
        If arcpoint3(2) < -900 Then arc3isclosed = False

        chorddist = distance(arcpoint1, arcpoint3)

        'included angle at the middle point and the bulge direction
        includedangle = alpha1 - alpha3
        reversebulgedirection = 1
        If includedangle > 0 And includedangle < 3.14159265358979 Then reversebulgedirection = -1
        If includedangle < 0 Then
            includedangle = 6.28318530717958 + includedangle
            If includedangle > 3.14159265358979 Then
                includedangle = 6.28318530717958 - includedangle
            Else
                reversebulgedirection = -1
            End If
        End If
        If includedangle > 3.14159265358979 Then includedangle = 6.28318530717958 - includedangle

        radii = chorddist / (2 * Sin(includedangle))

        distbt2pts1 = distance(arcpoint1, arcpoint2) / 2
        distbt2pts2 = distance(arcpoint2, arcpoint3) / 2

        new_angle1 = reversebulgedirection * (radii - Sqrt(radii * radii - distbt2pts1 * distbt2pts1)) / distbt2pts1
        new_angle2 = reversebulgedirection * (radii - Sqrt(radii * radii - distbt2pts2 * distbt2pts2)) / distbt2pts2

        If new_angle1 < 0 Then
            newbulgedirection1 = 1
        Else
            newbulgedirection1 = -1
        End If

        blge = Abs(new_angle1)
        TBULGE = Atan(blge)

        If TBULGE < 0 Then
            TBULGE = TBULGE + 3.14159265358979
        End If


        alpha = (ANGLEFROMXAXIS(arcpoint1, arcpoint2))
        BrgToCtre = (alpha) - newbulgedirection1 * (1.570796326794895 - 2 * TBULGE)

        vccentre = polar(arcpoint1, BrgToCtre, radii)

        If arc3isclosed Then

            'draw first arc of bezier
            zeroheight = arcpoint1(2)
            elevdiff = arcpoint2(2) - arcpoint1(2)

            arccentrebrng = (ANGLEFROMXAXIS(vccentre, arcpoint1))
            arcendbrng = (ANGLEFROMXAXIS(vccentre, arcpoint2))

            TBULGE = 4 * TBULGE
            If TBULGE < 0 Then TBULGE = TBULGE + 6.28318530717958
            arcspacing = 0.025

            TOTINC = Atan(Sqrt(2 * radii * arcspacing - arcspacing * arcspacing) / (radii - arcspacing))
            interval = Fix(1 + (TBULGE / TOTINC))

            arcincspacing = TBULGE / interval

            'level slope
            elevslope = elevdiff / interval

            ReDim geocomp_POINTSARRAY(interval * 3 + 2)

            For i = 0 To 2
                geocomp_POINTSARRAY(i) = arcpoint1(i)
            Next

            For i = 0 To 2
                geocomp_POINTSARRAY(i + interval * 3) = arcpoint2(i)
            Next

            For arc_caculate = 1 To interval - 1
                newpolarpt = polar(vccentre, arccentrebrng - (arc_caculate * newbulgedirection1 * arcincspacing), radii)
                geocomp_POINTSARRAY(arc_caculate * 3) = newpolarpt(0)
                geocomp_POINTSARRAY(arc_caculate * 3 + 1) = newpolarpt(1)
                geocomp_POINTSARRAY(arc_caculate * 3 + 2) = zeroheight + arc_caculate * elevslope
            Next

            'draw second arc of bezier
            If new_angle2 < 0 Then
                newbulgedirection1 = 1
            Else
                newbulgedirection1 = -1
            End If

            blge = Abs(new_angle2)
            TBULGE = Atan(blge)

            If TBULGE < 0 Then
                TBULGE = TBULGE + 3.14159265358979
            End If

            alpha = (ANGLEFROMXAXIS(arcpoint2, arcpoint3))
            BrgToCtre = (alpha) - newbulgedirection1 * (1.570796326794895 - 2 * TBULGE)

            vccentre = polar(arcpoint2, BrgToCtre, radii)

            zeroheight = arcpoint2(2)
            elevdiff = arcpoint3(2) - arcpoint2(2)

            arccentrebrng = (ANGLEFROMXAXIS(vccentre, arcpoint2))
            arcendbrng = (ANGLEFROMXAXIS(vccentre, arcpoint3))

            TBULGE = 4 * TBULGE
            If TBULGE < 0 Then TBULGE = TBULGE + 6.28318530717958

            arcspacing = 0.025
            TOTINC = Atan(Sqrt(2 * radii * arcspacing - arcspacing * arcspacing) / (radii - arcspacing))
            interval = Fix(1 + (TBULGE / TOTINC))

            arcincspacing = TBULGE / interval

            'level slope
            elevslope = elevdiff / interval

            arraystartindex = UBound(geocomp_POINTSARRAY) + 1

            ReDim Preserve geocomp_POINTSARRAY(((arraystartindex) + (interval - 1) * 3) + 2)

            For i = 0 To 2
                geocomp_POINTSARRAY(arraystartindex + i + ((interval - 1) * 3)) = arcpoint3(i)
            Next

            For arc_caculate = 1 To interval - 1
                newpolarpt = polar(vccentre, arccentrebrng - (arc_caculate * newbulgedirection1 * arcincspacing), radii)


                geocomp_POINTSARRAY(arraystartindex + ((arc_caculate - 1) * 3)) = newpolarpt(0)
                geocomp_POINTSARRAY(arraystartindex + ((arc_caculate * 3) - 2)) = newpolarpt(1)
                geocomp_POINTSARRAY(arraystartindex + ((arc_caculate * 3) - 1)) = zeroheight + arc_caculate * elevslope
            Next

            polycoords_GEO = geocomp_POINTSARRAY

            pline = App.ActiveDocument.ModelSpace.Add3DPoly(polycoords_GEO)
            CreateLayer(layer3d, 7)
            pline.Layer = layer3d

        End If

        'create 2d arc for the 3 point bezier arc
        arccentrebrng = (ANGLEFROMXAXIS(vccentre, arcpoint1))
        arcendbrng = (ANGLEFROMXAXIS(vccentre, arcpoint3))

        If newbulgedirection1 < 0 Then

            endarc = App.ActiveDocument.ModelSpace.AddArc(vccentre, radii, arccentrebrng, arcendbrng)

        Else

            endarc = App.ActiveDocument.ModelSpace.AddArc(vccentre, radii, arcendbrng, arccentrebrng)

        End If
        endarc.Layer = layer2d

    End Sub


    Sub CREATE2ptARC()

        Dim blgangle
        Dim interval
        Dim arcspacing
        Dim deltabrng
        Dim arcincspacing
        Dim elevslope
        Dim elevdiff
        Dim zeroheight
        Dim arc_caculate
        Dim radii, arccentrebrng, arcendbrng As Double

        Dim endarc As AcadArc
        Dim arc1isclosed As Boolean
        Dim templayer As String


        templayer = DATAARRAY(4)
        checktemplate(templayer)

        If layer2d = "" Then
            layer2d = DATAARRAY(4)
            layer3d = "TOPO3D_" & layer2d
        End If

        If layer3d = "" Then
            layer3d = "TOPO3D_" & layer2d
        End If

        arc1isclosed = True
        If arcpoint1(2) < -900 Then arc1isclosed = False
        If arcpoint3(2) < -900 Then arc1isclosed = False

        vccentre = arcpoint2
        radii = distance(arcpoint2, arcpoint3)
        zeroheight = arcpoint1(2)
        elevdiff = arcpoint3(2) - arcpoint1(2)
        arccentrebrng = (ANGLEFROMXAXIS(vccentre, arcpoint1))
        arcendbrng = (ANGLEFROMXAXIS(vccentre, arcpoint3))
        If arc1isclosed = False Then GoTo SKIPARC1

        deltabrng = arcendbrng - arccentrebrng
        If deltabrng < 0 Then deltabrng = deltabrng + 6.28318530717958

        arcspacing = 0.025
        blgangle = Atan(Sqrt(2 * radii * arcspacing - arcspacing * arcspacing) / (radii - arcspacing))
        interval = Fix(1 + (deltabrng / blgangle)) ' divides the arc in equal steps


        arcincspacing = deltabrng / interval

        'level slope
        elevslope = elevdiff / interval


        ReDim geocomp_POINTSARRAY(interval * 3 + 2)

        For i = 0 To 2
            geocomp_POINTSARRAY(i) = arcpoint1(i)
        Next

        For i = 0 To 2
            geocomp_POINTSARRAY(i + interval * 3) = arcpoint3(i)
        Next

        For arc_caculate = 1 To interval - 1
            newpolarpt = polar(vccentre, arccentrebrng + arc_caculate * arcincspacing, radii)
            geocomp_POINTSARRAY(arc_caculate * 3) = newpolarpt(0)
            geocomp_POINTSARRAY(arc_caculate * 3 + 1) = newpolarpt(1)
            geocomp_POINTSARRAY(arc_caculate * 3 + 2) = zeroheight + arc_caculate * elevslope
        Next

        polycoords_GEO = geocomp_POINTSARRAY

        pline = App.ActiveDocument.ModelSpace.Add3DPoly(polycoords_GEO)

        templayer = layer3d
        CreateLayer(templayer, 7)
        pline.Layer = layer3d


SKIPARC1:

        'create 2d arc for arc 1

        'check if clockwise or anticlockwise arc
        If CInt(DATAARRAY(1)) > 0 Then

            endarc = App.ActiveDocument.ModelSpace.AddArc(vccentre, radii, arcendbrng, arccentrebrng)

        Else

            endarc = App.ActiveDocument.ModelSpace.AddArc(vccentre, radii, arccentrebrng, arcendbrng)

        End If
        endarc.Layer = layer2d

    End Sub


    Sub drawline()

        pt1 = DATAARRAY(0)
        pt2 = DATAARRAY(1)

        If CIVILPTS(pt2).Rawdescription = "" Then CIVILPTS(pt2).Rawdescription = CIVILPTS(pt1).Rawdescription

        If pt1 = LastPt Then

            curplinelayer2d = layer2d
            curplinelayer3d = layer3d

            Dim coords_old As Integer
            'pt1 is not first point in line work
            coords_old = UBound(poly3dcoords)
            ReDim Preserve poly3dcoords(coords_old + 3)
            poly3dcoords(coords_old + 1) = CIVILPTS(pt2).Easting
            poly3dcoords(coords_old + 2) = CIVILPTS(pt2).Northing
            poly3dcoords(coords_old + 3) = CIVILPTS(pt2).Elevation

            If poly3dcoords(coords_old + 3) < -900 Then
                do3dline = False
            End If

            coords_old = UBound(poly2dcoords)
            ReDim Preserve poly2dcoords(coords_old + 2)
            poly2dcoords(coords_old + 1) = CIVILPTS(pt2).Easting
            poly2dcoords(coords_old + 2) = CIVILPTS(pt2).Northing

        Else

            ' if first point in line work then end the last line and start a new line
            If POLYACTIVE Then
                drawlines()
            End If


            POLYACTIVE = True
            do3dline = True
            ReDim poly3dcoords(5)
            ReDim poly2dcoords(3)

            If CIVILPTS(pt1).Rawdescription = "" Then
                If Len(DATAARRAY(5)) = 0 Then
                    CIVILPTS(pt1).Rawdescription = (DATAARRAY(4))
                Else
                    CIVILPTS(pt1).Rawdescription = (DATAARRAY(5))
                End If
            End If

            poly3dcoords(0) = CIVILPTS(pt1).Easting
            poly3dcoords(1) = CIVILPTS(pt1).Northing
            poly3dcoords(2) = CIVILPTS(pt1).Elevation

            If poly3dcoords(2) < -900 Then
                do3dline = False
            End If

            poly3dcoords(3) = CIVILPTS(pt2).Easting
            poly3dcoords(4) = CIVILPTS(pt2).Northing
            poly3dcoords(5) = CIVILPTS(pt2).Elevation

            If poly3dcoords(5) < -900 Then
                do3dline = False
            End If

            poly2dcoords(0) = CIVILPTS(pt1).Easting
            poly2dcoords(1) = CIVILPTS(pt1).Northing

            poly2dcoords(2) = CIVILPTS(pt2).Easting
            poly2dcoords(3) = CIVILPTS(pt2).Northing

        End If

        LastPt = pt2

    End Sub


    Sub drawlines()

        polycoords_GEO = poly2dcoords

        pline2d = App.ActiveDocument.ModelSpace.AddLightWeightPolyline(polycoords_GEO)

        CreateLayer(curplinelayer2d, 7)
        pline2d.Layer = curplinelayer2d

        If do3dline Then


            If curplinelayer3d = "" Then
                curplinelayer3d = curplinelayer2d & "_3d"
            End If

            CreateLayer(curplinelayer3d, 7)

            polycoords_GEO = poly3dcoords
            pline = App.ActiveDocument.ModelSpace.Add3DPoly(polycoords_GEO)

            pline.Layer = curplinelayer3d

        End If

        curplinelayer2d = layer2d
        curplinelayer3d = layer3d

        do3dline = True

        Exit Sub


    End Sub

End Module
