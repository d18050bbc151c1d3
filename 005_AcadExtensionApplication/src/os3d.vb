' Builds offset copies of a picked polyline, either one offset typed in by the user or one per
' line of a comma-separated template file, and tags each copy with extended data so it can be
' linked back to its source. stringer_ostemplate is the entry point: it keeps the picked entity in
' curent and fills the shared module state (offsets, layers, joincode, list3dpts, closestring,
' ISMANUALJOIN) that the later routines read. Flat polylines are offset with the entity's own
' Offset method in create2dtemplate. 3D polylines go through create3dtemplate, or straight to
' createoffset, which computes each offset vertex with calcospt and Inters and adds a 3D polyline,
' plus a lightweight one when do2dalso is "Y". CreateLayer makes sure each target layer exists
' before it is assigned. Option Compare Text makes string = and <> case-insensitive, which affects
' the ObjectName tests.
Option Compare Text
Imports System.IO
Imports System.Math
Imports System.Reflection
Imports Bricscad.Runtime
Imports BricscadApp
Imports BricscadDb
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.Geometry
Imports Teigha.Runtime
Imports Teigha.Colors
Imports TDConstants
Imports System.Windows.Forms
Imports sub_registry
Imports Microsoft.VisualBasic.ApplicationServices
Imports Bricscad.Windows
Imports CSDLicenseService
Imports Infralution.Licensing
Imports System.Runtime.InteropServices
Imports torriRia

Module os3d
    ''' <summary>
    ''' pion2 is a quarter turn, subtracted from a segment direction to point sideways for the
    ''' offset.
    ''' </summary>
    Public Const pion2 As Double = 1.570796326794895, decitorad As Double = 0.017453292519943278 ' 1 degree in radian
    Dim templatefile As Integer
    Public templatefilename As String
    Public primarypline As AcadPolyline
    Public hdistoff As Double 'horizontal offset distance for template
    Public vdistoff As Double 'vertical offset distance for template
    ''' <summary>
    ''' Holds the picked entity between stringer_ostemplate and stringer_OS3d, which reads its
    ''' coordinates again.
    ''' </summary>
    Dim curent As AcadEntity
    ''' <summary>
    ''' Shared extended-data buffers: group code 1001 carries the application name and 1000 a
    ''' string, here the join tag.
    ''' </summary>
    Dim datatype(1) As Int16
    Dim data(1)
    ''' <summary>
    ''' Counts offsets made in one run and becomes the _TEMn tag suffix; the single manual 3D offset
    ''' uses 1.
    ''' </summary>
    Dim templatenumber As Integer
    Dim pt
    Dim layer3d As String
    Dim layer2d As String '3d and 2d layers
    Public do2dalso As String 'use 2d cad command string as well
    ''' <summary>
    ''' One-shot flag: create2dtemplate and createoffset read it to pick the MANUAL or PTS tag, then
    ''' reset it to False, so it must be set before each call.
    ''' </summary>
    Dim ISMANUALJOIN As Boolean  ' JOIN BY POINTS NOT PLINE
    Dim XCODE As String

    Public Sub stringer_ostemplate()
        Dim offsetlist As Object, offsetpl As Object
        curent = Nothing
        ' Cancelling or missing the pick raises an error that jumps to exitsub, leaving the
        ' drawing unchanged.
        On Error GoTo exitsub
        App.ActiveDocument.Utility.GetEntity(curent, pt, "Select POLYLINE")
        If curent.ObjectName <> "AcDbPolyline" And curent.ObjectName <> "AcDb2dPolyline" And curent.ObjectName <> "AcDb3dPolyline" Then
            MsgBox("Not a POLYLINE")
            Exit Sub
        End If

        Dim f As New gettemplatefile_form
        f.cd_gettemplate.InitialDirectory = templatedirectory
        f.cd_gettemplate.Filter = "TEM|*.TEM"
        f.cd_gettemplate.Title = "Select Template File"

        ' An empty file name, as when no file is chosen, sends both branches below to the
        ' prompt-for-distance path.
        f.cd_gettemplate.ShowDialog()

        templatefilename = f.cd_gettemplate.FileName
        f.Close()
        ' Base of the extended-data tag; the template path appends _TEMn to it.
        joincode = "Manual" & curent.ObjectID
        If curent.ObjectName = "AcDbPolyline" Or curent.ObjectName = "AcDb2dPolyline" Then

            If templatefilename = "" Then
                hdistoff = App.ActiveDocument.Utility.GetDistance(, "Enter Offset Distance : ")
                ' Offset returns an array of new entities; only the first is put on the source
                ' layer and tagged.
                offsetlist = curent.offset(hdistoff)
                offsetpl = offsetlist(0)
                offsetpl.Layer = curent.Layer
                datatype(0) = 1001
                data(0) = "STRINGER-MANUAL"
                datatype(1) = 1000
                data(1) = "Manual"
                offsetpl.SetXData(datatype, data)
            Else
                template2d = templatefilename
                ISMANUALJOIN = True
                create2dtemplate(curent)
            End If

        ElseIf curent.ObjectName = "AcDb3dPolyline" Then
            Err.Clear()
            ' The reply is upper-cased and anything but Y becomes N, so createoffset only tests
            ' for "Y".
            do2dalso = UCase(App.ActiveDocument.Utility.GetString(0, "Create 2d Polyline as Well ? (Y/N) <N> :"))
            If do2dalso <> "Y" Then do2dalso = "N"
            typeofstring = 3
            If templatefilename = "" Then
                hdistoff = App.ActiveDocument.Utility.GetDistance(, "Enter Horizontal Offset : ")
                vdistoff = App.ActiveDocument.Utility.GetDistance(, "Enter Vertical Offset : ")

                layer3d = curent.Layer
                layer2d = layer3d

                list3dpts = curent.coordinates()
                closestring = curent.Closed
                ' Here the tag base is the bare ObjectID, giving a tag such as 123_TEM1.
                joincode = curent.ObjectID
                templatenumber = 1
                ISMANUALJOIN = True
                createoffset()
            Else
                template2d = templatefilename
                ISMANUALJOIN = True
                ' stringer_OS3d rereads curent, so it must still hold the picked polyline.
                stringer_OS3d()
            End If
        End If

