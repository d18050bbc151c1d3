' Builds contour polylines and elevation labels for a named triangulated surface, and reads
' boundary polylines from drawing layers to work out which regions are visible. The two contour
' routines follow the same path. They look up the surface, run computeTriangleMaxMin, limit the
' triangles to a level range and build the list of contour values. They then trace each value into
' a major, minor or user polyline list, give each list a layer, and pass the results to
' zdat.myCache under IDs from garsaTor before asking clsACW to redraw. addContourLabels runs once
' per polyline and appends to a shared MText list that stops growing at 4000 items. findBoundaries
' fills a clsDTMBOundary1 from selected polylines, and orderboundaries with nextArea numbers those
' boundaries and sets their visibility from how deeply they are nested.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Math
Imports Teigha.Runtime
Imports Bricscad.EditorInput
Imports Teigha.Geometry
Imports ardAssemblyOne.brivaRix
Imports devDept.Eyeshot.Entities
Imports ardAssemblyOne.ardSubs100

Partial Public Class clsMySurfaces
    ''' <summary>
    ''' Traces the contours of one surface and always sends three MText label groups (minor, major,
    ''' user) to the cache, each empty when its type has no contours. Contours are traced only when
    ''' dtmLabels.contourLabelsNeeded is set. omitXData replaces every cache ID with a new GUID, and
    ''' exploding puts "X" in front of the label IDs.
    ''' </summary>
    Public Sub revisedContourLabelDrawing(ByVal surfaceName As String, omitXData As Boolean, exploding As Boolean)
        Dim surf_no As Integer, dt As clsDelaunay, c0 As clsDTMLabelling
        Dim cHi As Double, clo As Double
        surf_no = findSurface(surfaceName) 'limit output to this surface
        dt = getSurfaceByNo(surf_no)
        If isGUID(surfaceName) Then surfaceName = roadBridge.nameForGradingGUID(surfaceName)
        Dim mTextID As String, cval As Double, c1 As Double, pt As Double
        Dim CAnno As Teigha.DatabaseServices.AnnotationScale

        CAnno = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.Cannoscale

        ' pt is the Scale of the current annotation scale; addContourLabels divides each text size
        ' by it, so a scale of 0.01 turns a size of 0.5 into 50.
        pt = CAnno.Scale
        c0 = SurfaceList(surf_no).dtmLabels
        Dim conMajor100 As New List(Of clsAutocadPolyLine)
        Dim conMinor100 As New List(Of clsAutocadPolyLine)
        Dim conUser100 As New List(Of clsAutocadPolyLine)
        Dim layerName() As String, lname100 As Boolean, j As Integer
        If c0.contourLabelsNeeded Then

            dt.computeTriangleMaxMin(True)
            ' When the text field does not give a number, 10^30 acts as "no upper limit"; the low
            ' limit below uses -10^30 in the same way.
            If Not valueSet(c0.txtHighContLevel, cHi) Then
                cHi = 10 ^ 30
            End If
            If Not valueSet(c0.txtLowContLevel, clo) Then
                clo = -1 * 10 ^ 30
            End If
            ' Both limits at zero count as unset. The range is widened to ±10^30 and both text
            ' fields are cleared, so the stored settings stop holding the zero pair.
            If clo = 0 And cHi = 0 Then
                clo = -10 ^ 30
                cHi = 10 ^ 30
                c0.txtHighContLevel = ""
                c0.txtLowContLevel = ""
            End If
            ' Triangles are limited to the clo..cHi range here, before any contour level is
            ' traced.
            dt.makeTriangleListsForContours(clo, cHi, c0)

            Dim i As Integer
            Dim contourList As List(Of clscontourValueAndSetting)
            ' contourList starts as Nothing and is filled by makeContourList; each entry carries
            ' one level and its type (major, minor or user).
            makeContourList(contourList, c0, dt)
            For Each thisCs As clscontourValueAndSetting In contourList
                cval = thisCs.value
                ' contourLabelling slots 0, 1 and 2 go with major, minor and user. A type whose
                ' chkDraw is not "1" leaves its list empty, which later makes its label group
                ' empty as well.
                Select Case thisCs.setting
                    Case contourType.major
                        If c0.contourLabelling(0).chkDraw = "1" Then dt.computeContoursREVISED(cval, conMajor100)
                    Case contourType.minor
                        If c0.contourLabelling(1).chkDraw = "1" Then dt.computeContoursREVISED(cval, conMinor100)
                    Case contourType.user
                        If c0.contourLabelling(2).chkDraw = "1" Then dt.computeContoursREVISED(cval, conUser100)
                End Select
            Next thisCs
            ' One layer name is built for each type, in the same 0/1/2 order, and the layer is
            ' created with that type's colour and the Continuous linetype. Each polyline list is
            ' then put on its type's layer.
            ReDim layerName(2)
            For i = 0 To 2
                If c0.contourLabelling(i).chkAddName = "1" Then lname100 = True Else lname100 = False

                layerName(i) = DTMLayerNameMaker(surfaceName, c0.contourLabelling(i).layerPrefix, c0.contourLabelling(i).layerSuffix, lname100)
                zdat.myLayers.createLayer(layerName(i), c0.contourLabelling(i).colour, "Continuous", 0, Nothing, True)
            Next i
            For Each pline As clsAutocadPolyLine In conMajor100
                pline.polyLineLayer = layerName(0)
            Next pline
            For Each pline As clsAutocadPolyLine In conMinor100
                pline.polyLineLayer = layerName(1)
            Next pline
            For Each pline As clsAutocadPolyLine In conUser100
                pline.polyLineLayer = layerName(2)
            Next pline
            Dim addedToCache As Boolean = False
            If addedToCache Then
                Dim myList As clsMyObjectCollection
                myList = New clsMyObjectCollection
                mTextID = garsaTor.contourIDMajor(SurfaceList(surf_no).name)
                If omitXData Then mTextID = System.Guid.NewGuid.ToString
                myList.updatePolyLines = True
                myList.polyLines = conMajor100
                zdat.myCache.addEntities(mTextID, False, Teigha.DatabaseServices.LineWeight.LnWt000, myList)

                myList = New clsMyObjectCollection
                mTextID = garsaTor.contourIDMinor(SurfaceList(surf_no).name)
                If omitXData Then mTextID = System.Guid.NewGuid.ToString
                myList.updatePolyLines = True
                myList.polyLines = conMinor100
                zdat.myCache.addEntities(mTextID, False, Teigha.DatabaseServices.LineWeight.LnWt000, myList)

                myList = New clsMyObjectCollection
                mTextID = garsaTor.contourIDUser(SurfaceList(surf_no).name)
                If omitXData Then mTextID = System.Guid.NewGuid.ToString
                myList.updatePolyLines = True
                myList.polyLines = conUser100
                zdat.myCache.addEntities(mTextID, False, Teigha.DatabaseServices.LineWeight.LnWt000, myList)
            End If
        End If


        ' 2. ADD LABELS TO THE REVISED CONTOURS.....
        'first the minor contours...
        If conMinor100.Count > 0 Then
            ' Minor labels come first. The 4000 test here skips the remaining polylines once the
            ' list is full, and addContourLabels repeats the test before each single label.
            Dim myList As New clsMyObjectCollection, mList As List(Of clsAutocadMText)
            myList.updateMtext = True
            mList = New List(Of clsAutocadMText)
            For Each pline As clsAutocadPolyLine In conMinor100
                If mList.Count < 4000 Then
                    addContourLabels(layerName(1), c0, contourType.minor, mList, pline, pt)
                End If
            Next pline
            myList.mText = mList
            ' The ID is built from the surface's stored name rather than the display name. Because
            ' the GUID line comes last, omitXData wins over the "X" prefix.
            mTextID = garsaTor.contourIDLabelsMinor(SurfaceList(surf_no).name)
            If exploding Then mTextID = "X" & mTextID
            If omitXData Then mTextID = System.Guid.NewGuid.ToString
            myList.mText = mList
            zdat.myCache.addEntities(mTextID, False, Teigha.DatabaseServices.LineWeight.LnWt000, myList)
        Else
            ' With no minor contours an empty collection is still sent under the same ID.
            Dim myList As New clsMyObjectCollection, mList As List(Of clsAutocadMText)
            myList.updateMtext = True
            mList = New List(Of clsAutocadMText)
            mTextID = garsaTor.contourIDLabelsMinor(SurfaceList(surf_no).name)
            If exploding Then mTextID = "X" & mTextID
            If omitXData Then mTextID = System.Guid.NewGuid.ToString
            myList.mText = mList
            zdat.myCache.addEntities(mTextID, False, Teigha.DatabaseServices.LineWeight.LnWt000, myList)
        End If

        ' Major labels use layerName(0) and the same 4000-item cap, in a list of their own.
        If conMajor100.Count > 0 Then
            Dim myList As New clsMyObjectCollection, mList As List(Of clsAutocadMText)
            myList.updateMtext = True
            mList = New List(Of clsAutocadMText)
            For Each pline As clsAutocadPolyLine In conMajor100
                If mList.Count < 4000 Then
                    addContourLabels(layerName(0), c0, contourType.major, mList, pline, pt)
                End If
            Next pline
            myList.mText = mList
            mTextID = garsaTor.contourIDLabelsMajor(SurfaceList(surf_no).name)
            If exploding Then mTextID = "X" & mTextID
            If omitXData Then mTextID = System.Guid.NewGuid.ToString
            myList.mText = mList
            zdat.myCache.addEntities(mTextID, False, Teigha.DatabaseServices.LineWeight.LnWt000, myList)
        Else
            ' An empty major label collection is still sent when no major contours exist.
            Dim myList As New clsMyObjectCollection, mList As List(Of clsAutocadMText)
            myList.updateMtext = True
            mList = New List(Of clsAutocadMText)
            mTextID = garsaTor.contourIDLabelsMajor(SurfaceList(surf_no).name)
            If exploding Then mTextID = "X" & mTextID
            If omitXData Then mTextID = System.Guid.NewGuid.ToString
            myList.mText = mList
            zdat.myCache.addEntities(mTextID, False, Teigha.DatabaseServices.LineWeight.LnWt000, myList)
        End If

        ' User-level labels use layerName(2) and their own cap of 4000.
        If conUser100.Count > 0 Then
            Dim myList As New clsMyObjectCollection, mList As List(Of clsAutocadMText)
            myList.updateMtext = True
            mList = New List(Of clsAutocadMText)
            For Each pline As clsAutocadPolyLine In conUser100
                If mList.Count < 4000 Then
                    addContourLabels(layerName(2), c0, contourType.user, mList, pline, pt)
                End If
            Next pline
            myList.mText = mList
            mTextID = garsaTor.contourIDLabelsUser(SurfaceList(surf_no).name)
            If exploding Then mTextID = "X" & mTextID
            If omitXData Then mTextID = System.Guid.NewGuid.ToString
            myList.mText = mList
            zdat.myCache.addEntities(mTextID, False, Teigha.DatabaseServices.LineWeight.LnWt000, myList)
        Else
            ' An empty user label collection is still sent when there are no user contours.
            Dim myList As New clsMyObjectCollection, mList As List(Of clsAutocadMText)
            myList.updateMtext = True
            mList = New List(Of clsAutocadMText)
            mTextID = garsaTor.contourIDLabelsUser(SurfaceList(surf_no).name)
            If exploding Then mTextID = "X" & mTextID
            If omitXData Then mTextID = System.Guid.NewGuid.ToString
            myList.mText = mList
            zdat.myCache.addEntities(mTextID, False, Teigha.DatabaseServices.LineWeight.LnWt000, myList)
        End If

        ' Special contour labels are drawn only when labels were requested, after the three label
        ' groups; both the display name and the stored name are passed.
        If c0.contourLabelsNeeded Then drawSpecContourLabels(surfaceName, SurfaceList(surf_no).name)
        ' The update flag is set before the redraw so the cached entities are taken into the
        ' drawing.
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
    End Sub

    ''' <summary>
    ''' Adds up to three kinds of label for one contour: at its start, at spaced points along it,
    ''' and at its end. Each label is an MText holding the contour's elevation, on labelLayer.
    ''' contourLabelling is indexed by the labelType value, so it must select the same slots (0
    ''' major, 1 minor, 2 user) as revisedContourLabelDrawing.
    ''' </summary>
    Sub addContourLabels(ByVal labelLayer As String, dtmlabelling As clsDTMLabelling, ByVal labelType As contourType, _
            ByVal myMtext As List(Of clsAutocadMText), ByVal line As clsAutocadPolyLine, ByVal drawingScale As Double)
        Dim textStr As String, mdl As Boolean, textAngle As Double
        Dim spacing As Double
        spacing = dtmlabelling.contourLabelling(labelType).spacing
        Dim Style As String = dtmlabelling.contourLabelling(labelType).style
        Dim textNeedsFlipping As Boolean
        Dim textSize As Double
        textSize = dtmlabelling.contourLabelling(labelType).size

        ' A polyline with fewer than two coordinates has no segment to measure, so it gets no
        ' labels.
        If line.coords.Count <= 1 Then Exit Sub
        ' Missing or tiny settings fall back to defaults: spacing below 0.1 becomes 50, size below
        ' 0.001 becomes 0.5, and a blank style becomes "Standard".
        If spacing < 0.1F Then
            spacing = 50
        End If
        If textSize < 0.001 Then
            textSize = 0.5
        End If
        If Trim(Style) = "" Then
            Style = "Standard"
        End If
        ' Size is converted by the annotation scale passed in as drawingScale.
        textSize /= drawingScale
        Dim maxSpotDist As Double, currentDistance As Double, segDistance As Double
        currentDistance = 0.0#
        Dim LS As New clsContourLabelSpacings1
        ' Walks each segment and adds its length to currentDistance, so after the loop this holds
        ' the full length. With points (0,0), (30,0), (30,40), LS.newLine gets start distances 0
        ' and 30, and the total is 70. Spots are gathered only when mid labels are on.
        For i As Integer = 0 To line.coords.Count - 2
            segDistance = myUtility.distance(line.coords(i).X, line.coords(i).Y, line.coords(i + 1).X, line.coords(i + 1).Y)
            If dtmlabelling.contourLabelling(labelType).chkMid = "1" Then
                LS.newLine(line.coords(i).x, line.coords(i).y, _
                            line.coords(i + 1).x, line.coords(i + 1).y, _
                            currentDistance, segDistance, spacing)
            End If
            currentDistance += segDistance
        Next
        Dim closed As Boolean, end1 As Integer
        end1 = line.coords.Count - 1
        ' The contour counts as closed when its first and last points match within 0.001; closed
        ' contours get no start or end label.
        closed = brivaRix.ardSubs100.samePt(line.coords(0).x, line.coords(0).y, line.coords(end1).x, line.coords(end1).y, 0.001)
        ' A contour has one elevation, so the same text serves every label on this polyline.
        textStr = Trim(myUtility.fPbFormat(line.elevation, 10, 3))
        textStr = removeTrailingZero(textStr)
        textStr = removeTrailingDecimal(textStr)
        If Not closed Then
            If dtmlabelling.contourLabelling(labelType).chkSTart = "1" Then
                ' The bearing runs from the first point to the second, and PI / 2 minus that
                ' bearing gives the text angle; a bearing of PI / 2 gives an angle of 0.
                textAngle = myUtility.calcbearing(line.coords(0).x, line.coords(0).y, line.coords(1).x, line.coords(1).y)
                Dim lab As New clsAutocadMText
                ' The cap is checked before adding. Exit Sub also stops the mid and end labels for
                ' this polyline once 4000 labels exist.
                If myMtext.Count >= 4000 Then
                    Exit Sub
                End If
                myMtext.Add(lab)
                With lab
                    .x = line.coords(0).X
                    .y = line.coords(0).y
                    .textStyle = Style
                    .text = textStr

                    .textSize = textSize
                    .textAngle = PI / 2 - textAngle
                    ' planReadableSoAngleChanged receives the angle, and its Boolean result picks
                    ' the attachment: MiddleLeft when True, MiddleRight otherwise.
                    mdl = planReadableSoAngleChanged(.textAngle)
                    .backGroundFill = True
                    If mdl Then
                        .attachmentPoint = Teigha.DatabaseServices.AttachmentPoint.MiddleLeft
                    Else
                        .attachmentPoint = Teigha.DatabaseServices.AttachmentPoint.MiddleRight
                    End If
                    .textHeight = 0.01
                    .textLayer = labelLayer
                End With

            End If
        End If
        ' Mid labels sit at the spots LS collected. maxSpotDist keeps the distance of the last
        ' spot visited, which the end-label test below uses.
        If dtmlabelling.contourLabelling(labelType).chkMid = "1" Then
            For Each spot As clsContourLabelSpacings0 In LS.spots
                maxSpotDist = spot.distance
                ' On a closed contour, spots within 1.2 spacings of the closing point end the
                ' loop. With length 100 and spacing 30, a spot at 75 leaves 25, which is under 36,
                ' so labelling stops there.
                If closed AndAlso currentDistance - spot.distance < 1.2 * spacing Then Exit For
                Dim lab As New clsAutocadMText
                If myMtext.Count >= 4000 Then
                    Exit Sub
                End If
                myMtext.Add(lab)
                With lab
                    .x = spot.x
                    .y = spot.y
                    .textStyle = Style
                    .text = textStr

                    .textSize = textSize
                    .textAngle = PI / 2 - spot.bearing
                    ' The result is not used here, because mid labels are always centred.
                    planReadableSoAngleChanged(.textAngle)
                    .backGroundFill = True
                    .attachmentPoint = Teigha.DatabaseServices.AttachmentPoint.MiddleCenter
                    .textHeight = 0.01
                    .textLayer = labelLayer
                End With
            Next
        End If
        If Not closed Then
            If dtmlabelling.contourLabelling(labelType).chkEnd = "1" Then
                Dim drawit As Boolean = False
                ' With mid labels on, an end label is drawn only if the contour is longer than 1.5
                ' spacings and the last spot lies more than one spacing before the end. With
                ' spacing 50, length 140 and the last spot at 100, the gap is 40, so no end label
                ' is drawn. With no spots, maxSpotDist stays 0.
                If dtmlabelling.contourLabelling(labelType).chkMid = "1" Then
                    If currentDistance > 1.5 * spacing And currentDistance - maxSpotDist > spacing Then
                        drawit = True
                    End If
                Else
                    drawit = True
                End If
                If drawit Then
                    Dim e As Integer
                    e = line.coords.Count - 1
                    ' The bearing runs from the last point back to the one before it, so the end
                    ' label is aligned with the line's direction back from its end.
                    textAngle = myUtility.calcbearing(line.coords(e).x, line.coords(e).y, line.coords(e - 1).x, line.coords(e - 1).y)
                    Dim lab As New clsAutocadMText
                    If myMtext.Count >= 4000 Then
                        Exit Sub
                    End If
                    myMtext.Add(lab)
                    With lab
                        .x = line.coords(e).x
                        .y = line.coords(e).y
                        .textStyle = Style
                        .text = textStr

                        .textSize = textSize
                        .textAngle = PI / 2 - textAngle
                        mdl = planReadableSoAngleChanged(.textAngle)
                        .backGroundFill = True
                        If mdl Then
                            .attachmentPoint = Teigha.DatabaseServices.AttachmentPoint.MiddleLeft
                        Else
                            .attachmentPoint = Teigha.DatabaseServices.AttachmentPoint.MiddleRight
                        End If
                        .textHeight = 0.01
                        .textLayer = labelLayer
                    End With
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws contour lines without labels, as 2D and/or 3D polylines under separate cache IDs.
    ''' Unlike revisedContourLabelDrawing it traces every type whatever chkDraw says, does not treat
    ''' a zero/zero range as unset, takes layers from contourSpecification, and builds IDs from
    ''' surfaceName as passed.
    ''' </summary>
    Public Sub revisedContourDrawingLinesOnly(ByVal surfaceName As String, ByVal savedas2d As Boolean, ByVal saveas3d As Boolean, ByVal omitxdata As Boolean)
        Dim dt As clsDelaunay, surfaceNumber As Integer, thisRec As clsDTMLabelling
        Dim mTextID As String, cval As Double, cLo As Double, cHi As Double
        ' draw contours at enhanced definition......
        surfaceNumber = findSurface(surfaceName)


        dt = getSurfaceByNo(surfaceNumber)
        thisRec = SurfaceList(surfaceNumber).dtmLabels
        Dim conMajor100 As New List(Of clsAutocadPolyLine)
        Dim conMinor100 As New List(Of clsAutocadPolyLine)
        Dim conUser100 As New List(Of clsAutocadPolyLine)
        dt.computeTriangleMaxMin(True)
        ' As in the labelled version, an unset limit becomes ±10^30.
        If Not valueSet(thisRec.txtHighContLevel, cHi) Then
            cHi = 10 ^ 30
        End If
        If Not valueSet(thisRec.txtLowContLevel, cLo) Then
            cLo = -1 * 10 ^ 30
        End If

        dt.makeTriangleListsForContours(cLo, cHi, thisRec)
        Dim contourList As List(Of clscontourValueAndSetting)
        makeContourList(contourList, thisRec, dt)
        For Each thisCs As clscontourValueAndSetting In contourList
            cval = thisCs.value
            Select Case thisCs.setting
                Case contourType.major
                    dt.computeContoursREVISED(cval, conMajor100)
                Case contourType.minor
                    dt.computeContoursREVISED(cval, conMinor100)
                Case contourType.user
                    dt.computeContoursREVISED(cval, conUser100)
            End Select
        Next
        ' All three layers start as "0". Only the first three contourSpecification entries are
        ' read, so with fewer entries the remaining types stay on "0".
        Dim layerName(2) As String, lname100 As Boolean, j As Integer
        layerName(0) = "0"
        layerName(1) = "0"
        layerName(2) = "0"
        j = thisRec.contourSpecification.Count - 1
        If j > 2 Then j = 2
        For i As Integer = 0 To j
            ' A failure here is swallowed. That type keeps "0", or keeps its new name if only
            ' createLayer failed.
            Try
                If thisRec.contourSpecification.Item(i).chkAddName = "1" Then lname100 = True Else lname100 = False

                layerName(i) = DTMLayerNameMaker(surfaceName, thisRec.contourSpecification.Item(i).layerPrefix, thisRec.contourSpecification.Item(i).layerSuffix, lname100)
                zdat.myLayers.createLayer(layerName(i), thisRec.contourSpecification.Item(i).colour, "Continuous", 0, Nothing, True)
            Catch ex As Exception
            End Try
        Next i
        For Each pline As clsAutocadPolyLine In conMajor100
            pline.polyLineLayer = layerName(0)
        Next
        For Each pline As clsAutocadPolyLine In conMinor100
            pline.polyLineLayer = layerName(1)
        Next
        For Each pline As clsAutocadPolyLine In conUser100
            pline.polyLineLayer = layerName(2)
        Next
        ' The 2D and 3D outputs are independent flags, so both, either or neither may be written;
        ' each writes three collections.
        If savedas2d Then
            Dim myList As clsMyObjectCollection
            myList = New clsMyObjectCollection
            mTextID = garsaTor.contourIDMajor(surfaceName)
            If omitxdata Then mTextID = System.Guid.NewGuid.ToString
            myList.updatePolyLines = True
            myList.polyLines = conMajor100
            zdat.myCache.addEntities(mTextID, False, Teigha.DatabaseServices.LineWeight.LnWt000, myList)

            myList = New clsMyObjectCollection
            mTextID = garsaTor.contourIDMinor(surfaceName)
            If omitxdata Then mTextID = System.Guid.NewGuid.ToString
            myList.updatePolyLines = True
            myList.polyLines = conMinor100
            zdat.myCache.addEntities(mTextID, False, Teigha.DatabaseServices.LineWeight.LnWt000, myList)

            myList = New clsMyObjectCollection
            mTextID = garsaTor.contourIDUser(surfaceName)
            If omitxdata Then mTextID = System.Guid.NewGuid.ToString
            myList.updatePolyLines = True
            myList.polyLines = conUser100
            zdat.myCache.addEntities(mTextID, False, Teigha.DatabaseServices.LineWeight.LnWt000, myList)
        End If
        If saveas3d Then
            Dim myList As clsMyObjectCollection

            myList = New clsMyObjectCollection
            mTextID = garsaTor.contourIDMajor3d(surfaceName)
            If omitxdata Then mTextID = System.Guid.NewGuid.ToString
            myList.update3DPoly = True
            Dim lst3d As New List(Of clsAutocad3dPolyLine)
            ' Each 3D list is new, and make3d only reads the 2D lists, so the 2D polylines are
            ' left unchanged.
            make3d(conMajor100, lst3d)
            myList.polyLine3D = lst3d
            zdat.myCache.addEntities(mTextID, False, Teigha.DatabaseServices.LineWeight.LnWt000, myList)

            myList = New clsMyObjectCollection
            mTextID = garsaTor.contourIDMinor3d(surfaceName)
            If omitxdata Then mTextID = System.Guid.NewGuid.ToString
            myList.update3DPoly = True
            Dim lst3d2 As New List(Of clsAutocad3dPolyLine)
            make3d(conMinor100, lst3d2)
            myList.polyLine3D = lst3d2
            zdat.myCache.addEntities(mTextID, False, Teigha.DatabaseServices.LineWeight.LnWt000, myList)

            myList = New clsMyObjectCollection
            mTextID = garsaTor.contourIDUser3d(surfaceName)
            If omitxdata Then mTextID = System.Guid.NewGuid.ToString
            myList.update3DPoly = True
            Dim lst3d3 As New List(Of clsAutocad3dPolyLine)
            make3d(conUser100, lst3d3)
            myList.polyLine3D = lst3d3
            zdat.myCache.addEntities(mTextID, False, Teigha.DatabaseServices.LineWeight.LnWt000, myList)
        End If


        ' The redraw is asked for once, after all six collections may have been sent.
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
    End Sub

    ''' <summary>
    ''' Converts each 2D polyline with returnAs3D, copies its layer name onto the result, and
    ''' appends it to list3d in input order.
    ''' </summary>
    Sub make3d(list2d As List(Of clsAutocadPolyLine), list3d As List(Of clsAutocad3dPolyLine))
        Dim p3d As clsAutocad3dPolyLine
        For Each p2d As clsAutocadPolyLine In list2d
            p2d.returnAs3D(p3d)
            p3d.polyLineLayer = p2d.polyLineLayer
            list3d.Add(p3d)
        Next
    End Sub
    ''' <summary>
    ''' Sets up the surface and redraws its fast contours, and does nothing when the name is not
    ''' found or the surface has no triangles. overRuleDrawContours becomes True if any
    ''' specification has chkDraw "1", and False otherwise. displayFastContours runs either way, so
    ''' the display follows the flag.
    ''' </summary>
    Public Sub justDrawFastContoursIfNecassary(surfaceName As String, drawonly As Boolean)
        Dim i2 As Integer, bdy1 As New clsDTMBOundary1
        i2 = findSurface(surfaceName)
        If invalidSurfaceNo(i2) Then Exit Sub

        setupsurface(i2)
        If SurfaceList(i2).surface.returnTriangleCount = 0 Then Exit Sub

        Dim c0 As clsDTMLabelling = SurfaceList(i2).dtmLabels
        Dim drawit As Boolean
        For Each thisC As clsContourSpecification In c0.contourSpecification
            If thisC.chkDraw = "1" Then
                drawit = True
                Exit For
            End If
        Next
        If drawit Then
            SurfaceList(i2).surface.overRuleDrawContours = True
            displayFastContours(i2)
        Else
            SurfaceList(i2).surface.overRuleDrawContours = False
            displayFastContours(i2)
        End If


    End Sub
#Region "finding boundaries"
    ''' <summary>
    ''' Builds one layer filter from bdyList. Each entry is cut at its first "|", trimmed, and
    ''' joined with commas, so a single DXF LayerName test matches any listed layer.
    ''' </summary>
    Public Sub findBoundaries(ByVal surfaceName As String, ByVal bdyList() As String, ByVal bdyType As String, ByVal bdyCollection As clsDTMBOundary1)
        '============================================================================
        'fills up bdyCollection with the DTM boundaries
        'this may be inside polylines where the "inside region" is visible (or not), and
        'may be outsides polylines with visible outside regions

        'Addednote:the only restriction that this routine uses is that
        'outside polylines must contain no polylines

        'Inside polylines can contain outside polylines
        '============================================================================
        Dim polyline As BricscadDb.AcadLWPolyline, polyline2d As BricscadDb.AcadPolyline, polyline3d As BricscadDb.Acad3DPolyline
        Dim intCode(0) As Short
        Dim datavalue(0) As Object
        Dim item As Object
        Dim ss As BricscadApp.AcadSelectionSet
        Dim entityCoords() As Double
        Dim bdy As clsDTMBoundary0
        Dim surface_no As Integer = findSurface(surfaceName)
        If invalidSurfaceNo(surface_no) Then
            Exit Sub
        End If
        Dim r As clsDTMLabelling = SurfaceList(surface_no).dtmLabels


        ' Only an array whose UBound is above 0 is searched. Otherwise r.startVisible is set to 1
        ' and bdyCollection is left as it was.
        If UBound(bdyList) > 0 Then
            ReDim intCode(0)
            ReDim datavalue(0)
            Dim pts() As Double, polylineCoordinates As Object, spt() As String, first As Integer = -1
            For Each bdyName As String In bdyList
                spt = Split(bdyName, "|")
                first = first + 1
                intCode(0) = Teigha.DatabaseServices.DxfCode.LayerName
                If first = 0 Then
                    datavalue(0) = Trim(spt(0))
                Else
                    datavalue(0) = datavalue(0) & "," & Trim(spt(0))
                End If
            Next bdyName
            getSelSet("DTM", intCode, datavalue, ss)

            ReDim polylineCoordinates(0)
            ReDim pts(0)
            ' Only 3D, 2D and lightweight polylines become boundaries, and every other entity is
            ' ignored. Each boundary gets bdyType and a number equal to its 1-based position in
            ' the collection.
            For Each item In ss
                'GET THE DATA FROM THE TEMPORARY (FENCE) POLYLINE
                Select Case item.EntityName
                    Case "AcDb3dPolyline"
                        polyline3d = item
                        entityCoords = polyline3d.Coordinates
                        copyTo2D(entityCoords, pts)
                        bdy = New clsDTMBoundary0
                        bdy.addPoints(pts)
                        bdy.bdyType = bdyType
                        bdyCollection.boundaryCollection.Add(bdy)
                        bdy.number = bdyCollection.boundaryCollection.Count

                    Case "AcDb2dPolyline"
                        polyline2d = item
                        entityCoords = polyline2d.Coordinates
                        copyTo2D(entityCoords, pts)
                        bdy = New clsDTMBoundary0
                        bdy.addPoints(pts)
                        bdy.bdyType = bdyType
                        bdyCollection.boundaryCollection.Add(bdy)
                        bdy.number = bdyCollection.boundaryCollection.Count

                    Case "AcDbPolyline"
                        polyline = item
                        entityCoords = polyline.Coordinates
                        copyTo3D(entityCoords, pts)
                        bdy = New clsDTMBoundary0
                        bdy.addPoints(pts)
                        bdy.bdyType = bdyType
                        bdyCollection.boundaryCollection.Add(bdy)
                        bdy.number = bdyCollection.boundaryCollection.Count
                End Select

            Next item
            ' The selection set is emptied and deleted once every entity has been read.
            ss.Clear()
            ss.Delete()
        Else
            r.startVisible = 1
        End If
    End Sub
    ''' <summary>
    ''' Numbers the boundaries from the collection's count down to 1 in sorted order and sets each
    ''' one's visibility from how deeply it is nested. The extra outside area ends with number 0,
    ''' because n has counted down to zero by then.
    ''' </summary>
    Private Sub orderboundaries(ByVal myBdy As clsDTMBOundary1, ByVal outSideVisibility As Integer)
        'NOW MUST DETERMINE THE "OUTSIDE VISIBLE AREA"
        'ORDER BY AREA - MUST BE INSIDE LARGER AREA
        '___________________________________________
        'set Numbers in this order  1,2,3  starting with the largest area.  then any 'inside areaNo) must be a higher
        'number than the 'insideareaNo)

        Dim n As Integer, area As Double = Nothing
        Dim intAreaNo As Integer
        Dim intOutAreaNo As Integer
        Dim NoEntries As Integer = 0
        ' The numbers depend on this order: the first boundary after sorting gets the highest
        ' number. bList is filled from index 1, and slot 0 is left empty.
        myBdy.boundaryCollection.Sort()      ' sort by decreasing area

        n = myBdy.boundaryCollection.Count
        Dim bList(n) As clsDTMBoundary0
        NoEntries = 0
        For Each bdy As clsDTMBoundary0 In myBdy.boundaryCollection
            area = bdy.area
            bdy.number = n
            NoEntries += 1
            bList(NoEntries) = bdy
            bdy.isInsideAreaNumber = 0
            n = n - 1
        Next bdy
        Dim outsideArea As New clsDTMBoundary0

        ' area still holds the last boundary visited, or 0 if there were none, so the outside area
        ' is twice that value.
        outsideArea.area = area * 2        'big area

        outsideArea.number = n
        ' outSideVisibility of 1 hides the outside area; any other value shows it.
        If outSideVisibility = 1 Then
            outsideArea.isVisible = False
        Else
            outsideArea.isVisible = True
        End If
        If outsideArea.isVisible Then
            intOutAreaNo = 1
        Else
            intOutAreaNo = 0
        End If
        ' inside() sets isInsideAreaNumber for each boundary, with 0 meaning the boundary lies in
        ' no other.
        For i As Integer = 1 To NoEntries
            inside(i, bList)        'determine what areas each bdy is inside
        Next

        myBdy.boundaryCollection.Add(outsideArea)

        Dim nextNum As Integer, found As Boolean, number As Integer
        ' The depth is found by following isInsideAreaNumber links through nextArea until 0 is
        ' reached, so the links must end at 0. A boundary inside nothing has depth 0 and takes the
        ' opposite of the outside's visibility. A boundary inside that one has depth 1 and matches
        ' the outside, and so on, alternating.
        For i As Integer = 1 To UBound(bList)
            found = True
            nextNum = bList(i).isInsideAreaNumber
            number = 0
            While nextNum <> 0
                nextNum = nextArea(myBdy, nextNum)
                number += 1
            End While
            ' True is -1 in VB, so this gives 1 for odd depth and 0 for even. Even depths take the
            ' opposite of the outside visibility and odd depths match it.
            number = -CInt(number Mod 2 = 1)
            If number = 0 Then
                bList(i).isVisible = Not outsideArea.isVisible
            Else
                bList(i).isVisible = outsideArea.isVisible
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Finds the boundary whose number is nextNum by a linear search and returns its
    ''' isInsideAreaNumber. An unknown number also gives 0, which ends the depth walk in
    ''' orderboundaries.
    ''' </summary>
    Private Function nextArea(ByVal mybdy As clsDTMBOundary1, ByVal nextNum As Integer) As Integer
        'returns zero if next is outside
        For Each bdy As clsDTMBoundary0 In mybdy.boundaryCollection
            If bdy.number = nextNum Then Return bdy.isInsideAreaNumber
        Next bdy
        Return 0
    End Function
#End Region
End Class
