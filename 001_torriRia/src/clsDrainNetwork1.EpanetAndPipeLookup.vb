Option Compare Text

Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Imports Teigha.GraphicsInterface
Imports System.IO
Imports System.Windows.Forms

Imports ardAssemblyOne
Imports torriRia.clsDrainPits
Imports torriRia.modStandardRoutines

Imports BricscadDb
Imports BricscadApp
Imports torriRia.clsDrainNetwork
Imports torriRia.clsWaterNetworkNode

Partial Public Class clsDrainNetwork1
	Implements IGenericDraw


	Public Sub dumpData(print As Boolean)

		Dim sline As New List(Of String)
		sline.Add("Pipes ")
		sline.Add(" ")

		For Each pipe As clsDrainPipes In pipes
			sline.Add(pipe.globalPipeID & "  " & pipe.ds1Pit.globalPitID & "  " & pipe.us2Pit.globalPitID)
		Next

		sline.Add(" ")
		sline.Add("Network Order ")
		sline.Add(" ")

		For Each pipe As clsDrainPipes In networkUP
			sline.Add(pipe.globalPipeID & "  " & pipe.ds1Pit.globalPitID & "  " & pipe.us2Pit.globalPitID)
		Next

		System.IO.File.WriteAllLines("d:\temp\pipes.txt", sline.ToArray)

	End Sub


	Public Function checkEpaNetElevations() As Boolean

		' True only when every pit is set up for EPANET; an empty pit list gives True.
		For Each pit As clsDrainPits In pits
			If pit.epanetStructure Is Nothing Then
				Return False
			End If
		Next
		Return True

	End Function


	Function getnextTankNumber() As Integer

		' Increments before returning, so a counter at 4 hands out 5 and stays at 5.
		counters.tankcounter += 1

		getnextTankNumber = counters.tankcounter

	End Function


	Public Function epanetCanBeAReservoir(ByVal pitnum As Integer, ByRef message As String) As Boolean
		'this function checks to see if this Pit can be used as an EpaNET reservoir
		If pitListByNumber.ContainsKey(pitnum) = False Then
			'we have problems here
			message = "Unable to locate node number " & pitnum
			Return False
		End If

		Dim pit As clsDrainPits = pitListByNumber(pitnum)

		If pit.epanetReservoir IsNot Nothing Then
			message = "Node is a already reservoir"
			Return False
		End If

		' A pit that is already a tank is accepted as a reservoir candidate, while
		' epanetCanBeATank rejects an existing reservoir.
		If pit.epanetTank IsNot Nothing Then
			message = "This node is already a tank"
			Return True
		End If

		If pit.epanetStructure IsNot Nothing Then
			message = "Reservoir OK"
			Return True
		Else
			message = "Node not set up for EpaNET " & pitnum
			Return False
		End If


	End Function

	Public Function epanetCanBeATank(ByVal pitnum As Integer, ByRef message As String) As Boolean
		'this function checks to see if this Pit can be used as an EpaNET tank
		If pitListByNumber.ContainsKey(pitnum) = False Then
			'we have problems here
			message = "Unable to locate node number " & pitnum
			Return False
		End If

		Dim pit As clsDrainPits = pitListByNumber(pitnum)

		If pit.epanetReservoir IsNot Nothing Then
			message = "Node is a reservoir"
			Return False
		End If

		If pit.epanetTank IsNot Nothing Then
			message = "This node is already a tank"
			Return False
		End If

		If pit.epanetStructure IsNot Nothing Then
			message = "Tank OK"
			Return True
		Else
			message = "Node not set up for EpaNET " & pitnum
			Return False
		End If


	End Function


	'tankFunctions.......................

	Public Function returnEPANETTanks() As List(Of clsDrainPits)
		'returns a list of epanetnodes that are tanks
		Dim tanklist As New List(Of clsDrainPits)

		For Each pit As clsDrainPits In pits
			If pit.jType = epaNetJunctionType.tank Then
				' A tankID of 0 means unassigned; it is given the next counter value here, so
				' building this list changes the pits and the counters.
				If pit.epanetTank.tankID = 0 Then
					pit.epanetTank.tankID = getnextTankNumber()
				End If
				tanklist.Add(pit)
			End If
		Next

		Return tanklist

	End Function

	Sub cleARePAnettANKS()
		'clears a tank settings from an existing pit
		'used to change a tank to a reservoir

	End Sub


	Sub deleteEPATank(ByVal resnum As Integer)

	End Sub

	'Reservoir functions........................
	Public Function getnextReservoir() As Integer

		counters.reservoircounter += 1

		getnextReservoir = counters.reservoircounter

	End Function


	Public Function returnEPANETReservoirs() As List(Of clsDrainPits)
		'returns a list of epanetnodes that are reservoirs
		Dim rList As New List(Of clsDrainPits)

		For Each pit As clsDrainPits In pits
			If pit.jType = epaNetJunctionType.reservoir Then
				' Same lazy numbering as for tanks: 0 means no ID yet, and calling this list
				' advances the reservoir counter.
				If pit.epanetReservoir.reservoirID = 0 Then
					pit.epanetReservoir.reservoirID = getnextReservoir()
				End If
				rList.Add(pit)
			End If
		Next

		Return rList

	End Function


	'pump functions

	Sub cleARePAnetPumps()

		For Each pipe As clsDrainPipes In pipes
			pipe.epaNETPump = Nothing
		Next


	End Sub

	Sub deleteEPAPump(ByVal resnum As Integer)

		For Each pipe As clsDrainPipes In pipes
			If pipe.epaNETPump IsNot Nothing Then
				' Clears every pump with this ID, not only the first.
				If pipe.epaNETPump.pumpID = resnum Then
					pipe.epaNETPump = Nothing
				End If
			End If
		Next

	End Sub

	Function getnextPump() As Integer

		counters.pumpcounter += 1

		getnextPump = counters.pumpcounter

	End Function

	Public Function returnEPANetVALVES() As List(Of clsDrainPipes)
		'returns a list of epanetPipes that are valves

		Dim rlist As New List(Of clsDrainPipes)

		For Each pipe As clsDrainPipes In pipes
			If pipe.ptype = pipesEnumNew.epaNETValve Then
				rlist.Add(pipe)
			End If
		Next

		Return rlist

	End Function

	Public Function returnEPANetPipes() As List(Of clsDrainPipes)
		'returns a list of epanetPipes
		Dim rlist As New List(Of clsDrainPipes)

		For Each pipe As clsDrainPipes In pipes
			If pipe.ptype = pipesEnumNew.epanetPipe Then
				rlist.Add(pipe)
			End If
		Next

		Return rlist

	End Function

	Public Function returnEPANETPumps() As List(Of clsDrainPipes)
		'returns a list of epanetPipes that are pumps
		Dim rList As New List(Of clsDrainPipes)

		For Each pipe As clsDrainPipes In pipes
			If pipe.ptype = pipesEnumNew.epaNETPump Then
				' Relies on epaNETPump being set whenever ptype is epaNETPump.
				If pipe.epaNETPump.pumpID = 0 Then
					pipe.epaNETPump.pumpID = getnextPump()
				End If
				rList.Add(pipe)
			End If
		Next

		Return rList

	End Function


	Sub cleARePAnetReservoirs()

		For Each pit As clsDrainPits In pits
			pit.epanetReservoir = Nothing
		Next

	End Sub


	Sub deleteEPAReservoir(ByVal resnum As Integer)

		For Each pit As clsDrainPits In pits
			If pit.epanetReservoir IsNot Nothing Then
				If pit.epanetReservoir.reservoirID = resnum Then
					pit.epanetReservoir = Nothing
				End If
			End If
		Next

	End Sub

	''' <summary>
	''' Returns 0 only when no selected object maps to a pipe; otherwise 1, even when every matched
	''' pipe was skipped as a valve or pump.
	''' </summary>
	Function updatePipeProperties(ByVal entitylist As ObjectIdCollection, ByVal pipeclass As String, ByVal pipesize As String,
								  ByVal roughness As Double, ByVal minorLossCoeff As Double) As Integer

		Dim plist As List(Of clsDrainPipes) = getPipes(entitylist)

		If plist.Count = 0 Then Return 0

		For Each pipe As clsDrainPipes In plist

			' Only unassigned or plain EPANET pipes change here, and unassigned ones become pipes;
			' valves and pumps keep their settings.
			If pipe.ptype = pipesEnumNew.unassigned Or pipe.ptype = pipesEnumNew.epanetPipe Then
				pipe.ptype = pipesEnumNew.epanetPipe

				'assignment of new pipe values

				If Trim(pipeclass) <> "" Then pipe.pipeFamily = pipeclass

				If Trim(pipesize) <> "" Then pipe.pipeSize = pipesize

				If roughness > 0 Then pipe.epanetPipe.roughness = roughness
				' Unlike the other values, the loss coefficient is always overwritten, so passing
				' 0 clears it.
				pipe.epanetPipe.lossCoeff = minorLossCoeff

			End If

		Next

		Return 1

	End Function

	Sub updateValveProperties(ByVal entitylist As ObjectIdCollection, ByVal diam As Double, ByVal vType As String,
							  ByVal setting As Double, ByVal loss As Double)


		Dim plist As List(Of clsDrainPipes) = getPipes(entitylist)

		If plist.Count = 0 Then Return

		For Each pipe As clsDrainPipes In plist

			' Any pipe that is not a pump becomes a valve, including plain EPANET pipes, so their
			' pipe role is replaced.
			If pipe.ptype <> pipesEnumNew.epaNETPump Then

				pipe.ptype = pipesEnumNew.epaNETValve

				pipe.epanetValve.txtdValveDiameter = diam
				pipe.epanetValve.cboValveType = vType
				pipe.epanetValve.txtdValveSetting = setting
				pipe.epanetValve.txtdValueMinorLossCoeff = loss

			End If

		Next

	End Sub


	Sub updatePumpProperties(ByVal entitylist As ObjectIdCollection, ByVal power As Double, ByVal speed As Double, ByVal curve As String,
							 ByVal pattern As String, ByVal pumpflow As Double, ByVal pumphead As Double)

		Dim plist As List(Of clsDrainPipes) = getPipes(entitylist)

		If plist.Count = 0 Then Return

		For Each pipe As clsDrainPipes In plist

			' The reverse guard from updateValveProperties: valves are never turned into pumps,
			' but plain pipes are.
			If pipe.ptype <> pipesEnumNew.epaNETValve Then
				pipe.ptype = pipesEnumNew.epaNETPump

				pipe.epaNETPump.txtdPumpPower = power
				pipe.epaNETPump.txtdPumpSpeed = speed
				pipe.epaNETPump.txtsPumpCurve = curve
				pipe.epaNETPump.txtsPumpPattern = pattern
				pipe.epaNETPump.txtdDesignFlow = pumpflow
				pipe.epaNETPump.txtdDesignHead = pumphead

			End If
		Next

	End Sub

	Function getPipes(ByVal entitylist As ObjectIdCollection) As List(Of clsDrainPipes)

		Dim rlist As New List(Of clsDrainPipes)

		Dim ent As Entity

		Dim uafrom As clsWaterNetworkNode
		Dim uato As clsWaterNetworkNode

		Dim fitting As clsDrainPipes

		Dim pline As Polyline
		Dim line As Teigha.DatabaseServices.Line
		Dim arc As Arc

		Dim temppolyline As AcadLWPolyline

		Dim templine As AcadLine
		Dim temparc As AcadArc

		Dim mIgnore As New clsIgnoreObjectModify


		'we need to set up the pipeList
		buildPipes()

		Using tt As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction


			For Each obj As ObjectId In entitylist
				ent = tt.GetObject(obj, OpenMode.ForRead)

				fitting = Nothing

				' Matching is on the managed type name, so only lines, arcs and polylines can be
				' found; other selected objects are dropped and the result can be shorter than
				' entitylist.
				Select Case UCase(ent.GetType.Name)
					Case Is = "POLYLINE"
						pline = ent
						temppolyline = pline.AcadObject

						If pipeDict.ContainsKey(temppolyline.Handle) Then
							fitting = pipeDict.Item(temppolyline.Handle)
						End If

					Case Is = "LINE"
						line = ent
						templine = line.AcadObject

						If pipeDict.ContainsKey(templine.Handle) Then
							fitting = pipeDict(templine.Handle)
						End If

					Case Is = "ARC"
						arc = ent
						temparc = arc.AcadObject

						If pipeDict.ContainsKey(temparc.Handle) Then
							fitting = pipeDict(temparc.Handle)
						End If
				End Select

				If fitting IsNot Nothing Then
					rlist.Add(fitting)
				End If

			Next
			tt.Commit()
		End Using

		mIgnore.resetIgnoreSetting()

		Return rlist

	End Function

	Public Function piperow(ByVal pipeNo As Integer) As Integer
		'this searches for the pipe number in the array and returns the row number  or -1 for not found


		For pipecounter = 0 To pipes.Count - 1
			' Returns the first matching index.
			If pipes.Item(pipecounter).globalPipeID = pipeNo Then
				piperow = pipecounter
				Exit Function
			End If
		Next

		Return -1

	End Function

	Public Sub createprofilepipes(startPitString As String)

		profilePipes.Clear()

		Dim startPitNumber As Integer = breakStartPit(startPitString)
		'next build up the pipes going into the nodes for this start pit

		checkUSPipeList()
		' Stays Nothing if no pipe has this pit as its upstream pit, for example when the text has no
		' colon and the number parses to 0.
		Dim currentpipe As clsDrainPipes = Nothing
		If pipeListByUSPit.ContainsKey(startPitNumber) Then currentpipe = pipeListByUSPit(startPitNumber)

		'we need to check the upstream and downstream nods of Pitnumber to catch the first pipe

		If currentpipe IsNot Nothing Then profilePipes.Add(currentpipe)

		Dim finished As Boolean = False

		While Not finished

			If currentpipe Is Nothing Then
				finished = True
			Else
				' Walks downstream: each step takes the downstream pit of the current pipe and
				' follows the pipe that starts upstream at it, until no such pipe exists.
				startPitNumber = currentpipe.ds1Pit.globalPitID
				If pipeListByUSPit.ContainsKey(startPitNumber) Then
					currentpipe = pipeListByUSPit(startPitNumber)
					profilePipes.Add(currentpipe)
				Else
					currentpipe = Nothing
					finished = True
				End If
			End If

		End While

		' The walk collects pipes from the start pit downward; reversing puts the most downstream
		' pipe first.
		profilePipes.Reverse()

		For pcrossing = 0 To profilePipes.Count - 1
			profilePipes(pcrossing).runningDirection = runningChainageDirection.upstream
		Next

	End Sub

	Sub checkUSPipeList()

		pipeListByUSPit = makeDictionaryPipesByUSPit()


	End Sub


	Public Function breakStartPit(ByVal data As String) As Integer

		Dim buffer() As String

		buffer = Split(data, ":")

		On Error Resume Next
		' Text after the first colon is the pit number, so "Pit:12" gives 12; with no colon the
		' index error is skipped and the result is 0.
		breakStartPit = Val(buffer(1))
	End Function


	Function makeDictionaryPipesByUSPit() As Dictionary(Of Integer, clsDrainPipes)


		Dim rdict As New Dictionary(Of Integer, clsDrainPipes)


		For Each pipe As clsDrainPipes In pipes
			' Only the first pipe in the list for each upstream pit is kept, so where a pit has
			' several outgoing pipes the profile follows that first one.
			If rdict.ContainsKey(pipe.us2Pit.globalPitID) = False Then
				rdict.Add(pipe.us2Pit.globalPitID, pipe)
			End If
		Next

		Return rdict


	End Function


	Function findPipe(ByVal x As Double, ByVal y As Double) As clsDrainPipes
		'returns the nearest pipe in the list to this point
		'This can be used to assign all sorts of inverts and is also used for the crossSectional

		Dim rdistance As Double = 1.0E+30
		Dim depth As Double
		Dim theOnlyData As Double

		Dim pipelengthandslope As Double

		Dim bestpipe As clsDrainPipes = Nothing

		For Each pipe As clsDrainPipes In pipes
			pipelengthandslope = pipe.ch.length
			qDistAlong(pipe.ds1Pit.x, pipe.ds1Pit.y, pipe.us2Pit.x, pipe.us2Pit.y, x, y,
								 pipelengthandslope, depth, theOnlyData)

			' Only pipes whose along value falls within 0 to the pipe length, with 0.001
			' tolerance, are candidates; a point beyond the ends of every pipe gives Nothing.
			If inBetweenWithTolerance(depth, 0, pipe.ch.length, 0.001) Then


				theOnlyData = Math.Abs(theOnlyData)
				' Strict less-than keeps the earlier pipe on a tie.
				If theOnlyData < rdistance Then
					rdistance = theOnlyData
					bestpipe = pipe
				End If
			End If

		Next

		Return bestpipe

	End Function


	Function isFirstPit(ByVal handle As String, ByRef firstpit As clsDrainPits, ByRef dsHandle As String) As Boolean
		'checks to see if the chosen Polyline handle corresponds to the first pit

		'we only need to check the (1) first polyine in pipeList as thi should be this
		firstpit = pipes(0).ds1Pit
		dsHandle = pipes(0).autocadData.entityHandle

		If pipes(0).autocadData.entityHandle = handle Then Return True

		Return False

	End Function

	Public Function findPipeByNumber(ByVal pipeNUm As Integer) As clsDrainPipes
		'returns a pipe by the globalPipeID
		For Each pipe As clsDrainPipes In pipes
			If pipe.globalPipeID = pipeNUm Then Return pipe
		Next

		Return Nothing

	End Function

	Function findPipe(p1 As Point3d, p2 As Point3d, ByRef thepipe As clsDrainPipes) As Boolean

		'returns the pipe between these two points or nothing if none found
		Dim start As New clsXYPoint
		Dim finish As New clsXYPoint

		start.x = p1.X
		start.y = p1.Y

		finish.x = p2.X
		finish.y = p2.Y

		Return findPipe(start, finish, thepipe)

	End Function


	Function findPipe(ByVal pit1 As Integer, ByVal pit2 As Integer, ByRef pipe As clsDrainPipes) As Boolean

		For Each p As clsDrainPipes In pipes

			If p.ds1Pit.globalPitID = pit1 And p.us2Pit.globalPitID = pit2 Then
				pipe = p
				Return True
			End If

			'this catches the fact that the pipe might be drawn the other way from the pit to Pit
			If p.ds1Pit.globalPitID = pit2 And p.us2Pit.globalPitID = pit1 Then
				pipe = p
				Return True
			End If
		Next

		Return False
	End Function


	Function findPipe(ByVal pit1 As Integer, ByVal pit2 As Integer, ByRef pipe As clsDrainPipes, ByRef direction As Integer) As Boolean

		For Each p As clsDrainPipes In pipes

			If p.ds1Pit.globalPitID = pit1 And p.us2Pit.globalPitID = pit2 Then
				pipe = p
				' 1 means pit1 is the downstream pit as stored, -1 means the pipe runs the other
				' way; direction is left unchanged when nothing is found.
				direction = 1
				Return True
			End If

			'this catches the fact that the pipe might be drawn the other way from the pit to Pit
			If p.ds1Pit.globalPitID = pit2 And p.us2Pit.globalPitID = pit1 Then
				pipe = p
				direction = -1
				Return True
			End If
		Next

		Return False
	End Function



	Function findPipe(p1 As clsXYPoint, p2 As clsXYPoint, ByRef thepipe As clsDrainPipes) As Boolean

		If p1 Is Nothing Or p2 Is Nothing Then Return False

		'returns the pipe between these two points or nothing if none found

		For Each p As clsDrainPipes In pipes

			'first check if this is the same direction
			If pointTheSame(p1.x, p1.y, p.ds1Pit.x, p.ds1Pit.y) Then
				If pointTheSame(p2.x, p2.y, p.us2Pit.x, p.us2Pit.y) Then
					thepipe = p
					Return True
				End If
			End If

			If pointTheSame(p2.x, p2.y, p.ds1Pit.x, p.ds1Pit.y) Then
				If pointTheSame(p1.x, p1.y, p.us2Pit.x, p.us2Pit.y) Then
					thepipe = p
					Return True
				End If
			End If
		Next

		Return False
	End Function

	Public Sub fillcomboWithPitNosReservoirs(cbo As DataGridViewComboBoxColumn)

		For Each pit As clsDrainPits In pits
			If pit.epanetStructure IsNot Nothing Then
				' Pits that are already tanks are still offered, matching epanetCanBeAReservoir.
				If pit.epanetReservoir Is Nothing Then
					cbo.Items.Add(pit.globalPitID)
				End If
			End If
		Next
	End Sub


	Public Sub fillcomboWithPitNosTanks(cbo As DataGridViewComboBoxColumn)

		For Each pit As clsDrainPits In pits
			If pit.epanetStructure IsNot Nothing Then
				If pit.epanetTank Is Nothing Then
					cbo.Items.Add(pit.globalPitID)
				End If
			End If
		Next
	End Sub

	Public Sub fillcomboWithPitNos(cbo As DataGridViewComboBoxColumn)

		For Each pit As clsDrainPits In pits
			cbo.Items.Add(pit.globalPitID)
		Next

	End Sub

	Public Function hasHandle(ByVal handle As String, ByRef thePipe As clsDrainPipes) As Boolean
		'returns true if the handle is a pipes handle
		'we could make this a dictionary for speed
		For Each pipe As clsDrainPipes In pipes
			' Linear scan; the first pipe with this handle wins.
			If pipe.autocadData.entityHandle = handle Then
				thePipe = pipe
				Return True
			End If
		Next

		Return False

	End Function

	Sub redrawPipes()

		'Here we get the objectIDs for existing pipes and draw 

		'cleanup routine after pit insertions/deletions are taken care of

		Dim newpipes As New List(Of clsDrainPipes)
		Dim unknownpipes As New List(Of clsDrainPipes)

		Dim tempobj As ObjectId


		For Each newpipe As clsDrainPipes In pipes
			' Pipes whose stored handle still resolves are moved in place; the rest are drawn as
			' new entities.
			If clsACW.getObjIDFromHandle(newpipe.autocadData.entityHandle, tempobj) Then
				newpipe.objectID = tempobj
				newpipes.Add(newpipe)
			Else
				unknownpipes.Add(newpipe)
			End If
		Next

		'this adds them to the database pipe structure
		saveKnownPipes(newpipes)

		'here we are adding unknown pipes to the drawing
		saveUnknownPipes(unknownpipes)

		' Pits are drawn and geometry is saved only after both pipe passes, so they see the new
		' handles.
		drawPitsOnScreen(True)

		savegEOMETRY()

	End Sub

	Sub saveUnknownPipes(pipelist As List(Of clsDrainPipes))
		'these are pipes that will have to be added as new entities to the drawing
		'then we need to delete the existing handles and replace with new

		If pipelist.Count = 0 Then
			Exit Sub
		End If


		Dim tempobj As ObjectId

		Dim line As Teigha.DatabaseServices.Line

		Dim templine As BricscadDb.AcadLine

		Dim m_ignore As New clsIgnoreObjectModify
		Dim Doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

		Dim db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
		Dim doclock As Bricscad.ApplicationServices.DocumentLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument

		Using doclock
			Using Ta As Transaction = db.TransactionManager.StartTransaction
				Dim Tb As BlockTable = Ta.GetObject(Doc.Database.BlockTableId, OpenMode.ForRead)
				Dim Tbr As BlockTableRecord = Ta.GetObject(Tb.Item(BlockTableRecord.ModelSpace), OpenMode.ForWrite)

				Try
					For Each pipe As clsDrainPipes In pipelist
						Select Case pipe.autocadData.entitytype
							Case pipesEnumNewEntities.line
								' Only line pipes are created, from the downstream pit to the
								' upstream pit at z 0; arc and polyline pipes produce no entity
								' here.
								line = New Line(New Point3d(pipe.ds1Pit.x, pipe.ds1Pit.y, 0), New Point3d(pipe.us2Pit.x, pipe.us2Pit.y, 0))
								line.Layer = layer
								tempobj = Tbr.AppendEntity(line)
								Ta.AddNewlyCreatedDBObject(line, True)

								pipe.objectID = tempobj
								templine = line.AcadObject

								' The new handle replaces the stale one so later handle lookups
								' find this entity.
								pipe.autocadData.entityHandle = templine.Handle

							Case pipesEnumNewEntities.arc

							Case pipesEnumNewEntities.polyline


						End Select
					Next
				Catch ex As Exception

				End Try
				' An exception inside the loop is caught and the transaction still commits, so
				' pipes handled before the failure keep their new entities.
				Ta.Commit()
			End Using
		End Using


		m_ignore.resetIgnoreSetting()

	End Sub

	Sub saveKnownPipes(knownpipe As List(Of clsDrainPipes))
		'this routine actions the entity objects back into the database


		If knownpipe.Count = 0 Then Exit Sub

		Dim tempobj As ObjectId

		Dim m_ignore As New clsIgnoreObjectModify

		Dim db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
		Dim Doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

		Dim Doclock As Bricscad.ApplicationServices.DocumentLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument

		Using doclock

			Using Ta As Transaction = db.TransactionManager.StartTransaction

				Dim Tb As BlockTable = Ta.GetObject(Doc.Database.BlockTableId, OpenMode.ForRead)
				Dim Tbr As BlockTableRecord = Ta.GetObject(Tb.Item(BlockTableRecord.ModelSpace), OpenMode.ForWrite)

				Try
					For Each newpipe As clsDrainPipes In knownpipe

						Dim ent As Entity = Ta.GetObject(newpipe.objectID, OpenMode.ForWrite)

						Dim line As Teigha.DatabaseServices.Line


						Select Case newpipe.autocadData.entitytype
							Case pipesEnumNewEntities.line
								line = ent
								' Start point is always the downstream pit and end point the
								' upstream pit, flattened to z 0.
								line.StartPoint = New Point3d(newpipe.ds1Pit.x, newpipe.ds1Pit.y, 0)
								line.EndPoint = New Point3d(newpipe.us2Pit.x, newpipe.us2Pit.y, 0)

							Case pipesEnumNewEntities.arc

							Case pipesEnumNewEntities.polyline


						End Select
					Next
				Catch ex As Exception

				End Try
				Ta.Commit()
			End Using
		End Using


		m_ignore.resetIgnoreSetting()


	End Sub

	Function startDSPit() As clsDrainPits
	
		' With no pipes nothing is returned, whatever the stored pit number is.
		If pipes.Count = 0 Then Return Nothing
	
		Dim dsPitnbr As Integer

		' Val gives 0 for text without a leading number, and then Nothing is returned unless a pit
		' numbered 0 exists.
		dsPitnbr = Val(dsPitNum.text)

		If pitListByNumber.ContainsKey(dsPitnbr) Then Return pitListByNumber(dsPitnbr)

		Return Nothing


	End Function

End Class
