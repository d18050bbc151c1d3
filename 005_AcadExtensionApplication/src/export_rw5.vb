' Writes the records in the shared surveyrec array to a text file in one of two layouts:
' comma-separated records keyed by two-letter tags (mod_export_rw5 with createfilerecord), or a
' space-separated field-book listing (exporttofieldbook with createfbkrecord and CHECKFBKCORR). In
' surveyrec, row 0 holds the record type, rows 1 to 5 its values and row 6 the point description.
' For the field book, a table of aliases and full figure commands is built first. Each description
' is then scanned for a command word, which emits BEGIN, CONT, END and similar lines and updates a
' module-level list of open figure codes. All output goes to file number 1, so the helpers may
' only run while an export has it open, and Option Compare Text makes every = and Select Case
' string test here case-insensitive.
Option Compare Text

Public Module export_rw5
    Public rw5filename As String
    Public CURRENT_IH As Double
    Public CURRENT_TH As Double

#Region "rw5 variables"
    ''' <summary>
    ''' Two-row table filled by exporttofieldbook: row 0 holds an alias and row 1 the full command
    ''' it stands for, each ending in a space so a prefix test on a description only matches a whole
    ''' first word.
    ''' </summary>
    Dim correlations(,) As String
    ''' <summary>
    ''' Index of the last open figure code in xcorr; -1 means no figure is open.
    ''' </summary>
    Dim numxcorr As Integer
    ''' <summary>
    ''' Codes of figures that have been begun and not yet ended, searched linearly before a code is
    ''' added.
    ''' </summary>
    Dim xcorr() As String
    Dim correxists As Boolean
    Dim curcode As String
    Dim fbkparameter As Boolean
    Dim curfigurecode As String
    Dim CurCorr As String
    Dim strarray() As String
    ''' <summary>
    ''' FigureActive and curfigurecode let CHECKFBKCORR write CONT only when a figure resumes or the
    ''' code changes.
    ''' </summary>
    Dim FigureActive As Boolean
    ''' <summary>
    ''' Set by CHECKFBKCORR for END, CLOSE and RECTANG; exporttofieldbook then writes CLOSECOMMAND
    ''' plus curcode after the point line and clears the flag.
    ''' </summary>
    Dim CloseString As Boolean
    Dim CLOSECOMMAND As String
    ''' <summary>
    ''' Line to write after the current point record; only the MCE command sets it, and it is
    ''' cleared before each record.
    ''' </summary>
    Dim POSTPROCESS As String
    ''' <summary>
    ''' Instrument height kept between records: set by an HT record or found ahead of an Orient
    ''' record, and reused when no HT follows.
    ''' </summary>
    Dim IH As Single
    Dim th As String
    Dim RecallNumber As String
