' Writes a 12d ASCII file from the open drawing. It covers block-based survey points grouped by
' code, then user-selected 3D polylines, 2D polylines and text, each as its own model.
' exportto12dfile drives the whole run: it collects options and a target file, opens file number
' 1, and calls export3dpoly_to_12d or export2dpoly_to_12d once per polyline. Those writers take no
' entity argument; they read the module fields acad_object and coordinates and write to file 1, so
' the caller must set both fields first. Codes of written 3D strings build up in
' polylinelinenames, which later governs which coded 2D polylines are kept.
Option Compare Text
Option Strict Off
Option Explicit On

Module export_polylines_to_12d
	Public alreadywarned As Boolean = False
	Dim screenx As Integer
	Dim screeny As Integer
	Dim str_dtmdata As String
	Dim sNumber As String
	''' <summary>
	''' Flat vertex array of the polyline being exported, read by both export writers.
	''' </summary>
	Dim coordinates As Object
	Dim jk As Integer
	Dim i As Integer = 0
	Dim acad_3DPOLY As BricscadDb.Acad3DPolyline
	Dim acad_lwpoly As BricscadDb.AcadLWPolyline
	Dim acad_2dpoly As BricscadDb.AcadPolyline
	''' <summary>
	''' Doubles as the For Each variable over selections and the entity whose Closed flag the export
	''' writers read.
	''' </summary>
	Dim acad_object As BricscadDb.AcadObject
	Dim myDwg As BricscadApp.AcadDocument

	Dim projectName As String
	Dim pathName As String
	Dim extension As String
	Dim drawingName As String
	Dim mBaseDirectory As String
	Dim mDataFolder As String
	Dim contourablepoints() As SA_POINTS.surveypoint
	''' <summary>
	''' Created fresh per export; export3dpoly_to_12d adds a code once per 3D polyline, so codes can
	''' repeat.
	''' </summary>
	Dim polylinelinenames As ArrayList


	Public Structure surfacetriangles
		Dim v1 As Integer
		Dim v2 As Integer
		Dim v3 As Integer
		Dim u As Boolean
	End Structure

	Public Structure trianglevertex
		Dim x, y, z As Double
	End Structure
	Dim filename As String
	Dim j, vcounter As Long
	Dim vtmp As Object
	''' <summary>
	''' Selection filter values, paired by index with FilterType; slots keep their values between
	''' selections unless overwritten.
	''' </summary>
	Dim FilterData(2) As Object
	Dim FilterType(2) As Short
	Private models_based_on_codes As Boolean


	Public Sub exportto12dfile()

		Dim acad_3dpolyline As BricscadDb.Acad3DPolyline
		Dim I, j As Long
		Dim myform As New form_12doptions
		Dim myret As DialogResult
		Dim ThisObject(0) As BricscadDb.AcadEntity

		'set defaults, get list of all blocks in the drawing.
		mod_blockpts.get_all_blockpts()
		Dim myform2 As New form_convert_form
		Dim mydialog2ret As DialogResult

		myret = Bricscad.ApplicationServices.Application.ShowModalDialog(myform)
		If myret = DialogResult.Cancel Then
			' Cancel skips straight to the end, so no file is created.
			GoTo end_of_sub
		End If
		models_based_on_codes = myform.CheckBox_model_on_code.Checked
		Dim export_textobjects As Boolean = myform.CheckBox1.Checked
		Dim export_3dpolylines As Boolean = myform.CheckBox_x3dpolylines.Checked
		Dim export_2dpolylines As Boolean = myform.CheckBox_x2dpolylines.Checked
		Dim export_unique_2dpolylines_by_code As Boolean = myform.CheckBox_unique2d.Checked
		Dim tempar As ArrayList = New ArrayList()
		Dim allpoints_by_code As Dictionary(Of String, ArrayList) = New Dictionary(Of String, ArrayList)

		myform2.cd_selectaccess_save.InitialDirectory = pathName
		myform2.cd_selectaccess_save.FileName = drawingName
		myform2.cd_selectaccess_save.Filter = "12d File|*.12DA"
		myform2.cd_selectaccess_save.Title = "Nominate SAVE Filename"
		mydialog2ret = myform2.cd_selectaccess_save.ShowDialog()
		If mydialog2ret = Windows.Forms.DialogResult.OK Then

			filename = myform2.cd_selectaccess_save.FileName
			j = 0
			' Every writer in this module targets file number 1; the Finally below guarantees it
			' is closed even if a write or selection throws.
			FileOpen(1, filename, OpenMode.Output)
			Try
			' orient the file project to work without knowing models
			PrintLine(1, "null -999")
			PrintLine(1, "model ""Survey""")

			Dim stringerpoint As New SA_POINTS.surveypoint()

			Dim tempcurcodeonly As String
			If mod_blockpts.all_pointsarray.Count > 0 Then
				Dim my_log_meter As Teigha.Runtime.ProgressMeter = New Teigha.Runtime.ProgressMeter()
				my_log_meter.Start("Sorting Points")
				my_log_meter.SetLimit(mod_blockpts.all_pointsarray.Count)
				For Each stringerpoint In mod_blockpts.all_pointsarray.Values.ToArray

					my_log_meter.MeterProgress()
					Application.DoEvents()
					tempcurcodeonly = stringerpoint.Rawdescription
					' The returned value, not the raw description, is the grouping key.
					tempcurcodeonly = subcheckifstring.checkifstring(tempcurcodeonly)
					If allpoints_by_code.ContainsKey(tempcurcodeonly) Then
						tempar = allpoints_by_code.Item(tempcurcodeonly)
						tempar.Add(stringerpoint)
						allpoints_by_code.Item(tempcurcodeonly) = tempar
					Else
						tempar = New ArrayList()

						tempar.Add(stringerpoint)
						allpoints_by_code.Add(tempcurcodeonly, tempar)
					End If
				Next
				my_log_meter.Stop()
				' The shared Stringer.curcodeonly field serves as loop variable; an empty code is
				' renamed only for output, after the dictionary lookup.
				For Each Stringer.curcodeonly In allpoints_by_code.Keys
					tempar = allpoints_by_code.Item(Stringer.curcodeonly)
					PrintLine(1, "string super {")
					If Stringer.curcodeonly = "" Then
						Stringer.curcodeonly = "No_Assigned_Code"
					End If
					PrintLine(1, "name """ & Stringer.curcodeonly & """")
					PrintLine(1, " breakline point")
					PrintLine(1, "closed 0")
					PrintLine(1, "data_3d {")
					For Each stringerpoint In tempar
						SA_POINTS.aecpoint = stringerpoint
						PrintLine(1, " " & Format(SA_POINTS.aecpoint.Easting, "0.0000") & " " & Format(SA_POINTS.aecpoint.Northing, "0.0000") & " " & Format(SA_POINTS.aecpoint.Elevation, "0.0000"))
					Next
					PrintLine(1, "}")

					Dim plcount As Long = 0
					PrintLine(1, " point_data {")
					For Each stringerpoint In tempar
						SA_POINTS.aecpoint = stringerpoint
						plcount = plcount + 1
						Print(1, " " & SA_POINTS.aecpoint.Number)
						' A line break follows every 11th point number, and the count restarts.
						If plcount > 10 Then
							Print(1, vbNewLine)
							plcount = 0
						End If


					Next
					Print(1, vbNewLine)
					PrintLine(1, "}")
					PrintLine(1, "}")
				Next
			End If

			polylinelinenames = New ArrayList()
			' DXF group codes: 0 is entity type, 8 is layer ("*" any), 67 = 0 restricts to model
			' space; slot 2 stays set for the 2D and text selections.
			FilterType(0) = 0
			FilterData(0) = "POLYLINE"
			FilterType(1) = 8
			FilterData(1) = "*"
			FilterType(2) = 67
			FilterData(2) = 0

			' Clears every existing selection set; errors from clearing are swallowed.
			For Each sub_registry.ssPLines In sub_registry.App.ActiveDocument.SelectionSets
				Debug.Print(sub_registry.ssPLines.Name)
				Try
					sub_registry.ssPLines.Clear()
				Catch
				End Try
			Next
			Try
				' Add throws if "SSETBLS" already exists, so the failure is ignored and the set is
				' fetched by name either way.
				sub_registry.ssPLines = sub_registry.App.ActiveDocument.SelectionSets.Add("SSETBLS")
			Catch
			End Try
			sub_registry.ssPLines = sub_registry.App.ActiveDocument.SelectionSets.Item("SSETBLS")
			If export_3dpolylines Then

				MsgBox("Select 3d Polylines (Filter is set to Only Stringer 3D Polylines in ModelSpace) : ")
				sub_registry.ssPLines.SelectOnScreen(FilterType, FilterData)
			End If

			Dim tempar2 As ArrayList
			Dim allpolylines_by_code As Dictionary(Of String, ArrayList) = New Dictionary(Of String, ArrayList)
			Dim z, c As Object
			For Each acad_object In sub_registry.ssPLines

				' Option Compare Text makes this match the entity's mixed-case object name.
				If acad_object.ObjectName = "ACDB3DPOLYLINE" Then
					acad_3DPOLY = acad_object
					coordinates = acad_3DPOLY.Coordinates
					' Needs at least six values, i.e. two vertices; single-vertex 3D polylines are
					' dropped.
					If UBound(coordinates) > 4 Then
						Stringer.curcodeonly = acad_3DPOLY.Layer
						acad_object.GetXData("Stringer-PTS", z, c)
						If models_based_on_codes Then
							If IsArray(c) Then subcheckifstring.checkifstring(c(1))
						End If

						If allpolylines_by_code.ContainsKey(Stringer.curcodeonly) Then
							tempar2 = allpolylines_by_code.Item(Stringer.curcodeonly)
							tempar2.Add(acad_3DPOLY)
							allpolylines_by_code.Item(Stringer.curcodeonly) = tempar2
						Else
							tempar2 = New ArrayList()

							tempar2.Add(acad_3DPOLY)
							allpolylines_by_code.Add(Stringer.curcodeonly, tempar2)
						End If
					End If
				End If
			Next
			Dim curkey As String
			' Each layer/code key becomes its own model, and its polylines follow as strings.
			For Each curkey In allpolylines_by_code.Keys
				tempar2 = allpolylines_by_code.Item(curkey)
				PrintLine(1, "model ""Survey 3D Code " & curkey & """")

				For Each acad_object In tempar2
					coordinates = acad_object.Coordinates
					export3dpoly_to_12d(curkey)
				Next
			Next
			tempar2 = New ArrayList()
			allpolylines_by_code = New Dictionary(Of String, ArrayList)
			FilterType(0) = 0
			FilterData(0) = "LWPOLYLINE,POLYLINE"
			FilterType(1) = 8
			FilterData(1) = "*"

			For Each sub_registry.ssPLines In sub_registry.App.ActiveDocument.SelectionSets
				sub_registry.ssPLines.Clear()
			Next
			If export_2dpolylines Then
				MsgBox("Select 2d Polylines (Filter is set to Only Stringer 2D Polylines in ModelSpace) : ")
				sub_registry.ssPLines.SelectOnScreen(FilterType, FilterData)
			End If
			' need to do it by layer and code.


			For Each acad_object In sub_registry.ssPLines
				coordinates = acad_object.coordinates

				Dim goahead As Boolean = False

				acad_object.GetXData("Stringer-PTS", z, c)
				If IsArray(c) Then
					subcheckifstring.checkifstring(c(1))

					If polylinelinenames.Contains(Stringer.curcodeonly) Then
						' A code already written as a 3D string is kept only when unique 2D output
						' is off.
						goahead = export_unique_2dpolylines_by_code = False
					Else
						goahead = True

					End If
				Else
					' Without Stringer XData, only polylines on DTMBOUNDARY pass, and only while
					' BY_01 is not yet in polylinelinenames.
					If (acad_object.Layer = "DTMBOUNDARY") Then
						If polylinelinenames.Contains("BY_01") Then

							goahead = False
						Else
							goahead = True
							Stringer.curcodeonly = "BY_01"
						End If
					Else
						goahead = False
					End If
				End If

				If goahead Then
					' At least four values: two LW vertices, or two old-style vertices (UBound 5);
					' a single old-style vertex (UBound 2) is skipped.
					If UBound(coordinates) > 2 Then
						' The layer overwrites any code set above, including BY_01, so grouping is
						' by layer.
						Stringer.curcodeonly = acad_object.Layer

						If models_based_on_codes Then
							acad_object.GetXData("Stringer-PTS", z, c)
							If IsArray(c) Then subcheckifstring.checkifstring(c(1))
						End If

						' Dictionary keys compare case-sensitively, unlike the = tests under
						' Option Compare Text, so layers differing only in case form separate
						' models.
						If allpolylines_by_code.ContainsKey(Stringer.curcodeonly) Then
							tempar2 = allpolylines_by_code.Item(Stringer.curcodeonly)
							tempar2.Add(acad_object)
							allpolylines_by_code.Item(Stringer.curcodeonly) = tempar2
						Else
							tempar2 = New ArrayList()

							tempar2.Add(acad_object)
							allpolylines_by_code.Add(Stringer.curcodeonly, tempar2)
						End If
					End If
				End If
			Next

			For Each curkey In allpolylines_by_code.Keys
				tempar2 = allpolylines_by_code.Item(curkey)
				PrintLine(1, "model ""Survey 2D Code " & curkey & """")

				For Each acad_object In tempar2
					coordinates = acad_object.coordinates
					export2dpoly_to_12d(curkey)
				Next
			Next

			' NO code exports for text
			FilterType(0) = 0
			FilterData(0) = "TEXT,MTEXT"
			FilterType(1) = 8
			FilterData(1) = "*"
			Dim acad_text As BricscadDb.AcadText
			Dim txtpoint(2) As Double
			For Each sub_registry.ssPLines In sub_registry.App.ActiveDocument.SelectionSets
				sub_registry.ssPLines.Clear()
			Next
			If export_textobjects Then
				MsgBox("Select Text (Filter is set to Only Text Objects in ModelSpace) : ")
				sub_registry.ssPLines.SelectOnScreen(FilterType, FilterData)
			End If
			' With text export off, the current set was just cleared, so no comments model is
			' written.
			If sub_registry.ssPLines.Count > 0 Then
				PrintLine(1, "MODEL ""SURVEY COMMENTS""")
			End If

			For Each acad_object In sub_registry.ssPLines
				txtpoint = CType(acad_object.InsertionPoint, Double())
				PrintLine(1, " string text {")
				PrintLine(1, " name ""XCO""")
				PrintLine(1, " breakline line")
				PrintLine(1, " WORLDSIZE " & Format(acad_object.Height, "0.00"))
				' Rotation is in radians; e.g. 1.5708 becomes 90.00 degrees.
				PrintLine(1, " angle " & Format(180 * acad_object.Rotation / 3.14159265358979, "0.00"))
				PrintLine(1, " x_factor 1")
				PrintLine(1, " justify ""bottom-left""")
				PrintLine(1, " x " & Format(txtpoint(0), "0.0000"))
				PrintLine(1, " y " & Format(txtpoint(1), "0.0000"))
				PrintLine(1, " z -999")
				PrintLine(1, " text """ & acad_object.TextString & Chr(34))
				PrintLine(1, "}")
			Next


			' NO END MODEL if you end_model here you need to close the model in writing out 3d and 2d polylines

			Finally
				FileClose(1)
			End Try

		End If

end_of_sub:
	End Sub

	''' <summary>
	''' Writes the current acad_object as a closed or open 3D breakline string from coordinates and
	''' records its code in polylinelinenames; file 1 must be open and both fields set.
	''' </summary>
	Public Sub export3dpoly_to_12d(current_polyline_code As String)

		polylinelinenames.Add(current_polyline_code)

		PrintLine(1, "string super {")
		PrintLine(1, "name """ & current_polyline_code & """")
		PrintLine(1, " breakline line")

		If acad_object.Closed Then
			PrintLine(1, "closed 1")
		Else
			PrintLine(1, "closed 0")
		End If
		PrintLine(1, "data_3d {")


		' NOTE MODEL AND ADDED ABOVE

		For jk = 0 To UBound(coordinates) - 2 Step 3
			PrintLine(1, (Format(coordinates(jk), "0.000000000") & " " & Format(coordinates(jk + 1), "0.000000000") & " " & Format(coordinates(jk + 2), "0.000000000")))
		Next

		PrintLine(1, "}")
		PrintLine(1, "}")
	End Sub

	''' <summary>
	''' Same contract as export3dpoly_to_12d, but coordinates holds x,y pairs (x,y,z triples for
	''' old-style polylines, whose z is not written) and the name is not
	''' added to polylinelinenames.
	''' </summary>
	Public Sub export2dpoly_to_12d(current_polyline_code As String)

		PrintLine(1, "string super {")
		PrintLine(1, "name """ & current_polyline_code & """")
		PrintLine(1, " breakline line")
		If acad_object.Closed Then
			PrintLine(1, "closed 1")
		Else
			PrintLine(1, "closed 0")
		End If
		' Every vertex of a 2D string gets elevation 0.
		PrintLine(1, "Z 0")

		PrintLine(1, "data_2d {")
		Dim stride As Integer = 2
		' Only LW polylines report "AcDbPolyline" and store x,y pairs; other objects are read as
		' x,y,z triples.
		If acad_object.ObjectName <> "AcDbPolyline" Then stride = 3
		' For example, an LW polyline with three vertices (UBound 5) gives jk = 0, 2, 4, while an
		' old-style one with two vertices gives jk = 0, 3.
		For jk = 0 To UBound(coordinates) - 1 Step stride
			PrintLine(1, (Format(coordinates(jk), "0.000000000") & " " & Format(coordinates(jk + 1), "0.000000000")))
		Next
		PrintLine(1, "}")
		PrintLine(1, "}")

	End Sub

End Module
