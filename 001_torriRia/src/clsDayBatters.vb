Option Compare Text
Public Class clsDayBatters
	Public cutSlope As Double
	Public fillSlope As Double
	Public startCh As Double
	Public endCh As Double
	Public Batalignment As String

	''' <summary>
	''' Sets the slopes and the offset alignment code for one side at the given chainage. Only the
	''' first letter of side counts; any letter other than L or R leaves the previous values in
	''' place.
	''' </summary>
	Public Sub breakString(ByVal dataObj As clsBatterDat18, ByVal side As String, ByVal chainage As Double)
		' A failing step keeps the field's earlier value and carries on, so the zero checks at the
		' end still run.
		On Error Resume Next

		startCh = dataObj.startChainage
		endCh = dataObj.endChainage

		'Select Case
		Select Case Mid(side, 1, 1)
			Case "L"
				Batalignment = dataObj.cbo018LeftMaximumOffsetAlignment_x12

				' With constant slopes the start values are used and the chainage is ignored.
				If dataObj.chk018ConstantSlopes_x7 = "1" Then
					cutSlope = dataObj.txtS018StartLeftCutSlope1_x3
					fillSlope = dataObj.txtS018StartLeftFillSlope1_x4
					Exit Select
				End If

				' A value below -1e29 at either end means no cut slope over the whole range; -1e30
				' carries that on to computeBatters.
				If dataObj.txtS018StartLeftCutSlope1_x3 < -1.0E+29 Or dataObj.txtS018EndLeftCutSlope1_x8 < -1.0E+29 Then
					cutSlope = -1.0E+30
				Else
					myUtility.RoadPtsInterpolate(startCh, dataObj.txtS018StartLeftCutSlope1_x3, endCh, dataObj.txtS018EndLeftCutSlope1_x8, chainage, cutSlope)
				End If

				If dataObj.txtS018StartLeftFillSlope1_x4 < -1.0E+29 Or dataObj.txtS018EndLeftFillSlope1_x9 < -1.0E+29 Then
					fillSlope = -1.0E+30
				Else
					myUtility.RoadPtsInterpolate(startCh, dataObj.txtS018StartLeftFillSlope1_x4, endCh, dataObj.txtS018EndLeftFillSlope1_x9, chainage, fillSlope)
				End If


			Case "R"
				Batalignment = dataObj.cbo018RightMaximumOffsetAlignment_x13

				If dataObj.chk018ConstantSlopes_x7 = "1" Then
					cutSlope = dataObj.txtS018StartRightCutSlope1_x5
					fillSlope = dataObj.txtS018StartRightFillSlope1_x6
					Exit Select
				End If

				' Same rule as the left side.
				If dataObj.txtS018StartRightCutSlope1_x5 < -1.0E+29 Or dataObj.txtS018EndRightCutSlope1_x10 < -1.0E+29 Then
					cutSlope = -1.0E+30
				Else
					myUtility.RoadPtsInterpolate(startCh, dataObj.txtS018StartRightCutSlope1_x5, endCh, dataObj.txtS018EndRightCutSlope1_x10, chainage, cutSlope)
				End If

				If dataObj.txtS018StartRightFillSlope1_x6 < -1.0E+29 Or dataObj.txtS018EndRightFillSlope1_x11 < -1.0E+29 Then
					fillSlope = -1.0E+30
				Else
					myUtility.RoadPtsInterpolate(startCh, dataObj.txtS018StartRightFillSlope1_x6, endCh, dataObj.txtS018EndRightFillSlope1_x11, chainage, fillSlope)
				End If

		End Select

		' A zero slope is treated the same as no slope, so computeBatters never builds a flat
		' batter line and falls back to the offset alignment instead.
		If cutSlope = 0 Then cutSlope = -1.0E+30
		If fillSlope = 0 Then fillSlope = -1.0E+30
	End Sub
	''' <summary>
	''' Left points are pushed at leftCounter - 1 and right points at rightCounter + 1, so calcs
	''' needs free slots on that side. At most one point is added per call. side must be "LEFT" or
	''' "RIGHT", in any case.
	''' </summary>
	Public Sub computeBatters(ByRef calcs() As sectionTYPEQZ, ByRef leftCounter As Integer, ByRef rightCounter As Integer, ByRef nssect As clsSection1, ByRef side As String, ByRef parameters As clsBatterDat18, ByRef surfaceNo As Integer, ByRef alignmentNo As Integer, ByRef station As Double, ByRef mode As Integer)
		'add a batter point to a section
		Dim rws As New myRoadWayState
		Dim slope As Double
		Dim te As Integer
		Dim batterOutoffset As Double, batterOutlevel As Double
		Dim searchLevel As Double
		Dim n9r As Integer, bL As Double
		Dim northE As Double, easting As Double, z As Double, maxCode As Double

		Dim mult As Double
		Dim foundPt As Boolean
		Dim searchx9 As Double, pt1 As Double, pt2 As Double, offAlign As Double
		Dim xx As Double, offsetHere As Integer
		Dim nn As Integer, i As Integer
		Dim missedSurfaceBoundary As Boolean

		Select Case mode

			Case 0
				n9r = nssect.ptCount  'xsect number and how many pts does the section have
				Select Case side
					Case "LEFT"
						te = leftCounter ' last point on the left of stack array
						'does my bat line intersect the reference section at points que and pe ??? def not as batter cut only

						searchx9 = calcs(te).offsetQZ
						searchLevel = calcs(te).levelQZ
						' If the section has no level at the last point's offset, no point is
						' added.
						If (nssect.FindLevelOnSection(searchx9, slope, offsetHere)) Then
							'sort out batter angle i.e. cut or fill
							If calcs(te).levelQZ < slope Then 'cut
								If (cutSlope < -1.0E+29) Then
									missedSurfaceBoundary = True
									' The label sits inside the If block, so this jump skips the
									' crossing search and places the edge point on the offset
									' alignment instead.
									GoTo lookForFirstCrossing
								Else
									bL = cutSlope
									If bL = 0 Then bL = 0.001
									mult = 5000
									' The far end of the batter line sits 5000 out from the last
									' point and rises 5000/bL, so the slope is horizontal per
									' vertical; with bL = 2 the end is 5000 out and 2500 up. Fill
									' uses the same run but drops instead.
									pt1 = searchx9 - mult 'give this a dummy offset
									pt2 = searchLevel + (mult / bL)
								End If
							Else 'fill
								If (fillSlope < -1.0E+29) Then
									missedSurfaceBoundary = True
									GoTo lookForFirstCrossing
								Else
									bL = fillSlope
									If bL = 0 Then bL = 0.001
									mult = 5000
									pt1 = searchx9 - mult 'give this a dummy offset
									pt2 = searchLevel - (mult / bL) 'changed from sin to cos - END
								End If
							End If

							If missedSurfaceBoundary = True Then