#End Region

    ''' <summary>
    ''' Writes one line per surveyrec column through createfilerecord, in array order; the file is
    ''' opened for output, so an existing file is overwritten.
    ''' </summary>
    Public Sub mod_export_rw5(ByRef rw_filename As String, ByRef rw5array(,) As String)

        Dim currentindex As Integer

        FileOpen(1, rw_filename, OpenMode.Output)
        ' A non-zero angletype adds a leading note line carrying the angle setting chosen on the
        ' form.
        If angletype > 0 Then
            PrintLine(1, "--13" & FORM_COORDS1.Combo_angle.Text)
        End If

        For currentindex = 0 To UBound(surveyrec, 2)
            PrintLine(1, createfilerecord(currentindex))
        Next currentindex
        FileClose(1)

    End Sub

    ''' <summary>
    ''' Maps a record type to a comma-separated line of tag-and-value fields, with the row 6
    ''' description after a '--' tag; an unlisted type with description 'fence' gives just
    ''' '--fence'.
    ''' </summary>
    Public Function createfilerecord(ByRef currentindex As Integer) As String

        Select Case surveyrec(0, currentindex)

            Case "Coord"
                createfilerecord = "SP,PN " & surveyrec(1, currentindex) & ",E " & surveyrec(2, currentindex) & ",N " & surveyrec(3, currentindex) & ",EL " & surveyrec(4, currentindex) & ",--" & surveyrec(6, currentindex)
            Case "Orient"
                ' The backsight fields are written out of array order: row 4 under BS and row 3
                ' under BC.
                createfilerecord = "BK,OP " & surveyrec(1, currentindex) & ",BP " & surveyrec(2, currentindex) & ",BS " & surveyrec(4, currentindex) & ",BC " & surveyrec(3, currentindex)
            Case "HT"
                createfilerecord = "LS,HI " & surveyrec(1, currentindex) & ",HR " & surveyrec(2, currentindex)
            Case "PC"
                createfilerecord = "PC," & surveyrec(1, currentindex)
            Case "Shot"
                createfilerecord = "SS,OP " & surveyrec(1, currentindex) & ",FP " & surveyrec(2, currentindex) & ",SD " & surveyrec(3, currentindex) & ",AR " & surveyrec(4, currentindex) & ",ZE " & surveyrec(5, currentindex) & ",--" & surveyrec(6, currentindex)
            Case "Face2"
                createfilerecord = "F2,OP " & surveyrec(1, currentindex) & ",FP " & surveyrec(2, currentindex) & ",SD " & surveyrec(3, currentindex) & ",AR " & surveyrec(4, currentindex) & ",ZE " & surveyrec(5, currentindex) & ",--" & surveyrec(6, currentindex)
            Case "Trav"
                createfilerecord = "BR,OP " & surveyrec(1, currentindex) & ",FP " & surveyrec(2, currentindex) & ",SD " & surveyrec(3, currentindex) & ",AR " & surveyrec(4, currentindex) & ",ZE " & surveyrec(5, currentindex) & ",--" & surveyrec(6, currentindex)
            Case Else
                createfilerecord = "--" & surveyrec(6, currentindex)
        End Select


    End Function

    ''' <summary>
    ''' Builds the command table, writes a units line, then one field-book line per record; lines
    ''' printed by CHECKFBKCORR and by Orient records come out during createfbkrecord, so they
    ''' appear before that record's own line.
    ''' </summary>
    Public Sub exporttofieldbook(ByRef rw_filename As String, ByRef rw5array(,) As String)
        Dim currentindex As Integer
        Dim pos As Int64
        Dim a() As String
        Dim corline As String

        numxcorr = -1
        ' Built-in aliases: 'A' maps to C3, and both 'B' and 'BEG' map to BEGIN. Entries are
        ' tested in table order and the first match wins.
        ReDim Preserve correlations(1, 11)
        correlations(0, 0) = "B "
        correlations(1, 0) = "BEGIN "
        correlations(0, 1) = "C "
        correlations(1, 1) = "CLOSE "
        correlations(0, 2) = "A "
        correlations(1, 2) = "C3 "
        correlations(0, 3) = "R "
        correlations(1, 3) = "RECTANG "
        correlations(0, 4) = "RT "
        correlations(1, 4) = "RT "
        correlations(0, 5) = "RECALL "
        correlations(1, 5) = "RECALL "
        correlations(0, 6) = "OFF "
        correlations(1, 6) = "OFFSET "
        correlations(0, 7) = "PC "
        correlations(1, 7) = "PC "
        correlations(0, 8) = "MCS "
        correlations(1, 8) = "MCS "
        correlations(0, 9) = "MCE "
        correlations(1, 9) = "MCE "
        correlations(0, 10) = "E "
        correlations(1, 10) = "END "
        correlations(0, 11) = "BEG "
        correlations(1, 11) = "BEGIN "

        ' Extra pairs are appended from the CSV: spaces are removed, only lines with exactly two
        ' fields count, and both are upper-cased with a trailing space, so 'ep, edge' adds 'EP '
        ' for 'EDGE '. The file is closed before number 1 is reused for output.
        If FILEEXISTS("C:\stringerfbk.csv") Then
            FileOpen(1, "C:\stringerfbk.csv", OpenMode.Input)
            While Not EOF(1)
                corline = LineInput(1)
                corline = Replace(corline, " ", "")
                a = Split(corline, ",")
                If IsArray(a) Then
                    If UBound(a) = 1 Then
                        pos = UBound(correlations, 2) + 1
                        ReDim Preserve correlations(1, pos)
                        correlations(0, pos) = UCase(a(0) & " ")
                        correlations(1, pos) = UCase(a(1) & " ")
                    End If
                End If
            End While
            FileClose(1)
        End If

        FileOpen(1, rw_filename, OpenMode.Output)

        numxcorr = -1

        ' From here on an error closes the output file and shows its message; errors while reading
        ' the CSV fall outside this handler.
        On Error GoTo rwerror

        ReDim xcorr(0)

        ' Only angletype 0 or 1 writes a units line; other values write none.
        Select Case angletype
            Case 0
                PrintLine(1, "UNITS DMS")
            Case 1
                PrintLine(1, "UNITS GRADS")
        End Select

        For currentindex = 0 To UBound(surveyrec, 2)
            POSTPROCESS = ""
            PrintLine(1, createfbkrecord(currentindex))
            ' Per-record order: helper lines, the record, any MCE line, then the closing command
            ' with its code, e.g. 'CLOSE BLD' after a RECTANG point.
            If Len(POSTPROCESS) > 0 Then
                PrintLine(1, POSTPROCESS)
            End If
            If CloseString Then
                PrintLine(1, CLOSECOMMAND & curcode)
                CloseString = False
            End If
        Next currentindex
        FileClose(1)

        Exit Sub
