' Drawing helpers for terrain-model work in BricsCAD: they prompt for and place 3D points, label
' point heights, list the layers holding 3D polylines or raised points, and reshape flat
' coordinate arrays. Selection by type and layer goes through SelectObjectsOnLayer, which rebuilds
' one named selection set on each call. stringsort orders the layer lists built from that
' selection. createHeights brackets its drawing with zdat.acadState store and restore, then
' refreshes the drawing through clsACW.
Option Compare Text
Imports BricscadApp
Imports BricscadDb
Imports torriRia.modStandardRoutines

Module modDTMRoutines

    Private Declare Function GetTickCount Lib "kernel32" () As Integer

    Public Structure bLineTYPE
        Public p1 As Integer
        Public p2 As Integer
    End Structure

    ''' <summary>
    ''' Returns a same-length copy of retcoord in bdyCoord; bdyCoord is resized first, so its
    ''' earlier contents are lost.
    ''' </summary>
    Sub copyTo2D(ByRef retcoord() As Double, ByRef bdyCoord() As Double)
        ReDim bdyCoord(UBound(retcoord))
        Dim cc As Integer
        For cc = 0 To UBound(retcoord)
            bdyCoord(cc) = retcoord(cc)
        Next
    End Sub
    ''' <summary>
    ''' Expands interleaved x,y pairs into x,y,z triples with z set to 0; e.g. [1,2,3,4] gives
    ''' numpts 2, a six-slot array and [1,2,0,3,4,0].
    ''' </summary>
    Sub copyTo3D(ByRef retcoord() As Double, ByRef bdyCoord() As Double)
        Dim numpts As Integer = (UBound(retcoord) + 1) / 2
        Dim cc As Integer
        ReDim bdyCoord(3 * numpts - 1)
        Dim n = -1
        For cc = 0 To UBound(retcoord) - 1 Step 2
            n += 1
            bdyCoord(n) = retcoord(cc)
            n += 1
            bdyCoord(n) = retcoord(cc + 1)
            n += 1
            bdyCoord(n) = 0.0

        Next
    End Sub

    Sub checkTIN()

    End Sub

    Sub createPoints()
        Dim tempPoint As Object
        Dim insertP(2) As Double
        Dim acaddoc As AcadDocument
        Dim mytext As AcadText
        Dim currentLayer As String
        Dim done As Boolean
        acaddoc = clsACW.acadDWG()
        done = False
        ' done is never set, so the loop ends only when a prompt raises an error: a failed point
        ' pick leaves the loop, a failed height entry leaves the sub.
        Do Until done
            On Error Resume Next
            tempPoint = acaddoc.Utility.GetPoint(Type.Missing, "Locate point")


            If Err.Number <> 0 Then Exit Do
            On Error GoTo 0
            insertP(0) = tempPoint(0)
            insertP(1) = tempPoint(1)
            On Error Resume Next
            insertP(2) = acaddoc.Utility.GetReal("Enter height")
            If Err.Number <> 0 Then Exit Sub
            On Error GoTo 0

            acaddoc.ModelSpace.AddPoint(insertP)
        Loop

    End Sub

    Sub createHeights()

        Dim scale As Double
        Dim vFilterDxfCode() As Short
        Dim vFilterData() As Object
        Dim mySelSet As AcadSelectionSet
        Dim myPoint As BricscadDb.AcadPoint
        Dim pt As Object
        Dim height As String
        Dim acaddoc As AcadDocument
        Dim mytext As AcadText
        Dim mypoint1(2) As Double
        Dim mypoint2(2) As Double
        Dim texth As Double
        Dim ptx As Object
        Dim currentLayer As String
        Dim textHeight As Double

        acaddoc = clsACW.acadDWG()
        On Error Resume Next
        ' Either prompt failing, such as on cancel, exits before anything is selected or drawn.
        scale = acaddoc.Utility.GetReal("Enter scale required (1:) ")
        If Err.Number <> 0 Then Exit Sub
        On Error Resume Next
        textHeight = acaddoc.Utility.GetReal("Enter text Height " & zdat.drDefaultMMText & " ")
        If Err.Number <> 0 Then Exit Sub
        On Error GoTo 0
        ReDim vFilterDxfCode(0)
        ReDim vFilterData(0)
        vFilterDxfCode(0) = 0
        vFilterData(0) = "Point"
        Dim colour As myColourRec
        getSelSet("DTM", vFilterDxfCode, vFilterData, mySelSet)
        ' Drawing state is saved before the label layer is made and restored once all labels are
        ' drawn.
        zdat.acadState.store()
        makeGreen(colour)
        currentLayer = "zzHeights"
        zdat.myLayers.makeV5Layers(currentLayer, colour)
        deleteLayerBySelSet(currentLayer)


        ' Scales the entered text height by the drawing scale over 1000: scale 500 and height 2.5
        ' give texth 1.25, which also sets the label offset and tick lengths.
        texth = scale * textHeight / 1000
        For Each myPoint In mySelSet

            ptx = myPoint.Coordinates

            ' Points at or near zero elevation, z up to 0.0001, get no label.
            If ptx(2) > 0.0001 Then
                height = Trim(myUtility.fPbFormat(ptx(2), 10, 3))
                ' The text insertion point comes from two sPBBandD calls: first from the point
                ' with PI/4 and texth, then from that result with 3*PI/4 and texth/2.
                myUtility.sPBBandD(ptx(0), ptx(1), PI / 4, texth, mypoint1(0), mypoint1(1))
                myUtility.sPBBandD(mypoint1(0), mypoint1(1), 3 * PI / 4, texth / 2, mypoint2(0), mypoint2(1))


                mytext = acaddoc.ModelSpace.AddText(height, mypoint2, texth)
                With mytext
                    .Rotation = PI / 4
                    On Error Resume Next
                    ' Setting the style may fail; the error is cleared so the label keeps the
                    ' current style and the loop goes on.
                    .StyleName = "isocp.shx"
                    Err.Clear()
                    On Error GoTo 0
                End With

                'north
                mypoint1(0) = ptx(0)
                ' Four ticks follow, each running from texth/2 to texth out from the point toward
                ' north, south, east and west; with texth 1.25 each spans 0.625 to 1.25.
                mypoint1(1) = ptx(1) + texth / 2
                mypoint2(0) = ptx(0)
                mypoint2(1) = ptx(1) + texth
                drawAline(mypoint1(0), mypoint1(1), mypoint2(0), mypoint2(1), -1, currentLayer)
                'South
                mypoint1(0) = ptx(0)
                mypoint1(1) = ptx(1) - texth / 2
                mypoint2(0) = ptx(0)
                mypoint2(1) = ptx(1) - texth
                drawAline(mypoint1(0), mypoint1(1), mypoint2(0), mypoint2(1), -1, currentLayer)
                'East
                mypoint1(0) = ptx(0) + texth / 2
                mypoint1(1) = ptx(1)
                mypoint2(0) = ptx(0) + texth
                mypoint2(1) = ptx(1)
                drawAline(mypoint1(0), mypoint1(1), mypoint2(0), mypoint2(1), -1, currentLayer)
                'West
                mypoint1(0) = ptx(0) - texth / 2
                mypoint1(1) = ptx(1)
                mypoint2(0) = ptx(0) - texth
                mypoint2(1) = ptx(1)
                drawAline(mypoint1(0), mypoint1(1), mypoint2(0), mypoint2(1), -1, currentLayer)
            End If

        Next
        mySelSet.Delete()
        zdat.acadState.restore(True)
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

    End Sub

    Sub Find3DPolyLayers(ByRef vLayers As Object)
        Dim laynames As String
        Dim myPolyLine As Object
        Dim mysel As AcadSelectionSet

        ' Names sit in a comma-bounded string, and searching for ,name, stops one name matching
        ' inside another, such as DTM inside DTM2.
        laynames = ","
        If SelectObjectsOnLayer(mysel, "POLYLINE", "*") > 0 Then

            For Each myPolyLine In mysel
                If TypeOf myPolyLine Is BricscadDb.Acad3DPolyline Then
                    If InStr(laynames, "," & myPolyLine.Layer & ",", CompareMethod.Text) = 0 Then
                        laynames = laynames & myPolyLine.Layer & ","
                    End If
                End If
            Next
            ' A length under 2 means only the leading comma remains, so no 3D polyline was found
            ' and vLayers is left untouched.
            If Len(laynames) < 2 Then Exit Sub
            ' Mid drops the outer commas before splitting: ,ROAD,DTM, becomes ROAD,DTM and then a
            ' two-element array.
            vLayers = Split(Mid(laynames, 2, Len(laynames) - 2), ",", , CompareMethod.Text)
            If (UBound(vLayers) > 0) Then stringsort(vLayers)

        End If

    End Sub
    Sub Find3DPointLayers()
        Dim laynames As String
        Dim mypoint As BricscadDb.AcadPoint
        Dim mypoint0 As Object
        Dim mysel As AcadSelectionSet

        laynames = ","
        If SelectObjectsOnLayer(mysel, "POINT", "*") > 0 Then

            For Each mypoint In mysel
                mypoint0 = mypoint.Coordinates
                If mypoint0(2) > 0 Then

                    If InStr(laynames, "," & mypoint.Layer & ",", CompareMethod.Text) = 0 Then laynames = laynames & mypoint.Layer & ","
                End If
            Next
            If Len(laynames) < 2 Then Exit Sub
            Dim vlayers As Object = Split(Mid(laynames, 2, Len(laynames) - 2), ",", , CompareMethod.Text)
            If (UBound(vlayers) > 1) Then stringsort(vlayers)
        End If

    End Sub
    Function stringsort(ByRef vpStringArray As Object) As Object
        Dim i As Integer
        Dim n As Integer
        Dim chold As String

        ' Bubble sort in place: each pass swaps adjacent out-of-order pairs, so C,A,B becomes
        ' A,B,C after one pass.
        For i = LBound(vpStringArray) To UBound(vpStringArray) - 1
            For n = LBound(vpStringArray) To UBound(vpStringArray) - 1
                If vpStringArray(n) > vpStringArray(n + 1) Then
                    chold = vpStringArray(n)
                    vpStringArray(n) = vpStringArray(n + 1)
                    vpStringArray(n + 1) = chold
                End If
            Next
        Next

    End Function
    Function SelectObjectsOnLayer(ByRef sspSelSet As AcadSelectionSet, ByRef spObjectType As String, ByRef spLayerNames As String) As Integer
        'spObjectTypes should be one of the following
        'ARC,CIRCLE, DIMENSION, INSERT, LINE, LWPOLYLINE, ELLIPSE, HATCH, MTEXT, POINT ,POLYLINE,SOLID, TEXT
        Dim acaddoc As AcadDocument
        Dim vFilterDxfCode(1) As Short
        Dim vFilterData(1) As Object

        SelectObjectsOnLayer = 0
        acaddoc = clsACW.acadDWG()
        On Error Resume Next
        ' An existing set with this name is deleted first, because SelectionSets.Add raises an
        ' error on a name already in use; each call replaces the previous set.
        acaddoc.SelectionSets.Item("SSSSS").Delete()
        If Err.Number > 0 Then Err.Clear()
        On Error GoTo L0
        ' Code 0 filters by entity type and code 8 by layer name, where a wildcard such as *
        ' matches every layer.
        vFilterDxfCode(0) = 0
        vFilterData(0) = spObjectType
        vFilterDxfCode(1) = 8
        vFilterData(1) = spLayerNames
        sspSelSet = acaddoc.SelectionSets.Add("SSSSS")
        sspSelSet.Select(AcSelect.acSelectionSetAll, , , vFilterDxfCode, vFilterData)

        SelectObjectsOnLayer = sspSelSet.Count
        Exit Function