lookForFirstCrossing:
								' Passing the last offset minus 1000 means calcAlignOffset rejects
								' the alignment only when it lies more than 1000 outside the last
								' left point.
								foundPt = calcAlignOffset(Batalignment, alignmentNo, station, offAlign, "L", calcs(leftCounter).offsetQZ - 1000)
								If Not foundPt Then GoTo whatever
								foundPt = nssect.FindLevelOnSection(offAlign, xx, offsetHere)
								If Not foundPt Then GoTo whatever
								leftCounter = leftCounter - 1
								calcs(leftCounter) = New sectionTYPEQZ
								sectCheck(118) = 1
								calcs(leftCounter).offsetQZ = offAlign
								calcs(leftCounter).levelQZ = xx
								calcs(leftCounter).Plot = "Y"
								calcs(leftCounter).desLabelQZ = "LBAT"
								calcs(leftCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(leftCounter).desLabelQZ)
								Exit Sub
							End If
							'loop thru string and find first crossing
							nn = nssect.ptCount
							' Segments are tried from the highest index down and the first
							' crossing wins. A section with fewer than two points adds nothing.
							For i = nn To 2 Step -1
								foundPt = myUtility.LineIntersectPts(searchx9, searchLevel, pt1, pt2, nssect.xsectCLS(i).offsetQZ, nssect.xsectCLS(i).levelQZ, nssect.xsectCLS(i - 1).offsetQZ, nssect.xsectCLS(i - 1).levelQZ, batterOutoffset, batterOutlevel, False, 0.001)

								If foundPt Then
									'default value
									leftCounter = leftCounter - 1
									calcs(leftCounter) = New sectionTYPEQZ
									sectCheck(119) = 1
									calcs(leftCounter).offsetQZ = batterOutoffset
									calcs(leftCounter).levelQZ = batterOutlevel
									calcs(leftCounter).Plot = "Y"
									calcs(leftCounter).desLabelQZ = "LBAT"
									calcs(leftCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(leftCounter).desLabelQZ)



									'calculate batter at batter line??

									foundPt = calcAlignOffset(Batalignment, alignmentNo, station, offAlign, "L", calcs(leftCounter).offsetQZ)
									' If an offset alignment is given and the crossing lies
									' outside it, the point is moved onto the alignment at section
									' level. A crossing inside the alignment fails calcAlignOffset
									' and is kept.
									If foundPt Then
										'fix the batter offset
										foundPt = nssect.FindLevelOnSection(offAlign, xx, offsetHere)
										If foundPt Then
											'and now at the batter offset point
											calcs(leftCounter).offsetQZ = offAlign
											calcs(leftCounter).levelQZ = xx
										End If
									End If

									Exit Sub

								End If
							Next i
						End If
					Case "RIGHT"
						te = rightCounter ' last point on the left of stack array

						'does my bat line intersect the reference section at points que and pe ??? def not as batter cut only
						searchx9 = calcs(te).offsetQZ
						searchLevel = calcs(te).levelQZ
						If (nssect.FindLevelOnSection(searchx9, slope, offsetHere)) Then
							'sort out batter angle i.e. cut or fill
							If calcs(te).levelQZ < slope Then 'cut
								If (cutSlope < -1.0E+29) Then
									missedSurfaceBoundary = True
									GoTo findFirstCrossing4R
								Else
									bL = cutSlope
									If bL = 0 Then bL = 0.001
									mult = 5000
									pt1 = searchx9 + mult 'give this a dummy offset
									pt2 = searchLevel + (mult / bL)
								End If
							Else 'fill
								If (fillSlope < -1.0E+29) Then
									missedSurfaceBoundary = True
									GoTo findFirstCrossing4R
								Else
									bL = fillSlope
									If bL = 0 Then bL = 0.001
									mult = 5000
									pt1 = searchx9 + mult 'give this a dummy offset
									pt2 = searchLevel - (mult / bL) 'changed from sin to cos - END
								End If
							End If

							If missedSurfaceBoundary = True Then
