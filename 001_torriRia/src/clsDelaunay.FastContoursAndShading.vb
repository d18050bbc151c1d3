' Turns the stored triangulation, where triangle i takes its corners from x, y and z through
' v(1..3, i), into contour lines, height bands, slope and direction shading, and slope arrows.
' Each per-triangle loop runs 1 To NumTri and skips triangles whose deletedINT is above zero or
' that triangleIsVisible rejects. The contour routines and one height-shading routine render
' straight into a WorldDraw. The cached routines fill a clsMyObjectCollection, create one layer
' per colour range, and hand the collection to zdat.myCache under a key made of a prefix, a bar
' and the surface name. The overRule flags decide which outputs are produced.
Option Compare Text

Imports Teigha.Geometry
Imports Teigha.Colors

Imports Teigha.DatabaseServices
Imports Teigha.GraphicsInterface
Imports Teigha.GraphicsSystem

Partial Public Class clsDelaunay


#Region "Labelling Fast Contours"
    ''' <summary>
    ''' Runs the same contour setup and triangle walk as drawFastContoursOverRule, but instead of
    ''' drawing it passes the major, minor and user point lists (ByRef) to AJEBdrawCuts for each
    ''' triangle, so callers receive point data rather than graphics. The settings are padded and
    ''' normalised even when overRuleDrawContours is False, but no triangle is processed in that
    ''' case.
    ''' </summary>
    Public Sub AJEBreturnFastContours(surfaceName As String, dtmLabelSettings As clsDTMLabelling, ByRef pointListMajor As List(Of BELVETECGeom.point), ByRef pointListMinor As List(Of BELVETECGeom.point), ByRef pointListUser As List(Of BELVETECGeom.point))
        Dim highC As Double
        ' One subdivider is reused for every triangle. Its colours and layers are set once here,
        ' while its corners and high/low state are refreshed for each triangle.
        Dim SD As New clsSubdivideTriangle
        'setup contour objects
        For i = 1 To 2 - dtmLabelSettings.contourSpecification.Count
            ' Pads the specification list to at least two entries. With Count 0 the loop runs
            ' twice, with Count 1 it runs once, and with two or more entries it does not run, so
            ' indexes 0 and 1 below always exist. The padding is added to the caller's settings
            ' object, is not drawn (chkDraw "0"), and is white with an ARD- prefix.
            Dim newC As New clsContourSpecification
            newC.chkDraw = "0"
            newC.layerPrefix = "ARD-"
            makeWhite(newC.colour)
            dtmLabelSettings.contourSpecification.Add(newC)
        Next
        'ensure contour values set to default values
        If dtmLabelSettings.contourSpecification(0).value < smcontnum Then dtmLabelSettings.contourSpecification(0).value = 1
        ' Normalises the intervals. A major value below smcontnum becomes 1. A minor value below
        ' smcontnum takes the major value, and a minor value above the major is lowered to it. For
        ' example, major 5 with minor 0 and major 5 with minor 10 both end with minor 5, so the
        ' minor interval never exceeds the major one.
        If dtmLabelSettings.contourSpecification(1).value < smcontnum Then dtmLabelSettings.contourSpecification(1).value = dtmLabelSettings.contourSpecification(0).value
        If dtmLabelSettings.contourSpecification(1).value > dtmLabelSettings.contourSpecification(0).value Then dtmLabelSettings.contourSpecification(1).value = dtmLabelSettings.contourSpecification(0).value

        'now set Majr contour etc
        SD.majorColour = New EntityColor(dtmLabelSettings.contourSpecification(0).colour.red, dtmLabelSettings.contourSpecification(0).colour.green, dtmLabelSettings.contourSpecification(0).colour.blue)
        ' Colours come from each specification's RGB. The user colour is only set when a third
        ' specification exists; otherwise the new subdivider keeps its own default.
        SD.minorColour = New EntityColor(dtmLabelSettings.contourSpecification(1).colour.red, dtmLabelSettings.contourSpecification(1).colour.green, dtmLabelSettings.contourSpecification(1).colour.blue)
        If dtmLabelSettings.contourSpecification.Count >= 3 Then SD.userColour = New EntityColor(dtmLabelSettings.contourSpecification(2).colour.red, dtmLabelSettings.contourSpecification(2).colour.green, dtmLabelSettings.contourSpecification(2).colour.blue)
        Dim majorName As Boolean
        ' The add-name flag is read here, but the layer given to the subdivider is the shared
        ' majorcontID, not one built from this specification's prefix or suffix.
        With dtmLabelSettings.contourSpecification(0)
            If .chkAddName = "1" Then
                majorName = True
            Else
                majorName = False
            End If
            SD.majorLayer = majorcontID
        End With
        Dim minorName As Boolean
        With dtmLabelSettings.contourSpecification(1)
            If .chkAddName = "1" Then
                minorName = True
            Else
                minorName = False
            End If
            SD.minorLayer = minorcontID
        End With
        ' The third specification is optional and covers user contours. Its layer and colour are
        ' assigned only when it is present.
        If dtmLabelSettings.contourSpecification.Count >= 3 Then
            With dtmLabelSettings.contourSpecification(2)
                If .chkAddName = "1" Then
                    minorName = True
                Else
                    minorName = False
                End If
                SD.userLayer = usercontID
            End With
        End If

        'if overuling - lookup with key
        If overRuleDrawContours = True Then
            ' The triangle walk runs only under overRuleDrawContours. Without it, the method ends
            ' after the setup above.
            For i As Integer = 1 To NumTri
                'cycle around for all triangles
                If deletedINT(i) > 0 Then
                    ' Deleted triangles carry a positive deletedINT and are dropped before the
                    ' visibility test.
                    Continue For
                End If
                If triangleIsVisible(i) Then
                    ' Cleared for each triangle so that computeHighLow recalculates the extremes
                    ' from the new corners instead of reusing those from the previous triangle.
                    SD.highLowCalculated = False
                    'establish lowest level
                    If valueSet(dtmLabelSettings.txtLowContLevel, highC) Then
                        ' valueSet fills highC when the text holds a value. Otherwise the bound
                        ' becomes ±1.0E+30, which leaves the contour range open on that side.
                        SD.lowestContour = highC
                    Else
                        SD.lowestContour = -1.0E+30
                    End If
                    'establish highest level
                    If valueSet(dtmLabelSettings.txtHighContLevel, highC) Then
                        SD.highestContour = highC
                    Else
                        SD.highestContour = 1.0E+30
                    End If
                    For j As Integer = 1 To 3
                        ' A vertex height below -9999999 marks a removed point. The GoTo jumps to
                        ' the loop's Next before any cuts are computed, and any corners already
                        ' copied are overwritten by the next triangle.
                        If z(v(j, i)) < -9999999.0# Then GoTo nextTriangle 'ignoring triangles with deleted vertices
                        SD.pts(j).x = x(v(j, i))
                        SD.pts(j).y = y(v(j, i))
                        SD.pts(j).z = z(v(j, i))
                    Next
                    'create cuts data structure
                    SD.computeHighLow()
                    ' Order matters: computeHighLow must run on the loaded corners before
                    ' computeCutsContours builds the cuts, and the following call reads those
                    ' cuts.
                    SD.computeCutsContours(dtmLabelSettings, surfaceName)
                    ' The same three lists are passed for every triangle, so together they hold
                    ' the result for the whole visible surface.
                    SD.AJEBdrawCuts(pointListMajor, pointListMinor, pointListUser)
                End If
nextTriangle:
            Next
        End If

    End Sub

#Region "Drawing fast contours"
    ''' <summary>
    ''' Draws the fast contours of every visible, undeleted triangle straight into the WorldDraw
    ''' through drawCuts with the Mline br. Settings are padded and normalised exactly as in
    ''' AJEBreturnFastContours.
    ''' </summary>
    Public Sub drawFastContoursOverRule(wd As WorldDraw, br As Mline, surfaceName As String, dtmLabelSettings As clsDTMLabelling)
        Dim highC As Double
        Dim SD As New clsSubdivideTriangle
        'setup contour objects
        For i = 1 To 2 - dtmLabelSettings.contourSpecification.Count
            ' Same padding as above: it guarantees that entries 0 and 1 exist by adding undrawn
            ' white ARD- entries to the caller's settings.
            Dim newC As New clsContourSpecification
            newC.chkDraw = "0"
            newC.layerPrefix = "ARD-"
            makeWhite(newC.colour)
            dtmLabelSettings.contourSpecification.Add(newC)
        Next
        'ensure contour values set to default values
        If dtmLabelSettings.contourSpecification(0).value < smcontnum Then dtmLabelSettings.contourSpecification(0).value = 1
        ' Same normalisation: major falls back to 1 below smcontnum, and minor takes the major
        ' value when it is below smcontnum or above the major value.
        If dtmLabelSettings.contourSpecification(1).value < smcontnum Then dtmLabelSettings.contourSpecification(1).value = dtmLabelSettings.contourSpecification(0).value
        If dtmLabelSettings.contourSpecification(1).value > dtmLabelSettings.contourSpecification(0).value Then dtmLabelSettings.contourSpecification(1).value = dtmLabelSettings.contourSpecification(0).value

        'now set Majr contour etc
        SD.majorColour = New EntityColor(dtmLabelSettings.contourSpecification(0).colour.red, dtmLabelSettings.contourSpecification(0).colour.green, dtmLabelSettings.contourSpecification(0).colour.blue)
        SD.minorColour = New EntityColor(dtmLabelSettings.contourSpecification(1).colour.red, dtmLabelSettings.contourSpecification(1).colour.green, dtmLabelSettings.contourSpecification(1).colour.blue)
        If dtmLabelSettings.contourSpecification.Count >= 3 Then SD.userColour = New EntityColor(dtmLabelSettings.contourSpecification(2).colour.red, dtmLabelSettings.contourSpecification(2).colour.green, dtmLabelSettings.contourSpecification(2).colour.blue)
        Dim majorName As Boolean
        Dim layerName As String
        With dtmLabelSettings.contourSpecification(0)
            If .chkAddName = "1" Then
                majorName = True
            Else
                majorName = False
            End If
            layerName = DTMLayerNameMaker(surfaceName, .layerPrefix, .layerSuffix, majorName)
            SD.majorLayer = majorcontID
        End With
        Dim minorName As Boolean
        With dtmLabelSettings.contourSpecification(1)
            If .chkAddName = "1" Then
                minorName = True
            Else
                minorName = False
            End If
            layerName = DTMLayerNameMaker(surfaceName, .layerPrefix, .layerSuffix, minorName)
            SD.minorLayer = minorcontID
        End With
        If dtmLabelSettings.contourSpecification.Count >= 3 Then
            With dtmLabelSettings.contourSpecification(2)
                If .chkAddName = "1" Then
                    minorName = True
                Else
                    minorName = False
                End If
                layerName = DTMLayerNameMaker(surfaceName, .layerPrefix, .layerSuffix, minorName)
                SD.userLayer = usercontID
            End With
        End If

        'if overuling - lookup with key
        If overRuleDrawContours = True Then
            ' Counts cut segments across all triangles for the optional drawing log.
            Dim lineCount As Integer = 0
            For i As Integer = 1 To NumTri
                'cycle around for all triangles
                If deletedINT(i) > 0 Then
                    Continue For
                End If
                If triangleIsVisible(i) Then
                    SD.highLowCalculated = False
                    'establish lowest level
                    If valueSet(dtmLabelSettings.txtLowContLevel, highC) Then
                        SD.lowestContour = highC
                    Else
                        SD.lowestContour = -1.0E+30
                    End If
                    'establish highest level
                    If valueSet(dtmLabelSettings.txtHighContLevel, highC) Then
                        SD.highestContour = highC
                    Else
                        SD.highestContour = 1.0E+30
                    End If
                    For j As Integer = 1 To 3
                        If z(v(j, i)) < -9999999.0# Then GoTo nextTriangle 'ignoring triangles with deleted vertices
                        SD.pts(j).x = x(v(j, i))
                        SD.pts(j).y = y(v(j, i))
                        SD.pts(j).z = z(v(j, i))
                    Next
                    'create cuts data structure
                    SD.computeHighLow()
                    SD.computeCutsContours(dtmLabelSettings, surfaceName)
                    ' SD.cuts holds only the current triangle's cuts after computeCutsContours, so
                    ' its Count is added before they are drawn.
                    lineCount += SD.cuts.Count
                    SD.drawCuts(wd, br, dtmLabelSettings)
                End If
