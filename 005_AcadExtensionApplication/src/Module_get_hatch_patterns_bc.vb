' Collects hatch pattern names from the .pat files in each folder of the ACADPREFIX search path
' and returns them sorted, or Nothing when none are found. A pattern definition line starts with
' "*", and the name is the text between that star and the first comma. Folders or files that fail
' to read are skipped silently, so the scan carries on.
Option Compare Text

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports System.Math
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.GraphicsSystem
Imports System.Datetime
Imports System.Collections.ObjectModel
Module Module_get_hatch_patterns_bc

	Function get_hatch_patterns() As List(Of String)
		get_hatch_patterns = New List(Of String)

		Dim atext, dirfiles As String
		Dim files As ReadOnlyCollection(Of String)
		Dim filename_path, filename_no_path, filename_ext As String

		'load in pattypes
		atext = CStr(App.ActiveDocument.GetVariable("ACADPREFIX"))
		Dim alltext() As String
		alltext = Split(atext, ";")
		For Each atext In alltext
			Try
				files = My.Computer.FileSystem.GetFiles(atext)
				For Each thefile As String In files
					breakFileName(thefile, filename_no_path, filename_path, filename_ext)
					Select Case filename_ext
						' Option Compare Text makes this match "PAT" as well as "pat".
						Case Is = "pat"
							Try
								FileOpen(1, thefile, OpenMode.Input)
								Do While Not (EOF(1))
									dirfiles = LineInput(1)
									If Strings.Left(dirfiles, 1) = "*" Then
										Dim tssplit() As String
										tssplit = Split(dirfiles, ",")
										' For the line "*ANSI31, ANSI Iron", tssplit(0) is
										' "*ANSI31" and the name kept is "ANSI31".
										dirfiles = Strings.Mid(tssplit(0), 2)
										' List.Contains uses ordinal equality, not Option Compare
										' Text, so names differing only in case are both kept.
										If get_hatch_patterns.Contains(dirfiles) = False Then
											get_hatch_patterns.Add(dirfiles)
										End If
									End If
									
								Loop
							Catch
								
							Finally
								' File number 1 is released even when reading fails, so the next
								' file can reuse it.
								FileClose(1)
							End Try
					End Select
					
				Next
			Catch
				
			End Try
		Next
		If get_hatch_patterns.Count > 0 Then
			get_hatch_patterns.Sort()
			Return get_hatch_patterns
		Else
			Return Nothing
		End If
	End Function
End Module
