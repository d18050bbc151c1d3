' Converts a Topcon GT7 text export into an RW5-style file, translating each record by its
' two-letter prefix into an output line and echoing unrecognised lines as "--" comments.
' convert_TOPCON_GT7 drives the read loop. The station, point, code and measurement values are
' module-level fields, so later records reuse what earlier ones set. When an HD or SD shot is
' followed by an OFFSET line, dogt7offset rewrites the shared ha, VA and SD values before the SS
' record is written. radtodegreesminsec packs angles as D.MMSS numbers.
Option Compare Text
Option Strict Off
Option Explicit On
Friend Module MOD_CONVERT_GT7
    Dim RECORD, STR_LINE As String
    Dim sdrfiletype As Short
    ''' <summary>
    ''' NEWSTATION is set by an ST record and cleared by a BK record. While it is true, the next HD
    ''' or SD shot first emits a synthetic backsight.
    ''' </summary>
    Dim NEWSTATIONSETUP, NEWSTATION, DECIDEGREES As Boolean
    Dim TEMPANGLE As String
    Dim VA, ha, SD, HD, VD As Double
    Dim Pn, CODE As String
    Dim NORTH, EAST, RL, tempvalue As Double
    Dim basestation As String
    Dim heightInst, HeightTarget As Single
    Dim FIRSTCOORD, SECONDCOORD As String
    Dim DATAARRAY() As String
    Public Sub convert_TOPCON_GT7(ByRef topfilename As String, ByRef rwfilename As String)
        Dim K As Integer
        K = 0
        Dim tempREC As Boolean
        tempREC = False
        On Error GoTo err_handle
        ' Under Option Compare Text the extension test ignores case, so "x.rw5" is left alone
        ' while "x" or "ab" becomes "x.rw5" or "ab.rw5".
        If Len(rwfilename) > 3 Then
            If Mid(rwfilename, Len(rwfilename) - 3) <> ".RW5" Then rwfilename = rwfilename & ".rw5"
        Else
            rwfilename = rwfilename & ".rw5"
        End If
        Dim basepoint As String = ""
        heightInst = 0
        HeightTarget = 0
        'open data collector file
        FileOpen(1, topfilename, OpenMode.Input)
        FileOpen(2, rwfilename, OpenMode.Output)
        PrintLine(2, "--Created from file : " & topfilename)
        PrintLine(2, "--This Filename : " & rwfilename)
        tempREC = True
        ' tempREC is False only when an HD or SD branch has read ahead a line it did not consume.
        ' The loop then runs once more without reading, even at end of file, so that line still
        ' gets processed.
        Do While Not EOF(1) Or tempREC = False
            If tempREC = True Then STR_LINE = LineInput(1)
            tempREC = True
            Select Case Mid$(STR_LINE, 1, 2)
                'station setup
                Case "ST"
                    DATAARRAY = Split(Mid$(STR_LINE, 4), ",")
                    basestation = Trim(DATAARRAY(0))
                    basepoint = basestation
                    heightInst = Val(DATAARRAY(1))
                    CODE = Trim(DATAARRAY(2))
                    PrintLine(2, "LS,HI " & Format(heightInst, "#0.000##") & ",HR " & Format(ht, "#0.000##"))
                    NEWSTATION = True
                Case "XY"
                    'convert RW5 coord to FOXPRO coord
                    DATAARRAY = Split(Mid$(STR_LINE, 4), ",")
                    EAST = Val(DATAARRAY(0))
                    NORTH = Val(DATAARRAY(1))
                    RL = Val(DATAARRAY(2))
                    RECORD = "SP ,PN " & basepoint & ",E " & Format(EAST, "#0.0000###") & ",N " & Format(NORTH, "#0.0000###") & ",EL " & Format(RL, "#0.0000###") & ",--" & CODE
                    PrintLine(2, RECORD)
                Case "BK"
                    DATAARRAY = Split(Mid$(STR_LINE, 4), ",")
                    Pn = Trim(DATAARRAY(0))
                    basepoint = Pn
                    RECORD = "BK ,OP " & basestation & ",BP" & Pn & ",BC" & Format((Val(DATAARRAY(1))), "#0.0000") & ",BS" & Format((Val(DATAARRAY(2))), "#0.0000")
                    PrintLine(2, RECORD)
                    NEWSTATION = False
                Case "SS", "FS", "BS"
                    DATAARRAY = Split(Mid$(STR_LINE, 4), ",")
                    ' The number of comma fields decides what is taken. With two fields the record
                    ' type itself ("SS", "FS" or "BS") becomes the code. With one field CODE keeps
                    ' its previous value.
                    Select Case UBound(DATAARRAY)
                        Case 0
                            Pn = Trim(DATAARRAY(0))
                        Case 1
                            Pn = Trim(DATAARRAY(0))
                            ht = Trim(DATAARRAY(1))
                            CODE = Mid$(STR_LINE, 1, 2)
                        Case 2
                            Pn = Trim(DATAARRAY(0))
                            ht = Trim(DATAARRAY(1))
                            CODE = Trim(DATAARRAY(2))
                        Case 3
                            Pn = Trim(DATAARRAY(0))
                            ht = Trim(DATAARRAY(1))
                            ' A positive numeric fourth field is joined without a space, so "PIPE"
                            ' and "2" give "PIPE2" but "PIPE" and "A" give "PIPE A".
                            If Val(DATAARRAY(3)) > 0 Then
                                CODE = Trim(DATAARRAY(2)) & Trim(DATAARRAY(3))
                            Else
                                CODE = Trim(DATAARRAY(2)) & " " & Trim(DATAARRAY(3))
                            End If
                    End Select

                    ' An LS line is written only when the target height changes, so a run of shots
                    ' at the same height produces a single LS line.
                    If ht <> HeightTarget Then
                        HeightTarget = ht
                        PrintLine(2, "LS,HI " & Format(heightInst, "#0.000##") & ",HR " & Format(ht, "#0.000##"))
                    End If
                Case "CT"
                    DATAARRAY = Split(Trim(Mid$(STR_LINE, 4)), ",")
                    For K = 0 To UBound(DATAARRAY)
                        ' Continuation tokens are appended to the current CODE. For example, with
                        ' CODE "TREE", the tokens "5" and "OAK" give "TREE5 OAK".
                        If Left(DATAARRAY(K), 1) = "." Or Val(DATAARRAY(K)) > 0 Then
                            CODE = CODE & DATAARRAY(K)
                        Else
                            CODE = CODE & " " & DATAARRAY(K)
                        End If
                    Next K
                Case "HD"
                    DATAARRAY = Split(Mid$(STR_LINE, 4), ",")
                    ha = Trim(DATAARRAY(0))
                    'convert to degrees for foxpro
                    HD = Trim(DATAARRAY(1))
                    VD = Trim(DATAARRAY(2))
                    ' The slope distance and zenith are derived from the horizontal and vertical
                    ' components. For example, HD 100 and VD 0 give SD 100 and a zenith of pi/2,
                    ' which radtodegreesminsec turns into 90.
                    SD = Math.Sqrt(HD * HD + VD * VD)
                    VA = radtodegreesminsec(CDbl(1.570796326794895 - Math.Atan(VD / HD)))
                    ' Without a BK record after the station setup, the first shot's horizontal
                    ' angle is used as the backsight bearing to the last point name, with a circle
                    ' reading of 0.
                    If NEWSTATION Then
                        RECORD = "BK ,OP " & basestation & ",BP" & Pn & ",BC0,BS" & Format(ha, "#0.0000")
                        PrintLine(2, RECORD)
                        NEWSTATION = False
                    End If
                    ' The next line is read ahead to see whether it is an OFFSET modifier for this
                    ' shot. If it is not, tempREC stays False and the main loop handles the line
                    ' itself.
                    If Not EOF(1) Then
                        STR_LINE = LineInput(1)
                        tempREC = False
                    End If
                    If Left(UCase(STR_LINE), 6) = "OFFSET" Then
                        dogt7offset()
                        tempREC = True
                    End If
                    ' Shots with a (near) zero slope distance produce no SS record.
                    If SD > 0.0001 Then
                        RECORD = "SS,OP " & basestation & ",FP" & Pn & ",AR" & Format(ha, "#0.0000") & ",ZE" & Format(VA, "#0.0000") & ",SD" & Format(SD, "#0.0000###") & ",--" & CODE
                        PrintLine(2, RECORD)
                    End If
                ' Same flow as HD, but the angles and slope distance are taken directly from the
                ' record.
                Case "SD"
                    DATAARRAY = Split(Mid$(STR_LINE, 4), ",")
                    ha = Trim(DATAARRAY(0))
                    VA = Trim(DATAARRAY(1))
                    'convert to degrees for foxpro
                    SD = Trim(DATAARRAY(2))
                    If NEWSTATION Then
                        RECORD = "BK ,OP " & basestation & ",BP" & Pn & ",BC0,BS" & Format(ha, "#0.0000")
                        PrintLine(2, RECORD)
                        NEWSTATION = False
                    End If
                    If Not EOF(1) Then
                        STR_LINE = LineInput(1)
                        tempREC = False
                    End If
                    If Left(UCase(STR_LINE), 6) = "OFFSET" Then
                        dogt7offset()
                        tempREC = True
                    End If
                    If SD > 0.0001 Then
                        RECORD = "SS,OP " & basestation & ",FP" & Pn & ",AR" & Format(ha, "#0.0000") & ",ZE" & Format(VA, "#0.0000") & ",SD" & Format(SD, "#0.0000###") & ",--" & CODE
                        PrintLine(2, RECORD)
                    End If
                Case Else
                    PrintLine(2, "--" & STR_LINE)
            End Select
        Loop
        FileClose(1)
        FileClose(2)
        Exit Sub
