' Copies, splits, serialises and draws a horizontal alignment stored twice: as intersection points
' in HorizAlignIntPt and as expanded elements (tangents, curves, in- and out-spirals) in expandPt,
' both walked from index 1. Cloning and splitting do not copy expandPt; they feed IPs into the
' target through addHorizIP and then call makeAlign and expandAlign, so the expanded geometry is
' always rebuilt from the IPs. The drawing routines walk expandPt, build lines, arcs or polylines,
' and hand them to zdat.myCache.addEntities under a key from garsaTor. The hide and remove
' routines submit a collection with update flags set but no entities under those same keys, so
' drawing and clearing must agree on the key.
Option Compare Text

Imports System.Xml
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Colors
Imports System.Text
Imports torriRia.BELVETECGeom
Imports torriRia.modStructFromRoads
Imports torriRia.modStandardRoutines
Imports torriRia.modAutocad
Imports ardAssemblyOne


Partial Public Class clsMyAlignment


	''' <summary>
	''' Copies settings and reports into newAlignment and then regenerates its geometry rather than
	''' sharing arrays. _alignID is copied only when copyAlignID is True; otherwise the target keeps
	''' whatever ID it already had.
	''' </summary>
	Public Sub deepClone(ByVal newAlignment As clsMyAlignment, ByVal copyAlignID As Boolean)


		newAlignment.name = name
		newAlignment.desCription = desCription
		newAlignment.GUIDAL = GUIDAL
		newAlignment.dataFolder = dataFolder
		newAlignment.annotationStyle = annotationStyle
		newAlignment.notEditableXML = notEditableXML
		newAlignment.editAlignmentID = editAlignmentID
		newAlignment.cboRoadColourList = cboRoadColourList
		newAlignment.txtSAlignmentChainageFile = txtSAlignmentChainageFile

		If copyAlignID = True Then
			newAlignment._alignID = _alignID
			newAlignment.GUIDAL = GUIDAL
		End If
		newAlignment.startChainage = startChainage
		newAlignment.ipCounter = ipCounter


		newAlignment.alignmentCurveReport99 = alignmentCurveReport99
		newAlignment.alignmentChainageReport1 = alignmentChainageReport1

		' With at most one IP slot (for example HorizAlignIntPt dimensioned to 1, so UBound is 1),
		' there is no IP chain to replay, so the target is rebuilt from the expanded elements
		' instead.
		If UBound(HorizAlignIntPt) <= 1 Then
			Dim expand As AlignmentPtTYP
			Dim newArray As New List(Of AlignmentPtTYP)
			' expandPt is 1-based, so slot 0 is skipped and the list holds elements in alignment
			' order.
			For i As Integer = 1 To UBound(expandPt)
				expand = expandPt(i)
				newArray.Add(expand)
			Next
			newAlignment.createAlignFromElements(newArray, False, False, Nothing)
		Else
			Dim x1, x2, r, tIn, tOut As Double
			Dim ip As Integer
			Dim status As Integer
			' Each IP is read back through returnIP and re-added in order; makeAlign must run
			' before expandAlign so that expandPt is regenerated from the new IP set.
			For i As Integer = 1 To UBound(HorizAlignIntPt)
				returnIP(i, x1, x2, r, tIn, tOut, ip, True)
				newAlignment.addHorizIP(x1, x2, r, tIn, tOut, ip)
			Next
			newAlignment.makeAlign(status)
			newAlignment.expandAlign()
		End If


	End Sub

	''' <summary>
	''' Splits at splitIPNumber, and that IP is kept in both halves. For example, with 6 IPs and a
	''' split at 4, newAlignment receives IPs 4, 5 and 6, and this alignment keeps IPs 1 to 4. Both
	''' are then rebuilt through makeAlign and expandAlign.
	''' </summary>
	Public Sub splitAlignment(ByVal newAlignment As clsMyAlignment, ByVal splitIPNumber As Integer)


		newAlignment.name = name
		newAlignment.desCription = desCription

		' A fresh GUID is given so the two halves produce different garsaTor cache keys and their
		' drawings do not overwrite each other.
		newAlignment.GUIDAL = createAlignmentGUID()
		newAlignment.dataFolder = dataFolder
		newAlignment.notEditableXML = notEditableXML
		newAlignment.editAlignmentID = editAlignmentID
		newAlignment.cboRoadColourList = cboRoadColourList
		newAlignment.txtSAlignmentChainageFile = txtSAlignmentChainageFile

		newAlignment.startChainage = startChainage
		newAlignment.ipCounter = ipCounter

		newAlignment.alignmentCurveReport99 = alignmentCurveReport99
		newAlignment.alignmentChainageReport1 = alignmentChainageReport1


		Dim x1, x2, r, tIn, tOut As Double
		Dim ip As Integer
		Dim status As Int16
		' The new half must be built before the ReDim below, because the ReDim discards the IPs it
		' reads here.
		For i As Integer = splitIPNumber To UBound(HorizAlignIntPt)
			returnIP(i, x1, x2, r, tIn, tOut, ip, True)
			newAlignment.addHorizIP(x1, x2, r, tIn, tOut, ip)
		Next
		newAlignment.makeAlign(status)
		newAlignment.expandAlign()

		' re dim the args array to get rid of unwanted ips
		ReDim Preserve HorizAlignIntPt(splitIPNumber)
		' Recomputes this alignment after truncation; without it, expandPt would still describe
		' the removed IPs.
		makeAlign(status)
		expandAlign()

	End Sub
	''' <summary>
	''' Writes one element of the form &lt;tag_name&gt;Data&lt;/tag_name&gt;; the writer must
	''' already be positioned inside an open parent element.
	''' </summary>
	Private Sub addTag(ByVal xml_text_writer As Xml.XmlTextWriter, ByVal tag_name As String, ByVal Data As String)
		xml_text_writer.WriteStartElement(tag_name)
		xml_text_writer.WriteString(Data)
		xml_text_writer.WriteEndElement()
	End Sub
	Public Function makePipeString() As String
		Dim sb As New StringBuilder
		For i As Integer = 1 To UBound(HorizAlignIntPt)
			sb.Append(makeString(i))
			sb.Append(Chr(92) & "#@")
		Next
		Return sb.ToString
	End Function
	''' <summary>
	''' Field order is X, Y, radius, transition in, transition out, ipCounter; breakString reads
	''' fields by these same positions, so the two must change together.
	''' </summary>
	Public Function makeString(ByVal position As Integer) As String
		With HorizAlignIntPt(position)
			makeString = .IntPtX.ToString & "|" & .IntPtY.ToString & "|" & .radius.ToString & "|" & .LengthTransIn.ToString & "|" & .LengthTransOut.ToString & "|" & .ipCounter.ToString
		End With

	End Function
	''' <summary>
	''' Parses one record from makeString and appends it through addHorizIP. At least five fields
	''' are required, because arrString(4) is read unconditionally. The sixth field (ipCounter) is
	''' optional and becomes -1 when absent. Val yields 0 for text that does not start with a
	''' number.
	''' </summary>
	Public Sub breakString(ByVal data As String)

		Dim arrString() As String = Split(data, "|")
		Dim ip As Integer
		If UBound(arrString) >= 5 Then
			ip = Val(arrString(5))
		Else
			ip = -1
		End If

		Dim iX, iY, iR As Double
		Dim tIn, tOut As Double


		iX = Val(arrString(0))
		iY = Val(arrString(1))
		iR = Val(arrString(2))
		tIn = Val(arrString(3))
		tOut = Val(arrString(4))

		addHorizIP(iX, iY, iR, tIn, tOut, ip)

	End Sub

	''' <summary>
	''' Clears annotation and alignment drawings from the cache. With annotationStyle 1, only the
	''' single alignment matching the GUID below is handled, through alignObjectLabels using the
	''' form ID from roadBridge.
	''' </summary>
	Public Sub removeTemporaryLabelling()

		Dim key As String
		If annotationStyle = 1 Then
			If GUIDAL = "762CBAC0-3229-49C9-9C48-19D63E5E0696-A" Then ' this is actually a generic erase routine for the calibration points
				Dim id As Integer = roadBridge.getAlignFOrmIDcall
				alignObjectLabels(True, True, id)
			End If

		Else
			' Submits the all-entities collection under the annotation key for editAlignmentID,
			' then under the permanent alignment key, then under the temporary key.
			key = garsaTor.alignmentIDAnnotate(Me.editAlignmentID, GUIDAL)
			Dim returnEnts As New clsMyObjectCollection
			returnEnts.setAllEntitiesTrue()
			zdat.myCache.addEntities(key, False, LineWeight.ByLayer, returnEnts)

			key = garsaTor.alignmentID(_alignID, GUIDAL)
			zdat.myCache.addEntities(key, False, LineWeight.ByLayer, returnEnts)
			key = garsaTor.alignmentIDTemp()
			zdat.myCache.addEntities(key, False, LineWeight.ByLayer, returnEnts)

			' After the entities are pushed, every cache key matching the annotation pattern is
			' deleted, first for editAlignmentID and then for _alignID, because the two may
			' differ.
			key = garsaTor.alignmentIDAnnotate(Me.editAlignmentID, GUIDAL)
			Dim entList As New Dictionary(Of String, clsAutocadARDApplication)
			entList = zdat.myCache.matchKeyListAlignAnnotate(key)
			zdat.myCache.deleteKey(entList)
			key = garsaTor.alignmentIDAnnotate(_alignID, GUIDAL)
			entList = New Dictionary(Of String, clsAutocadARDApplication)
			entList = zdat.myCache.matchKeyListAlignAnnotate(key)
			zdat.myCache.deleteKey(entList)

		End If


	End Sub
	''' <summary>
	''' Submits a collection with every update flag set but no entities. The key depends on
	''' _alignID: a positive ID uses the permanent key; zero or negative uses the shared temporary
	''' key.
	''' </summary>
	Public Sub hide()
		Dim key As String
		Dim colOAllEnts As New clsMyObjectCollection
		colOAllEnts.updateArcs = True
		colOAllEnts.updateLines = True
		colOAllEnts.updateText = True
		colOAllEnts.updateBlock = True
		colOAllEnts.updatePolyLines = True

		If _alignID > 0 Then

			key = garsaTor.alignmentID(_alignID, GUIDAL)
			zdat.myCache.addEntities(key, False, LineWeight.ByLayer, colOAllEnts)

		Else
			key = garsaTor.alignmentIDTemp()
			zdat.myCache.addEntities(key, False, LineWeight.ByLayer, colOAllEnts)
		End If


	End Sub
	''' <summary>
	''' Draws a highlight between two chainages, clamped to the alignment's start and end stations,
	''' on a yellow "ARD-AlignmentHighlight" layer. typeOfHL selects the pattern: 1 gives crossed
	''' diagonals per interval, 2 gives transverse lines at each station, and 3 gives a centreline
	''' polyline. Widths are made absolute, with left taken as a negative offset and right as a
	''' positive one.
	''' </summary>
	Public Sub HighLightDrawAlignment(ByVal startChainage As Double, ByVal endChainage As Double,
								   ByVal spacing As Double, ByVal leftWidth As Double, ByVal rightWidth As Double,
								  ByVal typeOfHL As Integer, ByVal specifiedXData As String)

		Dim iHand As Double
		Dim lineWt As LineWeight
		Dim dummyFrameLayer As String

		If startChainage < Me.startingStation Then startChainage = Me.startingStation
		If endChainage > Me.endingStation Then endChainage = Me.endingStation

		Dim endFlag As Boolean = False
		dummyFrameLayer = "ARD-AlignmentHighlight"
		Dim colour As New myColourRec
		makeYellow(colour)

		zdat.myLayers.createLayer(dummyFrameLayer, colour, "Continuous", 0, False)

		Dim colOAllEnts As New clsMyObjectCollection

		Dim l1 As clsAutocadLine

		Dim lineX1, lineY1, lineX2, lineY2 As Double

		Dim centreFast As clsAutocadPolyLine
		If typeOfHL = 3 Then 'centre line
			centreFast = New clsAutocadPolyLine 'use the polyline for v fast redraw 
			centreFast.polyLineLayer = dummyFrameLayer
			centreFast.width = 0.5 ' line weight 
			colOAllEnts.polylines.Add(centreFast)
			colOAllEnts.updatePolyLines = True
		End If
		' Steps are capped at 10000, so a spacing too small for the range (or zero) stops after
		' 10000 steps without reaching endChainage.
		For i As Integer = 1 To 10000

			Select Case typeOfHL

				Case 1 ' left and right edgesline

					' Each interval runs from testChainage to testChainage + spacing, and the last
					' one is cut back to endChainage. With start 100, end 125 and spacing 10, the
					' intervals are 100-110, 110-120 and 120-125, and the loop exits after the
					' third.
					Dim testChainage As Double = startChainage + ((i - 1) * spacing)
					Dim testChainageEnd As Double = testChainage + spacing
					If testChainageEnd > endChainage Then
						testChainageEnd = endChainage
						endFlag = True
					End If
					Me.pointLocation(testChainage, -Math.Abs(leftWidth), lineX1, lineY1, iHand)
					Me.pointLocation(testChainage, Math.Abs(rightWidth), lineX2, lineY2, iHand)
					Dim lineX3, lineY3, lineX4, lineY4 As Double
					Me.pointLocation(testChainageEnd, -Math.Abs(leftWidth), lineX3, lineY3, iHand)
					Me.pointLocation(testChainageEnd, Math.Abs(rightWidth), lineX4, lineY4, iHand)

					' The first line joins the left edge at the interval start to the right edge
					' at its end; the second joins the right start to the left end, so each
					' interval is drawn as an X.
					l1 = New clsAutocadLine
					l1.x1 = lineX1
					l1.y1 = lineY1
					l1.x2 = lineX4
					l1.y2 = lineY4

					l1.lineLayer = dummyFrameLayer
					colOAllEnts.lines.Add(l1)

					l1 = New clsAutocadLine
					l1.x1 = lineX2
					l1.y1 = lineY2
					l1.x2 = lineX3
					l1.y2 = lineY3
					l1.lineLayer = dummyFrameLayer

					colOAllEnts.lines.Add(l1)
					If endFlag = True Then
						Exit For
					End If


				Case 2 ' left and right edgesline

					' With start 100, end 125 and spacing 10, lines are drawn at 100, 110 and 120;
					' then 130 is clamped to 125 and flagged, giving four lines in total.
					Dim testChainage As Double = startChainage + ((i - 1) * spacing)
					If testChainage > endChainage Then
						testChainage = endChainage
						endFlag = True
					End If
					Me.pointLocation(testChainage, -Math.Abs(leftWidth), lineX1, lineY1, iHand)
					Me.pointLocation(testChainage, Math.Abs(rightWidth), lineX2, lineY2, iHand)
					l1 = New clsAutocadLine
					l1.x1 = lineX1
					l1.y1 = lineY1
					l1.x2 = lineX2
					l1.y2 = lineY2
					l1.lineLayer = dummyFrameLayer
					colOAllEnts.lines.Add(l1)
					If endFlag = True Then
						Exit For
					End If


				Case 3
					Dim testChainage As Double = startChainage + ((i - 1) * spacing)
					If testChainage > endChainage Then
						testChainage = endChainage
						endFlag = True
					End If
					' Zero offset gives points on the centreline, appended to the single polyline
					' created before the loop.
					Me.pointLocation(testChainage, 0, lineX1, lineY1, iHand)
					centreFast.addNextPoint(lineX1, lineY1)
					If endFlag = True Then
						Exit For
					End If

			End Select
		Next


		Dim key As String
		' A blank specifiedXData uses the alignment's highlight key; a highlight drawn under a
		' custom key must be removed by passing that same key to HighLightDrawAlignment_REMOVE.
		If Trim(specifiedXData) = "" Then
			key = garsaTor.xsectHighLightID(_alignID, GUIDAL)
		Else
			key = specifiedXData
		End If
		colOAllEnts.updateLines = True
		zdat.myCache.addEntities(key, False, lineWt, colOAllEnts)

	End Sub
	Public Sub HighLightDrawAlignment_REMOVE(ByVal specifiedXData As String)

		Dim key As String


		' Uses the same key rule as HighLightDrawAlignment so that the empty collection below is
		' submitted under the key the highlight was drawn with.
		If Trim(specifiedXData) = "" Then
			key = garsaTor.xsectHighLightID(_alignID, GUIDAL)
		Else
			key = specifiedXData
		End If
		Dim colOAllEnts As New clsMyObjectCollection
		colOAllEnts.setAllEntitiesTrue()
		zdat.myCache.addEntities(key, False, LineWeight.ByLayer, colOAllEnts)

	End Sub
	''' <summary>
	''' Returns the alignment as BELVETECAlignmentGeom pieces instead of cache entities. Layer and
	''' colour selection matches drawAlignment, but when setupLayers is False the fixed "ARD-..."
	''' names are kept and no layers are created. Colours are read from each layer when an element
	''' is converted.
	''' </summary>
	Public Function returnBELVETECAlignGeom(Optional ByVal setupLayers As Boolean = True) As List(Of BELVETECAlignmentGeom)
		Dim results As New System.Collections.Generic.List(Of BELVETECAlignmentGeom)
		Dim xCentre, yCentre, iHand As Double


		Dim colOAllEnts As New clsMyObjectCollection
		Dim colour As New myColourRec
		Dim lineLayer, lineArcLayer, lineSprialLayer As String
		Dim isFrozed As Boolean


		Dim l1 As clsAutocadLine
		Dim a1 As clsAutocadArc
		Dim lineWt As LineWeight
		Dim nameLayer As String

		lineLayer = "ARD-AlignmentsTangent"
		lineArcLayer = "ARD-AlignmentsArcs"
		lineSprialLayer = "ARD-AlignmentSpirals"
		If setupLayers Then


			Dim nameColour As clsNameColours1
			If Not zdat.localRoadColourList33.returnColourGroup(Me.cboRoadColourList, nameColour) Then
				zdat.localRoadColourList33.returnColourGroup("Default", nameColour)
			End If
			' An alignment being edited uses the "Edit" entries. Otherwise _alignID 0 selects the
			' "Temporary" entries with the default temporary line weight, and any other ID selects
			' the "Drawing" entries with ByLayer weight and True passed as the frozen flag.
			If beingEdited = True Then
				nameColour.returnRGB("Edit Tangents", lineLayer)
				nameColour.returnRGB("Edit Arcs", lineArcLayer)
				nameColour.returnRGB("Edit Spirals", lineSprialLayer)
				isFrozed = False
			Else
				If _alignID = 0 Then ' tamplorary
					nameColour.returnRGB("Temporary Tangents", lineLayer)
					nameColour.returnRGB("Temporary Arcs", lineArcLayer)
					nameColour.returnRGB("Temporary Spirals", lineSprialLayer)
					isFrozed = False
					lineWt = zdat.myDefaults.alignmentTempLineWeight
				Else
					nameColour.returnRGB("Drawing Tangents", lineLayer)
					nameColour.returnRGB("Drawing Arcs", lineArcLayer)
					nameColour.returnRGB("Drawing Spirals", lineSprialLayer)
					isFrozed = True
					lineWt = LineWeight.ByLayer
				End If
			End If
			' findlayer fills the colour and the third createLayer argument, which
			' HighLightDrawAlignment passes as a linetype name, for each of the three layers.
			zdat.localRoadLayers.findlayer(lineLayer, colour, nameLayer)
			zdat.myLayers.createLayer(lineLayer, colour, nameLayer, lineWt, isFrozed)
			zdat.localRoadLayers.findlayer(lineArcLayer, colour, nameLayer)
			zdat.myLayers.createLayer(lineArcLayer, colour, nameLayer, lineWt, isFrozed)
			zdat.localRoadLayers.findlayer(lineSprialLayer, colour, nameLayer)
			zdat.myLayers.createLayer(lineSprialLayer, colour, nameLayer, lineWt, isFrozed)
		End If
		For i As Integer = 1 To UBound(expandPt)
			With expandPt(i)


				Select Case UCase(expandPt(i).sequenceCode)

					Case "TANGENT"
						Dim r, g, b As Integer
						clsACW.layerColours(lineLayer, r, g, b)
						Dim lineColour As EntityColor = New EntityColor(CByte(r), CByte(b), CByte(g))
						Dim tangent As New BELVETECAlignmentGeom(New BELVETECGeom.point(expandPt(i).OutTanX, expandPt(i).OutTanY), New BELVETECGeom.point(expandPt(i).InTanX, expandPt(i).InTanY), lineColour)
						results.Add(tangent)

					Case "CURVE"
						a1 = New clsAutocadArc
						Dim r, g, b As Integer
						clsACW.layerColours(lineArcLayer, r, g, b)
						Dim lineColour As EntityColor = New EntityColor(CByte(r), CByte(b), CByte(g))

						' Database arcs run counter-clockwise from start to end angle, so for
						' iHand of zero or more the in and out angles are swapped to keep the arc
						' on the travelled part of the circle.
						If .iHand < 0 Then 'this is what is put into the Ui arc command
							a1.startAngle = RTAngle - .InBearingToCentre
							a1.endAngle = RTAngle - .OutBearingToCentre
						Else
							a1.endAngle = RTAngle - .InBearingToCentre
							a1.startAngle = RTAngle - .OutBearingToCentre
						End If
						' A temporary Arc is built only to find the point halfway along the arc's
						' length, which fixes the three-point arc passed to BELVETECAlignmentGeom.
						Dim p As New Teigha.DatabaseServices.Arc(New Point3d(.CurveCentrex, .CurveCentreY, 0), .curveRadius, a1.startAngle, a1.endAngle)
						Dim midPoint As Point3d = p.GetPointAtDist(p.Length / 2)

						Dim arcAlign As New BELVETECAlignmentGeom(New BELVETECGeom.point(.StartCveX, .StartCveY), New BELVETECGeom.point(.EndCveX, .EndCveY), New BELVETECGeom.point(midPoint.X, midPoint.Y), lineColour)
						results.Add(arcAlign)

					Case "INSPIRAL"

						Dim x1, y1 As Double
						Dim compltd As Boolean
						' Spirals are approximated by chords 1 unit of chainage long, with a
						' shorter final chord. From 200 to 202.5, the chords are 200-201, 201-202
						' and 202-202.5.
						Dim testChainage As Double = .startChainage
						compltd = False
						Me.pointLocation(.startChainage, 0, x1, y1, xCentre)
						Dim lX2, lY2 As Double
						Do Until compltd = True
							testChainage += 1 'plot 1m lines only 
							If testChainage > .startcurveChainage Then
								compltd = True
								testChainage = .startcurveChainage
							End If
							Me.pointLocation(testChainage, 0, lX2, lY2, xCentre)
							Dim r, g, b As Integer
							clsACW.layerColours(lineSprialLayer, r, g, b)
							Dim lineColour As EntityColor = New EntityColor(CByte(r), CByte(b), CByte(g))
							Dim l As New BELVETECAlignmentGeom(New BELVETECGeom.point(x1, y1), New BELVETECGeom.point(lX2, lY2), lineColour)
							results.Add(l)
							x1 = lX2
							y1 = lY2
						Loop


					Case "OUTSPIRAL"
						Dim x1, y1 As Double
						' The out-spiral is chorded the same way, from StartOutSpiralChainage to
						' EndChainage.
						Dim testChainage As Double = .StartOutSpiralChainage
						Dim compltd As Boolean
						compltd = False
						Me.pointLocation(.StartOutSpiralChainage, 0, x1, y1, xCentre)
						Dim lX2, lY2 As Double
						Do Until compltd = True
							testChainage += 1 'plot 1m lines only 
							If testChainage > .EndChainage Then
								compltd = True
								testChainage = .EndChainage
							End If
							Me.pointLocation(testChainage, 0, lX2, lY2, xCentre)
							Dim r, g, b As Integer
							clsACW.layerColours(lineSprialLayer, r, g, b)
							Dim lineColour As EntityColor = New EntityColor(CByte(r), CByte(b), CByte(g))
							Dim l As New BELVETECAlignmentGeom(New BELVETECGeom.point(x1, y1), New BELVETECGeom.point(lX2, lY2), lineColour)
							results.Add(l)
							x1 = lX2
							y1 = lY2
						Loop

				End Select
			End With
		Next

		Return results

	End Function
	''' <summary>
	''' When grip-editable alignments are enabled, drawing is delegated to
	''' BELVETECAlignmentDrawManager on the frame layer; temporary alignments always take the normal
	''' path. The normal path builds lines and arcs from expandPt and submits them under one key.
	''' </summary>
	Public Sub drawAlignment()
		Dim drawNormalAlignment As Boolean = True
		If BELVETECAlignmentDrawManager.useGripEditableAlignment Then
			drawNormalAlignment = False
		End If
		If temporary = True Then
			drawNormalAlignment = True
		End If
		If drawNormalAlignment Then


			Dim xCentre, yCentre, iHand As Double


			Dim colOAllEnts As New clsMyObjectCollection
			Dim colour As New myColourRec
			Dim lineLayer, lineArcLayer, lineSprialLayer As String
			Dim isFrozed As Boolean


			Dim l1 As clsAutocadLine
			Dim a1 As clsAutocadArc
			Dim lineWt As LineWeight
			Dim nameLayer As String

			lineLayer = "ARD-AlignmentsTangent"
			lineArcLayer = "ARD-AlignmentsArcs"
			lineSprialLayer = "ARD-AlignmentSpirals"

			Dim nameColour As clsNameColours1
			If Not zdat.localRoadColourList33.returnColourGroup(Me.cboRoadColourList, nameColour) Then
				zdat.localRoadColourList33.returnColourGroup("Default", nameColour)
			End If
			If beingEdited = True Then
				nameColour.returnRGB("Edit Tangents", lineLayer)
				nameColour.returnRGB("Edit Arcs", lineArcLayer)
				nameColour.returnRGB("Edit Spirals", lineSprialLayer)
				isFrozed = False
			Else
				If _alignID = 0 Then ' tamplorary
					nameColour.returnRGB("Temporary Tangents", lineLayer)
					nameColour.returnRGB("Temporary Arcs", lineArcLayer)
					nameColour.returnRGB("Temporary Spirals", lineSprialLayer)
					isFrozed = False
					lineWt = zdat.myDefaults.alignmentTempLineWeight
				Else
					nameColour.returnRGB("Drawing Tangents", lineLayer)
					nameColour.returnRGB("Drawing Arcs", lineArcLayer)
					nameColour.returnRGB("Drawing Spirals", lineSprialLayer)
					isFrozed = True
					lineWt = LineWeight.ByLayer
				End If
			End If
			zdat.localRoadLayers.findlayer(lineLayer, colour, nameLayer)
			zdat.myLayers.createLayer(lineLayer, colour, nameLayer, lineWt, isFrozed)
			zdat.localRoadLayers.findlayer(lineArcLayer, colour, nameLayer)
			zdat.myLayers.createLayer(lineArcLayer, colour, nameLayer, lineWt, isFrozed)
			zdat.localRoadLayers.findlayer(lineSprialLayer, colour, nameLayer)
			zdat.myLayers.createLayer(lineSprialLayer, colour, nameLayer, lineWt, isFrozed)

			For i As Integer = 1 To UBound(expandPt)
				With expandPt(i)

					Select Case UCase(expandPt(i).sequenceCode)

						Case "TANGENT"
							l1 = New clsAutocadLine
							l1.x1 = expandPt(i).OutTanX
							l1.y1 = expandPt(i).OutTanY
							l1.x2 = expandPt(i).InTanX
							l1.y2 = expandPt(i).InTanY
							l1.lineLayer = lineLayer
							colOAllEnts.lines.Add(l1)

						Case "CURVE"
							a1 = New clsAutocadArc
							a1.xc = .CurveCentrex
							a1.yc = .CurveCentreY
							a1.radius = .curveRadius
							a1.arcLayer = lineArcLayer
							' Uses the same angle convention as returnBELVETECAlignGeom; both must
							' change together or the drawn arc and the returned geometry will
							' differ.
							If .iHand < 0 Then 'this is what is put into the Ui arc command
								a1.startAngle = RTAngle - .InBearingToCentre
								a1.endAngle = RTAngle - .OutBearingToCentre
							Else
								a1.endAngle = RTAngle - .InBearingToCentre
								a1.startAngle = RTAngle - .OutBearingToCentre
							End If
							colOAllEnts.arcs.Add(a1)

						Case "INSPIRAL"

							Dim x1, y1 As Double
							Dim compltd As Boolean
							Dim testChainage As Double = .startChainage
							compltd = False
							Me.pointLocation(.startChainage, 0, x1, y1, xCentre)
							Dim lX2, lY2 As Double
							Do Until compltd = True
								' Spirals are drawn as 1-unit chord lines between points from
								' pointLocation, and the last chord is cut back to
								' startcurveChainage.
								testChainage += 1 'plot 1m lines only 
								If testChainage > .startcurveChainage Then
									compltd = True
									testChainage = .startcurveChainage
								End If
								Me.pointLocation(testChainage, 0, lX2, lY2, xCentre)
								l1 = New clsAutocadLine
								l1.x1 = x1
								l1.y1 = y1
								l1.x2 = lX2
								l1.y2 = lY2

								l1.lineLayer = lineSprialLayer
								colOAllEnts.lines.Add(l1)
								x1 = lX2
								y1 = lY2
							Loop

						Case "OUTSPIRAL"

							Dim x1, y1 As Double
							Dim testChainage As Double = .StartOutSpiralChainage
							Dim compltd As Boolean
							compltd = False
							Me.pointLocation(.StartOutSpiralChainage, 0, x1, y1, xCentre)
							Dim lX2, lY2 As Double
							Do Until compltd = True
								testChainage += 1 'plot 1m lines only 
								If testChainage > .EndChainage Then
									compltd = True
									testChainage = .EndChainage
								End If
								Me.pointLocation(testChainage, 0, lX2, lY2, xCentre)
								l1 = New clsAutocadLine
								l1.x1 = x1
								l1.y1 = y1
								l1.x2 = lX2
								l1.y2 = lY2
								l1.lineLayer = lineSprialLayer
								colOAllEnts.lines.Add(l1)
								x1 = lX2
								y1 = lY2
							Loop

					End Select

				End With
			Next

			Dim key As String
			' The key is chosen by the temporary flag here, while hide chooses by _alignID, so the
			' two conditions must stay consistent for hide to reach what was drawn.
			If temporary = False Then
				key = garsaTor.alignmentID(_alignID, GUIDAL)
			Else
				key = garsaTor.alignmentIDTemp()
			End If
			colOAllEnts.updateArcs = True
			colOAllEnts.updateLines = True
			zdat.myCache.addEntities(key, False, lineWt, colOAllEnts)
		Else
			BELVETECAlignmentDrawManager.redraw(Me.name, returnAlignmentLayer())
		End If

	End Sub
	''' <summary>
	''' Returns the "Frame" layer name from the alignment's colour group, falling back to "Default".
	''' The layer is created first with ByLayer weight and False as the frozen flag, so the name is
	''' usable as soon as it is returned.
	''' </summary>
	Public Function returnAlignmentLayer() As String
		Dim nameColour As clsNameColours1
		If Not zdat.localRoadColourList33.returnColourGroup(Me.cboRoadColourList, nameColour) Then
			zdat.localRoadColourList33.returnColourGroup("Default", nameColour)
		End If
		Dim layerName As String
		nameColour.returnRGB("Frame", layerName)
		Dim lineWt As LineWeight = LineWeight.ByLayer
		Dim colour As New myColourRec
		Dim nameLayer As String
		zdat.localRoadLayers.findlayer(layerName, colour, nameLayer)
		zdat.myLayers.createLayer(layerName, colour, nameLayer, lineWt, False)
		Return layerName
	End Function
	Public Overloads Function intersectWith(ByVal line As BricscadDb.AcadLine, ByVal extednOption As Integer)

	End Function
	''' <summary>
	''' Appends the IP coordinates in order to the caller's list without clearing it, so calling
	''' twice duplicates the frame.
	''' </summary>
	Public Sub returnFrame(ByVal frame As List(Of clsPolyGeometryIP))
		Dim geom As clsPolyGeometryIP

		For i As Integer = 1 To UBound(HorizAlignIntPt)
			geom = New clsPolyGeometryIP
			geom.x = HorizAlignIntPt(i).IntPtX
			geom.y = HorizAlignIntPt(i).IntPtY
			frame.Add(geom)
		Next
	End Sub
	''' <summary>
	''' Computes lowX, highX, lowY and highY from expandPt. Extents start at the first element's
	''' InTan point; tangents then contribute both ends, and curves contribute both ends plus any
	''' quadrant point lying on the arc. Spiral elements add no points here.
	''' </summary>
	Private Sub boundingBox()

		lowX = expandPt(1).InTanX
		highX = lowX
		lowY = expandPt(1).InTanY
		highY = lowY
		For i As Integer = 1 To UBound(expandPt)
			Select Case UCase(expandPt(i).sequenceCode)

				Case "TANGENT"
					doMaxMin(expandPt(i).InTanX, expandPt(i).InTanY, i, True)
					doMaxMin(expandPt(i).OutTanX, expandPt(i).OutTanY, i, False)
				Case "INSPIRAL"

				Case "OUTSPIRAL"

				Case "CURVE"

					doMaxMin(expandPt(i).StartCveX, expandPt(i).StartCveY, i, True)
					doMaxMin(expandPt(i).EndCveX, expandPt(i).EndCveY, i, False)

					Dim testPointX, testPointy As Double
					'work out the extents of the arc by checking its quadrant points
					'right
					Dim radius As Double = expandPt(i).curveRadius
					testPointX = expandPt(i).CurveCentrex + radius
					testPointy = expandPt(i).CurveCentreY
					If fPBPointInArc(expandPt(i).CurveCentrex, expandPt(i).CurveCentreY, expandPt(i).StartCveX, expandPt(i).StartCveY, expandPt(i).EndCveX, expandPt(i).EndCveY, expandPt(i).curveRadius, testPointX, testPointy, expandPt(i).iHand) Then
						doMaxMin(testPointX, testPointy, i, False)
					End If
					'left
					testPointX = expandPt(i).CurveCentrex - radius
					testPointy = expandPt(i).CurveCentreY
					If fPBPointInArc(expandPt(i).CurveCentrex, expandPt(i).CurveCentreY, expandPt(i).StartCveX, expandPt(i).StartCveY, expandPt(i).EndCveX, expandPt(i).EndCveY, expandPt(i).curveRadius, testPointX, testPointy, expandPt(i).iHand) Then
						doMaxMin(testPointX, testPointy, i, False)
					End If
					'up
					testPointX = expandPt(i).CurveCentrex
					testPointy = expandPt(i).CurveCentreY + radius
					If fPBPointInArc(expandPt(i).CurveCentrex, expandPt(i).CurveCentreY, expandPt(i).StartCveX, expandPt(i).StartCveY, expandPt(i).EndCveX, expandPt(i).EndCveY, expandPt(i).curveRadius, testPointX, testPointy, expandPt(i).iHand) Then
						doMaxMin(testPointX, testPointy, i, False)
					End If
					'down 
					testPointX = expandPt(i).CurveCentrex
					testPointy = expandPt(i).CurveCentreY - radius
					If fPBPointInArc(expandPt(i).CurveCentrex, expandPt(i).CurveCentreY, expandPt(i).StartCveX, expandPt(i).StartCveY, expandPt(i).EndCveX, expandPt(i).EndCveY, expandPt(i).curveRadius, testPointX, testPointy, expandPt(i).iHand) Then
						doMaxMin(testPointX, testPointy, i, False)
					End If

			End Select
		Next

		If Math.Abs(lowX) > 10000000000 Or Math.Abs(lowY) > 10000000000 Or Math.Abs(highX) > 10000000000 Or Math.Abs(highY) > 10000000000 Then
		End If

	End Sub
End Class
