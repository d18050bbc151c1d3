' Converts a line-oriented survey text file into an RW5-style file, choosing each output record by
' the input line's first two characters. convert_neutral runs the loop on file numbers 1 and 2,
' while getneushot and GETANGLEINFO read and write the same module fields (current line, point,
' angles, distance, code) instead of taking parameters. State left by earlier lines shapes later
' records, so input order matters: a decimal-degree note must precede the angles it affects, and a
' station line its shots.
Option Compare Text
Option Strict Off
Option Explicit On
Module mod_convert_neutral
    Dim RECORD As String
    ''' <summary>
    ''' getneushot splits this field rather than a parameter, so it must hold the current line
    ''' before each call.
    ''' </summary>
    Dim STR_LINE As String
    Dim sdrfiletype As Short '1 for GTS, 7 for GTS7
    Dim NEWSTATIONSETUP As Boolean
    ''' <summary>
    ''' Set by ST and cleared by BK or BS; while set, the next SS line writes a BK record from its
    ''' own point and angle first.
    ''' </summary>
    Dim NEWSTATION As Boolean
    Dim DECIDEGREES As Boolean  'set whether to process angles as dec degrees
    Dim TEMPANGLE As String
    Dim VA As Double 'vertical ANGLE
    Dim ha As Double 'horizontal ANGLE
    Dim SD As Double
    Dim Pn As String
    Dim CODE As String
    Dim OLDPN As String
    Dim NORTH As Double
    Dim EAST As Double
    Dim RL As Double
    Dim tempvalue As Double
    Dim basestation As String
    Dim heightInst As Single
    Dim HeightTarget As Single 'constant heightTarget
    Dim FIRSTCOORD As String
    Dim SECONDCOORD As String
    Dim AZ As Double
    ''' <summary>
    ''' Untyped so it can hold the array from Split; its UBound tells how many positional fields a
    ''' line gave.
    ''' </summary>
    Dim DATAARRAY
    ''' <summary>
    ''' Module-level state such as HeightTarget and OLDPN is never reset here, so a second call
    ''' starts with the values left by the previous file. DECIDEGREES alone is cleared for each file.
    ''' </summary>
    Sub convert_neutral(ByRef neufilename As String, ByRef rwfilename As String)
        ' The name keeps its ending if it already ends in .RW5 in any case, under Option Compare
        ' Text: job.rw5 (length 7, Mid from 4 gives .rw5) is kept, while job becomes job.rw5. The
        ' change reaches the caller through ByRef.
        If Len(rwfilename) > 3 Then
            If mid(rwfilename, Len(rwfilename) - 3) <> ".RW5" Then
                rwfilename = rwfilename & ".rw5"
            End If
        Else
            rwfilename = rwfilename & ".rw5"
        End If
        ' Finally closes both file numbers even when parsing throws; the exception still reaches
        ' the caller.
        Try
        FileOpen(1, neufilename, OpenMode.Input)
        FileOpen(2, rwfilename, OpenMode.Output)
        PrintLine(2, "--Created from file : " & neufilename)
        PrintLine(2, "--This Filename : " & rwfilename)
        DECIDEGREES = False
        Do Until EOF(1)
            STR_LINE = LineInput(1)
            Select Case mid(STR_LINE, 1, 2)
                Case "ST"
                    ' Keyword form when ID= appears; otherwise fields after the three-character
                    ' prefix are positional, so ST,A1,1.5,CP gives station A1, height 1.5, code
                    ' CP. Four or more fields match no case and keep the previous values.
                    If InStr(STR_LINE, "ID=", CompareMethod.Text) > 0 Then
                        basestation = Trim(STRIPAFTER("ID=", STR_LINE))
                        heightInst = Val(STRIPAFTER("HI=", STR_LINE))
                        CODE = Trim(STRIPAFTER("CO=", STR_LINE))
                    Else
                        DATAARRAY = Split(mid(STR_LINE, 4), ",")
                        Select Case UBound(DATAARRAY)
                            Case Is = 0
                                basestation = Trim(DATAARRAY(0))
                                heightInst = 0
                                CODE = ""
                            Case Is = 1
                                basestation = Trim(DATAARRAY(0))
                                heightInst = Val(DATAARRAY(1))
                                CODE = ""
                            Case Is = 2
                                basestation = Trim(DATAARRAY(0))
                                heightInst = Val(DATAARRAY(1))
                                CODE = Trim(DATAARRAY(2))
                        End Select
                    End If
                    PrintLine(2, "LS,HI " & Format(heightInst, "#0.000##") & ",HR " & Format(ht, "#0.000##"))
                    NEWSTATION = True
                Case "XY", "PT", "PS"
                    Pn = Trim(STRIPAFTER("ID=", STR_LINE))
                    If Pn = "" Then Pn = OLDPN
                    EAST = 0.0#
                    EAST = Val(STRIPAFTER("E=", STR_LINE))
                    NORTH = 0.0#
                    NORTH = Val(STRIPAFTER("N=", STR_LINE))
                    RL = 0.0#
                    RL = Val(STRIPAFTER("H=", STR_LINE))
                    CODE = ""
                    CODE = Trim(STRIPAFTER("CO=", STR_LINE))
                    ' The format gives four to seven decimals, so 1234.5 is written as 1234.5000.
                    RECORD = "SP ,PN " & Pn & ",E " & Format(EAST, "#0.0000###") & ",N " & Format(NORTH, "#0.0000###") & ",EL " & Format(RL, "#0.0000###") & ",--" & CODE
                    PrintLine(2, RECORD)
                    OLDPN = Pn
                Case "BK"
                    If InStr(STR_LINE, "ID=", CompareMethod.Text) > 0 Then
                        Pn = Trim(STRIPAFTER("ID=", STR_LINE))
                        ' Keyword form reads azimuth and horizontal angle apart; the positional
                        ' form below uses one angle for both and passes it through Val only, so
                        ' DECIDEGREES does not apply to it.
                        AZ = GETANGLEINFO(STRIPAFTER("AZ=", STR_LINE))
                        ha = GETANGLEINFO(STRIPAFTER("HA=", STR_LINE))
                    Else
                        DATAARRAY = Split(mid(STR_LINE, 4), ",")
                        Select Case UBound(DATAARRAY)
                            Case Is = 0
                                Pn = Trim(DATAARRAY(0))
                                ha = 0
                            Case Is = 1
                                Pn = Trim(DATAARRAY(0))
                                ha = Val(DATAARRAY(1))
                        End Select
                        AZ = ha
                    End If
                    RECORD = "BK ,OP " & basestation & ",BP" & Pn & ",BC" & Format(AZ, "#0.0000") & ",BS" & Format(ha, "#0.0000")
                    PrintLine(2, RECORD)
                    OLDPN = Pn
                    NEWSTATION = False
                Case "IN" 'INSTRUMENT POINT
                    ' Reads from the seventh character, past a prefix such as IN,HI=, so
                    ' IN,HI=1.550 sets 1.55; Val stops at the first non-numeric character.
                    heightInst = Val(mid(STR_LINE, 7))
                    PrintLine(2, "LS,HI " & Format(heightInst, "#0.000##") & ",HR " & Format(HeightTarget, "#0.000##"))
                Case "TA" 'TARGET POINT
                    HeightTarget = Val(mid(STR_LINE, 7))
                    PrintLine(2, "LS,HI " & Format(heightInst, "#0.000##") & ",HR " & Format(HeightTarget, "#0.000##"))
                Case "SS" 'slope SETOUT
                    If InStr(STR_LINE, "ID=", CompareMethod.Text) > 0 Then
                        ' These Object locals hide the module fields of the same name, so the
                        ' arithmetic below is late-bound under Option Strict Off.
                        Dim tempvalue As Object
                        Dim TEMPANGLE As Object
                        Pn = Trim(STRIPAFTER("ID=", STR_LINE))
                        ha = GETANGLEINFO(STRIPAFTER("HA=", STR_LINE))
                        VA = GETANGLEINFO(STRIPAFTER("VA=", STR_LINE))
                        SD = Val(STRIPAFTER("SD=", STR_LINE))
                        ht = Val(STRIPAFTER("HT=", STR_LINE))
                        CODE = Trim(STRIPAFTER("CO=", STR_LINE))
                        tempvalue = STRIPAFTER("HD=", STR_LINE)
                        ' With a horizontal distance, slope distance and zenith are rebuilt from
                        ' HD and VD: HD=3, VD=4 gives SD=5 and pi/2 minus atan(4/3), about 0.6435
                        ' radians, before radtodegreesminsec.
                        If Len(tempvalue) > 0 Then 'have Horizontal distance
                            tempvalue = Val(tempvalue)
                            TEMPANGLE = Val(STRIPAFTER("VD=", STR_LINE))
                            SD = System.Math.Sqrt(tempvalue * tempvalue + TEMPANGLE * TEMPANGLE)
                            VA = radtodegreesminsec(1.570796326794895 - Math.Atan(TEMPANGLE / tempvalue))
                            CODE = CODE & " HD Conv"
                        End If
                    Else 'new format required in version 7 reduce.  Requires RWRAW file names rather than numbers
                        getneushot()
                    End If
                    ' The first shot after a station without BK or BS doubles as its backsight,
                    ' using its horizontal angle for both BC and BS.
                    If NEWSTATION = True Then
                        RECORD = "BK ,OP " & basestation & ",BP" & Pn & ",BC" & Format(ha, "#0.0000") & ",BS" & Format(ha, "#0.0000")
                        PrintLine(2, RECORD)
                        NEWSTATION = False
                    End If
                    ' Shots with slope distance 0.0001 or less write no SS record and leave OLDPN
                    ' unchanged.
                    If SD > 0.0001 Then
                        ' An LS line is written only when this height differs from the last, and
                        ' storing it keeps repeated heights from writing again.
                        If ht <> HeightTarget Then
                            HeightTarget = ht
                            PrintLine(2, "LS,HI " & Format(heightInst, "#0.000##") & ",HR " & Format(ht, "#0.000##"))
                        End If
                        RECORD = "SS,OP " & basestation & ",FP" & Pn & ",AR" & Format(ha, "#0.0000") & ",ZE" & Format(VA, "#0.0000") & ",SD" & Format(SD, "#0.0000###") & ",--" & CODE
                        PrintLine(2, RECORD)
                        OLDPN = Pn
                    End If
                ' Unlike SS, a BS line always writes its BK record, then an SS record only if it
                ' has a distance.
                Case "BS" 'new station setup backsight
                    NEWSTATION = False
                    If InStr(STR_LINE, "ID=", CompareMethod.Text) > 0 Then
                        Pn = Trim(STRIPAFTER("ID=", STR_LINE))
                        ha = GETANGLEINFO(STRIPAFTER("HA=", STR_LINE))
                        VA = GETANGLEINFO(STRIPAFTER("VA=", STR_LINE))
                        SD = Val(STRIPAFTER("SD=", STR_LINE))
                        ht = Val(STRIPAFTER("HT=", STR_LINE))
                        CODE = Trim(STRIPAFTER("CO=", STR_LINE))
                    Else 'new format required in RWOS7
                        getneushot()
                    End If
                    RECORD = "BK ,OP " & basestation & ",BP" & Pn & ",BC" & Format(ha, "#0.0000") & ",BS" & Format(ha, "#0.0000")
                    PrintLine(2, RECORD)
                    If SD > 0.0001 Then
                        If ht <> HeightTarget Then
                            HeightTarget = ht
                            PrintLine(2, "LS,HI " & Format(heightInst, "#0.000##") & ",HR " & Format(ht, "#0.000##"))
                        End If
                        RECORD = "SS,OP " & basestation & ",FP" & Pn & ",AR" & Format(ha, "#0.0000") & ",ZE" & Format(VA, "#0.0000") & ",SD" & Format(SD, "#0.0000###") & ",--" & CODE
                        PrintLine(2, RECORD)
                    End If
                    OLDPN = Pn
                Case "NO"
                    ' Turns on decimal-degree mode for later angles in this file only; angles
                    ' already parsed stay as they were.
                    If InStr(STR_LINE, "ANG=DECDEG", CompareMethod.Text) > 0 Then DECIDEGREES = True
                    PrintLine(2, "--" & Trim(Mid(STR_LINE, 5)))
                Case Else
                    PrintLine(2, "--" & STR_LINE)
            End Select
        Loop
        Finally
            FileClose(1)
            FileClose(2)
        End Try
    End Sub
    ''' <summary>
    ''' In decimal-degree mode the text goes through STRC_DECI_to_DMS before Val; otherwise Val
    ''' reads it as given.
    ''' </summary>
    Function GETANGLEINFO(ByRef INCOMINGANGLE) As Double
        If DECIDEGREES = True Then
            GETANGLEINFO = Val(STRC_DECI_to_DMS(INCOMINGANGLE))
        Else
            GETANGLEINFO = Val(INCOMINGANGLE)
        End If
    End Function
    ''' <summary>
    ''' Fills point, horizontal angle, zenith, distance, height and code from up to six fields after
    ''' the prefix: SS,P7,123.4530,89.5900,25.312,1.6,FENCE gives UBound 5 and all six. Missing
    ''' trailing fields reset to 0 or empty, but the height changes only with five or more fields,
    ''' CODE keeps its old value with exactly five, and seven or more match no case.
    ''' </summary>
    Sub getneushot()
        DATAARRAY = Split(Mid(STR_LINE, 4), ",")
        Select Case UBound(DATAARRAY)
            Case Is = 0
                Pn = Trim(DATAARRAY(0))
                ha = 0
                VA = 0
                SD = 0
                CODE = ""
            Case Is = 1
                Pn = Trim(DATAARRAY(0))
                ha = GETANGLEINFO(DATAARRAY(1))
                VA = 0
                SD = 0
                CODE = ""
            Case Is = 2
                Pn = Trim(DATAARRAY(0))
                ha = GETANGLEINFO(DATAARRAY(1))
                VA = GETANGLEINFO(DATAARRAY(2))
                SD = 0
                CODE = ""
            Case Is = 3
                Pn = Trim(DATAARRAY(0))
                ha = GETANGLEINFO(DATAARRAY(1))
                VA = GETANGLEINFO(DATAARRAY(2))
                SD = Val(DATAARRAY(3))
                CODE = ""
            Case Is = 4
                Pn = Trim(DATAARRAY(0))
                ha = GETANGLEINFO(DATAARRAY(1))
                VA = GETANGLEINFO(DATAARRAY(2))
                SD = Val(DATAARRAY(3))
                ht = Val(DATAARRAY(4))
            Case Is = 5
                Pn = Trim(DATAARRAY(0))
                ha = GETANGLEINFO(DATAARRAY(1))
                VA = GETANGLEINFO(DATAARRAY(2))
                SD = Val(DATAARRAY(3))
                ht = Val(DATAARRAY(4))
                CODE = Trim(DATAARRAY(5))
        End Select
    End Sub
End Module