' Any runtime error, including an error raised inside dogt7offset, shows the message and the line
' being processed, then closes both files.
err_handle:
        MsgBox(Err.Description)
        MsgBox(STR_LINE)
        FileClose(1)
        FileClose(2)
    End Sub

    ''' <summary>
    ''' Takes decimal-degree truncations in sequence. For example, 1 radian is 57.29578 degrees,
    ''' which is 1064.8 seconds past 57. That gives 17 minutes and 44.8 seconds, returned as
    ''' 57.17448. The parameter is ByRef and is overwritten with degrees.
    ''' </summary>
    Function radtodegreesminsec(ByRef radians As Double) As Double
        Dim decimalminutes As Double
        Dim integerminutes As Integer
        radians = radians * 180 / 3.14159265358979
        decimalminutes = (radians - Fix(radians)) * 3600
        integerminutes = CInt(Fix(decimalminutes / 60))
        decimalminutes = decimalminutes - (integerminutes * 60)
        Return Fix(radians) + integerminutes / 100 + decimalminutes / 10000
    End Function
    Public Sub dogt7offset()
        Dim ANGLE, DISTANCE As Double
        ANGLE = 0
        DISTANCE = 0
        Dim OFFSETARRAY() As String
        Dim angleinradians As Double
        angleinradians = 0
        Dim angleinradians2 As Double
        angleinradians2 = 0
        Dim distance2 As Double
        distance2 = 0
        ' The text after "OFFSET" is expected to hold at least three comma-separated offsets.
        ' Fewer raise an index error that reaches the caller's handler.
        OFFSETARRAY = Split(Mid$(STR_LINE, 7), ",")
        PrintLine(2, "--" & STR_LINE)
        PrintLine(2, "--Original " & SD & " " & ha & " " & VA)
        angleinradians = STR_DMSTODECI(Val(CStr(ha))) * 0.017453292519943278

        angleinradians2 = STR_DMSTODECI(Val(CStr(VA))) * 0.017453292519943278

        distance2 = Val(CStr(SD))
        ' DISTANCE holds the vertical component, cos(zenith) times the slope distance. distance2
        ' carries the current slope distance into each step.
        DISTANCE = Math.Cos(angleinradians2) * distance2
        ' The first offset lengthens the horizontal distance along the line of sight. For example,
        ' SD 100 at a zenith of 90 degrees with an offset of 2 gives a horizontal distance of 102,
        ' a zenith still of 90 degrees and SD 102.
        If Val(OFFSETARRAY(0)) <> 0 Then
            distance2 = Math.Sin(angleinradians2) * distance2 + Val(OFFSETARRAY(0))
            angleinradians2 = 1.570796326794895 - Math.Atan(DISTANCE / distance2)
            distance2 = Math.Sqrt(distance2 * distance2 + DISTANCE * DISTANCE)
        End If
        ' The second offset is applied at right angles to the horizontal line. Its bearing change
        ' is atan(offset / horizontal), subtracted for negative offsets and added otherwise, and
        ' the new horizontal distance is the hypotenuse.
        If Val(OFFSETARRAY(1)) <> 0 Then
            distance2 = distance2 * Math.Sin(angleinradians2)
            ANGLE = Math.Abs(Math.Atan(CDbl(Val(OFFSETARRAY(1))) / (distance2)))
            distance2 = Math.Sqrt(distance2 * distance2 + OFFSETARRAY(1) * Val(OFFSETARRAY(1)))
            angleinradians2 = 1.570796326794895 - Math.Atan(DISTANCE / distance2)
            If Val(OFFSETARRAY(1)) < 0 Then
                angleinradians = angleinradians - (ANGLE) 'for those behind the dozer tip 
            Else
                angleinradians = angleinradians + (ANGLE)
            End If
            ha = Format(STRC_DECI_to_DMS(angleinradians / 0.017453292519943278), "")
            'get new distance 
            distance2 = Math.Sqrt(distance2 * distance2 + DISTANCE * DISTANCE)
        End If
        ' The third offset is subtracted from the vertical component before the zenith and slope
        ' distance are recomputed.
        If Val(OFFSETARRAY(2)) <> 0 Then
            distance2 = Math.Sin(angleinradians2) * distance2
            DISTANCE = DISTANCE - (Val(OFFSETARRAY(2)))
            angleinradians2 = 1.570796326794895 - Math.Atan(DISTANCE / distance2)
            distance2 = Math.Sqrt(distance2 * distance2 + DISTANCE * DISTANCE)
        End If
        ' The adjusted zenith and slope distance are written back into the shared VA and SD. ha
        ' changes only when a second offset was given, so the caller's SS record uses the
        ' corrected values.
        VA = Format(STRC_DECI_to_DMS(angleinradians2 / 0.017453292519943278), "")
        SD = Format(distance2, "")

    End Sub
End Module
