' Exports the drawing's points to a fixed-column text file grouped by code. xgeniomaster runs the
' steps in order: it loads an optional code translation table, asks for the output path and
' whether to strip numbers from codes, writes a fixed header, then calls
' GETARRAYOFCODES_DICTIONARY. That routine builds a map from each code to its points and calls
' printlistofpoints_dictionary once per code. That call writes a code line, the sorted points'
' coordinates, an optional closing or fourth-corner point, and a -999 terminator. The writers rely
' on module-level state that xgeniomaster must set first: filenumber, replacementcodes and
' stripCodeForExport.
Option Compare Text

Module Mod_exportgenio
    Dim filenumber As Int16
    Dim processed() As Int16
    Dim pointnumbers() As String
    Dim listofcodes() As String
    Dim arrayofcodes
    Dim jm As Integer
    Dim ARRAYOFPTS
    ''' <summary>
    ''' Holds "Y" or "N" once xgeniomaster has prompted; printlistofpoints_dictionary reads it to
    ''' decide whether codes are replaced by curcodeonly.
    ''' </summary>
    Dim stripCodeForExport As String
    ''' <summary>
    ''' One translation entry: a code prefix to match, and the code written in its place.
    ''' </summary>
    Structure replacementcode
        Dim current As String 'current code to find
        Dim newcode As String 'newcode to replace it with
    End Structure
    Dim replacementcodes() As replacementcode
    ''' <summary>
    ''' Reads the translation file chosen in a dialog. It keeps only lines with exactly three
    ''' semicolon-separated fields whose third field trims to POINTS, so "CL01;KERB*;POINTS" gives
    ''' current "CL01" and newcode "KERB". A cancelled dialog leaves replacementcodes as Nothing,
    ''' which CHECKCORRELATION treats as no translation.
    ''' </summary>
    Private Sub get_genio_codes()
        Dim filename As String = ""
        Dim line As String = ""
        Dim vararray
        Dim arraypos As Long = -1

        form_convert.cd_selectaccess.Title = "Select Moss Genio Code Translation File"
        form_convert.cd_selectaccess.Filter = "Translation File(*.TBO)|*.TBO"
        form_convert.cd_selectaccess.FileName = ""
        form_convert.Text = "Moss Genio Export"
        form_convert.cd_selectaccess.ShowDialog()
        filename = form_convert.cd_selectaccess.FileName
        form_convert.Close()
        ' Cleared before the cancel check, so a cancelled dialog cannot leave entries from an
        ' earlier run.
        replacementcodes = Nothing
        If filename = "" Then Exit Sub
        ' Uses fixed file number 5, which is closed again before xgeniomaster takes its output
        ' number from FreeFile.
        FileOpen(5, filename, OpenMode.Input)
        While Not EOF(5)
            line = LineInput(5)
            vararray = Split(line, ";")
            If UBound(vararray) = 2 Then
                If Trim(vararray(2)) = "POINTS" Then
                    arraypos += 1
                    ' The first kept line creates the array, and each later one grows it by one,
                    ' preserving earlier entries.
                    If arraypos = 0 Then
                        ReDim replacementcodes(arraypos)
                    Else
                        ReDim Preserve replacementcodes(arraypos)
                    End If
                    replacementcodes(arraypos).current = Trim(vararray(0))
                    replacementcodes(arraypos).newcode = Trim(vararray(1))
                    'check for asterisks in case using adt syntax
                    If Right(replacementcodes(arraypos).current, 1) = "*" Then
                        'remove asterisk
                        replacementcodes(arraypos).current = Replace(replacementcodes(arraypos).current, "*", "")
                    End If
                    ' Once the last character is an asterisk, Replace removes every asterisk in
                    ' the code, not only the trailing one.
                    If Right(replacementcodes(arraypos).newcode, 1) = "*" Then
                        'remove asterisk
                        replacementcodes(arraypos).newcode = Replace(replacementcodes(arraypos).newcode, "*", "")
                    End If

                End If
            End If
        End While
        FileClose(5)


    End Sub

    ''' <summary>
    ''' Scans all points, keeping the smallest distance seen so far, which starts at 10000. It
    ''' returns the index of the first point that is both a new minimum and no more than 0.0001 from
    ''' (x, y); otherwise it returns -1.
    ''' </summary>
    Private Function pointatcoords(ByRef x As Double, ByRef y As Double) As Integer
        pointatcoords = -1
        Dim counter
        Dim mindist
        mindist = 10000
        Dim xdist, ydist As Double

        For counter = 0 To UBound(SA_POINTS.POINTS)
            xdist = x - SA_POINTS.POINTS(counter).Easting
            ydist = y - SA_POINTS.POINTS(counter).Northing
            curdist = Math.Sqrt((xdist ^ 2) + (ydist ^ 2))
            If curdist < mindist Then
                mindist = curdist
                If curdist <= 0.0001 Then
                    pointatcoords = counter
                    Exit For
                End If
            End If
        Next


    End Function

    ''' <summary>
    ''' Splits each point's uppercased raw description on spaces and passes every piece through
    ''' checkifstring to get the key. Codes that reduce to the same key share one list. For example,
    ''' "KB1 CL" files the point under the keys for "KB1" and "CL", and a code repeated within one
    ''' description adds that point twice.
    ''' </summary>
    Private Sub GETARRAYOFCODES_DICTIONARY()
        Dim currentcode As String
        Dim array_of_points As New ArrayList
        Dim d As New Dictionary(Of String, ArrayList)

        For Each pt In mod_blockpts.all_pointsarray.Values.ToList
            currentcode = UCase(pt.Rawdescription)
            'classify point codes
            'split out codes
            arrayofcodes = Split(currentcode, " ")
            For jm = 0 To UBound(arrayofcodes)
                currentcode = arrayofcodes(jm)
                join_by_code.joincode = subcheckifstring.checkifstring(currentcode)
                If Not d.ContainsKey(join_by_code.joincode) Then
                    'doesnt contain key
                    array_of_points = New ArrayList
                    array_of_points.Add(pt)
                    d.Add(join_by_code.joincode, array_of_points)
                Else
                    'contains the code so add to the array of points
                    array_of_points = d(join_by_code.joincode)
                    array_of_points.Add(pt)
                    d(join_by_code.joincode) = array_of_points
                End If
            Next
        Next
        'now list the dictionary
        For Each join_by_code.joincode In d.Keys
            'now print out
            Call printlistofpoints_dictionary(join_by_code.joincode, d(join_by_code.joincode))
        Next

    End Sub
    ''' <summary>
    ''' Compares only the first four characters of the code with each entry's current value,
    ''' case-insensitively under Option Compare Text. The first matching entry wins, so "KERB12"
    ''' with an entry "KERB" returns that entry's newcode; with no table or no match, the code comes
    ''' back unchanged.
    ''' </summary>
    Private Function CHECKCORRELATION(ByVal CURRENTCODE As String) As String
        Dim Counter As Long = 0
        If replacementcodes Is Nothing Then Return CURRENTCODE
        For Counter = 0 To UBound(replacementcodes)

            If Left(CURRENTCODE, 4) = replacementcodes(Counter).current Then
                'found the code in the correlation file
                Return replacementcodes(Counter).newcode
            End If
        Next
        Return CURRENTCODE
    End Function
    ''' <summary>
    ''' Writes one code block. Points are sorted, the code is translated and forced to four
    ''' characters, and each point is written as three 18-character fields.
    ''' </summary>
    Private Sub printlistofpoints_dictionary(ByVal tempjoincode As String, ByVal array_of_points As ArrayList)
        join_by_code.joincode = subcheckifstring.checkifstring(tempjoincode)
        ' curcodeonly is read here but is not set in this module.
        If stripCodeForExport = "Y" Then
            'strip code if its a number
            tempjoincode = curcodeonly
        End If

        ' ArrayList.Sort relies on the stored point objects comparing themselves, and the output
        ' order follows that comparison.
        array_of_points.Sort()
        tempjoincode = CHECKCORRELATION(tempjoincode) 'CHECK IF CODE NEEDS TO BE REPLACED
        ' Pads then cuts to exactly four characters: "CL" becomes "CL  " and "KERBS" becomes
        ' "KERB".
        tempjoincode = Left(tempjoincode & "    ", 4)
        'print code first
        PrintLine(Mod_exportgenio.filenumber, "080" & tempjoincode & _
                                               "                       0.0       0.0     3.0    -999.0    -999.0")
        Dim arrayofpoint1, arrayofpoint2
        Dim traversetype As String = ""
        For Each pt In array_of_points
            SA_POINTS.aecpoint = pt
            ' Any point whose description holds the key followed by ".C" or ".R" sets the figure
            ' type. Later points override earlier ones, and within one description ".R" wins
            ' because it is tested second.
            If InStr(1, SA_POINTS.aecpoint.Rawdescription, join_by_code.joincode & ".C", vbTextCompare) > 0 Then traversetype = "C"
            If InStr(1, SA_POINTS.aecpoint.Rawdescription, join_by_code.joincode & ".R", vbTextCompare) > 0 Then traversetype = "R"
            ' Positive values get eight integer digits and negative ones a minus sign plus seven,
            ' so 1234.5 gives "00001234.500000000" and -1234.5 gives "-0001234.500000000". Both
            ' fit the 3D18.9 header layout.
            PrintLine(Mod_exportgenio.filenumber, Format(SA_POINTS.aecpoint.Easting, "00000000.000000000;-0000000.000000000") & _
                                                    Format(SA_POINTS.aecpoint.Northing, "00000000.000000000;-0000000.000000000") & _
                                                    Format(SA_POINTS.aecpoint.Elevation, "00000000.000000000;-0000000.000000000"))
        Next pt

        'now see if final line of the figure
        Select Case traversetype
            ' Closes the figure by repeating the first sorted point.
            Case Is = "C"
                'print the first point again
                SA_POINTS.aecpoint = array_of_points(0)
                PrintLine(Mod_exportgenio.filenumber, Format(SA_POINTS.aecpoint.Easting, "00000000.000000000;-0000000.000000000") & _
                                                    Format(SA_POINTS.aecpoint.Northing, "00000000.000000000;-0000000.000000000") & _
                                                    Format(SA_POINTS.aecpoint.Elevation, "00000000.000000000;-0000000.000000000"))
            ' Uses the first three sorted points A, B and C. The extra point's plan position comes
            ' from polar at C, with the angle and distance that ANGLEFROMXAXIS and distance give
            ' for B and A. Its elevation is C.z + A.z − B.z, so heights 10, 11 and 12 give 11.
            ' After it, A is written again.
            Case Is = "R"
                ' With fewer than three points no extra lines are written, but the terminator
                ' below still follows.
                If array_of_points.Count < 3 Then Exit Select
                'copy up points for break lines
                SA_POINTS.aecpoint = array_of_points(0)
                curpt(0) = SA_POINTS.aecpoint.Easting
                curpt(1) = SA_POINTS.aecpoint.Northing
                curpt(2) = SA_POINTS.aecpoint.Elevation
                SA_POINTS.aecpoint = array_of_points(1)
                arrayofpoint1 = New Object() {SA_POINTS.aecpoint.Easting, SA_POINTS.aecpoint.Northing, SA_POINTS.aecpoint.Elevation}
                SA_POINTS.aecpoint = array_of_points(2)
                arrayofpoint2 = New Object() {SA_POINTS.aecpoint.Easting, SA_POINTS.aecpoint.Northing, SA_POINTS.aecpoint.Elevation}
                Dim elev, angleXY, dist As Double
                elev = arrayofpoint2(2) + curpt(2) - arrayofpoint1(2)
                angleXY = ANGLEFROMXAXIS(arrayofpoint1, curpt)
                dist = distance(curpt, arrayofpoint1)
                arrayofpoint1 = polar(arrayofpoint2, angleXY, dist)
                PrintLine(Mod_exportgenio.filenumber, Format(arrayofpoint1(0), "00000000.000000000;-0000000.000000000") & _
                                            Format(arrayofpoint1(1), "00000000.000000000;-0000000.000000000") & _
                                            Format(elev, "00000000.000000000;-0000000.000000000"))
                PrintLine(Mod_exportgenio.filenumber, Format(curpt(0), "00000000.000000000;-0000000.000000000") & _
                                            Format(curpt(1), "00000000.000000000;-0000000.000000000") & _
                                            Format(curpt(2), "00000000.000000000;-0000000.000000000"))

        End Select
        ' Terminator line ending every code block.
        PrintLine(Mod_exportgenio.filenumber, "    -999.000000000    -999.000000000    -999.000000000")
    End Sub


    ''' <summary>
    ''' Runs the whole export. On Error Resume Next lets errors pass, so Err is checked only after
    ''' opening the file and after writing the points.
    ''' </summary>
    Sub xgeniomaster()
        Dim filename As String
        get_genio_codes()
        On Error Resume Next
        filename = App.ActiveDocument.FullName
        ' The proposed output name is the drawing path with ".dwg" replaced by ".INP".
        filename = Replace(filename, ".dwg", ".INP")
        ' The file number is taken only after get_genio_codes has closed file 5.
        Mod_exportgenio.filenumber = FreeFile()
        form_convert.cd_selectaccess_save.Title = "Export to Moss Genio"
        form_convert.cd_selectaccess_save.FileName = filename
        form_convert.cd_selectaccess_save.Filter = "Moss Genio File(*.INP)|*.INP"
        form_convert.Text = "Moss Genio Export"
        form_convert.cd_selectaccess_save.ShowDialog()
        filename = form_convert.cd_selectaccess_save.FileName
        form_convert.Close()
        If filename = "" Then Exit Sub
        stripCodeForExport = UCase(App.ActiveDocument.Utility.GetString(0, "Strip String Numbers from Codes ? (Y/N) <Y> :"))
        ' Any answer other than "N", including an empty reply, becomes "Y".
        If stripCodeForExport <> "N" Then stripCodeForExport = "Y"
        ' Cleared so that the next check sees only a failure from FileOpen.
        Err.Clear()
        FileOpen(Mod_exportgenio.filenumber, filename, OpenMode.Output)
        If Err.Number <> 0 Then
            MsgBox("Moss Genio export could not open " & filename & ": " & Err.Description)
            Exit Sub
        End If
        ' Fixed header. "001FORMAT(3D18.9)" declares three 18-character fields with nine decimals,
        ' matching the Format strings used for coordinates.
        PrintLine(Mod_exportgenio.filenumber, "MOSS")
        PrintLine(Mod_exportgenio.filenumber, "GENIO,DESIGN")
        PrintLine(Mod_exportgenio.filenumber, "017,NORM")
        PrintLine(Mod_exportgenio.filenumber, "001FORMAT(3D18.9)")
        PrintLine(Mod_exportgenio.filenumber, "003,ORDR,4=1,1,2,3,")
        GETARRAYOFCODES_DICTIONARY()
        ' An error during writing is reported, but the 999 end line is still written and the file
        ' is closed.
        If Err.Number <> 0 Then MsgBox("Moss Genio export did not complete: " & Err.Description)

        PrintLine(Mod_exportgenio.filenumber, "999")

        FileClose(Mod_exportgenio.filenumber)

    End Sub
    ''' <summary>
    ''' Bubble-sorts the indices in ARRAYOFPTS by ascending POINTS(...).Number, repeating passes
    ''' until one makes no swap.
    ''' </summary>
    Private Sub sortcounterpts()
        Dim unsorted As Boolean = True
        Dim numpasses As Integer = 0
        Do While unsorted = True
            unsorted = False
            For i As Integer = 0 To UBound(ARRAYOFPTS) - 1
                If POINTS(ARRAYOFPTS(i)).Number > POINTS(ARRAYOFPTS(i + 1)).Number Then
                    Dim newpos As Integer = ARRAYOFPTS(i)
                    'switch positions
                    ARRAYOFPTS(i) = ARRAYOFPTS(i + 1)
                    ARRAYOFPTS(i + 1) = newpos
                    unsorted = True
                End If
            Next
            numpasses += 1
        Loop

    End Sub

End Module