exitsub:
    End Sub
    ''' <summary>
    ''' Each template line gives a horizontal offset in field 0 and an optional layer in field 2,
    ''' and produces one offset of osobject. A line with fewer than three fields raises an error
    ''' that jumps to returnhere, ending the loop with the offsets made so far.
    ''' </summary>
    Public Sub create2dtemplate(ByRef osobject As AcadEntity)
        Dim r As String, rarr As Object, templinelayer As String
        Dim offsetlist As Object, offsetent As AcadEntity
        templatenumber = 0

        On Error Resume Next
        If ISMANUALJOIN Then
            XCODE = "MANUAL"
        Else
            XCODE = "PTS"
        End If
        ' Consumed here, so a later call tags PTS unless the caller sets the flag again.
        ISMANUALJOIN = False
        FileOpen(1, template2d, Microsoft.VisualBasic.OpenMode.Input)
        While Not EOF(1)
            r = LineInput(1)
            On Error GoTo returnhere:
            rarr = Split(r, ",")
            hdistoff = rarr(0)
            templinelayer = rarr(2)
            offsetlist = osobject.offset(hdistoff)
            offsetent = offsetlist(0)

            ' An empty layer field leaves the offset on the layer Offset gave it.
            If Len(templinelayer) > 0 Then
                createlayer(templinelayer)
                offsetent.Layer = templinelayer
            End If

            templatenumber += 1
            datatype(0) = 1001
            data(0) = "STRINGER-" & XCODE
            datatype(1) = 1000
            ' Example: joincode "Manual123" on the third template line gives "Manual123_TEM3".
            data(1) = joincode & "_TEM" & templatenumber
            offsetent.SetXData(datatype, data)
        End While

returnhere:
        FileClose(1)
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Each line holds horizontal offset, vertical offset, 2D layer and 3D layer in fields 0 to 3;
    ''' any error, such as a short line, closes the file and stops.
    ''' </summary>
    Public Sub create3dtemplate()
        Dim r As String, rarr As Object
        Dim manualjoin As Boolean = ISMANUALJOIN
        On Error GoTo exitsub:

        templatenumber = 0
        FileOpen(1, template3d, Microsoft.VisualBasic.OpenMode.Input)
        While Not EOF(1)
            On Error GoTo exitsub:
            r = LineInput(1)
            rarr = Split(r, ",")
            hdistoff = rarr(0)
            vdistoff = rarr(1)
            layer3d = rarr(3)
            layer2d = rarr(2)
            templatenumber += 1
            ' createoffset clears ISMANUALJOIN, so the value saved at entry is restored before
            ' each line to give every offset the same tag.
            ISMANUALJOIN = manualjoin
            createoffset()

        End While
exitsub:
        FileClose(1)
        ISMANUALJOIN = False
        On Error Resume Next

    End Sub
    Public Sub stringer_OS3d()
        ' Refreshes the vertex list and closed flag from curent before the template run.
        list3dpts = curent.coordinates()
        closestring = curent.Closed

        template3d = templatefilename
        create3dtemplate()
    End Sub
    Public Sub createoffset()
        'define arrays for offset boundary dimensions
        Dim offsptlist() As Double, toppl As AcadLWPolyline
        Dim p3 As Acad3DPolyline
        Dim pt3d0 As Object
        Dim pt3d1 As Object
        Dim pt3d2 As Object
        Dim pt2 As Object
        Dim ptd2
        Dim vertexno
        Dim poslist() As Double
        On Error Resume Next

        If ISMANUALJOIN Then
            XCODE = "MANUAL"
        Else
            XCODE = "PTS"
        End If
        ISMANUALJOIN = False

        ' One offset vertex per source vertex, stored as flat x,y,z like list3dpts.
        ReDim offsptlist(0 To UBound(list3dpts))
        'define shape of string by coordinates of intersections of parallel lines through each 3d workshop point 
        counter = 2
        pt3d0 = {list3dpts(0), list3dpts(1), list3dpts(2)}
        pt3d1 = {list3dpts(3), list3dpts(4), list3dpts(5)}
        ' A closed string mitres its first vertex between the closing segment and the first
        ' segment.
        If closestring = True Then
            pt3d2 = {list3dpts(UBound(list3dpts) - 2), list3dpts(UBound(list3dpts) - 1), list3dpts(UBound(list3dpts))}
            pt2 = calcospt(pt3d2, pt3d0, pt3d1)
            offsptlist(0) = pt2(0)
            offsptlist(1) = pt2(1)
        Else
            ' An open start moves the first vertex hdistoff sideways from the first segment, with
            ' no mitre.
            Dim angle As Double = fig3d.ANGLEFROMXAXIS(pt3d0, pt3d1) - pion2
            ptd2 = polar(pt3d0, angle, hdistoff)
            offsptlist(0) = ptd2(0)
            offsptlist(1) = ptd2(1)

        End If
        ' The first vertex's height is always source z plus vdistoff; only x and y come from the
        ' corner calculation.
        offsptlist(2) = list3dpts(2) + vdistoff
        ' Trace for 4 vertices: UBound is 11, (11+1)/3 is 4, so counter 2 and 3 place vertices 1
        ' and 2 at indices 3 to 5 and 6 to 8 while the three-point window slides on. Two vertices
        ' skip the loop.
        While counter < (UBound(list3dpts) + 1) / 3
            pt3d2 = {list3dpts(counter * 3), list3dpts(counter * 3 + 1), list3dpts(counter * 3 + 2)}
            pt2 = calcospt(pt3d0, pt3d1, pt3d2)
            offsptlist(counter * 3 - 3) = pt2(0)
            offsptlist(counter * 3 - 2) = pt2(1)
            offsptlist(counter * 3 - 1) = pt3d1(2) + vdistoff
            counter += 1
            pt3d0 = pt3d1
            pt3d1 = pt3d2
        End While

        ' After the loop counter equals the vertex count, so counter*3-3 addresses the last
        ' vertex.
        If closestring = True Then
            pt3d2 = {list3dpts(0), list3dpts(1), list3dpts(2)}
            pt2 = calcospt(pt3d0, pt3d1, pt3d2)
            offsptlist(counter * 3 - 3) = pt2(0)
            offsptlist(counter * 3 - 2) = pt2(1)
            offsptlist(counter * 3 - 1) = pt3d1(2) + vdistoff

        Else
            Dim angle As Double = fig3d.ANGLEFROMXAXIS(pt3d0, pt3d1) - pion2
            ' pt3d1 is now the last vertex, shifted sideways from the final segment.
            ptd2 = polar(pt3d1, angle, hdistoff)
            offsptlist(counter * 3 - 3) = ptd2(0)
            offsptlist(counter * 3 - 2) = ptd2(1)
            offsptlist(counter * 3 - 1) = pt3d1(2) + vdistoff
        End If

        datatype(0) = 1001
        data(0) = "STRINGER-" & XCODE
        datatype(1) = 1000
        data(1) = joincode & "_TEM" & templatenumber
        If do2dalso = "Y" Then
            ' Two values per vertex: 4 vertices give (11+1)/3*2-1 = 7, indices 0 to 7.
            ReDim poslist(0 To (UBound(offsptlist) + 1) / 3 * 2 - 1)
            For vertexno = 1 To (UBound(offsptlist) + 1) / 3
                poslist((vertexno - 1) * 2) = offsptlist((vertexno - 1) * 3)
                poslist((vertexno - 1) * 2 + 1) = offsptlist((vertexno - 1) * 3 + 1)
            Next
            toppl = App.ActiveDocument.ModelSpace.AddLightWeightPolyline(poslist)
            createlayer(layer2d)
            If closestring = True Then toppl.Closed = True
            toppl.Layer = layer2d
            toppl.SetXData(datatype, data)
        End If

        ' The 3D copy is always made; both copies carry the same tag.
        p3 = App.ActiveDocument.ModelSpace.Add3DPoly(offsptlist)
        createlayer(layer3d)
        If closestring = True Then p3.Closed = True
        p3.Layer = layer3d
        p3.SetXData(datatype, data)

    End Sub
    ''' <summary>
    ''' Shifts segments point1-point2 and point2-point3 sideways by hdistoff and intersects the
    ''' shifted lines in plan to get the offset corner at point2, with height point2 z plus
    ''' vdistoff.
    ''' </summary>
    Public Function calcospt(ByRef point1, ByRef point2, ByRef point3)
        Dim ptu, newpt1, newpt2, newpt3, newpt4, angleb, anglec

        angleb = ANGLEFROMXAXIS(point1, point2)
        anglec = ANGLEFROMXAXIS(point2, point3)

        newpt1 = polar(point1, angleb - pion2, hdistoff)
        newpt2 = polar(point2, angleb - pion2, hdistoff)

        newpt3 = polar(point2, anglec - pion2, hdistoff)
        newpt4 = polar(point3, anglec - pion2, hdistoff)

        ' Shifted ends meeting within 0.00001, as when both segments run the same way, give the
        ' corner directly, because the shifted lines would be parallel and Inters returns Nothing.
        If Abs(distance(newpt2, newpt3)) < 0.00001 Then
            calcospt = {newpt2(0), newpt2(1), point2(2) + vdistoff}
            Exit Function

        End If
        ptu = Inters(newpt1, newpt2, newpt3, newpt4)
        calcospt = {ptu(0), ptu(1), point2(2) + vdistoff}

    End Function
    Public Sub getpolypoints(ByRef curpl)
        list3dpts = curpl.coordinates()
    End Sub

    ''' <summary>
    ''' Intersects the infinite plan lines through ptA1-ptA2 and ptB1-ptB2. Example: (0,0)-(2,2) has
    ''' M1 1, YA 0; (0,2)-(2,0) has M2 -1, YB 2; new_X = 2/2 = 1, new_Y = 1.
    ''' </summary>
    Public Function Inters(ptA1, ptA2, ptB1, ptB2)
        'My public function to find the intersect of two lines.
        Dim A1, A2, B1, B2, C1, C2, D1, D2, YA, YB, new_X, new_Y, M1, M2 As Double
        Dim E1(1)
        'Variables for starting X, Y positions and ending X, Y
        'positions for lines A and B.

        A1 = ptA1(0) : A2 = ptA1(1) : B1 = ptA2(0) : B2 = ptA2(1) : C1 = ptB1(0)
        C2 = ptB1(1) : D1 = ptB2(0) : D2 = ptB2(1)

        'Check to see if they are parallel or vertical
        Select Case True
            ' Both lines vertical are parallel or coincident, so there is no single point; the
            ' test is exact equality.
            Case B1 = A1 And D1 = C1
                Inters = Nothing
                Exit Function

            ' Line A is vertical, so x is fixed and y comes from line B's equation; (0,-1)-(0,5)
            ' against (1,2)-(3,4) gives (0,1).
            Case B1 = A1
                new_X = A1
                new_Y = (D2 - C2) * (new_X - C1) / (D1 - C1) + C2

            Case D1 = C1
                new_X = C1
                new_Y = (B2 - A2) * (new_X - A1) / (B1 - A1) + A2

            Case Else
                M1 = (B2 - A2) / (B1 - A1)
                M2 = (D2 - C2) / (D1 - C1) 'these are the slopes of the lines
                'Find where the lines intersect and assign the values for the new_X
                'and new_Y variables. This is a function and will return the value
                'for the 2 new variables.
                YA = A2 - M1 * A1
                YB = C2 - M2 * C1
                ' Equal slopes mean parallel lines, again tested exactly.
                If M1 = M2 Then
                    Inters = Nothing
                    Exit Function
                Else
                    new_X = -(YA - YB) / (M1 - M2)
                    new_Y = YA + M1 * new_X
                End If
        End Select
        E1 = {new_X, new_Y}
        Inters = E1
    End Function
    ''' <summary>
    ''' Adds the layer with the given colour index, 7 by default, only when missing; an existing
    ''' layer is left unchanged and True is returned. False means creating the record failed.
    ''' </summary>
    Function CreateLayer(ByRef sLayerName As String, Optional layercolour As Integer = 7) As Boolean
        Dim Doc As Bricscad.ApplicationServices.Document = _
          Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = Doc.Database
        CreateLayer = True
        Using tr As Transaction = db.TransactionManager.StartTransaction
            Dim lt As LayerTable = _
              tr.GetObject(db.LayerTableId, OpenMode.ForRead)
            If lt.Has(sLayerName) = False Then
                Using acLyrTblRec As LayerTableRecord = New LayerTableRecord()
                    Try
                        acLyrTblRec.Name = sLayerName
                        acLyrTblRec.Color = Color.FromColorIndex(ColorMethod.ByAci, layercolour)
                        ' The table is opened for read and upgraded for write only when a layer
                        ' must be added.
                        lt.UpgradeOpen()
                        lt.Add(acLyrTblRec)
                        tr.AddNewlyCreatedDBObject(acLyrTblRec, True)
                    Catch ex As System.Exception
                        CreateLayer = False
                    End Try
                End Using
            End If
            ' The commit also runs after a failed add, which then leaves nothing new in the table.
            tr.Commit()
        End Using
    End Function

End Module
