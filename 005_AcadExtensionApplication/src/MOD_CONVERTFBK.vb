' Converts a space-separated survey field book text file into an RW5-style record file, reading
' file number 1 line by line and writing to file number 2. Each line has its runs of spaces
' collapsed, is split into fields and is dispatched on its first two characters. Recognised lines
' become SP, BK, LS, PC or SS records, and anything else is kept as a "--" comment line.
' Module-level fields carry state from line to line: the current station, the instrument and
' target heights, whether the next shot opens a new setup, arc point counting and block code
' replacement. Text comparison mode makes every string comparison and Select Case here
' case-insensitive.
Option Compare Text

Module Mod_CONVERTFBK
    Dim RECORD, STR_LINE As String
    ''' <summary>
    ''' NEWSTATION stays True while a setup still needs a backsight record, and the next observation
    ''' then writes one.
    ''' </summary>
    Dim NEWSTATIONSETUP, NEWSTATION, DECIDEGREES As Boolean
    Dim TEMPANGLE, VA, ha, SD, RL As String
    Dim EAST, Pn, NORTH, CODE As String
    Dim tempvalue As Double
    Dim basestation, heightInst, HeightTarget As String
    Dim FIRSTCOORD, SECONDCOORD As String
    Dim DATAARRAY() As String

    ''' <summary>
    ''' STARTARC and ARCPTNUM on the next line track the shots taken after a C3 line, so the first
    ''' and closing arc points can be tagged.
    ''' </summary>
    Dim STARTARC As Boolean
    Dim ARCPTNUM, STARTNUM As Integer
    Dim retvar() As String
    Dim newstringcode As String
    Dim i As Integer
    ''' <summary>
    ''' coderep turns on replacement of any shot code equal to the letter prefix of the code given
    ''' on the last BE line.
    ''' </summary>
    Dim coderep As Boolean
    Dim codetorepalce As String
    ''' <summary>
    ''' azimuthset records that an AZ line gave a point and an angle, which the next BS line uses as
    ''' its circle reading.
    ''' </summary>
    Dim backsightset, azimuthset As Boolean

    ''' <summary>
    ''' The output name gets ".rw5" unless its last four characters already read ".RW5" in any case,
    ''' so "job" becomes "job.rw5" and "job.RW5" stays as it is.
    ''' </summary>
    Public Sub convert_FBK(ByRef FBKFILENAME As String, ByRef rwfilename As String)
        Dim textstringtorep As String = ""
        If Len(rwfilename) > 3 Then
            If Mid(rwfilename, Len(rwfilename) - 3) <> ".RW5" Then
                rwfilename += ".rw5"
            End If
        Else
            rwfilename += ".rw5"
        End If

        ' The error handler is set only after both files are open, so a failure to open goes to
        ' the caller, and OpenOutput closes the input first.
        FileOpen(1, FBKFILENAME, OpenMode.Input)
        OpenOutput(rwfilename)
        PrintLine(2, "--Created from file : " & FBKFILENAME)
        PrintLine(2, "--This Filename : " & rwfilename)

        NEWSTATION = True
        On Error GoTo L0

        Do While Not EOF(1)
            STR_LINE = LineInput(1)
            Dim qpos As Integer
            qpos = InStr(STR_LINE, Chr(34))
            CODE = ""
            ' Double spaces are replaced until the length stops changing, so four spaces become
            ' two and then one, and Split yields one field per token.
            i = Len(STR_LINE)
            STR_LINE = Replace(STR_LINE, "  ", " ")
            Do Until i = Len(STR_LINE)
                i = Len(STR_LINE)
                STR_LINE = Replace(STR_LINE, "  ", " ")
            Loop

            DATAARRAY = Split(STR_LINE, " ")
            Dim Mk As String
            ' The record type is the first two characters, so "END", "START" and "PRISM" land in
            ' the EN, ST and PR cases and are told apart inside them.
            Mk = Mid(STR_LINE, 1, 2)

            Select Case Mk
                ' NE lines list north before east. Fields from index 5 onward are joined back with
                ' single spaces as the code, and quotes are stripped. For example, NE "12" 5000
                ' 1000 50 TREE OAK gives SP ,PN 12,E 1000,N 5000,EL 50,--TREE OAK.
                Case "NE"
                    Pn = DATAARRAY(1)
                    Pn = Replace(Pn, Chr(34), "")

                    EAST = DATAARRAY(3)
                    NORTH = DATAARRAY(2)

                    RL = DATAARRAY(4)
                    If UBound(DATAARRAY) > 4 Then
                        CODE = DATAARRAY(5)
                        For i = 6 To UBound(DATAARRAY)
                            CODE += " " & DATAARRAY(i)
                        Next
                    End If
                    CODE = Replace(CODE, Chr(34), "")
                    RECORD = "SP" & " ,PN " & Pn & ",E " & EAST & ",N " & NORTH & ",EL " & RL & ",--" & CODE

                    PrintLine(2, RECORD)

                Case "EN"
                    ' EN lines list east before north, and the END line shares the prefix, so it
                    ' is skipped here.
                    If Trim(STR_LINE) <> "END" Then
                        Pn = DATAARRAY(1)
                        Pn = Replace(Pn, Chr(34), "")
                        EAST = DATAARRAY(2)
                        NORTH = DATAARRAY(3)
                        RL = DATAARRAY(4)
                        If UBound(DATAARRAY) > 4 Then
                            CODE = DATAARRAY(5)
                            For i = 6 To UBound(DATAARRAY)
                                CODE += " " & DATAARRAY(i)
                            Next
                        End If
                        CODE = Replace(CODE, Chr(34), "")
                        RECORD = "SP" & " ,PN " & Pn & ",E " & EAST & ",N " & NORTH & ",EL " & RL & ",--" & CODE

                        PrintLine(2, RECORD)
                    End If

                Case "AZ"
                    ' The case is chosen by the highest field index. Two fields hold a point and
                    ' angle for the next BS line. Three fields write a backsight at once with
                    ' circle 0 and clear NEWSTATION. One field clears azimuthset, and any other
                    ' count does nothing.
                    Select Case UBound(DATAARRAY)
                        Case 1
                            azimuthset = False
                        Case 2
                            azimuthset = True
                            Pn = DATAARRAY(1)
                            ha = DATAARRAY(2)
                        Case 3
                            azimuthset = False
                            basestation = DATAARRAY(1)
                            basestation = Replace(basestation, Chr(34), "")
                            Pn = DATAARRAY(2)
                            Pn = Replace(Pn, Chr(34), "")
                            ha = DATAARRAY(3)
                            RECORD = "BK" & " ,OP " & basestation & ",BP" & Pn & ",BC0,BS" & ha
                            PrintLine(2, RECORD)
                            NEWSTATION = False
                    End Select

                Case "BS"
                    Pn = DATAARRAY(1)
                    Pn = Replace(Pn, Chr(34), "")
                    basestation = Replace(basestation, Chr(34), "")
                    ' With a stored azimuth, BC is the AZ angle and BS is this line's reading;
                    ' otherwise this reading is used for both. Either way NEWSTATION is cleared,
                    ' so the next shot adds no second backsight.
                    If azimuthset = True Then
                        RECORD = "BK" & " ,OP " & basestation & ",BP" & Pn & ",BC" & ha & ",BS" & DATAARRAY(2)
                    Else
                        ha = DATAARRAY(2)
                        RECORD = "BK" & " ,OP " & basestation & ",BP" & Pn & ",BC" & ha & ",BS" & ha
                    End If
                    PrintLine(2, RECORD)
                    azimuthset = False
                    NEWSTATION = False

                Case "ST"
                    ' A station line sets the station and an optional instrument height. LS is
                    ' written and a new setup begins only when Val of the station name is
                    ' positive, so a station such as "A1", which gives Val 0, does neither.
                    If DATAARRAY(0) <> "START" Then
                        basestation = DATAARRAY(1)
                        basestation = Replace(basestation, Chr(34), "")

                        If UBound(DATAARRAY) > 1 Then
                            heightInst = DATAARRAY(2)
                        End If
                        If Val(basestation) > 0 Then
                            PrintLine(2, "LS,HI " & heightInst & ",HR " & HeightTarget)
                            NEWSTATION = True
                        End If
                    End If
                Case "PR"
                    If DATAARRAY(0) = "PRISM" Then
                        Select Case DATAARRAY(1)
                            Case "CONSTANT"
                                ' The prism constant is divided by 1000, so 30 is written as
                                ' PC,0.03. An offset is passed on as it stands, and any other word
                                ' is taken as the target height.
                                PrintLine(2, "PC," & Val(DATAARRAY(2)) / 1000)
                            Case "OFFSET"
                                PrintLine(2, "PC," & DATAARRAY(2))
                            Case Else
                                HeightTarget = DATAARRAY(1)
                                PrintLine(2, "LS,HI " & heightInst & ",HR " & HeightTarget)
                        End Select
                    Else
                        PrintLine(2, "--" & STR_LINE)
                    End If

                Case "F1", "F2", "FC", "ZD"
                    ' Fields 2 to 5 are the point, horizontal angle, slope distance and vertical
                    ' angle; field 1 is not read.
                    Pn = DATAARRAY(2)
                    Pn = Replace(Pn, Chr(34), "")
                    basestation = Replace(basestation, Chr(34), "")
                    ha = DATAARRAY(3)
                    VA = DATAARRAY(5)
                    SD = DATAARRAY(4)
                    If UBound(DATAARRAY) > 5 Then
                        CODE = DATAARRAY(6)
                        ' Only shots carrying a code advance the arc counter. After C3, three
                        ' shots coded KERB become KERB.F, KERB and KERB.L, and the arc then ends.
                        ' The " CC" test sees the code before the remaining fields are appended.
                        If STARTARC = True Then
                            If coderep = True Then
                                If CODE = textstringtorep Then
                                    CODE = newstringcode
                                End If
                            End If
                            ARCPTNUM = ARCPTNUM + 1
                            If ARCPTNUM = 1 Then
                                CODE += ".F"
                            End If
                            If ARCPTNUM > 2 Then
                                If InStr(CODE, " CC") = 0 Then
                                    CODE += ".L"
                                    STARTARC = False
                                End If
                            End If
                        Else
                            If coderep = True Then
                                If CODE = textstringtorep Then
                                    CODE = newstringcode
                                End If
                            End If
                        End If
                        For i = 7 To UBound(DATAARRAY)
                            CODE += " " & DATAARRAY(i)
                        Next
                        CODE = Replace(CODE, Chr(34), "")
                    End If

                    'Adds a backsight zero when starting with the first observation
                    If NEWSTATION = True Then
                        ' The shot's own point and horizontal angle are written as the backsight
                        ' with circle 0, so later shots from this station are read against this
                        ' first observation.
                        RECORD = "BK" & " ,OP " & basestation & ",BP" & Pn & ",BC0,BS" & ha
                        PrintLine(2, RECORD)
                        NEWSTATION = False

                    End If

                    ' A shot becomes an SS record only with a slope distance over 0.001 and a
                    ' station whose Val is positive. Otherwise, for example for an angle-only shot
                    ' with SD 0, the same values are kept as a "--Shot" comment.
                    If Val(SD) > 0.001 Then
                        If Val(basestation) > 0 Then
                            RECORD = "SS,OP " & basestation & ",FP" & Pn & ",AR" & ha & ",ZE" & VA & ",SD" & SD & ",--" & CODE
                            PrintLine(2, RECORD)

                        Else
                            RECORD = "--Shot," & basestation & "," & Pn & "," & SD & "," & ha & "," & VA & ",--" & CODE
                            PrintLine(2, RECORD)
                        End If
                    Else
                        RECORD = "--Shot," & basestation & "," & Pn & "," & SD & "," & ha & "," & VA & ",--" & CODE
                        PrintLine(2, RECORD)
                    End If

                Case "C3" 'Start of Arc
                    PrintLine(2, "--Start Arc")
                    STARTARC = True
                    ARCPTNUM = 0

                Case "BE"
                    retvar = Split(STR_LINE, " ")
                    'If there is a code associated with the END BLOCK then substitute the code for the code given after 
                    'the END CODE, otherwisecode within the block is replaced
                    coderep = False
                    ' "BE KERB2" sets newstringcode to KERB2 and textstringtorep to KERB, the
                    ' characters before the first digit (ASCII 48 to 57), so later shots coded
                    ' KERB are written as KERB2. A code that starts with a digit leaves the prefix
                    ' empty, and a bare BE leaves replacement off.
                    If UBound(retvar) > 0 Then
                        coderep = True
                        newstringcode = retvar(1)
                        textstringtorep = ""
                        For i = 1 To Len(newstringcode)
                            Select Case Asc(Mid(newstringcode, i, 1))
                                Case 48 To 57
                                    Exit For
                                Case Else
                                    textstringtorep += Mid(newstringcode, i, 1)
                            End Select
                        Next
                        If Len(textstringtorep) = 0 Then coderep = False
                    End If

                Case "! "

                    ' Drops the "! " marker and keeps the rest as a comment.
                    PrintLine(2, "--" & Mid(STR_LINE, 3))
                Case Else
                    'BK,OP 1,BP100,BC0.0000,BS0.0000
                    'LS,HI 0.000,HR 1.5480
                    'SS,OP 1,FP101,AR 0.0000,ZE 90.0600,SD 10.0000,--NULL HDM 0.000,VDM 0.000

                    'PC,-0.0210
                    'SL,OP 1,OR 10,FP 1003,SD 49.7130,--POST/10; HDM 10.394,VDM -48.589,VD 48.684,Ph 90.0434,Sl 48.7120

                    'CC,AR58.1410,CH30.6562,RD16.5000,LL52.4474,TL28.9309,CB N41.1853W,CD 30.9825,FP   5005,OR   12,ZD 5221,--POSCT/10; HDM 22.395,VDM -1.988,VD 3.708,Ph 87.2840,S

                    'OC,OP 1,OF 1,OB 5,OT 5,OR 5900,ZE 4900,OS 4000,--LOCATE TREE
                    PrintLine(2, "--" & STR_LINE)

            End Select

        Loop
        FileClose(1)
        FileClose(2)

        Exit Sub
' Any runtime error in the loop, such as a line with too few fields, jumps here. It shows the
' message and abandons the rest of the input, while the records written so far stay in the output.
L0:     MsgBox(Err().Description)
        FileClose(1)
        FileClose(2)
    End Sub

    ''' <summary>
    ''' On failure the already open input file 1 is closed before the exception is passed on.
    ''' </summary>
    Private Sub OpenOutput(ByRef rwfilename As String)
        Try
            FileOpen(2, rwfilename, OpenMode.Output)
        Catch
            FileClose(1)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Inserts param after the first word: "TREE OAK" with "/10" gives "TREE/10 OAK", while a
    ''' single word "TREE" gives "TREE/10 " with a trailing space. Replace with start 1 and count 1
    ''' changes only the first space.
    ''' </summary>
    Public Function insertparam(ByRef textcode As String, ByRef param As String)
        Dim brkStr() As String
        brkStr = Split(textcode, " ")
        If UBound(brkStr) > 0 Then
            Return Replace(textcode, " ", param & " ", 1, 1)
        Else
            Return textcode & param & " "
        End If

    End Function

End Module
