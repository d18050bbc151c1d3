' Converts a fixed-column survey text file into RW5 text, one input line at a time, choosing the
' output by the numeric record type in the first four columns. Station records (type 10) set the
' occupied and backsight points and the heights. Later observation records (type 3) use those
' values, and the first shot back to the backsight also writes a backsight line. Module fields and
' local flags carry this state from one line to the next. A type 13 line that follows an
' observation is merged into it, and any other line read ahead is kept for the next pass.
Option Compare Text

Imports System.IO

Module MOD_CONVERTTOPCONDAT
    Dim RECORD, STR_LINE As String
    Dim NEWSTATIONSETUP As Boolean

    Public Sub converttopcondat(ByRef topfilename As String, ByRef rwfilename As String)

        Dim code As String = ""
        Dim descriptor As String = ""
        Dim WriteBack As Boolean = False
        Dim heightInst As Single = 0
        Dim heightTarget As Single = 0
        Dim left12 As String = ""
        Dim REPEATREAD As Boolean = False

        ' Option Compare Text makes this test ignore case, so "JOB.rw5" is kept as is, while "job"
        ' or "job.txt" gets ".rw5" added.
        If Len(rwfilename) > 3 Then
            If Mid(rwfilename, Len(rwfilename) - 3) <> ".RW5" Then rwfilename = rwfilename & ".rw5"
        Else
            rwfilename = rwfilename & ".rw5"
        End If

        Try
        ' Fixed file numbers 1 and 2 are used, so they must not already be open when this runs.
        FileOpen(1, topfilename, OpenMode.Input)
        FileOpen(2, rwfilename, OpenMode.Output)

        PrintLine(2, "--Created from file : " & topfilename)
        PrintLine(2, "--This Filename : " & rwfilename)

        ' A line already read ahead (REPEATREAD) is still processed even when the input is at end
        ' of file.
        Do Until EOF(1) And Not REPEATREAD
            If Not REPEATREAD Then STR_LINE = LineInput(1)
            Debug.Print(STR_LINE)
            REPEATREAD = False
            If Len(STR_LINE) > 3 Then
                ' The last two characters of each line are dropped before any columns are read.
                STR_LINE = Mid(STR_LINE, 1, Len(STR_LINE) - 2)
                Dim tempstr As String
                ' Val reads the type from columns 1–4, and text that is not a number gives 0,
                ' which goes to Case Else.
                Select Case Val(Mid(STR_LINE, 1, 4))
                    Case 3  'OCPT  POINT CODE          COORD CODE CODE HD   ANGULAR   SIGN EL DIF   SIGN DIST      DIST           SD QUALIFIERS
                        code = mod_convertleica_1.stripzeros(Trim(Mid(STR_LINE, 6, 6)))


                        ' The angle and zenith get a decimal point put in at a fixed column. The
                        ' distance is divided by 1000, so "000012345" becomes 12.345 and is
                        ' written as "12.3450".
                        RECORD = "SS,OP" & descriptor _
                            & ",FP" & code & ",AR" & Mid(STR_LINE, 14, 4) & "." & Mid(STR_LINE, 18, 5) _
                            & ",ZE" & Mid(STR_LINE, 25, 4) & "." & Mid(STR_LINE, 29, 5) _
                            & ",SD" & Format(Val(Mid(STR_LINE, 36, 9)) / 1000, "#0.0000###") _
                            & ",--"

                        ' load the data if present
                        tempstr = mod_convertleica_1.stripzeros(RTrim(Mid(STR_LINE, 47)))
                        ' After stripzeros, a value of "00000" counts as no data and nothing is
                        ' added.
                        If tempstr <> "00000" Then
                            RECORD = RECORD & tempstr
                        End If


                        ' Only the first observation after a station setup can write this line,
                        ' and only if it targets the backsight point. Its measured angle becomes
                        ' the backsight angle.
                        If code = left12 And WriteBack Then
                            PrintLine(2, "BK ," & "OP " & descriptor & ",BP" & left12 & ",BS" & Mid(STR_LINE, 14, 4) & "." & Mid(STR_LINE, 18, 5) & ",BC0")
                        End If
                        WriteBack = False

                        ' The next line is read ahead to look for a type 13 continuation. At end
                        ' of file an empty line stands in.
                        STR_LINE = If(EOF(1), "", LineInput(1))

                        If Val(Mid(STR_LINE, 1, 4)) = 13 Then
                            ' The continuation text, without its first three and last two
                            ' characters, is added to the end of the observation record.
                            RECORD = RECORD & Mid(STR_LINE, 4, Len(STR_LINE) - 5)
                        Else
                            ' A line that is not a continuation is kept, and the loop handles it
                            ' next without reading again.
                            REPEATREAD = True
                        End If


                        PrintLine(2, RECORD)


                    Case 6
                        ' A type 6 point also becomes the occupied point used by later type 3
                        ' observations. Type 7 points do not change it.
                        descriptor = mod_convertleica_1.stripzeros(Trim(Mid(STR_LINE, 6, 6)))

                        RECORD = "SP ,PN " & descriptor & ",E" & Format(Val(Mid(STR_LINE, 14, 14)), "#0.0000###") _
                       & ",N" & Format(Val(Mid(STR_LINE, 30, 14)), "#0.0000###") _
                       & ",EL" & Format(Val(Mid(STR_LINE, 46, 14)), "#0.0000###") _
                       & ",--" & mod_convertleica_1.stripzeros(Trim(Mid(STR_LINE, 58)))
                        PrintLine(2, RECORD)

                    Case 7
                        RECORD = "SP ,PN " _
                       & mod_convertleica_1.stripzeros(Trim(Mid(STR_LINE, 6, 6))) _
                       & ",E" & Format(Val(Mid(STR_LINE, 14, 14)), "#0.0000###") _
                       & ",N" & Format(Val(Mid(STR_LINE, 30, 14)), "#0.0000###") _
                       & ",EL" & Format(Val(Mid(STR_LINE, 46, 14)), "#0.0000###") _
                       & ",--" & mod_convertleica_1.stripzeros(Trim(Mid(STR_LINE, 58)))
                        PrintLine(2, RECORD)


                    Case 10 ' start station setup
                        descriptor = mod_convertleica_1.stripzeros(Trim(Mid(STR_LINE, 6, 6)))
                        left12 = mod_convertleica_1.stripzeros(Trim(Mid(STR_LINE, 30, 6)))

                        RECORD = "BK ," & "OP " & descriptor & ",BP" & left12 & ",BS,BC0"
                        ' Heights are stored in thousandths, so "001500" becomes 1.5.
                        heightInst = Val(Mid(STR_LINE, 14, 6)) / 1000
                        heightTarget = Val(Mid(STR_LINE, 22, 6)) / 1000
                        ' The heights line is written before the backsight line.
                        PrintLine(2, "LS,HI " & Format(heightInst, "#0.000####") & ",HR " & Format(heightTarget, "#0.000####"))
                        PrintLine(2, RECORD)

                        NEWSTATIONSETUP = False
                        WriteBack = True


                    Case 11
                        heightTarget = Val(Mid(STR_LINE, 3)) / 1000

                        ' The instrument height is only written if a station setup has set it
                        ' above zero. Otherwise only the target height goes out.
                        If heightInst > 0 Then
                            PrintLine(2, "LS,HI " & Format(heightInst, "#0.000####") & ",HR " & Format(heightTarget, "#0.000####"))
                        Else
                            PrintLine(2, "LS,HR " & Format(heightTarget, "#0.000##"))
                        End If

                    Case Else
                        ' Any record type not handled above is copied through as an RW5 comment
                        ' line.
                        PrintLine(2, "--" & RTrim(Mid(STR_LINE, 3)))

                End Select

            End If

        Loop

        Finally
        ' Both files are closed even if an error occurs. The error still reaches the caller, since
        ' there is no Catch.
        FileClose(1)
        FileClose(2)
        End Try

    End Sub

End Module