nextTriangle:
            Next
            ' Logged only when createLogForDrawing is set. The message reports the total number of
            ' cuts across the surface.
            If createLogForDrawing Then drawingLog.Add("Contour lines added " & lineCount)
        End If

    End Sub
#End Region

#End Region

#Region "Labelling Deeper Triangle Drawing"
    ''' <summary>
    ''' Immediate-mode height shading: splits each visible triangle into pieces at the shading break
    ''' heights and fills each piece with the colour whose range contains its average height.
    ''' </summary>
    Sub drawHeightShading(wd As WorldDraw, br As Mline, dtmLabelSettings As clsDTMLabelling)
        Dim hsName As String, highC As Double(), I As Integer, SD As clsSubdivideTriangle, LL As List(Of Double), hskey As String, hsCol As EntityColor, p3dc As Point3dCollection
        LL = New List(Of Double)
        ' With no break heights there is nothing to shade, so the method leaves before building
        ' any tables.
        If dtmLabelSettings.INPUTheightShading.Count = 0 Then Exit Sub

        Dim colourTable As New clsColourCollectionTable
        ' The colour table is built from the same strings that supply the break heights, so every
        ' band has a colour lookup.
        colourTable.breakColourTable(dtmLabelSettings.INPUTheightShading)
        I = 1
        ReDim highC(dtmLabelSettings.INPUTheightShading.Count)
        Dim rangeData As New clsDTMColourValue

        ' The break list starts with 1.0E+30 as an upper sentinel and then receives each string's
        ' value. It is sorted and reversed into descending order, so values 10, 20 and 5 give
        ' highC = 1.0E+30, 20, 10, 5. ToArray replaces the ReDim array, so highC holds one more
        ' entry than there are strings.
        LL.Add(1.0E+30)
        For Each hs As String In dtmLabelSettings.INPUTheightShading
            rangeData.breakString(hs)
            I = I + 1
            LL.Add(rangeData.value)
        Next
        LL.Sort()
        LL.Reverse()
        highC = LL.ToArray
        ' Fill mode is set once so that every Polygon call below is drawn as a filled area rather
        ' than an outline.
        wd.SubEntityTraits.FillType = Teigha.GraphicsInterface.FillType.FillAlways

        For I = 1 To NumTri
            'cycle around for all triangles
            If deletedINT(I) > 0 Then Continue For
            If triangleIsVisible(I) Then
                ' A fresh subdivider is made for each triangle, unlike in the contour routines, so
                ' no cut state carries over between triangles.
                SD = New clsSubdivideTriangle
                SD.highLowCalculated = False
                For j As Integer = 1 To 3
                    SD.pts(j).x = x(v(j, I))
                    SD.pts(j).y = y(v(j, I))
                    SD.pts(j).z = z(v(j, I))
                Next
                'create cuts data structure
                SD.computeHighLow()
                Dim triCollection As New List(Of clsTriangle)
                ' computeCutsHeightShading uses the descending breaks to fill triCollection with
                ' the sub-triangles of this triangle.
                SD.computeCutsHeightShading(highC, triCollection)
                If triCollection.Count > 0 Then
                    For Each tri As clsTriangle In triCollection
                        Dim ht As Double = tri.averageHt
                        ' findColour returns False when the average height falls in no range, and
                        ' such pieces are left undrawn. On success it also yields the colour and
                        ' the range key.
                        If colourTable.findColour(ht, hsCol, hskey) Then
                            p3dc = New Point3dCollection
                            p3dc.Add(New Point3d(tri.p1.x, tri.p1.y, tri.p1.z))
                            p3dc.Add(New Point3d(tri.p2.x, tri.p2.y, tri.p2.z))
                            p3dc.Add(New Point3d(tri.P3.x, tri.P3.y, tri.P3.z))
                            ' Repeating the first corner closes the outline.
                            p3dc.Add(New Point3d(tri.p1.x, tri.p1.y, tri.p1.z))
                            ' The colour trait applies to geometry drawn after it, so it is set
                            ' before each Polygon.
                            wd.SubEntityTraits.TrueColor = hsCol
                            wd.Geometry.Polygon(p3dc)
                        End If
                    Next
                End If

            End If
        Next
    End Sub
