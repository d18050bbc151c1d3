' Maps a small set of locally numbered triangles into the clsDelaunay surface held in
' updateSUrface. It then links their edges to each other and to the triangles that bordered
' originalTriangle. addTriangle collects the triangles. makeAPointList and assignBMPtNum turn
' local vertex numbers into surface numbers through ptMap. assignNewTriNum gives each triangle a
' surface number and maps its neighbours, fillInOrigEdgeList and completeEdgeList join open sides
' to the outer neighbours, and updateTriangles writes the links to the surface. Each step reads
' what the step before it filled in, so they must run in that order.
Option Compare Text
''' <summary>
''' One triangle in two numberings: triNum, v and e hold the local numbers given to addTriangle, and
''' triNumBM, vBM and eBM hold the matching surface numbers. The arrays are used at indices 1 to 3,
''' and side i runs from vertex i to vertex i+1, with side 3 wrapping back to vertex 1.
''' </summary>
Public Class clsBdyMesh0
	Public triNum As Integer
	Public triNumBM As Integer
	Public v(3) As Integer
	Public e(3) As Integer
	Public vBM(3) As Integer
	Public eBM(3) As Integer
End Class
''' <summary>
''' Per-vertex entry of ptMap: used marks a local vertex that appears in some triangle, and ptBM
''' holds the surface point number that assignBMPtNum reads.
''' </summary>
Public Class clsBDYMesh00
	Public used As Boolean
	Public ptBM As Integer
	Public Sub New()
		used = False
		ptBM = 0
	End Sub
End Class
''' <summary>
''' One side of originalTriangle: its end points, the outer triangle across it with that triangle's
''' side number, and newEdgeTriangle, the replacement triangle that searchOrig found on this side.
''' </summary>
Public Class clsBDYMesh000
	Public triangleNumber As Integer
	Public sideNumber As Integer
	Public pt1 As Integer
	Public pt2 As Integer
	Public newEdgeTriangle As Integer
End Class
Public Class clsBdyMesh1
	Public triang As New List(Of clsBdyMesh0)
	Public ptMap() As clsBDYMesh00
	''' <summary>
	''' Used at indices 1 to 3, and New creates each slot so that fillInOrigEdgeList and searchOrig
	''' can write into it.
	''' </summary>
	Public origEdgeList(3) As clsBDYMesh000
	Public originalTriangle As Integer
	Public updateSUrface As clsDelaunay
	Public Sub New()
		Dim i As Integer
		For i = 1 To 3
			origEdgeList(i) = New clsBDYMesh000
		Next i
	End Sub

	Public Sub updateTriangles()
		'  go through list and update edge list
		Dim i As Integer
		Dim bdyMesh0 As clsBdyMesh0
		For Each bdyMesh0 In triang
			For i = 1 To 3
				updateSUrface.updateEdgeList(bdyMesh0.triNumBM, i, bdyMesh0.eBM(i))
			Next i
		Next bdyMesh0
	End Sub

	Public Sub completeEdgeList()
		'also adds the result from searchOrig into these lists
		Dim i As Integer
		Dim firstPt As Integer
		Dim secondpt As Integer
		Dim triangleNumber As Integer
		Dim sideNumber As Integer
		Dim bdyMesh0 As clsBdyMesh0
		For Each bdyMesh0 In triang
			For i = 1 To 3
				' A zero here means the local neighbour was not in this set (matchTriToBM returned
				' 0), so the side is open and may lie on a side of originalTriangle.
				If bdyMesh0.eBM(i) = 0 Then
					firstPt = bdyMesh0.vBM(i)
					' Side 3 wraps back to vertex 1, so for vBM = (7, 12, 9) the third side runs
					' from 9 to 7.
					If i = 3 Then
						secondpt = bdyMesh0.vBM(1)
					Else
						secondpt = bdyMesh0.vBM(i + 1)
					End If
					If searchOrig(firstPt, secondpt, bdyMesh0.triNumBM, triangleNumber, sideNumber) Then bdyMesh0.eBM(i) = triangleNumber
				End If
			Next i
		Next bdyMesh0
		'	new list of affected bdy's must now be updated

		For i = 1 To 3
			' Points each outer neighbour's side back at the replacement triangle that searchOrig
			' recorded. A side that was never matched passes whatever newEdgeTriangle held, which
			' is 0 in a fresh list.
			updateSUrface.updateEdgeList(origEdgeList(i).triangleNumber, origEdgeList(i).sideNumber, origEdgeList(i).newEdgeTriangle)
		Next i
	End Sub


	''' <summary>
	''' Matches the two end points in either order. On a match it also stores newTriangleNumber in
	''' that side, and it returns the outer triangle and its side number through the ByRef
	''' arguments.
	''' </summary>
	Public Function searchOrig(ByVal p1 As Integer, p2 As Integer, newTriangleNumber As Integer, ByRef triangleForThisEdge As Integer, ByRef sideForThisEdge As Integer) As Boolean
		Dim i As Integer
		For i = 1 To 3
			If origEdgeList(i).pt1 = p1 And origEdgeList(i).pt2 = p2 Then
				origEdgeList(i).newEdgeTriangle = newTriangleNumber
				triangleForThisEdge = origEdgeList(i).triangleNumber
				sideForThisEdge = origEdgeList(i).sideNumber
				Return True
			End If
			If origEdgeList(i).pt1 = p2 And origEdgeList(i).pt2 = p1 Then
				origEdgeList(i).newEdgeTriangle = newTriangleNumber
				triangleForThisEdge = origEdgeList(i).triangleNumber
				sideForThisEdge = origEdgeList(i).sideNumber
				Return True
			End If
		Next i

		Return False

	End Function

	Public Sub fillInOrigEdgeList()
		Dim vertices(4) As Integer
		Dim adjacent(3) As Integer
		Dim i As Integer
		' vertices is sized to 4 because side i takes vertex i and vertex i+1, so the third side
		' reads index 4.
		updateSUrface.returnVertices(originalTriangle, vertices)
		updateSUrface.returnAdjacent(originalTriangle, adjacent)
		For i = 1 To 3
			With origEdgeList(i)
				.pt1 = vertices(i)
				.pt2 = vertices(i + 1)
				.triangleNumber = adjacent(i)
				' The side number is looked up inside the outer triangle, which may number the
				' shared side differently from i.
				.sideNumber = updateSUrface.findSideForPoints(adjacent(i), .pt1, .pt2)
			End With
		Next i
	End Sub

	Public Sub addTriangle(triNum As Integer, v1 As Integer, v2 As Integer, v3 As Integer, e1 As Integer, e2 As Integer, e3 As Integer, status As Integer)
		Dim bdyMesh0 As New clsBdyMesh0
		With bdyMesh0
			.triNum = triNum
			.v(1) = v1
			.v(2) = v2
			.v(3) = v3
			.e(1) = e1
			.e(2) = e2
			.e(3) = e3
		End With
		triang.Add(bdyMesh0)
	End Sub

	Public Sub makeAPointList()
		Dim hi As Integer
		Dim vertexNum As Integer
		Dim myTri As clsBdyMesh0
		Dim i As Integer
		For Each myTri In triang
			For i = 1 To 3
				' hi starts at 0 and ends as the largest local vertex number. Index 0 of ptMap is
				' never filled, so local vertex numbers start at 1.
				If myTri.v(i) > hi Then hi = myTri.v(i)
			Next i
		Next myTri
		ReDim Preserve ptMap(hi)
		For vertexNum = 1 To hi
			ptMap(vertexNum) = New clsBDYMesh00
		Next
		For Each myTri In triang
			For i = 1 To 3
				ptMap(myTri.v(i)).used = True
			Next i
		Next myTri

	End Sub

	''' <summary>
	''' The first triangle keeps the surface triangle already named by its triNumBM and rewrites it
	''' with its new corners. Each later triangle is added with no neighbours and takes the number
	''' that addTri returns.
	''' </summary>
	Public Sub assignNewTriNum()
		Dim myTri As clsBdyMesh0
		Dim i As Integer = 1
		Dim returnTriangle As Integer
		Dim sideNumber As Integer
		Dim firstPass As Boolean = True
		For Each myTri In triang
			If firstPass Then
				firstPass = False
				updateSUrface.resetTriangle(myTri.triNumBM, myTri.vBM(1), myTri.vBM(2), myTri.vBM(3), True)
			Else
				returnTriangle = updateSUrface.addTri(myTri.vBM(1), myTri.vBM(2), myTri.vBM(3), 0, 0, 0)
				myTri.triNumBM = returnTriangle
			End If
		Next
		firstPass = True
		' Neighbours are mapped only after every triangle has a surface number, because
		' matchTriToBM returns triNumBM for any triangle in the list.
		For Each myTri In triang
			For i = 1 To 3
				sideNumber = myTri.e(i)
				myTri.eBM(i) = matchTriToBM(sideNumber)
			Next i
		Next myTri
	End Sub

	''' <summary>
	''' Linear search by local number. It returns 0 when no listed triangle has that number, and
	''' completeEdgeList treats that 0 as an open side.
	''' </summary>
	Public Function matchTriToBM(ByVal triangleNumber) As Integer
		Dim myTri As clsBdyMesh0
		For Each myTri In triang
			If myTri.triNum = triangleNumber Then
				Return myTri.triNumBM
			End If
		Next myTri
		Return 0
	End Function

	''' <summary>
	''' Needs the ptMap built by makeAPointList, with ptBM already set for each used vertex.
	''' </summary>
	Public Sub assignBMPtNum()
		Dim myTri As clsBdyMesh0
		Dim i As Integer
		Dim pointNumber As Integer
		For Each myTri In triang
			For i = 1 To 3
				pointNumber = myTri.v(i)
				myTri.vBM(i) = ptMap(pointNumber).ptBM
			Next i
		Next myTri
	End Sub