findFirstCrossing4R:
								' The last offset plus 1000 lets through any alignment no more
								' than 1000 outside the last right point.
								foundPt = calcAlignOffset(Batalignment, alignmentNo, station, offAlign, "R", calcs(rightCounter).offsetQZ + 1000)
								If Not foundPt Then GoTo whatever
								foundPt = nssect.FindLevelOnSection(offAlign, xx, offsetHere)
								If Not foundPt Then GoTo whatever
								rightCounter = rightCounter + 1
								calcs(rightCounter) = New sectionTYPEQZ
								sectCheck(120) = 1
								calcs(rightCounter).offsetQZ = offAlign
								calcs(rightCounter).levelQZ = xx
								calcs(rightCounter).Plot = "Y"
								calcs(rightCounter).desLabelQZ = "RBAT"
								calcs(rightCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(rightCounter).desLabelQZ)
								Exit Sub
							End If
							'loop thru string and find first crossing
							nn = nssect.ptCount
							' Segments are tried from index 1 upward and the first crossing wins.
							For i = 1 To nn - 1
								foundPt = myUtility.LineIntersectPts(searchx9, searchLevel, pt1, pt2, nssect.xsectCLS(i).offsetQZ, nssect.xsectCLS(i).levelQZ, nssect.xsectCLS(i + 1).offsetQZ, nssect.xsectCLS(i + 1).levelQZ, batterOutoffset, batterOutlevel, False, 0.001)

								If foundPt Then
									'default value
									rightCounter = rightCounter + 1
									calcs(rightCounter) = New sectionTYPEQZ
									sectCheck(121) = 1
									calcs(rightCounter).offsetQZ = batterOutoffset
									calcs(rightCounter).levelQZ = batterOutlevel
									calcs(rightCounter).Plot = "Y"
									calcs(rightCounter).desLabelQZ = "RBAT"
									calcs(rightCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(rightCounter).desLabelQZ)

									'calculate batter at batter line??
									foundPt = calcAlignOffset(Batalignment, alignmentNo, station, offAlign, "R", calcs(rightCounter).offsetQZ)
									If foundPt Then
										'fix the batter offset
										foundPt = nssect.FindLevelOnSection(offAlign, xx, offsetHere)
										If foundPt Then
											'and now at the batter offset point
											calcs(rightCounter).offsetQZ = offAlign
											calcs(rightCounter).levelQZ = xx
										End If
									End If

									Exit Sub

								End If
							Next i
						End If

				End Select
			Case 1 'alignment override to batter string e.g. inside edge of carriageway, side slope intersect with boundary ...must be drawn through the inside edge of carriageway
				Select Case side
					Case "RIGHT"
						' Any error while locating the point or reading the surface ends the call
						' with the counters unchanged.
						On Error Resume Next
						myalign.pointLocation(alignmentNo, station, calcs(rightCounter).offsetQZ, northE, easting, z)
						If Err.Number <> 0 Then Exit Sub
						maxCode = zdat.mysurface.getHeight(surfaceNo, northE, easting)
						If Err.Number <> 0 Then Exit Sub

						missedSurfaceBoundary = True
						'and now calc the actual end
						If (missedSurfaceBoundary) Then
							foundPt = calcAlignOffset(Batalignment, alignmentNo, station, offAlign, "R", calcs(rightCounter).offsetQZ + 1000)
							If Not foundPt Then Exit Sub
							On Error Resume Next
							myalign.pointLocation(alignmentNo, station, offAlign, northE, easting, z)
							If Err.Number <> 0 Then Exit Sub
							xx = zdat.mysurface.getHeight(surfaceNo, northE, easting)
							If Err.Number <> 0 Then Exit Sub
							rightCounter = rightCounter + 1
							calcs(rightCounter) = New sectionTYPEQZ
							sectCheck(122) = 1
							calcs(rightCounter).offsetQZ = offAlign
							calcs(rightCounter).levelQZ = xx
							calcs(rightCounter).Plot = "Y"
							calcs(rightCounter).desLabelQZ = "RBAT"
							calcs(rightCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(rightCounter).desLabelQZ)
						End If
					Case "LEFT"
						On Error Resume Next
						myalign.pointLocation(alignmentNo, station, calcs(leftCounter).offsetQZ, northE, easting, z)
						If Err.Number <> 0 Then Exit Sub
						maxCode = zdat.mysurface.getHeight(surfaceNo, northE, easting)
						If Err.Number <> 0 Then Exit Sub

						missedSurfaceBoundary = True
						'and now calc the actual end
						If (missedSurfaceBoundary) Then
							foundPt = calcAlignOffset(Batalignment, alignmentNo, station, offAlign, "L", calcs(leftCounter).offsetQZ - 1000)
							If Not foundPt Then Exit Sub
							On Error Resume Next
							myalign.pointLocation(alignmentNo, station, offAlign, northE, easting, z)
							If Err.Number <> 0 Then Exit Sub
							xx = zdat.mysurface.getHeight(surfaceNo, northE, easting)
							If Err.Number <> 0 Then Exit Sub
							leftCounter = leftCounter - 1
							calcs(leftCounter) = New sectionTYPEQZ
							sectCheck(123) = 1
							calcs(leftCounter).offsetQZ = offAlign
							calcs(leftCounter).levelQZ = xx
							calcs(leftCounter).Plot = "Y"
							calcs(leftCounter).desLabelQZ = "LBAT"
							calcs(leftCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(leftCounter).desLabelQZ)
						End If

				End Select
		End Select

