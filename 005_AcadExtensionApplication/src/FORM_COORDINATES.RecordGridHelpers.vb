Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' The procedures the other parts of the form call on the record grid: finding the cell in use,
''' showing a record's attributes, commenting records out, highlighting a code, reading control
''' from a raw file, swapping codes for numeric ones and writing coordinates to the input file.
''' </summary>
Partial Public Class FORM_COORDINATES

    Dim exitingform As Boolean = False
    Dim replacement_codes As Dictionary(Of String, String)

    ''' <summary>
    ''' The current cell of the record grid gives the record and the column being worked on.
    ''' </summary>
    Private Sub GET_CELL_COORDS()
        If listrecords.CurrentCell Is Nothing Then Exit Sub
        recordnum = listrecords.CurrentCell.RowIndex
        colnumber = listrecords.CurrentCell.ColumnIndex
    End Sub

    ''' <summary>
    ''' Shows the fields after the code in four attribute boxes from attributenumber on, "&lt;empty&gt;"
    ''' where there are none, as addattributes reads them back.
    ''' </summary>
    Private Sub showattributes(ByVal attributenumber As Integer)
        For I As Integer = 0 To 3
            If I + 1 <= UBound(codearray) Then
                tb_att(I + attributenumber).Text = codearray(I + 1)
            Else
                tb_att(I + attributenumber).Text = "<empty>"
            End If
        Next
    End Sub

    ''' <summary>
    ''' A record is commented out rather than removed: it becomes a Note that keeps its type and
    ''' fields.
    ''' </summary>
    Private Sub deleterecord()
        If surveyrec(0, recordnum) = "Note" Then Exit Sub
        maketonote(recordnum)
        createlistrecord(recordnum)
    End Sub

    ''' <summary>
    ''' A note made by deleterecord starts with the type of the record it was, so the delete button
    ''' offers to turn it back.
    ''' </summary>
    Private Sub checkifconvertednote()
        Select Case Split(surveyrec(6, recordnum), ",")(0)
            Case "Shot", "Trav", "Face2", "Coord", "Orient", "HT", "PC"
                delete.Text = "From Note"
        End Select
    End Sub

    ''' <summary>
    ''' Marks every record whose code holds the code of the selected record, as highlight_coords
    ''' does on the coordinate list. The code is the first word, cut before a dot that does not
    ''' lead.
    ''' </summary>
    Private Sub Highlight_Code()
        codetosearchfor = Split(CStr(surveyrec(6, listrecords.CurrentRow.Index)), " ")(0)
        If InStr(codetosearchfor, ".") > 1 Then codetosearchfor = Mid(codetosearchfor, 1, InStr(codetosearchfor, ".") - 1)
        If codetosearchfor = "" Then Exit Sub
        For row As Integer = 0 To recordindex
            If surveyrec(0, row) <> "Note" And InStr(surveyrec(6, row), codetosearchfor) > 0 Then
                For ic = 0 To 6
                    listrecords.Item(ic, row).Style.BackColor = Color.Red
                    listrecords.Item(ic, row).Style.ForeColor = Color.White
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the stored points (SP records) of a raw file as control, as getcontroldatacsv does for
    ''' a comma file.
    ''' </summary>
    Sub getcontroldata()
        Dim inputdat As String
        ReDim xcontrol_pts(0)
        num_xctl = -1
        FileOpen(1, controlfilename, OpenMode.Input)
        Do While Not EOF(1)
            inputdat = LineInput(1)
            If Microsoft.VisualBasic.Left(inputdat, 2) = "SP" Then
                num_xctl = num_xctl + 1
                ReDim Preserve xcontrol_pts(num_xctl)
                With xcontrol_pts(num_xctl)
                    .Number = Val(stripafter(",PN", inputdat))
                    .Easting = Val(stripafter(",E", inputdat))
                    .Northing = Val(stripafter(",N", inputdat))
                    .True_elevation = Val(stripafter(",EL", inputdat))
                    .Elevation = .True_elevation
                    .Rawdescription = RTrim(Mid(inputdat, 3 + InStr(inputdat, ",--", CompareMethod.Text)))
                    .origin = True
                End With
            End If
        Loop
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Reads replcodes.txt in the data folder: one "term,code" pair a line.
    ''' </summary>
    Private Sub getreplacementcodes()
        replacement_codes = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        If Dir(StringerDatalocation & "replcodes.txt") = "" Then
            MsgBox("There is no replcodes.txt file in the Stringer Folder")
            Exit Sub
        End If
        FileOpen(5, StringerDatalocation & "replcodes.txt", OpenMode.Input)
        While Not EOF(5)
            Dim pair() As String = Split(Replace(LineInput(5), " ", ""), ",")
            If UBound(pair) > 0 AndAlso Not replacement_codes.ContainsKey(pair(0)) Then replacement_codes.Add(pair(0), pair(1))
        End While
        FileClose(5)
    End Sub

    ''' <summary>
    ''' Gives every shot and coordinate whose code has a replacement the replacement instead; a
    ''' numeric one is padded to numnumerics digits, so with 3 "FE" to "5" turns "FE12" into
    ''' "00512".
    ''' </summary>
    Private Sub replacenumerics()
        For recordnum As Integer = 0 To recordindex
            Select Case surveyrec(0, recordnum)
                Case "Shot", "Face2", "Coord"
                    Dim fields() As String = Split(surveyrec(6, recordnum), attributeseparator)
                    stripcodeonly(fields(0))
                    If replacement_codes.ContainsKey(curcodeonly) Then
                        Dim newcode As String = replacement_codes(curcodeonly)
                        If IsNumeric(newcode) Then newcode = Format(Val(newcode), New String("0"c, numnumerics))
                        fields(0) = Replace(fields(0), curcodeonly, newcode, 1, 1, CompareMethod.Text)
                        surveyrec(6, recordnum) = Join(fields, attributeseparator)
                        createlistrecord(recordnum)
                    End If
            End Select
        Next
        GET_CELL_COORDS()
    End Sub

    ''' <summary>
    ''' Appends a coordinate record to the input file: point, easting, northing, level and code.
    ''' </summary>
    Public Sub write_coord_change_to_inp(ByRef currentrecnumber As Integer)
        FileOpen(2, RTA_filename, OpenMode.Append)
        PrintLine(2, "100," & surveyrec(1, currentrecnumber) & "," & surveyrec(2, currentrecnumber) & "," & surveyrec(3, currentrecnumber) & "," & surveyrec(4, currentrecnumber) & ",,," & surveyrec(6, currentrecnumber))
        FileClose(2)
    End Sub

End Class
