' Classifies the alignment element at a given index by matching its sequence code, and those of up
' to two following elements, against tangent, curve and spiral patterns. When a three-element
' pattern matches, it also moves the caller's index forward by one. Option Compare Text makes the
' = tests ignore case, but the String.Contains("SPIRAL") tests stay case-sensitive.
Option Compare Text
Option Explicit On
Option Strict On

Public Class EntityToIP
	''' <summary>
	''' The loop only locates the element at index, so an index below 0 or past the end never
	''' matches and falls through to unknown.
	''' </summary>
	Public Shared Function returnEntityType(ele As List(Of AlignmentPtTYP), ByRef index As Integer) As alignmentEntityType
		For indexer = 0 To ele.Count - 1
			If indexer = index Then
				Dim numTanss As Integer
				' numTanss counts the followers, capped at 3. The last element is always unknown,
				' and three-part patterns need at least two followers.
				If ele.Count - 1 - indexer >= 3 Then numTanss = 3
				If ele.Count - 1 - indexer = 2 Then numTanss = 2
				If ele.Count - 1 - indexer = 1 Then numTanss = 1

				If numTanss = 0 Then Return alignmentEntityType.unknown
				Dim second, third As AlignmentPtTYP

				Dim first As AlignmentPtTYP = ele.Item(indexer)
				' With one follower only a leading tangent is classified; any other code fails the
				' checks below, which all need two followers, and ends at unknown.
				If numTanss = 1 Then
					If first.sequenceCode = "TANGENT" Then Return alignmentEntityType.line

				End If
				If numTanss >= 2 Then
					second = ele.Item(indexer + 1)
					third = ele.Item(indexer + 2)
				End If
				If numTanss = 2 Then
					second = ele.Item(indexer + 1)
				End If
				If first.sequenceCode = "CURVE" Then
					If numTanss >= 2 Then
						If second.sequenceCode = "CURVE" Then Return alignmentEntityType.curveCurve
					End If
				End If
				If first.sequenceCode = "TANGENT" Then
					If numTanss >= 2 Then
						' Triples are tested before pairs. TANGENT, CURVE, TANGENT at index 0
						' gives lineCurveLine and raises index to 1, while TANGENT, TANGENT gives
						' line and leaves index unchanged.
						If second.sequenceCode = "CURVE" And third.sequenceCode = "TANGENT" Then
							index = index + 1
							Return alignmentEntityType.lineCurveLine
						End If
						If second.sequenceCode.Contains("SPIRAL") And third.sequenceCode = "TANGENT" Then
							index = index + 1
							Return alignmentEntityType.lineSpiralLine
						End If
					End If
					If numTanss >= 2 Then
						If second.sequenceCode = "TANGENT" Then Return alignmentEntityType.line
					End If
				End If
				If first.sequenceCode.Contains("SPIRAL") Then
					If numTanss >= 2 Then
						If second.sequenceCode = "CURVE" And third.sequenceCode.Contains("SPIRAL") Then
							index = index + 1
							Return alignmentEntityType.spiralCurveSpiral
						End If
					End If
					If numTanss >= 2 Then
						If second.sequenceCode.Contains("SPIRAL") Then Return alignmentEntityType.spiralSpiral
					End If
				End If
			End If
		Next
		Return alignmentEntityType.unknown
	End Function
	Public Enum alignmentEntityType
		unknown = 0
		line = 1
		lineCurveLine = 2
		spiralCurveSpiral = 3
		spiralSpiral = 4
		lineSpiralLine = 5
		curveCurve = 6
	End Enum
End Class