whatever:
	End Sub

	Private Sub Class_Initialize_Renamed()
	End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	''' <summary>
	''' Returns True only when a code and an alignment number are given, the alignment is found, a
	''' nonzero shift is returned and the alignment is not inside actualOffset on that side.
	''' </summary>
	Private Function calcAlignOffset(ByRef Batalignment As String, ByRef alignmentNo As Integer, ByRef station As Double, ByRef alignBatOffset As Double, ByRef side As String, ByRef actualOffset As Double) As Boolean
		'on entry: most of the variables must be filled in so that an offset from an alignment can be determined
		'on exit: returns
		' Batalignment = the code of the desired alignment
		' alignmentNo = the index of the desired alignment
		' station = the chainage on the alignment (passed)
		' alignBatOffset = the offset to the desired point ON the alignment
		' side = L or R
		'	about the desired point
		' actualOffset = the offset AWAY from the alignment to the desired point
		Dim n As Integer
		calcAlignOffset = False
		If Trim(Batalignment) = "" Then Exit Function  '<><> no code given
		If alignmentNo = 0 Then Exit Function  '<><> No alignment number given
		n = myalign.findAlignment(Batalignment)  '<<<This function also checks for the existance of an alignment
		If n = 0 Then Exit Function  '<><> the alignment was not found

		If Not myalign.getSHift(alignmentNo, n, station, 0, alignBatOffset, 1) Then Exit Function  '<><> VOSTs not able to find an offset to the required point on the alignment

		On Error GoTo 0
		' A zero shift is treated as failure, so an alignment lying on the main one is never used.
		If alignBatOffset = 0 Then
			Exit Function  '<><> There is an alignment here but a bad offset was returned
		Else
			Select Case side
				Case "R"
					' On the right, a requested point inside the alignment is refused.
					If actualOffset < alignBatOffset Then
						Exit Function  '<><> this is a cutbatter and thus no offset is possible in from the offset alignment.
					End If
				Case "L"
					' On the left, offsets fall outward, so the test is reversed.
					If actualOffset > alignBatOffset Then
						Exit Function  '<><> this is a cutbatter and thus no offset is possible in from the offset alignment.
					End If
			End Select
		End If
		calcAlignOffset = True
	End Function
	''' <summary>
	''' Expects sections to be 1-based and ordered by rising offset, with a match tolerance of
	''' 0.0001. An empty array returns False.
	''' </summary>
	Private Function fFindLevelOnRoad(ByRef sections() As sectionTYPEQZ, ByRef offset As Double, ByRef level As Double, ByRef offsetHere As Integer) As Boolean
		'if there is a point at offset on the road then find the level at that point
		'if offset is negative then function returns with offsertHere<=0
		'if offset is positive then function returns with offsetHere>0
		' uses point <> 2 rule for vertical lines
		Dim n As Integer  'last point
		Dim m As Integer  'loop counter
		n = UBound(sections, 1)
		fFindLevelOnRoad = False
		offsetHere = 0
		Select Case n
			Case 0
			Case Else
				If offset + 0.0001 < sections(1).offsetQZ Then Exit Function '<><>
				If offset - 0.0001 > sections(n).offsetQZ Then Exit Function '<><>
				For m = 1 To n - 1
					If Math.Abs(offset - sections(m).offsetQZ) < 0.0001 Then
						level = sections(m).levelQZ
						fFindLevelOnRoad = True
						offsetHere = m
						Exit Function  '<><>
					ElseIf sections(m).offsetQZ < offset And sections(m + 1).offsetQZ > offset Then
						myUtility.RoadPtsInterpolate(sections(m).offsetQZ, sections(m).levelQZ, sections(m + 1).offsetQZ, sections(m + 1).levelQZ, offset, level)
						fFindLevelOnRoad = True
						'm=1 means the section is on its left and thus offsets are negative so here is point m, otherwise offsetHere is m+1
						If offset > 0 Then offsetHere = m Else offsetHere = m + 1
						Exit Function  '<><>
					End If
				Next
				' The loop stops at n - 1, so the last point is tested separately.
				If Math.Abs(offset - sections(n).offsetQZ) < 0.0001 Then
					level = sections(n).levelQZ
					fFindLevelOnRoad = True
					offsetHere = n
				Else

				End If
		End Select
	End Function

End Class
