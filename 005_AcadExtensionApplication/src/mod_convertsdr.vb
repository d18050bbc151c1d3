Option Compare Text
Module mod_convertsdr
    ''' <summary>
    ''' RECORD, STR_LINE, sdrfiletype, NEWSTATIONSETUP and replacements are shared with GETSDRSHOT
    ''' and GETGPSSDRSHOT, which read and change them instead of taking parameters.
    ''' </summary>
    Dim RECORD As String
    Dim STR_LINE As String
    Dim sdrfiletype As Short
    ''' <summary>
    ''' Set by a setup record, and cleared by 07 or 11 records or by the first shot that writes the
    ''' BK line.
    ''' </summary>
    Dim NEWSTATIONSETUP As Boolean
    Dim deciangle As Boolean
    Dim replacements(,) As String
    Dim STRLOC As Integer
    Dim numrepl As Integer
    Dim sdr_records() As String
    ''' <summary>
    ''' itmp holds the index of the last line appended; 13AT and 13NM records add their text to that
    ''' line.
    ''' </summary>
    Dim itmp As Integer

    Sub convertsdr(ByRef sdrfilename As String, ByRef rwfilename As String)
        On Error GoTo ErrorDetected
        'get sdrfilename
        'Possible File Types SDR0,SDR1,SDR2,SDR200,SDR2++,SDR200++
        Dim ii As Integer
        Dim oppoint, fppoint As String
        Dim temparray() As String

        Dim degang As Double = 0
        Dim hiangle As Single = 0
        Dim tmphi As Single = 0
        Dim ptdir As String = ""
        Dim ptang As String = ""
        ' rwfilename is ByRef, so the caller gets the name back with ".rw5" added when its last
        ' four characters are not already ".RW5" in any case.
        If Len(rwfilename) > 3 Then
            If UCase(Mid(rwfilename, Len(rwfilename) - 3)) <> ".RW5" Then
                rwfilename = rwfilename & ".rw5"
            End If
        Else
            rwfilename = rwfilename & ".rw5"

        End If
        Dim Record0 As String
        ' File numbers 1 and 2 are fixed, so they must not be open elsewhere while this runs.
        FileOpen(1, sdrfilename, OpenMode.Input)

        ' The output starts with two comment lines naming the source and target files. Every
        ' record after them is appended one slot at a time.
        ReDim sdr_records(1)

        sdr_records(0) = "--Created from file : " & sdrfilename
        sdr_records(1) = "--This Filename : " & rwfilename

        ' 20 selects the narrow column layout (four-character point names, ten-character fields)
        ' and 33 the wide one (sixteen-character names). Every record case branches on it.
        sdrfiletype = 20
        NEWSTATIONSETUP = False
        ' Slot 0 exists before any alias is read; numrepl starts at -1 so the first alias fills
        ' that slot.
        ReDim replacements(1, 0)
        numrepl = -1

        While Not EOF(1)

            STR_LINE = LineInput(1)

            Record0 = Mid(STR_LINE, 1, 4)
            Select Case Record0
                Case "00NM"
                    'begin Job record
                    itmp = UBound(sdr_records) + 1
                    ReDim Preserve sdr_records(itmp)
                    sdr_records(itmp) = "--" & STR_LINE

                    ' The second-to-last character picks the coordinate order: 1 reads the first
                    ' coordinate field as northing, anything else as easting.
                    If Val(Mid(Right(STR_LINE, 2), 1, 1)) = 1 Then
                        ptdir = ",N "
                        ptang = ",E "
                    Else
                        ptdir = ",E "
                        ptang = ",N "
                    End If
                    ' The sixth-from-last character picks the angle unit. Anything but 1 marks the
                    ' file as grads, and STRC_DECI_to_DMS then passes angle text through
                    ' unchanged.
                    If Val(Mid(Right(STR_LINE, 6), 1, 1)) = 1 Then
                        angletype = 0
                    Else
                        angletype = 1
                        itmp = UBound(sdr_records) + 1
                        ReDim Preserve sdr_records(itmp)
                        sdr_records(itmp) = "--13GRADS"
                    End If
                    ' Only SDR3 or SDR2 here changes the layout; any other value keeps the current
                    ' one, which starts at 20.
                    If "SDR3" = Mid(STR_LINE, 5, 4) Then
                        sdrfiletype = 33
                    End If
                    If "SDR2" = Mid(STR_LINE, 5, 4) Then
                        sdrfiletype = 20
                    End If
                Case "26RO"
                    'Point OR Observation depending on File Type
                    'begin Point Record   
                    '0-3 Record name GK,SP,OP "- Operator or Photo Number. Does not need to be unique.
                    '5-8 Point Number
                    '9-18 Northing
                    '19-28 Easting
                    '29-38 Elevation
                    '39+ Comment
                    If sdrfiletype = 20 Then
                        'SP ,PN 101,S -1 06'07.1",E 59 25'15.0",EL 228.992,--MON
                        '      TUL1       78.8290209      44.1245705      38.21599
                        'SP ,PN 103,S -1 06'11.7",E 59 25'06.2",EL 228.989,--MON

                        RECORD = "SP ,PN " & Mid(STR_LINE, 5, 4)
                        degang = Val(Mid(STR_LINE, 9, 10))
                        ' "#0.0000###" gives four to seven decimals, e.g. 45 becomes 45.0000 and
                        ' 78.8290209 stays 78.8290209.
                        RECORD = RECORD & ptdir & Format(degang, "#0.0000###")
                        degang = Val(Mid(STR_LINE, 19, 10))
                        RECORD = RECORD & ptang & Format(degang, "#0.0000###")
                        degang = Val(Mid(STR_LINE, 29, 10))
                        RECORD = RECORD & ",EL " & Format(degang, "#0.0000###")
                        RECORD = RECORD & ",--" & RTrim(Mid(STR_LINE, 39))

                    Else
                        'IF SDR 33
                        'SP ,PN 1631,S -1 03'37.3",E 59 22'49",EL 225.861,--MHF STP
                        '      UO1               79             45 228.134
                        'SP ,PN RR2,S -1 12'00.9",E 59 10'38.6",EL 225.74 ,--151+30.0' 212' LT GPS
                        '      U01              87             32 228.987
                        RECORD = "SP ,PN " & Trim(Mid(STR_LINE, 5, 16))
                        ' Wide layout: name in 5-20, first coordinate in 21-34, second in 35-50,
                        ' elevation in 51-63, comment from 69.
                        degang = Val(Mid(STR_LINE, 21, 14))
                        RECORD = RECORD & ptdir & Format(degang, "#0.0000###")
                        degang = Val(Mid(STR_LINE, 35, 16))
                        RECORD = RECORD & ptang & Format(degang, "#0.0000###")
                        degang = Val(Mid(STR_LINE, 51, 13))
                        RECORD = RECORD & ",EL " & Format(degang, "#0.0000###")
                        RECORD = RECORD & ",--" & RTrim(Mid(STR_LINE, 69))

                    End If
                    itmp = UBound(sdr_records) + 1
                    ReDim Preserve sdr_records(itmp)
                    sdr_records(itmp) = RECORD
                    'End Record
                Case "02TP", "25TP", "02RS", "02SO", "02KI", "02SC", "25RO", "02NM"
                    'SP :OP Observation Point :OP:1000:62P026::TP2
                    '    :BP Backsight Point :BP
                    '           1:2          10        20        30        40
                    ' 1-3         master code
                    ' 5-7         operator-number
                    ' 9-20        first point-name
                    '21-22        point-class (with class qualifier in first position for level loop)
                    '23-...       comment (or second comment line)

                    'begin Point Record
                    '------------------------------
                    '0-3 Record name GK,SP,OP "- Operator or Photo Number. Does not need to be unique.
                    '5-8 Point Number
                    '9-18 Northing
                    '19-28 Easting
                    '29-38:39 Elevation - Incomplete for SDR1
                    '39+ Comment as 00NA - not valid
                    '39+ Comment as 00NP - not valid
                    '39+ Comment as 00NR - not valid
                    '39+ Comment as 00NM - valid
                    '39+ Comment as 00ZZ - not valid
                    'GK :PC Ground Point ::101::62P101:622:2
                    '   :CP Control Point:CP:110::$90$61P110::
                    '------------------------------
                    If sdrfiletype = 20 Then
                        'SP ,PN 101,S -1 06'07.1",E 59 25'15.0",EL 228.992,--MON
                        '      TUL1       78.8290209      44.1245705      38.21599
                        'SP ,PN 103,S -1 06'11.7",E 59 25'06.2",EL 228.989,--MON

                        RECORD = "SP ,PN " & Mid(STR_LINE, 5, 4) & ptdir & Format(Val(Mid(STR_LINE, 9, 10)), "#0.0000###") & ptang & Format(Val(Mid(STR_LINE, 19, 10)), "#0.0000###")
                        ' In the narrow layout the elevation takes columns 29-38, because the
                        ' instrument height follows in 39-48 and the comment starts at 49.
                        RECORD = RECORD & ",EL " & Format(Val(Mid(STR_LINE, 29, 10)), "#0.0000###")
                        RECORD = RECORD & ",--" & RTrim(Mid(STR_LINE, 49))
                        hiangle = Val(Mid(STR_LINE, 39, 10))

                    Else
                        'IF SDR 33
                        'SP ,PN 1631,S -1 03'37.3",E 59 22'49",EL 225.861,--MHF STP
                        '      UO1               79             45 228.134
                        'SP ,PN RR2,S -1 12'00.9",E 59 10'38.6",EL 225.74 ,--151+30.0' 212' LT GPS
                        '      U01              87             32 228.987
                        RECORD = "SP ,PN " & Trim(Mid(STR_LINE, 5, 16)) & ptdir & Format(Val(Mid(STR_LINE, 21, 16)), "#0.0000###") & ptang & Format(Val(Mid(STR_LINE, 37, 16)), "#0.0000###")
                        RECORD = RECORD & ",EL " & Format(Val(Mid(STR_LINE, 53, 13)), "#0.0000###")
                        RECORD = RECORD & ",--" & RTrim(Mid(STR_LINE, 85))
                        hiangle = Val(Mid(STR_LINE, 69, 15))
                    End If
                    ' Two slots are added so the LS,HI line lands before the station point line it
                    ' belongs to. itmp is left on the point line.
                    itmp = UBound(sdr_records) + 2
                    ReDim Preserve sdr_records(itmp)

                    sdr_records(itmp - 1) = "LS,HI " & Format(hiangle, "#0.000####")
                    sdr_records(itmp) = RECORD
                    'Now for instrument height reset
                    NEWSTATIONSETUP = True

                Case "03NM", "03SO", "57TP"
                    '03 Target Height, Diameter & Pattern
                    '5-14  PIC 9999.999999 SO 0000.000990 NM 0000.000288
                    'if Hi is reset than add this line
                    tmphi = Val(Mid(STR_LINE, 5, 10))
                    itmp = UBound(sdr_records) + 1
                    ReDim Preserve sdr_records(itmp)
                    ' hiangle keeps the last instrument height read from a setup record. While it
                    ' is zero or negative, only the target height is written.
                    If hiangle > 0 Then
                        sdr_records(itmp) = "LS,HI " & Format(hiangle, "#0.000####") & ",HR " & Format(tmphi, "#0.000####")
                    Else
                        sdr_records(itmp) = "LS,HR " & Format(tmphi, "#0.000####")
                    End If
                Case "07TP", "07SC", "07RO", "07RS", "07KI", "07NM"

                    'BK :OP Observation Point (for New Set-Up or Resection) :OP:1002::TP2 s108   
                    '   :BP (Backsight Point) (33) 511::109 s470
                    ' 1-3         master code
                    ' 5-7         operator-number
                    ' 9-20        first point-name (optionally second unit name indicator)
                    '21-22        point-class (with class qualifier in first position for level loop)
                    '23-...       comment (or second comment line)

                    'begin Occup Record
                    '0-3 Record name SS,OP,BK "
                    '5-8 Occupy Point Number
                    'for SS record..
                    '9-18 Foresight Point Number
                    '19-28 Slope Distance
                    '29-38:39:45 Zenith Angle                  13-zenith 14-slope distance xxx.xxxxx
                    '39-46:46:50 Horizontal Angle
                    '46-52 Horizontal eccentricity (+ Left or Right)
                    '52-100 Comment.
                    '52-: separated by comma (,) then CH,RF,NU,NP or FF

                    'begin Backsight Record
                    '0-3 Record name BK,BS "
                    '5-8 BS Point Number
                    '9-18 Backsight Point Number
                    '19-28 Backsight Point Northing (If BS found)
                    '29-38 Backsight Point Easting (If BS found)
                    '37-41 Backsight Point Elevation (If BS found)
                    '39-68 Comment.
                    'Look for backsight if stops has been listed
                    'e.g. 5 occupy stops, followed by 05 07 08

                    If sdrfiletype = 20 Then
                        ' Narrow layout: the backsight circle reading comes from columns 13-22 and
                        ' the backsight angle from 23-32, both converted to DMS text.
                        RECORD = "BK ,OP " & Mid(STR_LINE, 5, 4) & ",BP" & Mid(STR_LINE, 9, 4) & ",BS" & STRC_DECI_to_DMS(Mid(STR_LINE, 23, 10)) & ",BC" & STRC_DECI_to_DMS(Mid(STR_LINE, 13, 10))
                    Else
                        RECORD = "BK ,OP " & Trim(Mid(STR_LINE, 5, 16)) & ",BP" & Trim(Mid(STR_LINE, 21, 16)) & ",BS" & STRC_DECI_to_DMS(Mid(STR_LINE, 53, 15)) & ",BC" & STRC_DECI_to_DMS(Mid(STR_LINE, 37, 15))
                    End If
                    itmp = UBound(sdr_records) + 1
                    ReDim Preserve sdr_records(itmp)
                    sdr_records(itmp) = RECORD

                    ' A 07 or 11 record supplies the backsight itself, so the next shot must not
                    ' synthesize one.
                    NEWSTATIONSETUP = False
                Case "08TP", "08KI", "08RK", "18TP", "18RK", "08PD", "08CC", "08MA"

                    '08 Point Description Record (major code "8")  
                    '08:1002::TP2::TEMPORARY CONTROL NO. 2 
                    ' 1-3         master code
                    ' 5-7         operator-number
                    ' 9-20        first point-name (optionally second unit name indicator)
                    '21-22        point-class (with class qualifier in first position for level loop)
                    '23-...       comment (or second comment line)

                    '  1:2          10        20        30        40
                    'GK :PC Ground Point ::101::62P101:622:2
                    '------------------------------
                    'begin Point record
                    '0-3 Record name
                    '5-8 Occupy Point Number
                    '9-18 Northing
                    '19-28 Easting
                    '29-38:39 Elevation - Incomplete for SDR1
                    '39+ Comment as 00NA - not valid
                    '39+ Comment as 00NP - not valid
                    '39+ Comment as 00NR - not valid
                    '39+ Comment as 00NM - valid
                    '39+ Comment as 00ZZ - not valid

                    If sdrfiletype = 20 Then
                        RECORD = "SP ,PN " & Mid(STR_LINE, 5, 4)
                        degang = Val(Mid(STR_LINE, 9, 10))
                        RECORD = RECORD & ptdir & Format(degang, "#0.0000###")
                        degang = Val(Mid(STR_LINE, 19, 10))
                        RECORD = RECORD & ptang & Format(degang, "#0.0000###")
                        degang = Val(Mid(STR_LINE, 29, 10))
                        RECORD = RECORD & ",EL " & Format(degang, "#0.0000###")
                        RECORD = RECORD & ",--" & RTrim(Mid(STR_LINE, 39))
                    Else
                        RECORD = "SP ,PN " & Trim(Mid(STR_LINE, 5, 16)) & ptdir & Format(Val(Mid(STR_LINE, 21, 16)), "#0.0000###") & ptang & Format(Val(Mid(STR_LINE, 37, 16)), "#0.0000###")
                        RECORD = RECORD & ",EL " & Format(Val(Mid(STR_LINE, 53, 13)), "#0.0000###")
                        RECORD = RECORD & ",--" & RTrim(Mid(STR_LINE, 69))
                    End If
                    itmp = UBound(sdr_records) + 1
                    ReDim Preserve sdr_records(itmp)
                    sdr_records(itmp) = RECORD
                Case "11TP", "11KI"

                    '   :BP
                    ' 1-3         master code
                    ' 5-7         operator-number
                    ' 9-20        first point-name (optionally second unit name indicator)
                    '21-22        point-class (with class qualifier in first position for level loop)
                    '23-...       comment (or second comment line)

                    '"BK 001 T1 0 T2 100 N Y"
                    'Type 11 Record Format
                    ' the first character (column 1) should be either "S" etc.
                    ' the second character (column 2) should be a blank.
                    ' the second character is allowed to be a 'D' for a dual foresight
                    ' point set up. It should be a blank for single foresight set ups.

                    If sdrfiletype = 20 Then
                        RECORD = "BK ,OP " & Mid(STR_LINE, 5, 4) & ",BP" & Trim(Mid(STR_LINE, 9, 4)) & ",BS" & STRC_DECI_to_DMS(Mid(STR_LINE, 13, 10))
                    Else
                        RECORD = "BK ,OP " & LTrim(Mid(STR_LINE, 5, 16)) & ",BP" & Trim(Mid(STR_LINE, 21, 16)) & ",BS" & STRC_DECI_to_DMS(Mid(STR_LINE, 37, 13))
                    End If
                    NEWSTATIONSETUP = False
                    itmp = UBound(sdr_records) + 1
                    ReDim Preserve sdr_records(itmp)
                    sdr_records(itmp) = RECORD

                Case "15RK"
                    '15 Possible Grid Point Identifier
                    ' 1-3         master code - GK,SP,OP
                    ' 5-8         point-name
                    ' 9-18        northing-value
                    '19-28        easting-value
                    '29-38:39:40 elevation-value - only 38 valid for SDR1
                    ''As per GK record
                    If sdrfiletype = 20 Then
                        RECORD = "SP ,PN " & Mid(STR_LINE, 5, 4)
                        degang = Val(Mid(STR_LINE, 9, 10))
                        RECORD = RECORD & ptdir & Format(degang, "#0.0000###")
                        degang = Val(Mid(STR_LINE, 19, 10))
                        RECORD = RECORD & ptang & Format(degang, "#0.0000###")
                        degang = Val(Mid(STR_LINE, 29, 10))
                        RECORD = RECORD & ",EL " & Format(degang, "#0.0000###")
                        RECORD = RECORD & ",--GPS Base " & RTrim(Mid(STR_LINE, 39))
                    Else
                        RECORD = "SP ,PN " & Trim(Mid(STR_LINE, 5, 16)) & ptdir & Format(Val(Mid(STR_LINE, 21, 16)), "#0.0000###") & ptang & Format(Val(Mid(STR_LINE, 37, 16)), "#0.0000###")
                        RECORD = RECORD & ",EL " & Format(Val(Mid(STR_LINE, 53, 13)), "#0.0000###")
                        RECORD = RECORD & ",--GPS Base " & RTrim(Mid(STR_LINE, 69))
                    End If
                    itmp = UBound(sdr_records) + 1
                    ReDim Preserve sdr_records(itmp)
                    sdr_records(itmp) = RECORD

                Case "09MC"
                    'Sideshot!
                    'V76 - Make DP BS
                    'V77 - Now DP FS
                    '<2 side shots in a row

                    RECORD = "BR"
                    ' GETSDRSHOT appends to RECORD, so the record code must be set before the
                    ' call.
                    GETSDRSHOT()
                    itmp = UBound(sdr_records) + 1

                    '-------Disable Temp -------
                    temparray = Split(RECORD, ",")
                    ' RECORD here is "BR,OP x,FPy,...", so field 1 is "OP x" and field 2 is "FPy".
                    ' Taking from column 3 skips the codes and Trim leaves the names, e.g. "OP
                    ' 8625" gives 8625 and "FP1234" gives 1234.
                    oppoint = Trim(Mid(temparray(1), 3))
                    fppoint = Trim(Mid(temparray(2), 3))
                    For ii = 0 To UBound(sdr_records)
                        temparray = Split(sdr_records(ii), ",")

                        ' Only lines with exactly seven comma fields are compared. That is the
                        ' shape GETSDRSHOT builds when its comment holds no comma. Lines already
                        ' prefixed with "--" read "--SS" or "--F2" in field 0 and are left alone.
                        If UBound(temparray) = 6 Then
                            ' Field 1 of a stored line is "OP x", so skipping three characters
                            ' leaves the point number.
                            If Trim(Mid(temparray(1), 4)) = oppoint Then
                                If Trim(Mid(temparray(2), 3)) = fppoint Then
                                    Select Case temparray(0)
                                        Case "SS", "F2"
                                            ' Earlier SS or F2 shots to the same occupied and
                                            ' foresight points are kept only as comments, so the
                                            ' BR shot replaces them in the output.
                                            sdr_records(ii) = "--" & sdr_records(ii)
                                    End Select

                                End If
                            End If
                        End If
                    Next
                    '-------REMOVE temp items-----
                    ReDim Preserve sdr_records(itmp)

                    sdr_records(itmp) = RECORD
                Case "09F1"
                    'T-Shot
                    RECORD = "SS"

                    GETSDRSHOT()
                    itmp = UBound(sdr_records) + 1
                    ReDim Preserve sdr_records(itmp)
                    sdr_records(itmp) = RECORD

                Case "16TP"
                    'Static reciever?
                    'T-Shot
                    RECORD = "SS"

                    ' GETGPSSDRSHOT rebuilds RECORD from scratch as an SS line, so the value set
                    ' above is replaced.
                    GETGPSSDRSHOT()
                    itmp = UBound(sdr_records) + 1
                    ReDim Preserve sdr_records(itmp)
                    sdr_records(itmp) = RECORD

                Case "09F2"
                    'T-Shot
                    'Te V76-V77 issue
                    RECORD = "F2"

                    GETSDRSHOT()
                    itmp = UBound(sdr_records) + 1
                    ReDim Preserve sdr_records(itmp)
                    sdr_records(itmp) = RECORD
                Case "13AT"
                    'Description
                    '13 AT Attribute Record
                    '- Attribute data, which can be combined with either 88 or 08 records
                    'RECORD
                    ' 1-3         master code
                    ' 5-7         operator-number
                    ' 9-20        first point-name
                    'second string searching for TH & HH (AUS)- only for/with target height and rod height

                    'tp2
                    'AT   1649.00394.               77.99670
                    'AT PNUM=001,30m 107.05,UVS1 109.610,                                                        
                    'AT   1649.00394.        134.13   -72 8.0                                                    
                    '  1:2          10        20        30        40        50        60        70        80
                    'Type 16 Record Format
                    '1-3 "GPS" 
                    '5-8 Instrument Station ID
                    '9-20 Refrence Station ID
                    '21-33 Comment

                    'get rid of spaces
                    Dim tempstr As String
                    ' Runs of spaces are collapsed one pair at a time until the line stops
                    ' changing, e.g. five spaces become three, then two, then one.
                    tempstr = Replace(STR_LINE, "  ", " ")
                    Do Until tempstr = STR_LINE
                        STR_LINE = tempstr
                        tempstr = Replace(STR_LINE, "  ", " ")
                    Loop
                    STR_LINE = Replace(STR_LINE, ".000000", ".0")
                    ' itmp still indexes the last line appended, so the attribute text is added to
                    ' the end of that record. Any case that appends must leave itmp on its new
                    ' last line.
                    sdr_records(itmp) = sdr_records(itmp) & "," & Trim(Mid(STR_LINE, 5))

                Case "13NM"

                    'Check for Description Record (Major 00 Minor ND)
                    'Only the first NM record will be considered a Description
                    'The Second and Sunsequent will be reviewed for the following:
                    'NMRotation Angle: 13.50901111
                    'NMChord Spacing: 0.04125888
                    'NMDensify Length: 11.73970777
                    'NMTarget Height: 6.57 (AUS)

                    'RECORD:
                    ' 1-3         master code NM
                    ' 5-7         operator-number XX.
                    ' 9-20        Name
                    'Type 13 Record Format
                    '1-3 "NOTE" 
                    '5-7 Note number
                    '9- Note text

                    'NM XX.NOTE ;several lines of text

                    'NMDescription 1:  111   DIGGER CIPP TUNNEL SEWER LINER           02 20 99 6B/20/NY/39D
                    If Mid(STR_LINE, 1, 19) = "13NMDescription 1: " Then
                        ' Under Option Compare Text this prefix test ignores case. The description
                        ' is appended to the record written just before, not stored as a new line.
                        sdr_records(itmp) = sdr_records(itmp) & "," & Trim(Mid(STR_LINE, 20))
                    Else
                        itmp = UBound(sdr_records) + 1
                        ReDim Preserve sdr_records(itmp)
                        sdr_records(itmp) = "--" & Mid(STR_LINE, 5)
                        If InStr(STR_LINE, "=") > 0 Then
                            STRLOC = InStr(STR_LINE, "=")
                            'format is alias=comment
                            numrepl = numrepl + 1
                            ' ReDim Preserve can only resize the last dimension, which is why the
                            ' alias index is the second one.
                            ReDim Preserve replacements(1, numrepl)
                            ' The key is the text between the record code and the first "=",
                            ' and the value is everything after it. The shot routines replace a
                            ' comment only when it equals a key, case-insensitively under Option
                            ' Compare Text, and the first match wins.
                            replacements(0, numrepl) = Mid(STR_LINE, 5, STRLOC - 5)
                            replacements(1, numrepl) = Mid(STR_LINE, STRLOC + 1)

                        End If
                        If Mid(STR_LINE, 5, 2) = "TH" Then
                            itmp = UBound(sdr_records) + 1
                            ReDim Preserve sdr_records(itmp)
                            sdr_records(itmp) = "--Rectified Target Height from Note"
                            tmphi = Val(Mid(STR_LINE, 7))
                            'TH 6.960000000000000
                            itmp = UBound(sdr_records) + 1
                            ReDim Preserve sdr_records(itmp)
                            If hiangle > 0 Then
                                sdr_records(itmp) = "LS,HI " & Format(hiangle, "#0.000####") & ",HR " & Format(tmphi, "#0.000####")
                            Else
                                sdr_records(itmp) = "LS,HR " & Format(tmphi, "#0.000####")
                            End If
                        End If
                    End If
                Case Else

                    '0-3 Record name
                    '5-8 Point Number
                    Select Case Mid(STR_LINE, 1, 2)
                        ' Lines that already start with a target record code are copied unchanged.
                        ' Option Compare Text makes this test case-insensitive.
                        Case "JB", "MO", "SP", "--", "OC", "LS", "BK", "SS", "DP"
                            itmp = UBound(sdr_records) + 1
                            ReDim Preserve sdr_records(itmp)
                            sdr_records(itmp) = STR_LINE
                        Case Else
                            '80 - D
                            '01 OCCUPATION
                            '10 18TP 1001 MW0696-C1-51 RPR41334  10001600901 7517400041 7531300300-1131241  942-1131241  9842VXUSAD86 NOR N 
                            'KY State PLAne LAmb-US Foot-NAVD 88-US Foot-
                            'Tellurometer MA100-in 2M Mode-Temp=20.0C-Press
                            'sure=764.0kPa----------------                

                            '11 GEOD HT  ........0000020.2340000000000000000000000000000
                            itmp = UBound(sdr_records) + 1
                            ReDim Preserve sdr_records(itmp)
                            sdr_records(itmp) = "--" & STR_LINE
                    End Select


            End Select
        End While
        ' The output is written only after the whole input is read. An error while reading jumps
        ' to the handler before this file is opened, so no partial output is left.
        FileOpen(2, rwfilename, OpenMode.Output)
        For ii = 0 To UBound(sdr_records)
            PrintLine(2, sdr_records(ii))
        Next
        ' Shrinks the buffer so the lines are not held after the file is written.
        ReDim sdr_records(0)
        FileClose(1)
        FileClose(2)
        Exit Sub
