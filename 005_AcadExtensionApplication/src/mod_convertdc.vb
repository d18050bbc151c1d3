' Converts a fixed-column survey record file into RW5 text, using two passes over the input. The
' first pass reads the 00NM header to decide the northing/easting order and writes an SP record
' for each coordinate record. The second pass writes instrument heights, target heights, prism
' constants, backsights and side shots, and echoes other lines as "--" comments. Shots of type 79
' are held in `RECORD` so that following 88, 92 and 89 records can append to them, and any other
' record flushes the held shot first. File numbers 1 (input) and 2 (output) are shared with
' `GETSDRSHOT`, so it runs only while both files are open.
Option Compare Text

Imports Bricscad
Imports BricscadApp
Imports BricscadDb
Imports System.IO

Module mod_convertdc

    ''' <summary>
    ''' Output line being built. It is shared with `GETSDRSHOT`, which appends shot fields to it.
    ''' </summary>
    Dim RECORD As String
    Dim STR_LINE As String
    
    Dim sdrfiletype As Int16
    ''' <summary>
    ''' True after a station setup record until a backsight is written. While it is true,
    ''' `GETSDRSHOT` writes a BK line before the shot.
    ''' </summary>
    Dim NEWSTATIONSETUP As Boolean
    Dim prismconstant As Double

    ''' <summary>
    ''' True while a type 79 shot is held in `RECORD`, waiting for trailing string, code or note
    ''' records.
    ''' </summary>
    Dim shotwaiting As Boolean = False
    Dim stringnumber As Single = 0
    Dim tempstring As String = ""

    Sub convertdc(ByRef sdrfilename As String, ByRef rwfilename As String)

        '----------
        Dim variablea As Double
        Dim hi As Single
        Dim hr As Single
        Dim northletter As String = ""
        Dim eastletter As String = ""

        'Now open the DC file
        'get new file name
        If Len(rwfilename) > 3 Then
            ' `Option Compare Text` makes this check case-insensitive, so "job.rw5" is kept as it
            ' is. "job" (three characters) becomes "job.rw5".
            If Mid(rwfilename, Len(rwfilename) - 3) <> ".RW5" Then
                rwfilename = rwfilename & ".rw5"
            End If
        Else
            rwfilename = rwfilename & ".rw5"
        End If

        On Error GoTo PROBLEM

        FileOpen(1, sdrfilename, OpenMode.Input)
        FileOpen(2, rwfilename, OpenMode.Output)

        PrintLine(2, "--Created from file : " & sdrfilename)
        PrintLine(2, "--This Filename : " & rwfilename)

        '---------------------ERROR CHECKING-----------------------
        On Error GoTo PROBLEM

        'do northing/easting flip checking
        Do While EOF(1) = False

            STR_LINE = LineInput(1)

            ' Columns 5–20 hold the point name, then 16-character fields at 21, 37, 53 and 69 hold
            ' the values and the note.
            Select Case Mid(STR_LINE, 1, 4)

                Case "00NM"

                    ' The second-to-last character of the 00NM record chooses the order. A 1
                    ' labels the first coordinate as N, and anything else labels it as E.
                    ' Coordinate records read before any 00NM line get empty labels.
                    If Val(Mid(Right(STR_LINE, 2), 1, 1)) = 1 Then
                        northletter = ",N "
                        eastletter = ",E "
                    Else
                        northletter = ",E "
                        eastletter = ",N "
                    End If

                Case "69KI", "69FD", "69AJ", "69CC"

                    RECORD = "SP ,PN " & LTrim(Mid(STR_LINE, 5, 16)) & northletter & Format(Val(Mid(STR_LINE, 21, 16)), "#0.0000###") & eastletter & Format(Val(Mid(STR_LINE, 37, 16)), "#0.0000###") & ",EL " & Format(Val(Mid(STR_LINE, 53, 16)), "#0.0000###") & ",--" & RTrim(Mid(STR_LINE, 69, 16))
                    PrintLine(2, RECORD)

            End Select

        Loop

        FileClose(1)

        '------------------------------------------------------------

        FileOpen(1, sdrfilename, OpenMode.Input)
        ' Reopening the input restarts reading at the first line for the second pass, while the
        ' output file stays open and continues after the SP records.
        shotwaiting = False

        Do While EOF(1) = False

            STR_LINE = LineInput(1)

            Select Case Mid(STR_LINE, 1, 2)

                ' Coordinate records already became SP lines in the first pass, so here they are
                ' only echoed as comments.
                Case "69"

                    If shotwaiting = True Then PrintLine(2, RECORD)
                    shotwaiting = False

                    PrintLine(2, "--" & STR_LINE)

                Case "E0", "02"
                    'handle backsighting correctly
                    If shotwaiting = True Then PrintLine(2, RECORD)
                    shotwaiting = False

                    ' The instrument height is taken from column 21 to the end of the line. A new
                    ' setup makes the next shot emit its own backsight.
                    hi = Val(Mid(STR_LINE, 21))
                    NEWSTATIONSETUP = True

                    PrintLine(2, "LS,HI " & Format(hi, "#0.000####"))

                Case "77"

                    If shotwaiting = True Then PrintLine(2, RECORD)
                    shotwaiting = False

                    hr = Val(Mid(STR_LINE, 5, 10))

                    ' The instrument height is repeated only when it is positive. Otherwise only
                    ' the target height is written.
                    If hi > 0 Then
                        PrintLine(2, "LS,HI " & Format(hi, "#0.000##") & ",HR " & Format(hr, "#0.000##"))
                    Else
                        PrintLine(2, "LS,HR " & Format(hr, "#0.000##"))
                    End If

                    If Len(STR_LINE) > 22 Then 'done mid as there may be BP info at the end
                        ' The value is scaled from millimetres to metres: a field of -30 gives a
                        ' prism constant of -0.030.
                        prismconstant = Val(Mid(STR_LINE, 21, 10)) / 1000
                        PrintLine(2, "PC," & Format(prismconstant, "#0.000##") & ",,,,,")
                    End If

                Case "E1", "07"
                    If shotwaiting = True Then PrintLine(2, RECORD)
                    shotwaiting = False

                    ' An explicit backsight record clears `NEWSTATIONSETUP`, so the next shot does
                    ' not write a second BK line.
                    RECORD = "BK ,OP " & Trim(Mid(STR_LINE, 5, 16)) & ",BP" & Trim(Mid(STR_LINE, 21, 13)) & ",BS" & STRC_DECI_to_DMS(Mid(STR_LINE, 53, 15)) & ",BC" & STRC_DECI_to_DMS(Mid(STR_LINE, 34, 15))
                    PrintLine(2, RECORD)

                    NEWSTATIONSETUP = False

                Case "D9", "09"
                    If shotwaiting = True Then PrintLine(2, RECORD)
                    shotwaiting = False

                    RECORD = "SS"

                    GETSDRSHOT()
                    PrintLine(2, RECORD)

                ' Unlike 09/D9 shots, this shot is not written yet. It stays pending so that the
                ' 88, 92 and 89 records that follow can extend it.
                Case "79"

                    If shotwaiting = True Then PrintLine(2, RECORD)

                    RECORD = "SS"

                    GETSDRSHOT()

                    shotwaiting = True

                Case "88"

                    stringnumber = Val(Mid(STR_LINE, 24, 8))
                    ' The string number is appended with no separator onto the end of the pending
                    ' record, which is its trailing note text.
                    If stringnumber > 0 Then RECORD = RECORD & Format(stringnumber, "0")

                Case "92"

                    tempstring = Trim(Mid(STR_LINE, 24, 5))
                    ' A blank code or a "?" code is ignored.
                    If (tempstring <> "" And tempstring <> "?") Then RECORD = RECORD & tempstring

                Case "89"

                    tempstring = Trim(Mid(STR_LINE, 24))
                    If tempstring <> "" Then
                        RECORD = RECORD & " " & tempstring
                    End If
                Case Else

                    If shotwaiting = True Then PrintLine(2, RECORD)
                    shotwaiting = False

                    PrintLine(2, "--" & STR_LINE)

            End Select

        Loop

        ' A shot still pending at end of file would otherwise never be written.
        If shotwaiting = True Then PrintLine(2, RECORD)

        FileClose(1)
        FileClose(2)

        Exit Sub

' Any runtime error closes both files and shows the error together with the line being processed.
PROBLEM:

        FileClose(1)
        FileClose(2)

        MsgBox(Err.Description & " " & STR_LINE)
        On Error GoTo 0

    End Sub

    ''' <summary>
    ''' Appends operation point, foresight point, horizontal angle (cols 69–84), zenith (53–68),
    ''' slope distance (37–52) and note (85–100) from `STR_LINE` to `RECORD`. The caller sets
    ''' `RECORD` to "SS" beforehand.
    ''' </summary>
    Sub GETSDRSHOT()

        ' The first shot after a setup also defines the backsight, using the shot's own point
        ' names and horizontal angle.
        If NEWSTATIONSETUP = True Then 'do not sight backs as they are also setups!
            PrintLine(2, "BK ,OP " & LTrim(Mid(STR_LINE, 5, 16)) & ",BP" & LTrim(Mid(STR_LINE, 21, 16)) & ",BS" & STRC_DECI_to_DMS(Mid(STR_LINE, 69, 16)))
            NEWSTATIONSETUP = False
        End If

        RECORD = RECORD & ",OP " & Trim(Mid(STR_LINE, 5, 16)) & ",FP" & Trim(Mid(STR_LINE, 21, 16)) & ",AR" & STRC_DECI_to_DMS(Trim(Mid(STR_LINE, 69, 16))) _
          & ",ZE" & STRC_DECI_to_DMS(Trim(Mid(STR_LINE, 53, 16))) & ",SD" & Format(Val(Trim(Mid(STR_LINE, 37, 16))), "#0.0000###") & ",--" & RTrim(Mid(STR_LINE, 85, 16))

    End Sub

End Module