rwerror:
        FileClose(1)
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' Looks for a command word at the start of record i's description. On a match it strips the
    ''' command, sets curcode to the code that follows, updates xcorr and prints BEGIN, CONT and the
    ''' command line. With no match the first word is taken as the code, and only CONT or END is
    ''' written. Row 6 is overwritten, so callers restore it themselves.
    ''' </summary>
    Public Sub CHECKFBKCORR(ByRef i As Integer)
        fbkparameter = False
        CloseString = False


        ' An empty description clears curcode and leaves all figure state as it was.
        If surveyrec(6, i) = "" Then
            curcode = ""
            Exit Sub
        End If

        For correlation = 0 To UBound(correlations, 2)
            CurCorr = correlations(0, correlation)

            ' Either the alias or the full command may start the description; thanks to the
            ' trailing space, 'B PT' matches B but 'BLD' does not.
            If UCase(Left(surveyrec(6, i), Len(CurCorr))) = CurCorr Or UCase(Left(surveyrec(6, i), Len(correlations(1, correlation)))) = correlations(1, correlation) Then
                ' The command word is dropped and the rest rejoined, so 'B EP wall' leaves 'EP
                ' wall' with curcode EP.
                strarray = Split(surveyrec(6, i), " ")
                surveyrec(6, i) = strarray(1)
                For j = 2 To UBound(strarray)
                    surveyrec(6, i) = surveyrec(6, i) & " " & strarray(j)
                Next

                ' RECALL takes a number as its second word: 'RECALL 5 EP x' prints 'RECALL 5',
                ' uses EP as the code and leaves 'EP x'; with no third word curcode keeps the
                ' previous record's code.
                If CurCorr = "RECALL " Then
                    RecallNumber = "RECALL " & UCase(strarray(1))
                    If UBound(strarray) > 1 Then
                        curcode = UCase(strarray(2))
                        surveyrec(6, i) = strarray(2)
                        For j = 3 To UBound(strarray)
                            surveyrec(6, i) = surveyrec(6, i) & " " & strarray(j)
                        Next
                    End If
                Else
                    RecallNumber = ""
                    curcode = UCase(strarray(1))
                End If

                fbkparameter = True
                correxists = False
                For j = 0 To numxcorr
                    If xcorr(j) = curcode Then
                        correxists = True
                        Exit For
                    End If
                Next

                ' A code seen for the first time is added to the open list and begun; for a BEGIN
                ' command the Case Else below prints the BEGIN line, so it is not written twice.
                If Not correxists Then
                    numxcorr += 1
                    ReDim Preserve xcorr(numxcorr)
                    xcorr(numxcorr) = curcode
                    If correlations(1, correlation) <> "BEGIN " Then PrintLine(1, "BEGIN " & curcode)
                End If

                If correlations(1, correlation) <> "BEGIN " Then
                    If FigureActive Then
                        If curcode <> curfigurecode Then
                            PrintLine(1, "CONT " & curcode)
                        End If
                    Else
                        PrintLine(1, "CONT " & curcode)
                    End If
                End If

                FigureActive = True
                curfigurecode = curcode
                Select Case correlations(1, correlation)
                    ' END removes the code by shifting later entries left and shrinking the array;
                    ' when only one code is open, the list is emptied without comparing it.
                    Case "END "
                        CLOSECOMMAND = "END "
                        CloseString = True
                        FigureActive = False
                        If numxcorr = 0 Then
                            numxcorr = -1
                        Else
                            counter = numxcorr
                            For j = 0 To counter
                                If xcorr(j) = curcode Then
                                    If j < numxcorr Then
                                        For k = j To numxcorr - 1
                                            xcorr(k) = xcorr(k + 1)
                                        Next
                                    End If
                                    numxcorr -= 1
                                    ReDim Preserve xcorr(numxcorr)
                                    Exit For
                                End If
                            Next

                        End If

                    Case "CLOSE "
                        CLOSECOMMAND = "CLOSE "
                        CloseString = True
                    Case "RECTANG "
                        CLOSECOMMAND = "CLOSE "
                        CloseString = True
                        ' RECTANG reports its close under the code BLD whatever code the
                        ' description gave.
                        curcode = "BLD"
                    Case "MCE "
                        POSTPROCESS = correlations(1, correlation) & curcode
                    Case "RECALL "
                        PrintLine(1, RecallNumber)
                    ' Remaining commands print the full command with the code, e.g. alias OFF on
                    ' code EP gives 'OFFSET EP'.
                    Case Else
                        PrintLine(1, correlations(1, correlation) & curcode)
                End Select
                Exit For
            End If
        Next

        ' Without a command, an open code resumes or switches with CONT, while an unknown code
        ' ends the active figure with a bare 'END' and leaves the open list unchanged.
        If Not fbkparameter Then
            strarray = Split(surveyrec(6, i), " ")
            curcode = UCase(strarray(0))
            correxists = False
            For j = 0 To numxcorr
                If xcorr(j) = curcode Then
                    correxists = True
                    Exit For
                End If
            Next

            If correxists Then
                If FigureActive Then
                    If curcode <> curfigurecode Then
                        PrintLine(1, "CONT " & curcode)
                        curfigurecode = curcode
                    End If
                Else
                    PrintLine(1, "CONT " & curcode)
                    FigureActive = True
                    curfigurecode = curcode

                End If
            Else
                If numxcorr > -1 Then
                    If FigureActive Then
                        FigureActive = False
                        PrintLine(1, "END")
                    End If
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns the field-book line for one record. Coord, Shot, Trav and Face2 pass through
    ''' CHECKFBKCORR and then get their description back, so the returned line carries the stripped
    ''' text while surveyrec keeps the original.
    ''' </summary>
    Public Function createfbkrecord(ByRef currentindex As Integer) As String
        Dim l As Integer
        Dim strplit() As String
        Dim rwcorr As String = ""

        On Error GoTo rwerror

        Select Case surveyrec(0, currentindex)

            Case "Coord"
                Dim coordcorr As String
                coordcorr = surveyrec(6, currentindex)
                CHECKFBKCORR(currentindex)
                ' NEZ lists rows 1, 3, 2 and 4, putting northing before easting although the array
                ' keeps easting in row 2.
                createfbkrecord = "NEZ " & surveyrec(1, currentindex) & " " & surveyrec(3, currentindex) & " " & surveyrec(2, currentindex) & " " & surveyrec(4, currentindex) & " " & Chr(34) & surveyrec(6, currentindex) & Chr(34)
                surveyrec(6, currentindex) = coordcorr

            Case "Orient"
                ' The height comes from the first HT record after this one; STN and AZ are printed
                ' here, ahead of the returned BS line.
                For j = currentindex + 1 To UBound(surveyrec, 2)
                    If surveyrec(0, j) = "HT" Then
                        IH = Val(surveyrec(1, j))
                        Exit For
                    End If
                Next
                PrintLine(1, "STN " & surveyrec(1, currentindex) & " " & Format(IH, ""))
                PrintLine(1, "AZ " & surveyrec(1, currentindex) & " " & surveyrec(2, currentindex) & " " & surveyrec(4, currentindex))
                createfbkrecord = "BS " & surveyrec(2, currentindex) & " " & surveyrec(3, currentindex)

            Case "HT"
                createfbkrecord = "PRISM " & surveyrec(2, currentindex)
                IH = Val(surveyrec(1, currentindex))
            Case "PC"
                createfbkrecord = "PC," & surveyrec(1, currentindex)
            Case "Shot", "Trav"
                Dim shotcorr As String
                shotcorr = surveyrec(6, currentindex)
                CHECKFBKCORR(currentindex)
                ' Values follow the point in the order the comma-record export tags AR, SD, ZE
                ' (rows 4, 3, 5).
                createfbkrecord = "F1 VA " & surveyrec(2, currentindex) & " " & surveyrec(4, currentindex) & " " & surveyrec(3, currentindex) & " " & surveyrec(5, currentindex) & " " & Chr(34) & surveyrec(6, currentindex) & Chr(34)
                surveyrec(6, currentindex) = shotcorr
            Case "Face2"
                Dim shotcorr As String
                shotcorr = surveyrec(6, currentindex)
                CHECKFBKCORR(currentindex)
                createfbkrecord = "F2 VA " & surveyrec(2, currentindex) & " " & surveyrec(4, currentindex) & " " & surveyrec(3, currentindex) & " " & surveyrec(5, currentindex) & " " & Chr(34) & surveyrec(6, currentindex) & Chr(34)
                surveyrec(6, currentindex) = shotcorr

            ' Other records carry only a description: an empty one yields '! !', and one not
            ' starting with a known command gets '! !' prefixed with no space between.
            Case Else
                Dim covalue As String
                covalue = "! !"

                If surveyrec(6, currentindex) = "" Then
                    createfbkrecord = covalue
                    Exit Function
                End If

                Dim strplus As String = ""
                strplit = Split(surveyrec(6, currentindex), " ")
                ' The first word is compared with each full command and then its alias; an alias
                ' is replaced by its command, so 'B' becomes 'BEGIN', and after Exit For rwcorr
                ' holds the matched command.
                For j = 0 To UBound(correlations, 2)
                    rwcorr = Trim(correlations(1, j))
                    If strplit(0) = rwcorr Then
                        covalue = ""
                        Exit For
                    ElseIf strplit(0) = Trim(correlations(0, j)) Then
                        surveyrec(6, currentindex) = Replace(surveyrec(6, currentindex), Trim(correlations(0, j)), Trim(correlations(1, j)), 1, 1, CompareMethod.Text)
                        covalue = ""
                        Exit For
                    End If
                Next
                ' A lone command borrows a code from a neighbouring point record; the upper-case
                ' type names still match 'Coord', 'Shot' and 'Face2' through Option Compare Text,
                ' but Trav records are not searched.
                If covalue = "" And UBound(strplit) = 0 Then
                    Select Case rwcorr
                        ' BEGIN, MCS and C3 take the next point's code and open it, e.g. 'B'
                        ' followed by a shot described 'EP 3' returns 'BEGIN EP'.
                        Case "BEGIN", "MCS", "C3"
                            For k = currentindex + 1 To UBound(surveyrec, 2)
                                Select Case surveyrec(0, k)
                                    Case "COORD", "SHOT", "FACE2"
                                        strplit = Split(surveyrec(6, k), " ")
                                        strplus = " " & strplit(0)
                                        curcode = strplit(0)
                                        correxists = False
                                        For xindex = 0 To numxcorr
                                            If xcorr(xindex) = curcode Then
                                                correxists = True
                                                Exit For
                                            End If
                                        Next
                                        If Not correxists Then
                                            numxcorr += 1
                                            ReDim Preserve xcorr(numxcorr)
                                            xcorr(numxcorr) = curcode
                                        End If
                                        Exit For

                                End Select
                            Next
                        ' MCE takes the previous point's code without changing the open list.
                        Case "MCE"
                            For k = currentindex - 1 To 0 Step -1
                                Select Case surveyrec(0, k)
                                    Case "COORD", "SHOT", "FACE2"
                                        strplit = Split(surveyrec(6, k), " ")
                                        strplus = " " & strplit(0)
                                        Exit For
                                End Select
                            Next
                        ' END and CLOSE take the previous point's code and remove it from the open
                        ' list.
                        Case "END", "CLOSE"
                            For k = currentindex - 1 To 0 Step -1
                                Select Case surveyrec(0, k)
                                    Case "COORD", "SHOT", "FACE2"
                                        strplit = Split(surveyrec(6, k), " ")
                                        strplus = " " & strplit(0)
                                        curcode = strplit(0)
                                        counter = numxcorr
                                        For xindex = 0 To counter
                                            If xcorr(xindex) = curcode Then
                                                If xindex < numxcorr Then
                                                    For l = xindex To numxcorr - 1
                                                        xcorr(l) = xcorr(l + 1)
                                                    Next
                                                End If
                                                numxcorr -= 1
                                                If numxcorr > -1 Then
                                                    ReDim Preserve xcorr(numxcorr)
                                                Else
                                                    numxcorr = -1
                                                End If

                                                Exit For
                                            End If
                                        Next
                                        Exit For

                                End Select
                            Next
                    End Select
                End If
                createfbkrecord = covalue & surveyrec(6, currentindex) & strplus

        End Select

        Exit Function
rwerror:
        ' On any error the record index is shown and execution resumes at the next statement, so
        ' the returned line may be empty or incomplete.
        MsgBox(currentindex)
        Resume Next


    End Function

End Module
