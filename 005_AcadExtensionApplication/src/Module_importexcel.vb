' Loads survey points into the shared coordin_reduced_pts array from an Excel workbook, a
' delimited TXT or CSV file, or a binary CRD file of fixed-size records, then rebuilds ptnumarray
' from the numbers of the points in aecpoints. read_new_file turns a format string into column
' positions in orderofimport and then dispatches on the extension of rw5filename. Spreadsheets go
' to read_excel_sheet, which uses fixed columns instead.
Option Compare Text


Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports System.Math
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.GraphicsInterface
Imports System.IO
Imports Autodesk.AutoCAD.GraphicsSystem
Imports System.Datetime
Imports Excel = Microsoft.Office.Interop.Excel
Module Module_importexcel


	Dim xlWorkBook As Microsoft.Office.Interop.Excel.Workbook
	Dim xlWorkSheets As Microsoft.Office.Interop.Excel.Worksheets
	Dim xlApp As Microsoft.Office.Interop.Excel.Application
	Dim xlWorkSheet As Excel.Worksheet
	
	Dim block_attribute_dictionary As Dictionary(Of String, String)
	''' <summary>
	''' When True, spreadsheet column 2 is read as easting and column 3 as northing; otherwise the
	''' two are swapped.
	''' </summary>
	Dim EASTFIRST As Boolean

	''' <summary>
	''' Zero-based field positions of number, easting, northing, elevation and description in the
	''' format string; -1 marks a field the format lacks.
	''' </summary>
	Structure orderofimport_structure
		Dim e As Integer
		Dim n As Integer
		Dim p As Integer
		Dim z As Integer
		Dim d As Integer
	End Structure
	Dim orderofimport As orderofimport_structure
	
	Public Sub read_excel_sheet(excel_filename As String)

		xlApp = New Excel.Application
		xlApp.Visible = False

		Dim myx As Long
		Dim cel As String

		myx = 1
		Dim minnpnt As Long

		' Starts at -1 so the first numeric row lands at index 0.
		minnpnt = -1
		Try
			xlWorkBook = xlApp.Workbooks.Open(excel_filename)
			xlWorkSheet = xlWorkBook.ActiveSheet

		
			Dim count As Long
			count = xlWorkSheet.UsedRange.Rows.Count

			For myx = 1 To count
				'only rows whose first cell is a number are read


				If (IsNumeric(xlWorkSheet.Cells(myx, 1).value)) = True Then
					minnpnt = minnpnt + 1
					ReDim Preserve coordin_reduced_pts(0 To minnpnt)
					With coordin_reduced_pts(minnpnt)
						.Number = Val(xlWorkSheet.Cells(myx, 1).value)


						If EASTFIRST = True Then
							.Easting = Val(xlWorkSheet.Cells(myx, 2).value)
							.Northing = Val(xlWorkSheet.Cells(myx, 3).value)
						Else
							.Easting = Val(xlWorkSheet.Cells(myx, 3).value)
							.Northing = Val(xlWorkSheet.Cells(myx, 2).value)
						End If


						.Elevation = Val(xlWorkSheet.Cells(myx, 4).value)
						.True_elevation = Val(xlWorkSheet.Cells(myx, 4).value)
						.Rawdescription = xlWorkSheet.Cells(myx, 5).value
						' Columns 6 onward are appended to the description with commas, stopping
						' at the first empty cell; if columns 6 and 7 hold "A" and "B", ",A,B" is
						' added.
						Dim z As Long
						z = 6
						Do
							If xlWorkSheet.Cells(myx, z).value Is Nothing Then Exit Do
							Try
								cel = xlWorkSheet.Cells(myx, z).value
								If cel = "" Then Exit Do
								.Rawdescription = .Rawdescription & "," & cel
							Catch
								Exit Do
							End Try
							z = z + 1
							' After column 15 is appended z becomes 16, so at most ten extra
							' columns are read.
							If z > 15 Then Exit Do

						Loop
						.aecptnum = 0
					End With


				End If
			Next
			Dim nptnum As Long
			Dim yy As Long

			yy = -1
			' A point whose lookup throws is skipped; with no points ptnumarray keeps a single
			' default entry.
			ReDim ptnumarray(0)

			Try
				If aecpoints.Count > 0 Then
					For nptnum = 0 To aecpoints.Count - 1
						Try
							aecpoint = aecpoints(nptnum)
							yy = yy + 1

							ReDim Preserve ptnumarray(0 To yy)
							ptnumarray(yy) = aecpoint.Number

						Catch

						End Try
					Next
				End If
			Catch

			End Try

		Catch
			MsgBox("No File Found")
		Finally

			' The workbook and hidden Excel instance are closed and the fields cleared, so a later
			' call never closes a workbook from an earlier run.
			If xlWorkBook IsNot Nothing Then
				xlWorkBook.Close()
				xlWorkBook = Nothing
			End If
			If xlApp IsNot Nothing Then
				xlApp.Quit()
				xlApp = Nothing
			End If

		End Try


	End Sub

	Sub read_new_file(formatstring As String, offsetamount As String)
		
		Dim offset_for_pointnumber As Long
		offset_for_pointnumber = Val(offsetamount)
		
		Dim A() As String
		Dim d As Long
		Dim z As Long
		Dim counter As Long
		Dim descriptionlabel, theline As String
		Dim delim_string As String
		
		counter = -1
		' A comma anywhere in the format string makes comma the delimiter for both the format and
		' the data lines.
		If InStr(formatstring, ",") > 0 Then
			delim_string = ","
		Else
			delim_string = " "
		End If
		A = Split(formatstring, delim_string)
		With orderofimport
			.p = -1
			.e = -1
			.n = -1
			.z = -1
			.d = -1
		End With
		Dim mattemp As Long
		mattemp = UBound(A)
		For d = 0 To UBound(A)
			Select Case A(d)
				Case Is = "P"
					orderofimport.p = d
				Case Is = "E"
					orderofimport.e = d
				Case Is = "N"
					orderofimport.n = d
				Case Is = "Z"
					orderofimport.z = d
				Case Is = "D"
					orderofimport.d = d
			End Select
		Next
		'Add feature to bring in Excel spreadsheet as well
		
		If Right(rw5filename, 4) = ".xls" Or Right(rw5filename, 5) = ".xlsx" Then
			read_excel_sheet(rw5filename)
			GoTo 111
		End If
		
		Dim autonum As Boolean
		Dim myi As Long
		
		myi = 0
		' Without a P field, points are numbered by position plus the offset; offset 1000 gives
		' the third kept line number 1002.
		If orderofimport.p >= 0 Then
			autonum = True
		Else
			autonum = False
		End If
		Try
			Select Case Right(rw5filename, 3)
				Case "TXT", "CSV"
					
					FileOpen(1, rw5filename, OpenMode.Input)
					Do While Not EOF(1)
						theline = LineInput(1)
						A = Split(Trim(theline), delim_string)
						' Lines with fewer than five fields, or an empty second or third field,
						' take no array slot.
						If UBound(A) > 3 Then
							If A(1) = "" Or A(2) = "" Then
							Else
								counter = counter + 1
								ReDim Preserve coordin_reduced_pts(0 To counter)

								If autonum Then
									coordin_reduced_pts(counter).Number = Val(A(orderofimport.p))
									coordin_reduced_pts(counter).aecptnum = coordin_reduced_pts(counter).Number
								Else
									coordin_reduced_pts(counter).Number = counter + offset_for_pointnumber
									coordin_reduced_pts(counter).aecptnum = counter
								End If
									
								coordin_reduced_pts(counter).Easting = Val(A(orderofimport.e))
								coordin_reduced_pts(counter).Northing = Val(A(orderofimport.n))
								If orderofimport.z >= 0 Then
									coordin_reduced_pts(counter).Elevation = Val(A(orderofimport.z))
								Else
									coordin_reduced_pts(counter).Elevation = -999
								End If
								coordin_reduced_pts(counter).True_elevation = coordin_reduced_pts(counter).Elevation
								If orderofimport.d >= 0 Then
									coordin_reduced_pts(counter).Rawdescription = A(orderofimport.d)
								Else
									coordin_reduced_pts(counter).Rawdescription = ""
								End If
								' Fields past the format's count are appended with commas; with
								' format "P,N,E,Z,D" (mattemp 4), a seven-field line adds fields 5
								' and 6.
								For z = mattemp + 1 To UBound(A)
									coordin_reduced_pts(counter).Rawdescription = coordin_reduced_pts(counter).Rawdescription & "," & A(z)
								Next
							End If

						End If
						
						
					Loop
					FileClose(1)
					
				Case "CRD"
				
					FileOpen(1, rw5filename, OpenMode.Binary)
					Dim i, j As Long
				
					' Records are 66 bytes, the first starting at byte 105 since FileGet positions
					' are 1-based, so the second starts at 171.
					For i = 105 To LOF(1) Step 66
						counter = counter + 1
						ReDim Preserve coordin_reduced_pts(0 To counter)
						FileGet(1, coordin_reduced_pts(counter).Northing, i)
						FileGet(1, coordin_reduced_pts(counter).Easting, i + 8)
						FileGet(1, coordin_reduced_pts(counter).Elevation, i + 16)
					
						'desc only half size this space is 32 characters
						descriptionlabel = New String(" "c, 32)
						
						' The string is pre-filled to 32 characters because a Binary-mode FileGet
						' reads as many characters as the string already holds.
						FileGet(1, descriptionlabel, i + 24, False)
						
						' Scans back past trailing zero characters; if all 32 are zero, j ends at
						' 0 and the description is empty.
						For j = 32 To 1 Step -1
							If Asc(Mid(descriptionlabel, j, 1)) <> 0 Then
								Exit For
							End If
						Next
						If j > 0 Then
							coordin_reduced_pts(counter).Rawdescription = Mid(descriptionlabel, 1, j)
						Else
							coordin_reduced_pts(counter).Rawdescription = ""
						End If
						descriptionlabel = New String(" "c, 8)
						
						FileGet(1, descriptionlabel, i + 56, False)
						coordin_reduced_pts(counter).Number = Val(descriptionlabel)
						
					Next
					FileClose(1)
				
			End Select
			
			'fix up aecptnumdescription*********************
			
			Dim nptnum As Long
			Dim yy As Long
			
			yy = -1
			ReDim ptnumarray(0)
			If aecpoints.Count > 0 Then
				For nptnum = 0 To aecpoints.Count - 1
					Try
						aecpoint = aecpoints(nptnum)
						yy = yy + 1
						
						ReDim Preserve ptnumarray(0 To yy)
						ptnumarray(yy) = aecpoint.Number
						
					Catch
						
					End Try
				Next
			End If
			
		Catch
		
		Finally
			' File number 1 is closed even when parsing throws; get_hatch_patterns uses the same
			' number, so the two must not run at once.
			FileClose(1)
		End Try
		
111:
	
	End Sub
	
End Module