L0:
        MsgBox("Error selecting " & spObjectType & " on layers " & spLayerNames, MsgBoxStyle.Information, Nothing)
        SelectObjectsOnLayer = 0
    End Function

    Sub createRandPoints()
        Dim mypoint(2) As Double
        Dim i As Integer
        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim newPoint As AcadPoint
        Dim acaddoc As AcadDocument
        acaddoc = clsACW.acadDWG()
        Randomize()

        On Error Resume Next
        On Error GoTo 0
        deleteLayerBySelSet("RandPts")
        ' Val turns the entry into a number; text that is not numeric gives 0, putting all 200
        ' points at the origin.
        Dim extent As String = InputBox("Enter extent  ")
        For i = 1 To 200

            x = Rnd() * Val(extent)
            y = Rnd() * Val(extent)
            ' Heights lie on a tilted plane: x 100 and y 50 give z 10 + 5 + 1 = 16.
            z = 10 + x * 0.05 + y * 0.02

            mypoint(0) = x
            mypoint(1) = y
            mypoint(2) = z

            newPoint = acaddoc.ModelSpace.AddPoint(mypoint)
            newPoint.Layer = "RandPts"
            newPoint.color = ACAD_COLOR.acGreen
        Next

    End Sub
    Sub CalculateLayerVolumes()

    End Sub
    Sub CalculateAllVolumes()

    End Sub

End Module