End Class
Public Class clsbdypointlist0
	Public pointNum As Integer
	Public otherpts As New List(Of Integer)
	Public Sub New()
	End Sub
End Class
Public Class clsbdypointlist1
	''' <summary>
	''' Undirected adjacency: addPoints stores each pair under both points, so p1AndP2AreConnected
	''' only needs to check p1's list. Adding the same pair again stores a duplicate but does not
	''' change the answer.
	''' </summary>
	Public ptlookup As New Dictionary(Of Integer, clsbdypointlist0)
	Public Sub addPoints(p1 As Integer, p2 As Integer)
		addP1(p1, p2)
		addP1(p2, p1)
	End Sub
	Private Sub addP1(p1 As Integer, p2 As Integer)
		Dim ptData As clsbdypointlist0
		If ptlookup.ContainsKey(p1) Then
			ptData = ptlookup(p1)
		Else
			ptData = New clsbdypointlist0
			ptData.pointNum = p1
			ptlookup.Add(p1, ptData)
		End If
		ptData.otherpts.Add(p2)
	End Sub
	Public Function p1AndP2AreConnected(p1 As Integer, p2 As Integer) As Boolean
		If ptlookup.ContainsKey(p1) Then
			Dim ptData As clsbdypointlist0 = ptlookup(p1)
			If ptData.otherpts.Contains(p2) Then
				Return True
			End If
		End If
		Return False
	End Function
End Class
Public Class clsDiagonalBoxFromLowerLeftCorner
	Private _lowerLeftX As Double
	Private _lowerLeftY As Double
	Private _width As Double
	Private _height As Double
	Public Sub New()
	End Sub
	Property lowerleftX As Double
		Set(value As Double)
			_lowerLeftX = value
		End Set
		Get
			Return _lowerLeftX
		End Get
	End Property
	Property height As Double
		Set(value As Double)
			_height = value
		End Set
		Get
			Return _height
		End Get
	End Property
	Property width As Double
		Set(value As Double)
			_width = value
		End Set
		Get
			Return _width
		End Get
	End Property
	Property lowerleftY As Double
		Set(value As Double)
			_lowerLeftY = value
		End Set
		Get
			Return _lowerLeftY
		End Get
	End Property
	''' <summary>
	''' The upper-right setters store a width or height measured from the current lower-left value,
	''' so set the lower-left corner first. With lowerleftX = 10, setting upperRightX = 25 gives
	''' width 15, and moving lowerleftX to 12 afterwards shifts upperRightX to 27.
	''' </summary>
	Property upperRightX As Double
		Set(value As Double)
			_width = value - _lowerLeftX
		End Set
		Get
			Return _lowerLeftX + _width
		End Get
	End Property
	Property upperRightY As Double
		Set(value As Double)
			_height = value - _lowerLeftY
		End Set
		Get
			Return _lowerLeftY + _height
		End Get
	End Property
End Class
