' Converts a line-based survey job file into an .rw5 output file. Each input line is classed by
' the number in its first two characters, and its field is held in module-level state until a
' later line shows that an observation or point is complete. convert_trimble_job drives the loop
' and calls writeshot, writepoint and WRITEBS to flush pending shots, coordinate points and
' backsight records; offsetpoint is reached only through writeshot. The had* flags record which
' fields have arrived since the last flush and decide when a record is emitted. All writers print
' to file number 2, so they may only run while convert_trimble_job has that file open.
Option Compare Text
Option Strict On

Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Internal
Imports System.Reflection
Imports System.Runtime.InteropServices.Marshal
Imports Teigha.Colors
Imports Teigha.Runtime
Imports Teigha.Geometry

Module mod_convert_trimble_job
    ''' <summary>
    ''' Raw text of the current observation's horizontal angle, zenith angle and slope distance,
    ''' copied from input unchanged and reset after each record is written.
    ''' </summary>
    Dim vz, ha, dist, RECORD As String
    Dim STR_LINE As String
    Dim NEWSTATIONSETUP As Boolean
    Dim HeightTarget, heightInst, NewHeightTarget As Single
    Dim pointwaiting As Boolean
    Dim shotwaiting, STNWAITING, BSWAITING As Boolean
    Dim basestation As String
    Dim BSSTATION As String
    Dim foreptnum As String
    Dim NEWforeptnum As String
    Dim Y As String
    Dim x As String
    Dim z As String
    Dim stringnumber As Integer
    Dim ic As Integer
    Dim tempstr As String
    Dim BSSETTING As String
    Dim BSCALC As String
    Dim BSCURRENT As Boolean
    Dim datavalue As Integer
    Dim XPLOTCODE As String
    ''' <summary>
    ''' Set by record codes 2, 4, 5, 7, 8 and 9. had7, had8 and had9 together with no had5 mark an
    ''' observation taken before any point name, which is written as the station backsight.
    ''' </summary>
    Dim had8, had5, had4, had7, had9, had2 As Boolean
    ''' <summary>
    ''' Offset from codes 70/71, applied by offsetpoint to the next written shot with a distance and
    ''' then zeroed.
    ''' </summary>
    Dim offset As Double
    Dim offsetdirect As String
    Dim plotcode As String
    ''' <summary>
    ''' ByRef lets the caller see the .rw5 name actually used.
    ''' </summary>
    Public Sub convert_trimble_job(ByRef topfilename As String, ByRef rwfilename As String)

        If Len(rwfilename) > 3 Then
            ' Option Compare Text makes this check case-insensitive, so 'job.rw5' and 'JOB.RW5'
            ' are kept as they are; names of three characters or fewer always get the extension.
            If Mid(rwfilename, Len(rwfilename) - 3) <> ".RW5" Then
                rwfilename = rwfilename & ".rw5"
            End If
        Else
            rwfilename = rwfilename & ".rw5"
        End If

        ' File number 2 is the output that every writer sub below prints to.
        FileOpen(1, topfilename, Microsoft.VisualBasic.OpenMode.Input)
        FileOpen(2, rwfilename, Microsoft.VisualBasic.OpenMode.Output)


        PrintLine(2, "--Created from file : " & topfilename)
        PrintLine(2, "--This Filename : " & rwfilename)

        ' Only BSWAITING, datavalue and offset are reset here; other module fields carry over from
        ' any earlier call.
        BSWAITING = False
        datavalue = 0
        offset = 0
        Do While Not EOF(1)
            STR_LINE = LineInput(1)


            ' Only two characters are parsed, so '5=PT1' gives 5, and a blank or text-led line
            ' gives 0 and is ignored. Two-digit codes other than 99 read their data from column 4;
            ' the others read from column 3.
            Select Case Val(Mid(STR_LINE, 1, 2))
                Case 0
                Case 1, 99
                    ' Kept until writeshot resets it; when non-zero it is appended to the plot
                    ' code returned by checknumcode, e.g. 'FENCE' with string 3 gives 'FENCE3'.
                    stringnumber = CInt(Val(Mid(STR_LINE, 3)))

                Case 2 ' new backsight
                    If pointwaiting Then
                        writepoint()
                    End If

                    had2 = True

                    If shotwaiting Then
                        writeshot()
                    End If
                    ' The new setup station also becomes the current foresight name until a
                    ' point-name record replaces it.
                    basestation = Trim(Mid(STR_LINE, 3))
                    foreptnum = basestation
                    BSWAITING = True

                Case 3
                    heightInst = CSng(Val(Mid(STR_LINE, 3)))

                    ' Written with the target height already held, which may still be its starting
                    ' zero.
                    PrintLine(2, "LS,HI " & Format(heightInst, "#0.000##") & ",HR " & Format(HeightTarget, "#0.000##"))

                Case 4 ' plot code
                    If pointwaiting Then
                        writepoint()
                    End If

                    ' All three observation fields with no point name since the last flush mean
                    ' the shot was the station's backsight sighting, written toward BSSTATION and
                    ' tagged '--STN BS'. With a point name and an earlier plot code, the pending
                    ' shot is flushed as a foresight and marked backsight-current, so writeshot
                    ' emits a BK record if its point is the backsight.
                    If had7 And had8 And had9 Then ' check if station setup (backsight observation)
                        If Not had5 Then
                            PrintLine(2, "SS,OP " & basestation & ",FP " & BSSTATION & ",AR" & ha & ",ZE" & vz & ",SD" & dist & ",--STN BS")
                            ha = "0.0"
                            vz = "0.0"
                            shotwaiting = False
                            had7 = False
                            had8 = False
                            had9 = False
                            had2 = False
                        ElseIf had4 Then ' there was a shot since last plotcode changed
                            If Len(BSSTATION) = 0 Then BSSTATION = foreptnum
                            BSCURRENT = True
                            writeshot()
                        End If
                    End If
                    ' Lets the next code-4 record know a shot may be pending under this code.
                    had4 = True
                    plotcode = MOD_CONVERT_NIKKON.checknumcode(Trim(Mid(STR_LINE, 3)))
                    If stringnumber > 0 Then plotcode = plotcode & Format(stringnumber)

                Case 88 ' plot code info
                    ' Accumulates across records, is appended to the next SS line's comment, and
                    ' is cleared in writeshot.
                    XPLOTCODE = XPLOTCODE & " " & Trim(Mid(STR_LINE, 4))
                Case 5 ' point name
                    If BSWAITING Then ' just starting so must be a backsight
                        WRITEBS()
                    End If

                    If had7 And had8 And had9 Then ' check if station setup (backsight observation)
                        If Not had5 Then
                            PrintLine(2, "SS,OP " & basestation & ",FP " & BSSTATION & ",AR" & ha & ",ZE" & vz & ",SD" & dist & ",--STN BS")
                            ha = "0.0"
                            vz = "0.0"
                            shotwaiting = False
                            had7 = False
                            had8 = False
                            had9 = False
                            had2 = False
                        End If
                    End If
                    If pointwaiting Then ' left over from before with orginal number
                        writepoint()
                    End If

                    NEWforeptnum = Trim(Mid(STR_LINE, 3))

                    ' A previous shot may still be pending. writeshot exits at once unless had5 is
                    ' set, so after only had2 nothing is written and the flags stay.
                    If had5 Or had2 Then writeshot() ' if theres a previous shot wiritng it
                    had5 = True
                    ' foreptnum changes only after the flush, so the pending shot is written under
                    ' its own point name.
                    foreptnum = NEWforeptnum

                Case 6
                    NewHeightTarget = CSng(Val(Mid(STR_LINE, 3)))
                    ' An LS line is written only on a change; HI is included only once a positive
                    ' instrument height is known.
                    If NewHeightTarget <> HeightTarget Then
                        HeightTarget = NewHeightTarget
                        If heightInst > 0 Then
                            PrintLine(2, "LS,HI " & Format(heightInst, "#0.000##") & ",HR " & Format(HeightTarget, "#0.000##"))
                        Else
                            PrintLine(2, "LS,HR " & Format(HeightTarget, "#0.000##"))
                        End If
                    End If

                Case 7
                    ' A second angle before a flush means a new observation started, so the
                    ' previous one is written first; codes 8 and 9 follow the same rule.
                    If had7 Then
                        writeshot()
                    End If
                    had7 = True
                    ha = Mid(STR_LINE, 3)
                    shotwaiting = True

                Case 70
                    ' Only the latest offset is kept.
                    offset = Val(Mid(STR_LINE, 4))
                    offsetdirect = "Radial"
                Case 71
                    offset = Val(Mid(STR_LINE, 4))
                    offsetdirect = "Tangential"

                Case 8
                    If had8 Then writeshot()
                    had8 = True
                    vz = Mid(STR_LINE, 3)
                    shotwaiting = True

                Case 9
                    If had9 Then writeshot()
                    had9 = True
                    dist = Mid(STR_LINE, 3)
                    shotwaiting = True

                Case 21
                    ' The backsight value is written at once, ending the wait started by code 2 or
                    ' 62.
                    BSSETTING = Mid(STR_LINE, 4)
                    WRITEBS()
                    BSWAITING = False

                Case 37
                    ' Codes 37, 38 and 39 fill northing, easting and elevation (writepoint prints
                    ' Y after N and x after E); the point is written at a later flush.
                    Y = Mid(STR_LINE, 4)
                    pointwaiting = True

                Case 38
                    x = Mid(STR_LINE, 4)
                    pointwaiting = True

                Case 39
                    z = Mid(STR_LINE, 4)
                    pointwaiting = True


                Case 40
                    ' Delta records only go out as comment lines labelled with the current point
                    ' name.
                    PrintLine(2, "--Point " & foreptnum & " Delta N : " & Mid(STR_LINE, 4))

                Case 41
                    PrintLine(2, "--Point " & foreptnum & " Delta E : " & Mid(STR_LINE, 4))

                Case 42
                    PrintLine(2, "--Point " & foreptnum & " Delta Z : " & Mid(STR_LINE, 4))

                Case 62
                    If BSWAITING Then
                        WRITEBS()
                    End If

                    If pointwaiting Then
                        writepoint()
                    End If

                    If shotwaiting Then
                        writeshot()
                    End If

                    ' The shot flush above clears the flags when had5 is set, so this branch
                    ' writes only an observation with no point name, as the station backsight.
                    If had7 And had8 And had9 Then ' check if station setup (backsight observation)
                        PrintLine(2, "SS,OP " & basestation & ",FP " & BSSTATION & ",AR" & ha & ",ZE" & vz & ",SD" & dist & ",--STN BS")
                        ha = "0.0"
                        vz = "0.0"
                        shotwaiting = False
                        had7 = False
                        had8 = False
                        had9 = False
                        had2 = False
                    End If


                    BSSTATION = Trim(Mid(STR_LINE, 4))
                    foreptnum = BSSTATION

                    ' With no backsight point name, the last backsight setting serves as the BC
                    ' value of the BK line.
                    If BSSTATION = "" Then
                        BSCALC = BSSETTING
                    End If
                    BSWAITING = True


                Case Else
                    ' Unrecognised codes are kept in the output as '--' comment lines.
                    PrintLine(2, "--" & RTrim(STR_LINE))

            End Select
        Loop

        ' End of input: pending backsight, point and shot are flushed so nothing held is lost.
        If BSWAITING Then WRITEBS()

        If pointwaiting Then writepoint()
        If shotwaiting Then
            writeshot()
        End If

        FileClose(1)
        FileClose(2)

    End Sub

    ''' <summary>
    ''' Writes the pending observation as an SS line from basestation to foreptnum. Without a point
    ''' name (had5) it returns leaving every flag set, so the caller's station-backsight checks can
    ''' still see the observation.
    ''' </summary>
    Public Sub writeshot()
        If Not had5 Then
            Exit Sub
        End If


        ' When the shot is to the backsight point and a backsight is current, its horizontal angle
        ' is written as the BK setting first.
        If foreptnum = BSSTATION And BSCURRENT Then
            BSSETTING = ha
            WRITEBS()
        End If
        datavalue = 0

        ' A zero or missing distance, e.g. an angle-only sighting, writes no SS line, but the
        ' flags below are still reset, so the observation is dropped.
        If Val(dist) <= 0.000001 Then
            'do nothing
        Else
            If offset <> 0 Then offsetpoint()  'only if theres an offset
            offset = 0
            PrintLine(2, "SS,OP " & basestation & ",FP " & foreptnum & ",AR" & ha & ",ZE" & vz & ",SD" & dist & ",--" & plotcode & XPLOTCODE)
            ' Clearing ha stops a later WRITEBS from reusing this angle.
            ha = ""
            vz = "0.0"
        End If
        XPLOTCODE = ""


        BSCURRENT = False
        shotwaiting = False ' resets back to beginning
        stringnumber = 0
        BSSETTING = ""
        had4 = False
        had5 = False
        had7 = False
        had8 = False
        had9 = False
        had2 = False

    End Sub
    ''' <summary>
    ''' Writing a coordinate point also consumes any pending observation: had5 is cleared, so a
    ''' later writeshot exits without output.
    ''' </summary>
    Public Sub writepoint() ' triggered by plotcode or new point name found or BS
        PrintLine(2, "SP,PN" & foreptnum & ",E" & x & ",N" & Y & ",EL" & z & ",--" & plotcode)
        ha = ""
        pointwaiting = False
        shotwaiting = False
        had4 = False
        had5 = False
        had7 = False
        had8 = False
        had9 = False
        had2 = False
    End Sub
    ''' <summary>
    ''' Uses BSSETTING when set, else the current horizontal angle. With neither, it writes nothing
    ''' and leaves BSWAITING set so a later call can retry.
    ''' </summary>
    Public Sub WRITEBS()
        If BSSTATION = "" Then
            BSCALC = BSSETTING
        End If

        If BSSETTING = "" Then
            If ha = "" Then
                Exit Sub
            End If
            PrintLine(2, "BK ,OP " & basestation & ",BP" & BSSTATION & ",BS" & ha & ",BC" & BSCALC)
            PrintLine(2, "LS,HI " & Format(heightInst, "#0.000##") & ",HR " & Format(HeightTarget, "#0.000##"))
            BSWAITING = False
            BSCURRENT = True
            had2 = False

        Else

            PrintLine(2, "BK ,OP " & basestation & ",BP" & BSSTATION & ",BS" & BSSETTING & ",BC" & BSCALC)
            PrintLine(2, "LS,HI " & Format(heightInst, "#0.000##") & ",HR " & Format(HeightTarget, "#0.000##"))
            BSWAITING = False
            BSCURRENT = True
            had2 = False
        End If
        BSSETTING = ""
    End Sub
    ''' <summary>
    ''' Rewrites dist, vz and ha for an offset shot. ha and vz pass through STR_DMSTODECI and are
    ''' turned to radians with pi/180. The slope distance is split into a vertical part (cos of
    ''' zenith) and a horizontal part (sin of zenith), and results go back through STRC_DECI_to_DMS.
    ''' </summary>
    Public Sub offsetpoint()
        Dim returnbearing, avx, bvx, ddistance, plotx As Double
        Dim returnangle As Double

        PrintLine(2, "--Offset " & offsetdirect & " " & Format(offset))
        PrintLine(2, "--Original " & dist & " " & ha & " " & vz)
        avx = Val(ha)
        bvx = MOD_REDUCE_RW5.STR_DMSTODECI(avx)
        returnbearing = bvx * 0.017453292519943278
        avx = Val(vz)
        bvx = MOD_REDUCE_RW5.STR_DMSTODECI(avx)
        returnangle = bvx * 0.017453292519943278

        ddistance = Val(dist)
        plotx = Math.Cos(returnangle) * ddistance

        ' Radial adds the offset to the horizontal distance and leaves the bearing: zenith 90,
        ' distance 10 and offset 0.5 give vertical 0, horizontal 10.5, zenith 90 and distance
        ' 10.5.
        If offsetdirect = "Radial" Then
            ddistance = Math.Sin(returnangle) * ddistance + offset
            returnangle = 1.570796326794895 - Math.Atan(plotx / ddistance)

            ddistance = Math.Sqrt(ddistance * ddistance + plotx * plotx)
        Else
            Dim dverticalangletan As Double
            ' Tangential turns the bearing by atan(offset/slope distance), signed by the offset,
            ' and lengthens the horizontal distance: zenith 90, distance 10 and offset 1 turn the
            ' bearing by about 5.71 degrees and give distance sqrt(101) ≈ 10.05.
            dverticalangletan = Math.Abs(Math.Atan(offset / ddistance))
            ddistance = ddistance * Math.Sin(returnangle)

            ddistance = Math.Sqrt(ddistance * ddistance + offset * offset)
            returnangle = 1.570796326794895 - Math.Atan((plotx / ddistance))


            If offset < 0 Then
                returnbearing = returnbearing - dverticalangletan
            Else
                returnbearing = returnbearing + dverticalangletan
            End If
            ha = Format(mod_convertsdr.STRC_DECI_to_DMS(CDbl(returnbearing / 0.017453292519943278)))

            ddistance = Math.Sqrt(ddistance * ddistance + plotx * plotx)
        End If

        vz = Format(mod_convertsdr.STRC_DECI_to_DMS(CDbl(returnangle / 0.017453292519943278)))
        dist = Format(ddistance)
    End Sub


End Module