' Any error in the loop, including a bad index or conversion, ends the conversion here and shows
' the error text and the last line read.
ErrorDetected:
        FileClose(1)
        FileClose(2)
        MsgBox("There was an error reading the SDR file." & vbNewLine & Err.Description)
        If Len(STR_LINE) > 0 Then
            MsgBox("Last Line Read : " & STR_LINE)
        End If
    End Sub

    ''' <summary>
    ''' Turns the current shot line into a shot record by appending to RECORD, which the caller has
    ''' set to the record code. It reads the module-level STR_LINE and sdrfiletype.
    ''' </summary>
    Sub GETSDRSHOT()
        Dim RECORD1 As String
        Dim locrec As Integer
        Dim tmpcomment As String
        ' After a station setup, the first shot also yields a BK line, written before the shot. It
        ' uses the shot's own occupied and foresight points and its horizontal angle as the
        ' backsight reading.
        If NEWSTATIONSETUP = True Then
            'NEW SET UP record
            'BK ,OP 8625,BP3006,BS146 46'27.&",BC302 &' 30"
            'F:  BK ,OP 3005,BP8625,BS249 &'07",BC220 3'25.
            'V76.  BK ,OP TP16,BP, BS146 46'20.,BC302 &' 41.
            If sdrfiletype = 20 Then
                RECORD1 = "BK ,OP " & Mid(STR_LINE, 5, 4) & ",BP" & Mid(STR_LINE, 9, 4) _
                        & ",BS" & STRC_DECI_to_DMS(Mid(STR_LINE, 33, 10))
            Else
                RECORD1 = "BK ,OP " & LTrim(Mid(STR_LINE, 5, 16)) & ",BP" & Trim(Mid(STR_LINE, 21, 16)) _
                        & ",BS" & STRC_DECI_to_DMS(Mid(STR_LINE, 69, 15))
            End If
            itmp = UBound(sdr_records) + 1
            ReDim Preserve sdr_records(itmp)
            sdr_records(itmp) = RECORD1
            NEWSTATIONSETUP = False
        End If
        ' The comment starts after the angle fields: column 43 in the narrow layout, 85 in the
        ' wide one.
        If sdrfiletype = 20 Then
            tmpcomment = RTrim(Mid(STR_LINE, 43))
        Else
            tmpcomment = RTrim(Mid(STR_LINE, 85))
        End If
        For locrec = 0 To UBound(replacements, 2)
            If replacements(0, locrec) = tmpcomment Then
                tmpcomment = replacements(1, locrec)
                Exit For
            End If
        Next

        If sdrfiletype = 20 Then
            ' Narrow layout: slope distance in 13-22, zenith in 23-32, horizontal angle in 33-42.
            RECORD = RECORD & ",OP " & Mid(STR_LINE, 5, 4) & ",FP" & Mid(STR_LINE, 9, 4) & ",AR" & STRC_DECI_to_DMS(Mid(STR_LINE, 33, 10)) & ",ZE" & STRC_DECI_to_DMS(Mid(STR_LINE, 23, 10)) & ",SD" & Format(Val(Mid(STR_LINE, 13, 10)), "#0.0000###") & ",--" & tmpcomment
        Else
            RECORD = RECORD & ",OP " & Trim(Mid(STR_LINE, 5, 16)) & ",FP" & Trim(Mid(STR_LINE, 21, 16)) & ",AR" & STRC_DECI_to_DMS(Mid(STR_LINE, 69, 15)) & ",ZE" & STRC_DECI_to_DMS(Mid(STR_LINE, 53, 15)) & ",SD" & Format(Val(Mid(STR_LINE, 37, 15)), "#0.0000###") & ",--" & tmpcomment

        End If
    End Sub

    ''' <summary>
    ''' Like GETSDRSHOT, but it always builds a complete SS line in RECORD. The setup BK line also
    ''' passes through RECORD before being replaced.
    ''' </summary>
    Sub GETGPSSDRSHOT()
        Dim locrec As Integer
        Dim tmpcomment As String
        'we process the record into the sdr_record with a LOT of new functions

        '999V76 DATA REVIEW SHOTS ARE COMMA DEL...
        '999if new setup then do we dump that line or do we create one for new line..
        '              BK ,OP 32862,BP  1979,BS102 16'27.6",BC180 45'46.3"
        '              OC,OP 32902,DP 01,DN   908.647,DE  1320.844,DZ250.989
        'F2,OP DP2,FP DP3,AR 37 55 23,ZE 99 18 20,SD0.417
        'OC,OP JOINT,DP JOINT,DN 33233.596,DE     88.282,DZ 75.344
        'OC,OP DP3,DP JOINT,DN 33233.596,DE     88.282,DZ 75.344
        'F2,OP LDP3,FP 38233,AR 88 52 17,ZE 91 2 21,SD3.297
        'F2,FP DP3,OP 38233,AR 68 5 20,ZE 78 15 3,SD3.296
        'SS,OP 33233,FP JOINT,AR 33 11 53,ZE 88 24 25,SD0.987
        If NEWSTATIONSETUP = True Then
            'NEW SET UP record
            'BK ,OP 8625,BP3006,BS146 46'27.&",BC302 &' 30"
            'F:  BK ,OP 3005,BP8625,BS249 &'07",BC220 3'25.
            'V76.  BK ,OP TP16,BP, BS146 46'20.,BC302 &' 41.

            If sdrfiletype = 20 Then
                RECORD = "BK ,OP " & Mid(STR_LINE, 5, 4) & ",BP" & Mid(STR_LINE, 9, 4) _
                        & ",BS" & STRC_DECI_to_DMS(Mid(STR_LINE, 33, 10))
            Else
                RECORD = "BK ,OP " & LTrim(Mid(STR_LINE, 5, 16)) & ",BP" & Trim(Mid(STR_LINE, 21, 16)) _
                        & ",BS" & STRC_DECI_to_DMS(Mid(STR_LINE, 69, 15))
            End If

            itmp = UBound(sdr_records) + 1
            ReDim Preserve sdr_records(itmp)
            sdr_records(itmp) = RECORD
            NEWSTATIONSETUP = False
        End If
        ' GPS shots carry their comment further right than ordinary shots: column 53 or 101
        ' instead of 43 or 85.
        If sdrfiletype = 20 Then
            tmpcomment = RTrim(Mid(STR_LINE, 53))
        Else
            tmpcomment = RTrim(Mid(STR_LINE, 101))
        End If
        For locrec = 0 To UBound(replacements, 2)
            If replacements(0, locrec) = tmpcomment Then
                tmpcomment = replacements(1, locrec)
                Exit For
            End If
        Next

        If sdrfiletype = 20 Then
            RECORD = "SS,OP " & Mid(STR_LINE, 5, 4) & ",FP" & Mid(STR_LINE, 9, 4) & ",AR" & STRC_DECI_to_DMS(Mid(STR_LINE, 33, 10)) _
                & ",ZE" & STRC_DECI_to_DMS(Mid(STR_LINE, 23, 10)) & ",SD" & Format(Val(Mid(STR_LINE, 13, 10)), "#0.0000###") & ",--" & tmpcomment
        Else
            RECORD = "SS,OP " & Trim(Mid(STR_LINE, 5, 16)) & ",FP" & Trim(Mid(STR_LINE, 21, 16)) & ",AR" & STRC_DECI_to_DMS(Mid(STR_LINE, 69, 15)) _
                & ",ZE" & STRC_DECI_to_DMS(Mid(STR_LINE, 53, 15)) & ",SD" & Format(Val(Mid(STR_LINE, 37, 15)), "#0.0000###") & ",--" & tmpcomment

        End If
    End Sub
    ''' <summary>
    ''' Turns decimal degrees into DDD.MMSSs text with tenths of seconds. For example, "146.7741667"
    ''' gives 0.7741667 × 3600 = 2787 s, which is 46 min 27.0 s, so the result is "146.46270". Text
    ''' without a dot yields whole degrees with zero minutes and seconds.
    ''' </summary>
    Function STRC_DECI_to_DMS(ByRef dmsangle As Object) As String
        Dim dotloc As Short
        Dim secs As Single
        Dim mins As Short
        Dim deg As Single
        If angletype <> 0 Then
            'must be grads so no reformatting
            Return CStr(dmsangle)
        End If
        dotloc = InStr(CStr(dmsangle), ".")
        deg = Fix(Val(dmsangle))
        If dotloc > 0 Then

            If CDbl(dmsangle) < 1 Then
                secs = CDbl(dmsangle) * 3600
            Else
                ' Only the fraction from the dot onward is scaled, so the whole degrees are not
                ' counted twice.
                secs = CDbl((Mid(CStr(dmsangle), dotloc))) * 3600

            End If
            mins = Fix(secs / 60)
            secs = secs - (mins * 60)
            If secs >= 59.95 Then
                mins = mins + 1
                secs = 0
            End If
            If secs < 0 Then
                secs = secs + 60
                mins = mins - 1
            End If
            If mins < 0 Then
                mins = mins + 60
                deg = deg - 1
            End If
            If mins >= 60 Then
                deg = deg + 1
                mins = mins - 60
            End If
            ' Keeps a carried minute from pushing the result to 360 or more.
            If deg >= 360 Then
                deg = deg - 360
            End If
        Else
            mins = 0
            secs = 0
        End If
        ' Format(10 * secs, "000") rounds to tenths of a second and writes them as three digits.
        STRC_DECI_to_DMS = Format(deg, "##0") & "." & Format(mins, "00") & Format(10 * secs, "000")
    End Function

End Module
