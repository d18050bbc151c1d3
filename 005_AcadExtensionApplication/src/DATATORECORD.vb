' Turns each line of a comma-separated survey field file into a row of the shared surveyrec table,
' choosing the row's meaning from the two-character code at the start of the line. Tagged values
' are cut out with stripafter, and angles are normalised with checkangle. When a line changes an
' earlier row, the matching FORM_COORDS1.listrecords cells are updated too, so the grid stays in
' step with the table. Module-level state ties lines together: ptnumtodel is handed to
' checkpointexists, attribute_replacement decides whether an AT line replaces or extends the last
' shot's code, swapreadings from header lines sets BK column order, and CURRENT_IH and CURRENT_TH
' carry heights forward. Lines must therefore be fed in file order.
Option Compare Text

Imports BricscadApp

Imports BricscadDb

Imports Teigha.Runtime

Imports Teigha.DatabaseServices

Imports Teigha.Geometry

Imports Teigha.Colors

Imports Teigha.GraphicsInterface

Module datatorecord

    ''' <summary>
    ''' ptnumtodel is how assignrecord passes a point number to checkpointexists, which takes no
    ''' parameter, so it must be set before each call. tempstring holds one tagged value at a time
    ''' while a shot line is read.
    ''' </summary>
    Dim ptnumtodel, tempstring As String
    ''' <summary>
    ''' i and jj are module-wide counters that checkpointexists also uses, so calling it from inside
    ''' a loop over either one would move that loop's position.
    ''' </summary>
    Dim i As Short
    Dim jj As Integer
    Dim temptext As String
    Dim stringline As String
    Dim FSdist As Double
    Dim VERTANGLE As Double
    Dim replacementcode As String
    Dim replaced As Boolean
    Dim sTemp As String
    Dim replaceptnum As Integer
    Dim replacementnumber As String
    ''' <summary>
    ''' Set by header lines in the Case Else branch and read by later BK lines, so a header must
    ''' come before the backsights it affects. It keeps its value until another header changes it.
    ''' </summary>
    Public swapreadings As Boolean
    Public attributeseparator As String = ","
    ''' <summary>
    ''' -1 makes the next AT line replace the code of the last Shot or Coord row, and 0 makes it
    ''' append. SP, GS, BD, SS, F2, BR, TR and DP lines reset it to -1.
    ''' </summary>
    Private attribute_replacement As Integer = -1

    ''' <summary>
    ''' Under Option Compare Text the Select Case matches record codes in any letter case. Most
    ''' branches fill row recordindex, which the caller must already have sized the array for.
    ''' </summary>
    Public Sub assignrecord(ByRef dataline As String)
        Select Case Left$(dataline, 2)
            Case "AP"
                ptnumtodel = Trim(stripafter(",PN", dataline))
                ' 080223
                For jj = 0 To UBound(surveyrec, 2)
                    ' Every row with this point number is checked, but only Coord rows receive the
                    ' new easting, northing and elevation. The AP line itself is then stored as a
                    ' Note at recordindex.
                    If surveyrec(1, jj) = ptnumtodel Then

                        Select Case surveyrec(0, jj)
                            Case "Coord"

                                surveyrec(1, jj) = ptnumtodel
                                ' Val gives 0 for a missing or non-numeric tag, so an absent value
                                ' is stored as "0.000". The format keeps between three and seven
                                ' decimals.
                                surveyrec(2, jj) = Format(Val(stripafter(",E", dataline)), "#######0.000####")
                                surveyrec(3, jj) = Format(Val(stripafter(",N", dataline)), "#######0.000####")
                                surveyrec(4, jj) = Format(Val(stripafter(",EL", dataline)), "######0.000####")
                                ' 050522
                                surveyrec(6, jj) = RTrim(Mid(dataline, 3 + InStr(dataline, ",--", CompareMethod.Text)))
                                ' 080223
                                For i = 1 To 6
                                    ' Grid cells 1 to 6 are refreshed to match the rewritten row;
                                    ' column 0 is already Coord.
                                    FORM_COORDS1.listrecords(i, jj).Value = surveyrec(i, jj)
                                Next
                                ' 080223
                            Case Else

                        End Select

                    End If

                Next
                ' 080223
                surveyrec(0, recordindex) = "Note"
                surveyrec(6, recordindex) = RTrim(dataline)

            Case "SP", "GS" 'SP - Shot featurepoint
                'GS - Shot gridpoint
                replaced = False

                attribute_replacement = -1

                ptnumtodel = Trim(stripafter(",PN", dataline))
                sTemp = Trim(stripafter(",--", dataline))
                ' InStr with text comparison finds the phrase in any case. sTemp ends at the first
                ' comma after ",--", so the phrase is only found inside that first field of the
                ' code.
                replaceptnum = InStr(sTemp, "Replaced point ID ", CompareMethod.Text)

                If replaceptnum > 0 Then
                    ' The phrase is 18 characters long, so the replacement id starts 18 places
                    ' after the match. The code keeps what comes before the two characters ahead
                    ' of the phrase. For example, a match at position 8 gives a 5-character code
                    ' and an id read from position 26; Math.Max stops a negative length when the
                    ' match is at 1 or 2.
                    replacementnumber = Trim(Mid(sTemp, replaceptnum + 18))
                    replacementcode = Mid(sTemp, 1, Math.Max(0, replaceptnum - 3))

                    For i = 0 To recordindex - 1
                        If surveyrec(1, i) = replacementnumber Then
                            ' Option Compare Text makes "coord" equal "Coord", so this finds the
                            ' rows the other branches write.
                            If surveyrec(0, i) = "coord" Then
                                ' When a Coord row for the replaced id exists, it is updated in
                                ' place, so the slot for this line is given back by lowering
                                ' recordindex and shrinking the array. At index 0 the array is not
                                ' resized.
                                recordindex -= 1
                                If recordindex > 0 Then
                                    ReDim Preserve surveyrec(6, recordindex)
                                End If
                                surveyrec(0, i) = "Coord"
                                surveyrec(1, i) = replacementnumber
                                surveyrec(2, i) = Format(Val(stripafter(",E", dataline)), "#######0.000####")
                                surveyrec(3, i) = Format(Val(stripafter(",N", dataline)), "#######0.000####")
                                surveyrec(4, i) = Format(Val(stripafter(",EL", dataline)), "######0.000####")
                                surveyrec(6, i) = replacementcode
                                replaced = True
                                Exit For
                            End If
                        End If
                    Next
                    'coord record not found
                    If Not replaced Then
                        ' With no Coord row for the replaced id, checkpointexists first retires
                        ' any other Coord rows with that number. A new Coord row under the
                        ' replacement id is then written at recordindex.
                        ptnumtodel = replacementnumber
                        Call checkpointexists()
                        surveyrec(0, recordindex) = "Coord"
                        surveyrec(1, recordindex) = replacementnumber
                        surveyrec(2, recordindex) = Format(Val(stripafter(",E", dataline)), "#######0.000####")
                        surveyrec(3, recordindex) = Format(Val(stripafter(",N", dataline)), "#######0.000####")
                        surveyrec(4, recordindex) = Format(Val(stripafter(",EL", dataline)), "######0.000####")
                        surveyrec(6, recordindex) = replacementcode

                    End If


                Else

                    ' Earlier Coord rows with this point number are first turned into Notes, so
                    ' the newest observation is the live Coord row for the point.
                    Call checkpointexists()
                    surveyrec(0, recordindex) = "Coord"
                    surveyrec(1, recordindex) = ptnumtodel
                    surveyrec(2, recordindex) = Format(Val(stripafter(",E", dataline)), "#######0.000####")
                    surveyrec(3, recordindex) = Format(Val(stripafter(",N", dataline)), "#######0.000####")
                    surveyrec(4, recordindex) = Format(Val(stripafter(",EL", dataline)), "######0.000####")
                    ' InStr gives the position of ",--", and adding 3 starts just after it:
                    ' "SP,PN5,--CURB" yields "CURB". With no ",--" InStr is 0, so everything from
                    ' position 3 is kept, leading comma included.
                    surveyrec(6, recordindex) = RTrim(Mid(dataline, 3 + InStr(dataline, ",--", CompareMethod.Text)))

                End If

            Case "OC"
                ' 051013
                ptnumtodel = Trim(stripafter(",OP", dataline))
                ' 080223
                Call checkpointexists()
                surveyrec(0, recordindex) = "Coord"
                surveyrec(1, recordindex) = ptnumtodel
                surveyrec(2, recordindex) = Format(Val(stripafter(",E", dataline)), "#######0.000####")
                surveyrec(3, recordindex) = Format(Val(stripafter(",N", dataline)), "#######0.000####")
                surveyrec(4, recordindex) = Format(Val(stripafter(",EL", dataline)), "######0.000####")
                surveyrec(6, recordindex) = RTrim(Mid(dataline, 3 + InStr(dataline, ",--", CompareMethod.Text)))

            Case "LS"
                ' When a height tag is present, the row holds both heights: the one on the line,
                ' plus the last known other height taken from CURRENT_IH or CURRENT_TH.
                surveyrec(0, recordindex) = "HT"

                ' InStr returns a position, and any non-zero value counts as True, so this only
                ' tests whether the tag is present. If the line has both ",HR" and ",HI", the HI
                ' block reads the CURRENT_TH just set here, so both columns come from this line.
                If InStr(dataline, ",HR", CompareMethod.Text) Then
                    surveyrec(2, recordindex) = Format(Val(stripafter(",HR", dataline)), "0.000####")
                    CURRENT_TH = surveyrec(2, recordindex)
                    surveyrec(1, recordindex) = Format(CURRENT_IH, "#0.000####")
                End If

                If InStr(dataline, ",HI", CompareMethod.Text) Then
                    surveyrec(1, recordindex) = Format(Val(stripafter(",HI", dataline)), "0.000####")
                    CURRENT_IH = surveyrec(1, recordindex)
                    surveyrec(2, recordindex) = Format(CURRENT_TH, "#0.000####")
                End If
                ' 050907
                If InStr(dataline, ",IH", CompareMethod.Text) Then
                    surveyrec(1, recordindex) = Format(Val(stripafter(",IH", dataline)), "0.000####")
                    CURRENT_IH = surveyrec(1, recordindex)
                    surveyrec(2, recordindex) = Format(CURRENT_TH, "#0.000####")
                End If

            Case "DP"

                attribute_replacement = -1
                ' -1 = adding to the attribute the first time
                ' 0+ = add to attribute next time

                ptnumtodel = Trim(Mid(dataline, 6))
                ' ptnumtodel was cut from the sixth character on, so "DP,PN17" gives "17". Each
                ' row with that number is retired as a Note whose text lists its old values. For
                ' example, a Coord row 17, 100.000, 200.000, 5.000 with code TREE becomes
                ' "Coord,17,100.000,200.000,5.000,,TREE".
                For jj = 0 To UBound(surveyrec, 2)
                    If surveyrec(1, jj) = ptnumtodel Then
                        Select Case surveyrec(0, jj)
                            Case "Shot"
                                ' 060223
                                temptext = surveyrec(6, jj)
                                surveyrec(6, jj) = "Shot"
                            Case "Coord"
                                ' 060223
                                temptext = surveyrec(6, jj)
                                surveyrec(6, jj) = "Coord"
                                ' 080223
                        End Select
                        For i = 1 To 5
                            surveyrec(6, jj) = surveyrec(6, jj) & "," & surveyrec(i, jj)
                            surveyrec(i, jj) = ""
                            FORM_COORDS1.listrecords(i, jj).Value = ""
                        Next
                        surveyrec(0, jj) = "Note"
                        FORM_COORDS1.listrecords(0, jj).Value = "Note"
                        ' 060223
                        surveyrec(6, jj) = surveyrec(6, jj) & "," & temptext
                        ' The retired row is marked as selected in the grid, and its cell 6 is
                        ' given the rebuilt text.
                        FORM_COORDS1.listrecords.Rows(jj).Selected = True
                        FORM_COORDS1.listrecords(6, jj).Value = surveyrec(6, jj)
                        ' 080223
                    End If

                Next
                surveyrec(0, recordindex) = "Note"
                ' The delete line itself is stored unchanged as a Note.
                surveyrec(6, recordindex) = dataline

            Case "PC"


                surveyrec(0, recordindex) = "PC"
                ' Searching for "PC," returns the first field after the code, e.g. "PC,TREE,X"
                ' gives "TREE".
                surveyrec(1, recordindex) = Trim(stripafter("PC,", dataline))


            Case "BK"
                surveyrec(0, recordindex) = "Orient"

                ' A missing ",OP" tag comes back as "", so ",PN" is tried for the station point.
                surveyrec(1, recordindex) = Trim(stripafter(",OP", dataline))
                If surveyrec(1, recordindex) = "" Then
                    surveyrec(1, recordindex) = Trim(stripafter(",PN", dataline))
                End If
                surveyrec(2, recordindex) = Trim(stripafter(",BP", dataline))
                'handle exceptions for swapping foresight and backsight
                If swapreadings = True Then
                    surveyrec(4, recordindex) = checkangle(stripafter(",BC", dataline))
                    surveyrec(3, recordindex) = checkangle(stripafter(",BS", dataline))
                Else
                    surveyrec(3, recordindex) = checkangle(stripafter(",BC", dataline))
                    surveyrec(4, recordindex) = checkangle(stripafter(",BS", dataline))
                End If

            Case "BD" 'backsight empty stat point

                attribute_replacement = -1

                surveyrec(0, recordindex) = "Shot"
                surveyrec(1, recordindex) = Trim(stripafter(",OP", dataline))
                If surveyrec(1, recordindex) = "" Then
                    surveyrec(1, recordindex) = Trim(stripafter(",PN", dataline))
                End If
                surveyrec(2, recordindex) = Trim(stripafter(",FP", dataline))
                surveyrec(5, recordindex) = checkangle(stripafter(",ZE", dataline))
                ' When both ",SD" and ",HD" are present, the HD block runs last and its converted
                ' value wins.
                tempstring = stripafter(",SD", dataline)
                If Not tempstring = "" Then
                    surveyrec(3, recordindex) = Format(Val(tempstring), "#######0.000####")
                End If
                tempstring = stripafter(",HD", dataline)
                If Not tempstring = "" Then
                    surveyrec(3, recordindex) = Format(Val(tempstring), "#######0.000####")
                    ' 080719 compare to lower value
                    VERTANGLE = STR_DMSTODECI(Val(surveyrec(5, recordindex))) * (3.14159265358979 / 180)
                    If VERTANGLE > 3.14159265358979 Then
                        VERTANGLE = (2 * 3.14159265358979) - VERTANGLE
                    End If
                    ' 100619 added '
                    FSdist = Math.Abs(surveyrec(3, recordindex) / Math.Sin(VERTANGLE))
                    ' The value goes through Format and back through Val, so it is rounded to at
                    ' most five decimals before being stored.
                    surveyrec(3, recordindex) = Val(Format(FSdist, "0.0000#"))
                End If

                ' ",AR" is preferred, and ",AZ" is read only when no AR value is found.
                tempstring = stripafter(",AR", dataline)
                If tempstring = "" Then
                    tempstring = stripafter(",AZ", dataline)
                End If
                surveyrec(4, recordindex) = checkangle(tempstring)
                surveyrec(6, recordindex) = RTrim(Mid(dataline, 3 + InStr(dataline, ",--", CompareMethod.Text)))
                ' 080301
                If surveyrec(0, recordindex - 1) = "Orient" Then
                    surveyrec(4, recordindex - 1) = surveyrec(4, recordindex)
                End If
                ' 080301

            Case "SS", "F2" 'normal foresight shot or secondary foresight shot

                attribute_replacement = -1

                surveyrec(0, recordindex) = "Shot"
                surveyrec(1, recordindex) = Trim(stripafter(",OP", dataline))
                If surveyrec(1, recordindex) = "" Then
                    surveyrec(1, recordindex) = Trim(stripafter(",PN", dataline))
                End If
                surveyrec(2, recordindex) = Trim(stripafter(",FP", dataline))
                surveyrec(5, recordindex) = checkangle(stripafter(",ZE", dataline))
                ' 080301
                If Val(surveyrec(5, recordindex)) > 180 Then
                    surveyrec(0, recordindex) = "Face2"
                End If
                ' 080301
                tempstring = stripafter(",SD", dataline)
                If Not tempstring = "" Then
                    surveyrec(3, recordindex) = Format(Val(tempstring), "#######0.000####")
                End If
                tempstring = stripafter(",HD", dataline)
                If Not tempstring = "" Then
                    surveyrec(3, recordindex) = Format(Val(tempstring), "#######0.000####")
                    ' 080719 compare to lower value '
                    VERTANGLE = STR_DMSTODECI(Val(surveyrec(5, recordindex))) * (3.14159265358979 / 180)
                    If VERTANGLE > 3.14159265358979 Then VERTANGLE = (2 * 3.14159265358979) - VERTANGLE
                    ' 100619 added '
                    FSdist = Math.Abs(surveyrec(3, recordindex) / Math.Sin(VERTANGLE))
                    ' Same slope conversion as BD, but rounded to up to seven decimals.
                    surveyrec(3, recordindex) = Val(Format(FSdist, "0.0000###"))
                End If

                tempstring = stripafter(",AR", dataline)
                If tempstring = "" Then
                    tempstring = stripafter(",AZ", dataline)
                End If

                surveyrec(4, recordindex) = checkangle(tempstring)
                surveyrec(6, recordindex) = RTrim(Mid(dataline, 3 + InStr(dataline, ",--", CompareMethod.Text)))

            Case "BR", "TR"
                ' 051013 added TR
                attribute_replacement = -1

                'TR is travers record in TopoSURV
                surveyrec(0, recordindex) = "Trav"
                surveyrec(1, recordindex) = Trim(stripafter(",OP", dataline))
                ' The zenith is stored before the distance so that the HD conversion below can use
                ' it.
                surveyrec(5, recordindex) = checkangle(stripafter(",ZE", dataline))
                If surveyrec(1, recordindex) = "" Then
                    surveyrec(1, recordindex) = Trim(stripafter(",PN", dataline))
                End If
                surveyrec(2, recordindex) = Trim(stripafter(",FP", dataline))
                ' When the line has no foresight point, the ",BP" value is used instead.
                If Len(surveyrec(2, recordindex)) = 0 Then
                    surveyrec(2, recordindex) = Trim(stripafter(",BP", dataline))
                End If
                tempstring = stripafter(",SD", dataline)
                ' A missing, zero or negative ",SD" is stored as "0.000" rather than left blank.
                If Val(tempstring) > 0.0# Then
                    surveyrec(3, recordindex) = Format(Val(tempstring), "#######0.000####")
                Else
                    surveyrec(3, recordindex) = "0.000"
                End If


                'convert horizontal distance to slope distance
                tempstring = stripafter(",HD", dataline)
                If Not tempstring = "" Then
                    surveyrec(3, recordindex) = Format(Val(tempstring), "#######0.000####")
                    ' 080719 compare to lower value '
                    VERTANGLE = STR_DMSTODECI(Val(surveyrec(5, recordindex))) * (3.14159265358979 / 180)
                    If VERTANGLE > 3.14159265358979 Then
                        VERTANGLE = (2 * 3.14159265358979) - VERTANGLE
                    End If
                    ' 100619 added '
                    FSdist = Math.Abs(surveyrec(3, recordindex) / Math.Sin(VERTANGLE))
                    surveyrec(3, recordindex) = Val(Format(FSdist, "0.0000###"))
                End If

                ' Only ",AR" is read here; unlike shot lines, there is no ",AZ" fallback.
                surveyrec(4, recordindex) = checkangle(stripafter(",AR", dataline))
                surveyrec(6, recordindex) = RTrim(Mid(dataline, 3 + InStr(dataline, ",--", CompareMethod.Text)))

            Case "AT"

                Dim msgarray() As String
                ' 031211 
                Dim searchline As Long = -1
                ' Mid from position 6 skips the two-letter code and the three characters after it.
                Dim attributetext As String = Mid(dataline, 6)
                Dim msgwords() As String

                ' 040614 added below
                Dim newtext As String = ""

                msgwords = Split(attributetext, ",", -1, CompareMethod.Text)

                ' Walks back from recordindex to row 1 for the latest Shot or Coord row, in any
                ' case. Row 0 and Face2 or Trav rows are not matched, and searchline stays -1 if
                ' nothing is found.
                For i = recordindex To 1 Step -1
                    If surveyrec(0, i) = "shot" Or surveyrec(0, i) = "coord" Then
                        searchline = i
                        Exit For
                    End If
                Next
                ' 080224
                If UBound(msgwords, 1) = 1 Then
                    msgwords(1) = Mid(msgwords(1), 3)
                    ' 090320
                    If attribute_replacement = -1 Then
                        attribute_replacement = 0
                        msgarray = Split(surveyrec(6, searchline), ",", -1, CompareMethod.Text)
                        newtext = msgarray(0) & "," & msgwords(0) & " " & msgwords(1)

                    Else
                        newtext = surveyrec(6, searchline) & "," & msgwords(0) & " " & msgwords(1)

                    End If
                    surveyrec(6, searchline) = newtext
                    FORM_COORDS1.createlistrecord(searchline)

                End If
                ' 080224 

                stringline = RTrim(dataline)
                ' After any merge, the AT line is also kept as its own Note row.
                surveyrec(0, recordindex) = "Note"
                If Left(stringline, 2) = "--" Then

                    surveyrec(6, recordindex) = Mid(stringline, 3)

                Else

                    surveyrec(6, recordindex) = stringline

                End If

            Case Else

                ' Any unrecognised code becomes a Note. A line starting with "--" is stored
                ' without that prefix.
                surveyrec(0, recordindex) = "Note"
                stringline = RTrim(dataline)
#If DEBUG Then
                Debug.Print(stringline)
#End If
                ' This header clears swapreadings for the BK lines that follow.
                If InStr(1, stringline, "--Created from file :", CompareMethod.Text) Then
                    swapreadings = False
                    surveyrec(6, recordindex) = Mid(stringline, 3)
                End If
                ' 100219 - found survey CE file created in SurvPro UK
                If Left(stringline, 20) = "--Survey Pro Version" Then
                    swapreadings = True
                    ' 100217 replace SurvPro UK with SC
                    stringline = "--SC" & Mid(stringline, 3)
                End If
                If Left(stringline, 8) = "--SurvCE" Then
                    swapreadings = True
                    stringline = "--SC" & Mid(stringline, 3)
                End If
                If Left(stringline, 2) = "--" Then

                    surveyrec(6, recordindex) = Mid(stringline, 3)

                Else

                    surveyrec(6, recordindex) = stringline

                End If
        End Select


    End Sub

    ''' <summary>
    ''' When angletype is 0, the value is read as degrees with minutes and seconds packed after the
    ''' decimal point. A seconds field of 60 carries into the minutes, 60 minutes carry into the
    ''' degrees, and 360 wraps to 0. For example, "123.4560" becomes "123.4600", and "359.5960"
    ''' becomes "0.0000". Any other angletype is only reformatted.
    ''' </summary>
    Public Function checkangle(ByVal dmsangle As String) As String
        Dim hour As Integer
        Dim secs As Integer
        Dim minutes As String
        Dim seconds As String
        If angletype = 0 Then
            checkangle = Format(Val(dmsangle), "##0.0000##")

            Dim dotpos As Integer

            dotpos = InStr(checkangle, ".", CompareMethod.Text)

            ' hour takes the text up to and including the dot, which Val ignores. secs gets the
            ' next two digits, and seconds gets the rest.
            hour = Val(Mid(checkangle, 1, dotpos))
            minutes = Mid(checkangle, dotpos + 1)
            secs = Val(Left$(minutes, 2))
            seconds = Mid(minutes, 3)

            If Left$(seconds, 2) = "60" Then
                ' Only the first "60" is replaced, so decimal seconds after it survive: "6012"
                ' becomes "0012".
                seconds = Replace(seconds, "60", "00", 1, 1, CompareMethod.Text)
                secs += 1
                If Val(CStr(secs)) > 59 Then
                    secs = Format(Val(CStr(secs)) - 60, "00")
                    hour = hour + 1
                End If
                If hour > 359 Then hour = hour - 360
            End If

            ' hour + secs / 100 rebuilds the degree-and-minute part, and the seconds string is
            ' appended unchanged.
            checkangle = Format(hour + secs / 100, "##0.00") & seconds
        Else
            checkangle = Format(Val(dmsangle), "##0.0000##")
        End If
    End Function

    ''' <summary>
    ''' Returns the text after the first case-insensitive match of searchfor, up to the next comma.
    ''' If the tag is absent or directly followed by a comma, it returns "". For example, ",E" on
    ''' "SP,PN12,N100.5,E200.25,EL5" gives "200.25".
    ''' </summary>
    Public Function stripafter(ByRef searchfor As String, ByRef stringline As String) As String

        Dim tnum As Integer
        Dim linkpos As Integer

        tnum = InStr(stringline, searchfor, CompareMethod.Text)

        If tnum > 0 Then
            stripafter = Mid(stringline, tnum + Len(searchfor))
            linkpos = InStr(stripafter, ",", CompareMethod.Text)
            Select Case linkpos
                ' With no comma after the tag, the rest of the line is returned.
                Case 0
                    'nothing
                Case 1

                    stripafter = ""

                Case Else
                    stripafter = Mid(stripafter, 1, linkpos - 1)

            End Select

        Else

            stripafter = ""

        End If

    End Function
    ' 090320
    Public Sub checkpointexists() 'delete coords and earlier occurence
        ' method - assume ptnumtodel is now a valid defined point - check to see if point already defined
        ' as defined point then change the coord record to a note

        For jj = 0 To UBound(surveyrec, 2)

            ' Uses the ptnumtodel set by the caller. Each Coord row with that number becomes a
            ' Note, its text rebuilt as "Coord," plus columns 1 to 5 and the old code, and its
            ' grid cells are cleared. Rows of other types are left as they are.
            If surveyrec(1, jj) = ptnumtodel Then
                Select Case surveyrec(0, jj)
                    Case "Coord"
                        temptext = surveyrec(6, jj)
                        surveyrec(6, jj) = "Coord"

                        For i = 1 To 5

                            surveyrec(6, jj) = surveyrec(6, jj) & "," & surveyrec(i, jj)
                            surveyrec(i, jj) = ""
                            FORM_COORDS1.listrecords(i, jj).Value = ""

                        Next
                        surveyrec(0, jj) = "Note"
                        FORM_COORDS1.listrecords(0, jj).Value = "Note"
                        surveyrec(6, jj) = surveyrec(6, jj) & "," & temptext
                        FORM_COORDS1.listrecords(6, jj).Value = surveyrec(6, jj)
                        ' 080223
                End Select

            End If

        Next
    End Sub

End Module