#End Region

#Region "Drawing new approach"
    'New GL drawing approach
    Public Sub drawSurfaceEntities(dtmLabelSettings As clsDTMLabelling, surfaceName As String, drawHS As Boolean, drawDir As Boolean, drawSlope As Boolean, drawSlopeArrow As Boolean, forceUpdate As Boolean)

        Dim pt1, pt2, pt3 As Point3d, i1, i2, i3 As Integer, numAllowed As Integer,
            drawTriangle As Boolean
        ' numAllowed becomes 1000 when the defaults ask to show all triangles, and 0 otherwise. If
        ' reading zdat.myDefaults throws, the exception is swallowed and numAllowed stays 0.
        Try
            If (zdat.myDefaults.chkShowAllTriangles = "1") Then
                numAllowed = 1000
            Else
                numAllowed = 0
            End If
        Catch ex As Exception
            'do nothing
        End Try

        If overRuleDrawTriangles Then
            ' colour properties
            Dim groupColor As EntityColor = New EntityColor(CByte(dtmLabelSettings.importCOlour.red),
                                                                CByte(dtmLabelSettings.importCOlour.green),
                                                                CByte(dtmLabelSettings.importCOlour.blue))
            ' drawing direction (normal)
            Dim visibleDir As Vector3d = New Vector3d(0, 0, 1)

            Dim normal As Vector3d = New Vector3d(1, 1, 0)

            For I = 1 To -1
                If deletedINT(I) > numAllowed Then Continue For
                drawTriangle = False
                If triangleIsVisible(I) Or numAllowed = 1000 Then drawTriangle = True
                If drawTriangle Then
                    'draw all the triangles inside the contour only
                    'recover points
                    i1 = v(1, I)
                    i2 = v(2, I)
                    i3 = v(3, I)
                    pt1 = New Point3d(x(i1), y(i1), z(i1))
                    pt2 = New Point3d(x(i2), y(i2), z(i2))
                    pt3 = New Point3d(x(i3), y(i3), z(i3))
                End If
            Next 'next triangle
        End If

        ' Each cached output runs only when both its overRule flag and its matching argument are
        ' True. forceUpdate is passed through so each routine can redraw on its own.
        If overRuleSlopeShading Then
            If drawSlope Then drawSlopeShading(dtmLabelSettings, surfaceName, forceUpdate)
        End If
        If overRuleDirectionSHading Then
            If drawDir Then drawDirectionSHading(dtmLabelSettings, surfaceName, forceUpdate)
        End If
        If overRuleDirectionArrow Then
            If drawSlopeArrow Then drawDirectionArrows(dtmLabelSettings, surfaceName, forceUpdate)
        End If
        If overRuleHeightShading Then
            ' The three-argument overload called here is the cached height shading, not the
            ' WorldDraw version.
            If drawHS Then drawHeightShading(dtmLabelSettings, surfaceName, forceUpdate)
        End If
    End Sub

    ''' <summary>
    ''' Colours each visible triangle by its slope percentage as a solid on a per-range layer, then
    ''' creates those layers and hands the solids to the cache.
    ''' </summary>
    Sub drawSlopeShading(dtmLabelSettings As clsDTMLabelling, surfaceName As String, forceUpdate As Boolean)

        Dim i1, i2, i3 As Integer, shadingColour As New EntityColor(255, 255, 0), pt1, pt2, pt3 As Point3d
        ' An empty slope table produces no output and leaves the cache unchanged.
        If dtmLabelSettings.slopeShading.Count = 0 Then Exit Sub

        Dim pointCollectionSolid As Point3dCollection, colourTable As New clsColourCollectionTable, sCol As EntityColor,
            slopeValue As Double, hskey As String, solidObj2 As clsAutocadSolid, myObjectCollection As New clsMyObjectCollection
        colourTable.breakColourTable(dtmLabelSettings.slopeShading)

        ' Flagged because this collection carries solids only.
        myObjectCollection.updateSolids = True

        Dim layerColourDic As New Dictionary(Of String, clsEntityLayerColour)
        For I = 1 To NumTri
            'cycle around for all triangles
            If deletedINT(I) > 0 Then Continue For
            If triangleIsVisible(I) Then

                'recover points
                i1 = v(1, I)
                i2 = v(2, I)
                i3 = v(3, I)
                'establish average slope
                triangleSlope(I, slopeValue)
                'get slope as a percent
                slopeValue *= 100.0#
                'get slope colour
                If colourTable.findColour(slopeValue, sCol, hskey) Then
                    'now draw the triangle
                    solidObj2 = New clsAutocadSolid
                    ' slopeValue came from triangleSlope and was scaled by 100, so a slope of 0.05
                    ' looks up 5. Only triangles whose percentage falls in a range get a solid.
                    solidObj2.colourbyLayer = True
                    solidObj2.p1 = New clsXyzPoint(x(i1), y(i1), z(i1))
                    solidObj2.p2 = New clsXyzPoint(x(i2), y(i2), z(i2))
                    solidObj2.p3 = New clsXyzPoint(x(i3), y(i3), z(i3))
                    ' A solid takes four corners, so the first is repeated to form a triangle.
                    solidObj2.p4 = New clsXyzPoint(x(i1), y(i1), z(i1))
                    ' The range RGB is stored on the solid together with colourbyLayer, which ties
                    ' its display to the range layer created after the loop.
                    solidObj2.colour.red = sCol.Red
                    solidObj2.colour.blue = sCol.Blue
                    solidObj2.colour.green = sCol.Green
                    myObjectCollection.solids.Add(solidObj2)
                    'prefix by CSDSLOPE
                    hskey = "CSDSLOPE-" & surfaceName & "-" & hskey
                    ' findColour returns the range key in hskey, and it is prefixed with the
                    ' output type and surface so that layers from different surfaces and outputs
                    ' stay apart. For surface S and key k the layer is CSDSLOPE-S-k.
                    solidObj2.solidLayer = hskey
                End If
            End If
        Next
        Dim listOfLayers As List(Of clsEntityLayerColour)
        listOfLayers = colourTable.returnRangeStrings
        ' A layer is made for every range in the colour table, not only the ranges used. Each uses
        ' the same name pattern as the solids, the range colour and a continuous linetype.
        For Each ob As clsEntityLayerColour In listOfLayers

            hskey = "CSDSLOPE-" & surfaceName & "-" & ob.layerString
            addLayer(hskey)
            Dim theCol As modStructFromRoads.myColourRec
            theCol.red = ob.colour.Red
            theCol.blue = ob.colour.Blue
            theCol.green = ob.colour.Green
            With zdat.myLayers
                .createLayer(hskey, theCol, "Continuous", 0)
            End With
        Next

        ' The cache key joins prefix and surface with a bar, for example CSDSLOPE|S, so each
        ' surface's slope solids are stored separately.
        Dim cName As String = "CSDSLOPE|" & surfaceName
        zdat.myCache.addEntities(cName, False, 0, myObjectCollection)
        ' Without forceUpdate, the cached entities wait for a later redraw. With it, the update
        ' flag is set before updateDrawing so the redraw picks them up.
        If forceUpdate Then
            SetUpdateFlag()
            updateDrawing()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as drawSlopeShading, but each triangle is coloured by the direction it faces, with
    ''' CSDDRN layers and a CSDDRN cache key.
    ''' </summary>
    Sub drawDirectionSHading(dtmLabelSettings As clsDTMLabelling, surfaceName As String, forceUpdate As Boolean)

        Dim i1, i2, i3 As Integer, shadingColour As New EntityColor(255, 255, 0), pt1, pt2, pt3 As Point3d
        If dtmLabelSettings.directionShading.Count = 0 Then Exit Sub

        Dim pointCollectionSolid As Point3dCollection, colourTable As New clsColourCollectionTable, sCol As EntityColor,
            slopeValue As Double, hskey As String, solidObj2 As clsAutocadSolid, myObjectCollection As New clsMyObjectCollection
        colourTable.breakColourTable(dtmLabelSettings.directionShading)

        myObjectCollection.updateSolids = True

        Dim layerColourDic As New Dictionary(Of String, clsEntityLayerColour)
        For I = 1 To NumTri
            'cycle around for all triangles
            If deletedINT(I) > 0 Then Continue For
            If triangleIsVisible(I) Then

                'recover points
                i1 = v(1, I)
                i2 = v(2, I)
                i3 = v(3, I)
                'establish direction
                triangleDirection(I, slopeValue)
                'convert slopeValue Direction
                Dim rad As Single = slopeValue : Dim deg As Single = fRadToDecDeg(rad) : slopeValue = rad : slopeValue = deg

                'get slope colour
                If colourTable.findColour(slopeValue, sCol, hskey) Then
                    'now draw the triangle
                    solidObj2 = New clsAutocadSolid
                    ' triangleDirection gives radians. The value passes through Single variables
                    ' and fRadToDecDeg, and slopeValue ends up holding the degree value, so
                    ' direction ranges are looked up in degrees. For example, 1.5708 looks up
                    ' about 90.
                    solidObj2.colourbyLayer = True
                    solidObj2.p1 = New clsXyzPoint(x(i1), y(i1), z(i1))
                    solidObj2.p2 = New clsXyzPoint(x(i2), y(i2), z(i2))
                    solidObj2.p3 = New clsXyzPoint(x(i3), y(i3), z(i3))
                    solidObj2.p4 = New clsXyzPoint(x(i1), y(i1), z(i1))
                    solidObj2.colour.red = sCol.Red
                    solidObj2.colour.blue = sCol.Blue
                    solidObj2.colour.green = sCol.Green
                    myObjectCollection.solids.Add(solidObj2)
                    'prefix by CSDDRN
                    hskey = "CSDDRN-" & surfaceName & "-" & hskey
                    ' Layer names follow CSDDRN-surface-key, matching the layers created after the
                    ' loop.
                    solidObj2.solidLayer = hskey
                End If
            End If
        Next
        Dim listOfLayers As List(Of clsEntityLayerColour)
        listOfLayers = colourTable.returnRangeStrings
        ' One layer is made per direction range, whether or not any triangle used it.
        For Each ob As clsEntityLayerColour In listOfLayers

            hskey = "CSDDRN-" & surfaceName & "-" & ob.layerString
            addLayer(hskey)
            Dim theCol As modStructFromRoads.myColourRec
            theCol.red = ob.colour.Red
            theCol.blue = ob.colour.Blue
            theCol.green = ob.colour.Green
            With zdat.myLayers
                .createLayer(hskey, theCol, "Continuous", 0)
            End With
        Next

        ' Cached under CSDDRN|surface, separately from slope shading.
        Dim cName As String = "CSDDRN|" & surfaceName
        zdat.myCache.addEntities(cName, False, 0, myObjectCollection)
        If forceUpdate Then
            SetUpdateFlag()
            updateDrawing()
        End If
    End Sub
    ''' <summary>
    ''' Places one arrow per visible triangle whose slope percentage has a colour range. The arrow
    ''' is centred on the triangle's incircle, points along triangleDirection, is built from three
    ''' lines on a CSDAR layer, and lies at z 0.
    ''' </summary>
    Sub drawDirectionArrows(dtmLabelSettings As clsDTMLabelling, surfaceName As String, forceUpdate As Boolean)

        Dim i1, i2, i3 As Integer, shadingColour As New EntityColor(255, 255, 0), pt1, pt2, pt3 As Point3d
        If dtmLabelSettings.slopeArrow.Count = 0 Then Exit Sub

        Dim pointCollectionSolid As Point3dCollection, colourTable As New clsColourCollectionTable, sCol As EntityColor,
            slopeValue As Double, hskey As String, hypot As Double
        Dim arrowPt1, arrowPt2, arrowPt3 As Point3d, arrowX, arrowY, tipX, tipY As Double, headLength As Double,
            headX, headY As Double, slopeDir As Double

        ' Arrow colours and layers are keyed by slope percentage, as in slope shading. Direction
        ' only sets the rotation.
        colourTable.breakColourTable(dtmLabelSettings.slopeArrow)

        'maximum length
        Dim lng As Double = dtmLabelSettings.txtDMaximumArrowLength
        ' A maximum below smcontnum is treated as unset, and 100000 is used instead.
        If lng < smcontnum Then lng = 100000

        'minimum length
        Dim minLng As Double = dtmLabelSettings.txtDMinimumArrowLength
        ' A negative minimum is treated as no minimum.
        If minLng < 0 Then minLng = 0

        'length as a % of incircle
        Dim lngPercent As Double = dtmLabelSettings.txtDArrowPercentage / 100
        ' The percentage is entered on a 0 to 100 scale and divided by 100. Values outside 0.1 to
        ' 100 percent fall back to 85 percent of the incircle diameter.
        If lngPercent < 0.001 Or lngPercent > 1.0# Then lngPercent = 0.85

        'arrow head angle
        Dim headAngle As Double = Val(dtmLabelSettings.txtDTipAngle)
        ' The tip angle is in degrees and accepted from 1 to 90, otherwise 30 is used. An angle of
        ' 30 degrees becomes about 0.5236 radians.
        If headAngle < 1.0# Or headAngle > 90.0# Then headAngle = 30
        Dim headAngleinRadians As Double = headAngle / 180 * gPI

        'arrow head length as % of length
        Dim headLengthPercent As Double = dtmLabelSettings.txtDTipAsPercentOfLength / 100
        ' The head length share is accepted from 0.1 to 30 percent of the arrow length, otherwise
        ' 15 percent is used.
        If headLengthPercent < 0.001 Or headLengthPercent > 0.3 Then headLengthPercent = 0.15

        Dim radius, arrowLength As Double
        Dim myObjectCollection As New clsMyObjectCollection
        ' This collection carries lines only.
        myObjectCollection.updateLines = True

        Dim layerColourDic As New Dictionary(Of String, clsEntityLayerColour)
        For I = 1 To NumTri
            'cycle around for all triangles
            If deletedINT(I) > 0 Then Continue For
            If triangleIsVisible(I) Then

                'establish average slope
                triangleSlope(I, slopeValue)

                'get slope as a percent
                slopeValue *= 100.0#
                'get slope colour
                If colourTable.findColour(slopeValue, sCol, hskey) Then
                    ' findIncircle gives the centre and radius. Triangles for which it returns
                    ' False get no arrow.
                    If findIncircle(I, arrowX, arrowY, radius) Then
                        hskey = "CSDAR-" & surfaceName & "-" & hskey
                        'find rotation
                        triangleDirection(I, slopeDir)
                        'find arrow length
                        arrowLength = 2.0# * radius * lngPercent
                        'apply maximum length constraint
                        If arrowLength < minLng Then arrowLength = minLng
                        ' The minimum is applied first and the maximum last, so the maximum wins
                        ' when they conflict. A radius of 2 with 0.85 gives 3.4, and with a
                        ' maximum of 3 the arrow becomes 3.
                        If arrowLength > lng Then arrowLength = lng

                        ' get tail of arrow position
                        sPBBandD(arrowX, arrowY, slopeDir - gPI, arrowLength * 0.5, headX, headY)
                        ' get tip of arrow position
                        sPBBandD(arrowX, arrowY, slopeDir, arrowLength * 0.5, tipX, tipY)

                        ' now create arrow shaft
                        arrowPt1 = New Point3d(tipX, tipY, 0)
                        ' The tail lies half a length along slopeDir - gPI and the tip half a
                        ' length along slopeDir, so the shaft is centred on the incircle centre.
                        ' arrowPt1 is the tip.
                        arrowPt2 = New Point3d(headX, headY, 0)

                        ' The shaft runs from tip to tail in plan only; the line takes x and y and
                        ' no z.
                        Dim testLine As New clsAutocadLine(arrowPt1.X, arrowPt1.Y, arrowPt2.X, arrowPt2.Y)
                        testLine.lineLayer = hskey
                        myObjectCollection.lines.Add(testLine)
                        'now draw pointed head
                        ' calculate lateral distances
                        headLength = arrowLength * headLengthPercent
                        ' Both barbs start at the tip and use the same call as the shaft, with a
                        ' negative length and slopeDir turned by the head angle. Their length is
                        ' arrowLength × headLengthPercent, for example 3.4 × 0.15 = 0.51.
                        sPBBandD(tipX, tipY, slopeDir + headAngleinRadians, -headLength, headX, headY)

                        ' now create first side of arrow head
                        arrowPt2 = New Point3d(headX, headY, 0)
                        testLine = New clsAutocadLine(arrowPt1.X, arrowPt1.Y, arrowPt2.X, arrowPt2.Y)
                        testLine.lineLayer = hskey
                        myObjectCollection.lines.Add(testLine)

                        ' The second barb mirrors the first, with the head angle subtracted
                        ' instead of added.
                        sPBBandD(tipX, tipY, slopeDir - headAngleinRadians, -headLength, headX, headY)

                        ' now create second side of arrow head
                        arrowPt2 = New Point3d(headX, headY, 0)
                        testLine = New clsAutocadLine(arrowPt1.X, arrowPt1.Y, arrowPt2.X, arrowPt2.Y)
                        testLine.lineLayer = hskey
                        myObjectCollection.lines.Add(testLine)
                    End If
                End If
            End If
        Next
        Dim listOfLayers As List(Of clsEntityLayerColour)
        listOfLayers = colourTable.returnRangeStrings
        For Each ob As clsEntityLayerColour In listOfLayers
            ' Layers follow CSDAR-surface-key, one per slope range, matching the lines' layers.
            hskey = "CSDAR-" & surfaceName & "-" & ob.layerString
            addLayer(hskey)
            Dim theCol As modStructFromRoads.myColourRec
            theCol.red = ob.colour.Red
            theCol.blue = ob.colour.Blue
            theCol.green = ob.colour.Green
            With zdat.myLayers
                .createLayer(hskey, theCol, "Continuous", 0)
            End With
        Next
        ' Cached under CSDAR|surface.
        Dim cName As String = "CSDAR|" & surfaceName
        zdat.myCache.addEntities(cName, False, 0, myObjectCollection)
        If forceUpdate Then
            SetUpdateFlag()
            updateDrawing()
        End If
    End Sub

    ''' <summary>
    ''' Cached height shading: builds the same sentinel-headed, descending break list and splits
    ''' triangles the same way as the WorldDraw version. Each coloured piece becomes a solid on a
    ''' CSDHS layer, then the range layers are created and the collection is cached under
    ''' CSDHS|surface.
    ''' </summary>
    Sub drawHeightShading(dtmLabelSettings As clsDTMLabelling, surfaceName As String, forceUpdate As Boolean)
        Dim hsName As String, highC As Double(), I As Integer, SD As clsSubdivideTriangle, LL As List(Of Double), hskey As String, hsCol As EntityColor, p3dc As Point3dCollection
        LL = New List(Of Double)
        If dtmLabelSettings.INPUTheightShading.Count = 0 Then Exit Sub

        Dim colourTable As New clsColourCollectionTable
        colourTable.breakColourTable(dtmLabelSettings.INPUTheightShading)
        I = 1
        ReDim highC(dtmLabelSettings.INPUTheightShading.Count)
        Dim rangeData As New clsDTMColourValue

        ' 1.0E+30 heads the break list, then the list is sorted and reversed so
        ' computeCutsHeightShading receives the highest break first.
        LL.Add(1.0E+30)
        For Each hs As String In dtmLabelSettings.INPUTheightShading
            rangeData.breakString(hs)
            I = I + 1
            LL.Add(rangeData.value)
        Next
        LL.Sort()
        LL.Reverse()
        highC = LL.ToArray
        Dim myObjectCollection As New clsMyObjectCollection
        myObjectCollection.updateSolids = True

        Dim layerColourDic As New Dictionary(Of String, clsEntityLayerColour)
        For I = 1 To NumTri
            'cycle around for all triangles
            If deletedINT(I) > 0 Then Continue For
            If triangleIsVisible(I) Then

                ' A new subdivider is made per triangle so nothing carries over from the previous
                ' one.
                SD = New clsSubdivideTriangle
                SD.highLowCalculated = False
                For j As Integer = 1 To 3
                    SD.pts(j).x = x(v(j, I))
                    SD.pts(j).y = y(v(j, I))
                    SD.pts(j).z = z(v(j, I))
                Next
                'create cuts data structure
                SD.computeHighLow()
                Dim triCollection As New List(Of clsTriangle)
                SD.computeCutsHeightShading(highC, triCollection)
                If triCollection.Count > 0 Then
                    For Each tri As clsTriangle In triCollection
                        Dim ht As Double = tri.averageHt
                        ' Pieces whose average height lies in no range are skipped.
                        If colourTable.findColour(ht, hsCol, hskey) Then
                            Dim solidObj As New clsAutocadSolid
                            solidObj.p1 = tri.p1
                            solidObj.p2 = tri.p2
                            solidObj.p3 = tri.P3
                            solidObj.p4 = tri.P3
                            solidObj.colourbyLayer = True
                            solidObj.colour.red = hsCol.Red
                            solidObj.colour.blue = hsCol.Blue
                            solidObj.colour.green = hsCol.Green
                            myObjectCollection.solids.Add(solidObj)
                            'prefix by CSDHS
                            hskey = "CSDHS-" & surfaceName & "-" & hskey
                            ' Layer CSDHS-surface-key matches the layers created after the loop.
                            solidObj.solidLayer = hskey
                        End If
                    Next
                End If
            End If
        Next
        Dim listOfLayers As List(Of clsEntityLayerColour)
        listOfLayers = colourTable.returnRangeStrings
        ' One layer is made for every height range, with its colour and a continuous linetype.
        For Each ob As clsEntityLayerColour In listOfLayers
            hskey = "CSDHS-" & surfaceName & "-" & ob.layerString
            addLayer(hskey)
            Dim theCol As modStructFromRoads.myColourRec
            theCol.red = ob.colour.Red
            theCol.blue = ob.colour.Blue
            theCol.green = ob.colour.Green
            With zdat.myLayers
                .createLayer(hskey, theCol, "Continuous", 0)
            End With
        Next
        Dim cName As String = "CSDHS|" & surfaceName
        zdat.myCache.addEntities(cName, False, 0, myObjectCollection)
        ' forceUpdate triggers an immediate redraw; otherwise the cached solids wait for a later
        ' one.
        If forceUpdate Then
            SetUpdateFlag()
            updateDrawing()
        End If
    End Sub
#End Region


End Class
