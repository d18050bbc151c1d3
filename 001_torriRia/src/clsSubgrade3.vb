Option Compare Text

Imports Teigha.DatabaseServices
Imports Teigha.Geometry

''' <summary>
''' Holds one pair of codes and its list of chainage entries, one slot per chainage. Solids are
''' built between each pair of consecutive slots.
''' </summary>
Public Class clsSubgrade3
    Public code1 As String
    Public code2 As String
    Public chainages As New List(Of clsSubgrade2)
    ''' <summary>
    ''' Trims and upper-cases both codes in place, then puts the smaller first, so either order
    ''' gives the same key. For example, codes "b " and "A" give "A-B".
    ''' </summary>
    Public Function returnKey() As String
        code1 = Trim(UCase(code1))
        code2 = Trim(UCase(code2))
        If code1 < code2 Then
            returnKey = code1 & "-" & code2
        Else
            returnKey = code2 & "-" & code1
        End If
    End Function
    ''' <summary>
    ''' A code that matches code1 (ignoring case and spaces) sets code1Visible. Any other code sets
    ''' code2Visible.
    ''' </summary>
    Public Sub setVisibleFlags(ByVal code As String, ByVal visibleFlag As Boolean, ByVal chainageData As clsSubgrade2)
        If visibleFlag = False Then
        End If

        If Trim(UCase(code1)) = Trim(UCase(code)) Then
            chainageData.code1Visible = visibleFlag
        Else
            chainageData.code2Visible = visibleFlag
        End If


    End Sub
    ''' <summary>
    ''' An empty list gets the entry appended. Otherwise the last slot is overwritten, which is the
    ''' Nothing placeholder that clsSubgrade4.addChainageEntry appends for the current chainage.
    ''' </summary>
    Public Function returnNewEntry(ByVal chainage As Double) As clsSubgrade2
        Dim index As Integer

        If chainages.Count = 0 Then
            returnNewEntry = New clsSubgrade2
            returnNewEntry.chainage = chainage
            returnNewEntry.parent = Me
            chainages.Add(returnNewEntry)
        Else
            index = chainages.Count - 1
            returnNewEntry = New clsSubgrade2
            returnNewEntry.chainage = chainage
            returnNewEntry.parent = Me
            chainages(index) = returnNewEntry
        End If

    End Function
    ''' <summary>
    ''' One Solid3d is made per layer of the lower chainage, for each consecutive pair where both
    ''' entries exist and both have codes visible. myobjCount goes up once per layer, so each layer
    ''' gets its own number.
    ''' </summary>
    Public Sub createsolids(ByRef myobjCount As Integer, acTrans As Transaction, acBlkTblRec As BlockTableRecord)

        Dim thischainageregion As clsSubgrade2
        Dim nextchainageregion As clsSubgrade2
        Dim matlist1 As clsSubgrade1
        Dim matList2 As clsSubgrade1

        Dim count As Integer
        Dim thiscount As Integer

        Dim creatematflag As Boolean
        Dim surfaceArray() As Surface
        Dim myCollection As IntegerCollection
        Dim objOne As ObjectId
        objOne = New ObjectId
        Dim drawFlag As Boolean
        Dim drawsolids As Boolean

        Dim x As Integer
        Dim y As Integer
        Dim myCounter As Integer

        '
        ' x is the lower chainage array index
        ' x+1 is the upper chainage array index

        drawFlag = False
        drawsolids = True
        ' Pairs x and x+1. With fewer than two slots the loop does not run.
        For x = 0 To chainages.Count - 2 'Last one is the extended road chainage
            thischainageregion = chainages.Item(x)
            nextchainageregion = chainages.Item(x + 1)
            If Not thischainageregion Is Nothing Then
                If Not nextchainageregion Is Nothing Then
                    If thischainageregion.codesVisible = True And nextchainageregion.codesVisible = True Then
                        'two visible codes
                        'draw in full
                        thiscount = nextchainageregion.layerList.Count - 1
                        'if first gets to end and second not, keep using final
                        'so far as drawing polylines is concerned
                        For y = 0 To thischainageregion.layerList.Count - 1
                            matlist1 = thischainageregion.layerList.Item(y)
                            ' When the lower chainage has more layers than the upper one, the
                            ' extra layers pair with the upper's last layer. For example, 4 layers
                            ' against 2 maps y = 2 and 3 to upper index 1.
                            If y > thiscount Then
                                creatematflag = True
                                count = thiscount
                            Else
                                creatematflag = False
                                count = y
                            End If

                            matList2 = nextchainageregion.layerList.Item(count)

                            ' Incremented before use, so the first number is the caller's value
                            ' plus one.
                            myobjCount = myobjCount + 1

                            ' drawFlag is False throughout this loop, so the outline polylines are
                            ' built but not passed to the cache.
                            Call createSurfaces(matlist1, matList2, surfaceArray, drawFlag, myobjCount)
                            'add buttom and top
                            'add sides when end of run
                            myCollection = New IntegerCollection
                            For myCounter = 0 To UBound(surfaceArray)
                                myCollection.Add(1)
                            Next
                            If drawsolids = True Then
                                ' The transaction takes the solid once it is appended and added.
                                ' Using only disposes the managed wrapper at the end of the block.
                                Using acSol3D As New Solid3d() ' Define 3D object

                                    acSol3D.CreateSculptedSolid(surfaceArray, myCollection)
                                    acBlkTblRec.AppendEntity(acSol3D)
                                    acTrans.AddNewlyCreatedDBObject(acSol3D, True)
                                    acSol3D.Layer = "CSD-" & matlist1.material
                                    ' Group code 1001 names the application and 1000 holds the
                                    ' string value of the tag.
                                    acSol3D.XData = New ResultBuffer(New TypedValue(1001, "_A_A"), New TypedValue(1000, "XSOLID"))

                                End Using 'acSol3D
                            End If

                        Next

                    Else

                    End If
                End If
            End If
            drawFlag = False

        Next

    End Sub
    ''' <summary>
    ''' Resamples the top and bottom lines of both chainages at shared offset ratios, so each line
    ''' has the same number of points. It then builds the two end quads and the quads between those
    ''' lines.
    ''' </summary>
    Public Sub createSurfaces(thisChainageRegion As clsSubgrade1, nextchainageRegion As clsSubgrade1, ByRef sarray() As Surface, draw As Boolean, objcounter As Integer)
        Dim pointCollection As New Point3dCollection
        Dim tSurface As Surface
        Dim surfaceList As New List(Of Surface)
        Dim counter As Integer

        ' Placeholder at index 0 makes the following points 1-based. Points 1 and 2 are the top
        ' left and right at this chainage, and 3 and 4 the bottom. Points 5 to 8 are the same four
        ' at the next chainage.
        pointCollection.Add(New Point3d(0, 0, 0))
        '
        ' Add raw point numbers to xsection points
        '
        Call addXsectPointer(thisChainageRegion)
        Call addXsectPointer(nextchainageRegion)

        Dim tSurface1 As Surface


        ' top line including side, ends in surface
        ' Joint from top to middle
        ' joint from middle to bottom
        ' joint ifrom bottom to end of bottom line

        ' 4 sides
        ' side from middle to side of top line
        ' side from bottom end down two lines to ends of middle point
        ' side from middle up two lines to other middle point
        ' side from bottom point to last end point-must be 4th line as nested

        ' side from end of top line to end of bottom line
        ' side from end of middle line to end of bottom line
        ' make into polylines, add alpha and mesh

        ' for surface of each material-create a middle-point line
        ' fases are 3 end faces, top, bottom and 4 sides

        ' create each surface-each surface has 3 points

        'create two copies of each line
        Dim thisTopItem As New clsSubgrade0
        Dim thisBottomItem As New clsSubgrade0
        Dim nextTopItem As New clsSubgrade0
        Dim nextbottomItem As New clsSubgrade0
        thisTopItem.section = thisChainageRegion.section
        thisBottomItem.section = thisChainageRegion.section
        nextTopItem.section = nextchainageRegion.section
        nextbottomItem.section = nextchainageRegion.section

        Dim ratiolist As New List(Of Double)

        'need to get the offsets for all the lines
        Call addToRatioList(thisChainageRegion.rawTop, ratiolist)
        Call addToRatioList(thisChainageRegion.rawBottom, ratiolist)
        Call addToRatioList(nextchainageRegion.rawTop, ratiolist)
        Call addToRatioList(nextchainageRegion.rawBottom, ratiolist)
        ' addToList appends in the order found, so sorting puts the points in increasing offset.
        ratiolist.Sort()

        'create points for the ratios that exist that should be offsets
        Call figurePoints(ratiolist, thisChainageRegion.rawTop, thisTopItem)
        Call figurePoints(ratiolist, thisChainageRegion.rawBottom, thisBottomItem)
        Call figurePoints(ratiolist, nextchainageRegion.rawTop, nextTopItem)
        Call figurePoints(ratiolist, nextchainageRegion.rawBottom, nextbottomItem)

        'reassign section data in case interpolated
        thisTopItem.section = thisChainageRegion.section
        thisBottomItem.section = thisChainageRegion.section
        nextTopItem.section = nextchainageRegion.section
        nextbottomItem.section = nextchainageRegion.section

        Dim surfaceCount As Integer
        Dim tpoint As Point3d
        Dim myobjs As clsMyObjectCollection
        Dim mypoly As clsAutocad3dPolyLine


        surfaceCount = thisTopItem.points.Count - 1 'One less than the number of points
        'Except when nested!
        tpoint = thisTopItem.leftPointTop
        pointCollection.Add(tpoint)
        tpoint = thisTopItem.rightPointTop
        pointCollection.Add(tpoint)


        tpoint = thisBottomItem.leftPointBottom
        pointCollection.Add(tpoint)
        tpoint = thisBottomItem.rightPointBottom
        pointCollection.Add(tpoint)

        tpoint = nextTopItem.leftPointTop
        pointCollection.Add(tpoint)
        tpoint = nextTopItem.rightPointTop
        pointCollection.Add(tpoint)


        tpoint = nextbottomItem.leftPointBottom
        pointCollection.Add(tpoint)
        tpoint = nextbottomItem.rightPointBottom
        pointCollection.Add(tpoint)

        myobjs = New clsMyObjectCollection
        myobjs.update3DPoly = True
        'Add interim surfaces for side and front and back
        tSurface = addsurface(pointCollection.Item(1), pointCollection.Item(3), pointCollection.Item(7), pointCollection.Item(5))

        'save polylines for section

        mypoly = New clsAutocad3dPolyLine
        myobjs.polyLine3D.Add(mypoly)

        mypoly.coords.Add(pointCollection.Item(1))
        mypoly.coords.Add(pointCollection.Item(3))
        mypoly.coords.Add(pointCollection.Item(7))
        mypoly.coords.Add(pointCollection.Item(5))
        mypoly.coords.Add(pointCollection.Item(1))

        surfaceList.Add(tSurface)
        ' Right end quad, built the same way from the right-hand points.
        tSurface = addsurface(pointCollection.Item(2), pointCollection.Item(4), pointCollection.Item(8), pointCollection.Item(6))
        surfaceList.Add(tSurface)

        'save polylines for section

        mypoly = New clsAutocad3dPolyLine
        myobjs.polyLine3D.Add(mypoly)

        mypoly.coords.Add(pointCollection.Item(2))
        mypoly.coords.Add(pointCollection.Item(4))
        mypoly.coords.Add(pointCollection.Item(8))
        mypoly.coords.Add(pointCollection.Item(6))
        mypoly.coords.Add(pointCollection.Item(2))

        ' The four strips are top, bottom, this chainage's face and the next chainage's face. Each
        ' quad spans point counter and counter+1.
        For counter = 0 To surfaceCount - 1

            tSurface1 = createOneSurface(thisTopItem, nextTopItem, counter, myobjs, draw)
            surfaceList.Add(tSurface1)

        Next

        For counter = 0 To surfaceCount - 1

            tSurface1 = createOneSurface(thisBottomItem, nextbottomItem, counter, myobjs, draw)
            surfaceList.Add(tSurface1)

        Next

        For counter = 0 To surfaceCount - 1

            tSurface1 = createOneSurface(thisTopItem, thisBottomItem, counter, myobjs, draw)
            surfaceList.Add(tSurface1)

        Next

        For counter = 0 To surfaceCount - 1

            tSurface1 = createOneSurface(nextTopItem, nextbottomItem, counter, myobjs, draw)
            surfaceList.Add(tSurface1)

        Next
        sarray = surfaceList.ToArray

        ' Polylines go to the cache under "XSOLID-" plus the object number only when draw is True.
        If draw = True Then
            Call zdat.myCache.addEntities("XSOLID-" & objcounter, False, LineWeight.LineWeight000, myobjs)
        End If


    End Sub

    Public Sub figurePoints(ratiolist As List(Of Double), oldList As clsSubgrade0, newList As clsSubgrade0)
        'create list of points
        ' for each ratio point, assuming not 0 or 1 create new point and interpolate height
        Dim x As Double
        Dim firstx As Double
        Dim cx As Double
        Dim cy As Double
        Dim width As Double
        Dim last As Integer
        Dim newpt As clsXYPoint

        ' Only the end ratios 0 and 1 remain, so the point list is shared rather than resampled. A
        ' later change to either list shows in both.
        If ratiolist.Count = 2 Then
            newList.points = oldList.points
        Else
            last = oldList.points.Count - 1
            firstx = oldList.points.Item(0).x
            width = oldList.points.Item(last).x - firstx
            For Each x In ratiolist
                ' For example, firstx 5, width 10 and ratio 0.2 give cx = 7.
                cx = firstx + x * width
                cy = interpolate(oldList, cx)
                'create point
                newpt = New clsXYPoint
                newpt.x = cx
                newpt.y = cy
                newList.points.Add(newpt)
            Next
        End If

    End Sub
    ''' <summary>
    ''' The first segment containing the offset, within 0.001, is used. So an offset at a shared
    ''' vertex takes the left segment. An offset outside every segment returns the last point's y.
    ''' </summary>
    Public Function interpolate(oldlist As clsSubgrade0, offset As Double) As Double
        Dim pts As List(Of clsXYPoint)
        pts = oldlist.points
        Dim x As Integer
        For x = 0 To pts.Count - 2
            If inBetweenWithTolerance(offset, pts(x).x, pts(x + 1).x, 0.001) = True Then
                interpolate = myUtility.RoadPtsInterpolate(pts(x).x, pts(x).y, pts(x + 1).x, pts(x + 1).y, offset)
                Exit Function
            End If
        Next
        'should never get here
        interpolate = pts.Item(pts.Count - 1).y
    End Function

    ''' <summary>
    ''' Ratios 0 and 1 are always added. Interior points give ratios between 0 and 1 when the points
    ''' run in increasing x.
    ''' </summary>
    Public Sub addToRatioList(region As clsSubgrade0, dlist As List(Of Double))
        Dim last As Integer
        Dim x As Integer
        Dim lastx As Double
        Dim firstX As Double
        Dim width As Double
        Dim ratio As Double


        last = region.points.Count - 1
        firstX = region.points.Item(0).x
        lastx = region.points.Item(last).x
        width = lastx - firstX

        Call addToList(dlist, 0)
        Call addToList(dlist, 1)

        For x = 1 To last - 1
            ' For example, firstX 0, width 10 and point x 2.5 give 0.25.
            ratio = (region.points.Item(x).x - firstX) / width
            Call addToList(dlist, ratio)

        Next

    End Sub
    ''' <summary>
    ''' A value within 0.001 of one already listed is dropped, and the first one found is kept.
    ''' </summary>
    Public Sub addToList(dlist As List(Of Double), value As Double)

        If dlist.Count = 0 Then
            dlist.Add(value)
            Exit Sub
        End If
        Dim d As Double
        For Each d In dlist
            If Math.Abs(d - value) < 0.001 Then
                'duplicate so don't add
                Exit Sub
            End If
        Next
        dlist.Add(value)
    End Sub

    ''' <summary>
    ''' Needs leftPos+1 to be a valid point index on both lines.
    ''' </summary>
    Public Function createOneSurface(ByVal end1 As clsSubgrade0,
                                      ByVal end2 As clsSubgrade0,
                                      ByVal leftPos As Integer, ByVal savepoly As clsMyObjectCollection,
                                      ByVal draw As Boolean) As Surface
        Dim myPoints As New Point3dCollection
        myPoints.Add(New Point3d(0, 0, 0))


        myPoints.Add(end1.point(leftPos))
        myPoints.Add(end1.point(leftPos + 1))
        myPoints.Add(end2.point(leftPos))
        myPoints.Add(end2.point(leftPos + 1))
        ' Order 1, 2, 4, 3 walks around the quad rather than across its diagonal.
        createOneSurface = addsurface(myPoints(1), myPoints(2), myPoints(4), myPoints(3))
        If draw = True Then
            Dim mypoly As clsAutocad3dPolyLine
            mypoly = New clsAutocad3dPolyLine
            mypoly.coords.Add(myPoints(1))
            mypoly.coords.Add(myPoints(2))
            mypoly.coords.Add(myPoints(4))
            mypoly.coords.Add(myPoints(3))
            mypoly.coords.Add(myPoints(1))
            savepoly.polyLine3D.Add(mypoly)

        End If
    End Function

    Public Sub addXsectPointer(ChainageRegion As clsSubgrade1)
        'Add pointers so x section knows parentage
        ChainageRegion.rawTop.section = ChainageRegion.section
        ChainageRegion.rawBottom.section = ChainageRegion.section

    End Sub

End Class
