' Reads a comma-separated survey field file line by line and writes a matching text file of BK,
' LS, SP and SS records, picking the output from the first field of each input line. Module-level
' fields carry state from one line to the next: the current base station, the instrument and
' target heights, the last backsight angle, and a flag that makes the first observation after
' coordinate lines emit a backsight record. checknumcode pads short leading numeric codes to three
' digits before they are written. Option Compare Text makes every string comparison here
' case-insensitive.
Option Compare Text

Module MOD_CONVERT_NIKKON

    Dim RECORD As String
    Dim STR_LINE As String
    Dim sdrfiletype As Short
    ''' <summary>
    ''' NEWSTATION is set by coordinate lines and cleared once a BK record has been written for the
    ''' next observation.
    ''' </summary>
    Dim NEWSTATIONSETUP As Boolean, NEWSTATION As Boolean, DECIDEGREES As Boolean
    Dim TEMPANGLE As String
    Dim VA As Double, ha As Double, SD As Double, Pn As String, CODE As String
    Dim NORTH As Double, EAST As Double, RL As Double, tempvalue As Double
    ''' <summary>
    ''' HeightTarget is the target height last written in an LS line, compared against each
    ''' observation so LS is only repeated on a change.
    ''' </summary>
    Dim basestation As String, heightInst As Single, HeightTarget As Single
    Dim FIRSTCOORD As String, SECONDCOORD As String, DATAARRAY
    Dim LASTCODE As String
    ''' <summary>
    ''' Holds the backsight angle of the latest ST line, reused by F1 lines whose angle field reads
    ''' "0.0000".
    ''' </summary>
    Dim lastbacksight As Double

    'Program to take the Nikkon coordinate file (ASCII) and convert to RW5 format
    Public Sub convert_nikkon_nik(ByVal NIKfilename As String, ByVal rwfilename As String)

        ' With text comparison "job.rw5" is kept as is, while "job.txt" becomes "job.txt.rw5";
        ' names of three characters or fewer always get the suffix.
        If Len(rwfilename) > 3 Then
            If Mid(rwfilename, Len(rwfilename) - 3) <> ".RW5" Then rwfilename = rwfilename & ".rw5"
        Else
            rwfilename = rwfilename & ".rw5"
        End If

        ' Finally closes both channels even when a short line raises an index error, which still
        ' reaches the caller.
        Try
        FileOpen(1, NIKfilename, OpenMode.Input)
        FileOpen(2, rwfilename, OpenMode.Output)

        PrintLine(2, "--Created from file : " & NIKfilename)
        PrintLine(2, "--This Filename : " & rwfilename)

        LASTCODE = ""

        While Not EOF(1)

            STR_LINE = LineInput(1)
            ' Plain comma split with no quote handling, so field positions below are fixed per
            ' record type.
            DATAARRAY = Split(STR_LINE, ",")
            'all the entities
            Select Case UCase(DATAARRAY(0))
                'new station setup
                Case "ST"
                    basestation = DATAARRAY(1)
                    NEWSTATION = False
                    lastbacksight = Val(DATAARRAY(7))
                    ' Example: "ST,STN1,,BS1,,1.5,0,90" gives "BK ,OP
                    ' STN1,BPBS1,BC0.0000,BS90.0000" and sets the instrument height to 1.5.
                    RECORD = "BK ," & "OP " & basestation & ",BP" & DATAARRAY(3) & ",BC" & Format(Val(DATAARRAY(6)), "#0.0000") & ",BS" & Format(Val(DATAARRAY(7)), "#0.0000")
                    PrintLine(2, RECORD)
                    heightInst = Val(DATAARRAY(5))
                    PrintLine(2, "LS,HI " & Format(heightInst, "#0.000##") & ",HR " & Format(ht, "#0.000##"))
                Case "MC", "MP", "UC", "RE", "UP"
                    Pn = Trim(DATAARRAY(1))
                    East = Val(DATAARRAY(3))
                    North = Val(DATAARRAY(4))
                    RL = Val(DATAARRAY(5))
                    ' Coordinate lines take their code from field 6 when present, otherwise from
                    ' field 2.
                    If UBound(DATAARRAY) > 5 Then
                        CODE = DATAARRAY(6)
                    Else
                        CODE = DATAARRAY(2)
                    End If
                    ' "#0.0000###" keeps four to seven decimals, so 1234.5 is written as
                    ' 1234.5000.
                    RECORD = "SP ," & "PN " & Pn & ",E " & Format(EAST, "#0.0000###") & ",N " & Format(NORTH, "#0.0000###") & ",EL " & Format(RL, "#0.0000###") & ",--" & CODE
                    PrintLine(2, RECORD)
                    ' The next CP, SS or F1 line will open a new backsight using its own point and
                    ' horizontal angle with circle 0; SO lines ignore this flag.
                    NEWSTATION = True
                Case "CP"
                    Pn = Trim(DATAARRAY(1))
                    ha = Val(DATAARRAY(5))
                    VA = Val(DATAARRAY(6))
                    SD = Val(DATAARRAY(4))
                    ht = Val(DATAARRAY(3))
                    If UBound(DATAARRAY) > 7 Then
                        CODE = DATAARRAY(8)
                    Else
                        CODE = DATAARRAY(2)
                    End If
                    If NEWSTATION Then
                        RECORD = "BK ," & "OP " & basestation & ",BP" & Pn & ",BC0,BS" & Format(ha, "#0.0000")
                        PrintLine(2, RECORD)
                        NEWSTATION = False
                    End If
                    ' A slope distance of 0.0001 or less is not a shot, so the raw line is kept
                    ' only as a comment.
                    If SD > 0.0001 Then
                        If CODE = "" Then
                            CODE = "NS"
                        Else
                            LASTCODE = CODE
                        End If
                        ' HeightTarget starts at 0, so the first shot with a non-zero target
                        ' height always writes an LS line.
                        If ht <> HeightTarget Then
                            HeightTarget = ht
                            PrintLine(2, "LS,HI " & Format(heightInst, "#0.000##") & ",HR " & Format(ht, "#0.000##"))
                        End If
                        RECORD = "SS,OP " & basestation & ",FP" & Pn & ",AR" & Format(ha, "#0.0000") & ",ZE" & Format(VA, "#0.0000") & ",SD" & Format(SD, "#0.0000###") & ",--" & CODE
                        PrintLine(2, RECORD)
                    Else
                        PrintLine(2, "--" & STR_LINE)
                    End If
                Case "SS", "F1"
                    Pn = Trim(DATAARRAY(1))
                    ha = Val(DATAARRAY(4))
                    VA = Val(DATAARRAY(5))
                    SD = Val(DATAARRAY(3))
                    ht = Val(DATAARRAY(2))
                    ' The test is on the text, so "0" or "0.000" in that field keeps the zero
                    ' angle.
                    If UCase(DATAARRAY(0)) = "F1" Then
                        If DATAARRAY(4) = "0.0000" Then ha = lastbacksight
                    End If

                    If UBound(DATAARRAY) > 6 Then
                        CODE = Trim(DATAARRAY(7))
                    Else
                        ' Without a code field the code becomes "BS " plus the point name, which
                        ' checknumcode leaves unchanged since it starts with a letter.
                        CODE = "BS " & Pn
                    End If
                    CODE = checknumcode(CODE)
                    If NEWSTATION Then
                        RECORD = "BK ," & "OP " & basestation & ",BP" & Pn & ",BC0,BS" & Format(ha, "#0.0000")
                        PrintLine(2, RECORD)
                        NEWSTATION = False
                    End If
                    If SD > 0.0001 Then

                        If ht <> HeightTarget Then
                            HeightTarget = ht
                            PrintLine(2, "LS,HI " & Format(heightInst, "#0.000##") & ",HR " & Format(ht, "#0.000##"))
                        End If
                        If CODE = "" Then CODE = "NS"
                        ' A second pass does not change the code, because an already padded prefix
                        ' such as "007" is three digits long.
                        CODE = checknumcode(CODE)
                        RECORD = "SS,OP " & basestation & ",FP" & Pn & ",AR" & Format(ha, "#0.0000") & ",ZE" & Format(VA, "#0.0000") & ",SD" & Format(SD, "#0.0000###") & ",--" & CODE
                        PrintLine(2, RECORD)

                    Else
                        PrintLine(2, "--" & STR_LINE)
                    End If
                Case "SO"
                    Pn = Trim(DATAARRAY(1))
                    ha = Val(DATAARRAY(5))
                    VA = Val(DATAARRAY(6))
                    SD = Val(DATAARRAY(4))
                    ht = Val(DATAARRAY(3))
                    CODE = "SETOUT PT"
                    If SD > 0.0001 Then
                        If ht <> HeightTarget Then
                            HeightTarget = ht
                            PrintLine(2, "LS,HI " & Format(heightInst, "#0.000##") & ",HR " & Format(ht, "#0.000##"))
                        End If
                        If CODE = "" Then CODE = "NS"
                        CODE = checknumcode(CODE)
                        RECORD = "SS,OP " & basestation & ",FP" & Pn & ",AR" & Format(ha, "#0.0000") & ",ZE" & Format(VA, "#0.0000") & ",SD" & Format(SD, "#0.0000###") & ",--" & CODE
                        PrintLine(2, RECORD)

                    Else
                        PrintLine(2, "--" & STR_LINE)
                    End If

                Case "CO"
                    ' Comment lines keep only their second field.
                    PrintLine(2, "--" & Trim(DATAARRAY(1)))

                Case Else

                    PrintLine(2, "--" & STR_LINE)

            End Select

        End While

        Finally
            FileClose(1)
            FileClose(2)
        End Try

    End Sub

    ''' <summary>
    ''' Takes the run of leading digits; if it is non-empty and below 100 it is padded to three
    ''' digits and the rest reattached. "7TREE" becomes "007TREE", "45" becomes "045", "0X" becomes
    ''' "000X", while "150KERB", "0005X" and "TREE" are returned unchanged.
    ''' </summary>
    Public Function checknumcode(ByRef codetocheck As String) As String
        Dim counter As Integer
        Dim numpart As String

        numpart = ""
        For counter = 1 To Len(codetocheck)
            ' ASCII 48 to 57 are the characters 0 to 9.
            If Asc(Mid(codetocheck, counter, 1)) > 47 And Asc(Mid(codetocheck, counter, 1)) < 58 Then
                numpart = numpart & Mid(codetocheck, counter, 1)
            Else
                Exit For
            End If
        Next counter

        If Len(numpart) > 0 And Val(numpart) < 100 Then
            If Val(numpart) = 0 Then
                numpart = "000"
            ElseIf Len(numpart) = 1 Then
                numpart = "00" & numpart
            ElseIf Len(numpart) = 2 Then
                numpart = "0" & numpart
            End If
            ' After Exit For, counter points at the first non-digit; if the loop ran out, counter
            ' is one past the end and the code was all digits.
            If counter <= Len(codetocheck) Then
                Return numpart & Mid(codetocheck, counter)
            Else
                Return numpart
            End If
        Else
            Return codetocheck
        End If

    End Function

End Module
