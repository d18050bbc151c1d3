' Edits the code part of survey point descriptions in the drawing and then rebuilds the linework
' joined by those codes. Each command gets an old and new code from a picked point, a dialog, a
' prompt or a two-column text file, takes its points from a selection or from all of
' all_pointsarray, rewrites Rawdescription and writes each point back with UPDATEPOINT or
' update_description_only. Codes are parsed by stripcodeonly, which leaves the code part in the
' shared curcodeonly, and scanforunique then finds the next unused number for that part. String
' commands finish by setting the shared joincode, clearing checkmaxdistance, deleting old strings
' and calling joinbycode per code, and several end with exporttofile(False). Option Compare Text
' makes the = and <> comparisons of codes below case-insensitive.
Option Compare Text

Imports Bricscad.ApplicationServices
Imports Bricscad.Ribbon
Imports Bricscad.Internal
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Imports BricscadEd = Bricscad.EditorInput
Imports BricscadAr = Bricscad.ApplicationFrame
Imports BricscadGe = Teigha.Geometry
Imports BricscadRtm = Bricscad.Runtime
Imports BricscadWn = Bricscad.Windows
Imports System.Windows

Module sub_rep_code
    ''' <summary>
    ''' Filled by scanforunique with the suffix after curcodeonly of each distinct matching token,
    ''' e.g. 01 and 2A for KB01 and KB2A; reset on every call.
    ''' </summary>
    Public rawlist() As String
    ''' <summary>
    ''' Used as the loop counter in replace_code; the other routines declare their own i.
    ''' </summary>
    Dim i As Integer '' number of counters for the array
    ''' <summary>
    ''' Module-level pointdesc and newdesc carry the old and new code from replace_code into
    ''' replacecodes; replace_code_pick and FINDANDREPLAce declare locals of the same names that
    ''' hide these.
    ''' </summary>
    Dim pointdesc As String '' new description for the survey point
    Dim newdesc As String
    ''' <summary>
    ''' Set by replacecodes when the new code ends in +.
    ''' </summary>
    Dim appendonly As Boolean
    ''' <summary>
    ''' Renumbers one string code: the picked point's code is replaced by the next free number of
    ''' the same code in the chosen points, then old and new strings are rejoined. On Error Resume
    ''' Next makes each failing call below fall through to the next line.
    ''' </summary>
    Public Sub AUTOreplace()
        On Error Resume Next
        Dim curcode As String
        Dim newcodetext As String
        Dim choice As BricscadApp.AcadSelectionSet
        Dim edpoint(2) As Double
        Dim apoint(2) As Double

        aecpoint = SELECTPT()
        If pointtextcode = "" Then Exit Sub

        ' stripcodeonly returns the code with its number, e.g. KB12 from KB12.5 X, and leaves KB
        ' in curcodeonly, which scanforunique reads.
        curcode = stripcodeonly(pointtextcode)
        ' The next free number for curcodeonly, e.g. KB03 when KB01 and KB02 already exist.
        newcodetext = scanforunique(curcodeonly)

        ' Filter pairs for the selection: DXF group 0 with INSERT and group 2 with the block name
        ' pattern surveypoint*, so only survey point blocks are picked.
        Dim points(1) As Short
        Dim v(1)
        App.ActiveDocument.Utility.Prompt("Press Enter for only VISIBLE Points")
        points(0) = 0
        v(0) = "INSERT"
        points(1) = 2
        v(1) = "surveypoint*"

        ' Item errors when no SSET exists yet; with Resume Next the delete is then skipped, and
        ' Add creates the set anew either way.
        choice = App.ActiveDocument.SelectionSets.Item("SSET")
        App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        choice = App.ActiveDocument.SelectionSets.Add("SSET")
        choice.SelectOnScreen(points, v)
        ' An empty selection (Enter) falls back to a crossing window covering the current view,
        ' with the same filter.
        If choice.Count = 0 Then
            Dim selectpt = App.ActiveDocument.GetVariable("viewctr")
            Dim viewsize = App.ActiveDocument.GetVariable("viewsize")
            Dim sp = App.ActiveDocument.GetVariable("screensize")

            ' screensize is in pixels, so width over height gives the view aspect, and viewsize is
            ' the view height in drawing units. E.g. screensize 1600 by 800 and viewsize 100 give
            ' a width of 200; with viewctr 500,300 the corners are 400,250 and 600,350.
            Dim asp As Double = sp(0) / sp(1)
            Dim vs As Double = asp * viewsize
            Dim sp0 As Double = selectpt(0)
            Dim sp1 As Double = selectpt(1)
            Dim op0 As Double = vs / 2
            Dim op1 As Double = viewsize / 2

            edpoint(0) = sp0 - op0
            edpoint(1) = sp1 - op1
            apoint(0) = sp0 + op0
            apoint(1) = sp1 + op1

            choice.Select(BricscadDb.AcSelect.acSelectionSetCrossing, edpoint, apoint, points, v)
        End If
        ' Only descriptions containing the old code anywhere, in any case, are rewritten, through
        ' replacecodetoken.
        For Each ent As BricscadDb.AcadBlockReference In choice
            aecpoint = assigndata(ent)
            If InStr(1, aecpoint.Rawdescription, curcode, vbTextCompare) > 0 Then
                aecpoint.Rawdescription = replacecodetoken(aecpoint.Rawdescription, curcode, newcodetext)
                UPDATEPOINT(aecpoint)
            End If
        Next
        ' When isstring is True after checkifstring, the old code's strings are deleted and
        ' rebuilt from points still carrying it; the new code is joined in every case.
        joincode = checkifstring(curcode)
        checkmaxdistance = False
        If isstring = True Then
            DELETESTRINGS(joincode)
            joinbycode()
        End If
        joincode = newcodetext
        joinbycode()
        exporttofile(False)
    End Sub

    ''' <summary>
    ''' Takes the picked point's code, lets the user edit old and new codes in fm_repcode, picks the
    ''' target points and leaves the rest to replacecodes through the module-level pointdesc and
    ''' newdesc.
    ''' </summary>
    Public Sub replace_code()
        aecpoint = SELECTPT()
        pointdesc = ""
        Dim newcode As Integer

        newcode = Len(pointtextcode)
        ' Copies characters up to the first space or dot, so KB12.5 X gives KB12; an empty
        ' pointtextcode leaves pointdesc empty.
        For i = 1 To newcode
            If Mid$(pointtextcode, i, 1) = " " Or Mid$(pointtextcode, i, 1) = "." Then Exit For
            pointdesc = pointdesc & Mid$(pointtextcode, i, 1)
        Next i

        Dim response As System.Windows.Forms.DialogResult
        Dim REPCODE As New fm_repcode
        surfaceprogramme = "replacecodes"
        REPCODE.tb_currentcode.Text = pointdesc
        REPCODE.tb_pointdesc.Text = pointdesc
        response = Bricscad.ApplicationServices.Application.ShowModalDialog(REPCODE)
        pointdesc = REPCODE.tb_currentcode.Text
        newdesc = REPCODE.tb_pointdesc.Text
        ' The new code is stored in USERS2 before the Cancel check, so it is kept even when the
        ' dialog is cancelled.
        App.ActiveDocument.SetVariable("USERS2", newdesc)
        REPCODE.Close()

        If response = DialogResult.Cancel Then
            Exit Sub
        End If
        ' SELECTALL uses every key of all_pointsarray; otherwise getblockpts fills pointsarray
        ' from a user selection.
        If SELECTALL = True Then
            pointsarray = New ArrayList
            For Each k In all_pointsarray.Keys
                pointsarray.Add(k)
            Next
        Else
            getblockpts()
        End If
        replacecodes()
    End Sub
    ''' <summary>
    ''' Applies pointdesc to newdesc over the keys in pointsarray, with modes tried in order: a
    ''' trailing # on the old code replaces only a leading match, a trailing + on the new code
    ''' prefixes every description, an empty old code overwrites whole descriptions, and otherwise
    ''' every occurrence is replaced.
    ''' </summary>
    Public Sub replacecodes()
        ''old description to be replaced is pointdesc
        ''new replacement description is newdesc
        Dim keepcode As Boolean
        ' Example: old KB# and new FB turn KB12 X into FB12 X but leave X KB12 alone.
        If Right(pointdesc, 1) = "#" Then
            keepcode = True
            pointdesc = Left(pointdesc, Len(pointdesc) - 1)
        Else
            keepcode = False
        End If
        ' Example: new T+ turns KB12 into TKB12, with no space added.
        If Right(newdesc, 1) = "+" Then
            appendonly = True
            newdesc = Left(newdesc, Len(newdesc) - 1)
        Else
            appendonly = False
        End If
        Dim points(1) As Short
        Dim v(1)
        ' Compared after the markers are cut and without case, so KB# to KB or kb to KB changes
        ' nothing, yet exporttofile still runs.
        If pointdesc <> newdesc Then
            On Error Resume Next
            For Each ky In pointsarray
                aecpoint = all_pointsarray(ky)
                If keepcode = True Then
                    If Left$(aecpoint.Rawdescription, Len(pointdesc)) = pointdesc Then
                        aecpoint.Rawdescription = newdesc & Mid$(aecpoint.Rawdescription, Len(pointdesc) + 1)
                        UPDATEPOINT(aecpoint)
                    End If
                Else
                    If appendonly = True Then
                        aecpoint.Rawdescription = newdesc & aecpoint.Rawdescription
                        UPDATEPOINT(aecpoint)
                    Else
                        If pointdesc = "" Then
                            aecpoint.Rawdescription = newdesc
                            UPDATEPOINT(aecpoint)
                        Else
                            ' This Replace matches any case and every occurrence, so KB to FB also
                            ' turns AKB1 into AFB1.
                            If InStr(1, aecpoint.Rawdescription, pointdesc, vbTextCompare) > 0 Then
                                aecpoint.Rawdescription = Replace(aecpoint.Rawdescription, pointdesc, newdesc, 1, -1, vbTextCompare)
                                UPDATEPOINT(aecpoint)
                            End If
                        End If
                    End If
                End If
            Next
            ' Strings of the old code are deleted and rebuilt from points that still carry it; the
            ' new code's strings are joined without deleting first.
            joincode = checkifstring(pointdesc)
            If isstring = True Then
                DELETESTRINGS(joincode)
                checkmaxdistance = False
                joinbycode()
            End If
            joincode = checkifstring(newdesc)
            If isstring = True Then
                checkmaxdistance = False
                joinbycode()
            End If
        End If
        exporttofile(False)
    End Sub
    ''' <summary>
    ''' Two picks: the first point's code becomes the new code and the second point's code the one
    ''' to replace, then getblockpts selects the points to change.
    ''' </summary>
    Public Sub replace_code_pick()
        Dim i As Integer
        Dim newcode As Integer
        Dim pointdesc As String
        Dim newdesc As String

        Dim keeppointdesc As Boolean
        keeppointdesc = True
        aecpoint = SELECTPT()
        If Len(pointtextcode) = 0 Then Exit Sub
        newcode = Len(pointtextcode)
        ' Same space-or-dot cut as replace_code; an empty pick text ends the command.
        For i = 1 To newcode
            If Mid$(pointtextcode, i, 1) = " " Or Mid$(pointtextcode, i, 1) = "." Then Exit For
            pointdesc = pointdesc & Mid$(pointtextcode, i, 1)
        Next i
        newdesc = pointdesc
        pointdesc = ""
        aecpoint = SELECTPT()
        If Len(pointtextcode) = 0 Then Exit Sub
        newcode = Len(pointtextcode)
        For i = 1 To newcode
            If Mid$(pointtextcode, i, 1) = " " Or Mid$(pointtextcode, i, 1) = "." Then Exit For
            pointdesc = pointdesc & Mid$(pointtextcode, i, 1)
        Next
        Dim points(1) As Short
        Dim v(1)
        Dim ky As Long

        If pointdesc <> newdesc Then
            On Error Resume Next
            getblockpts()
            For Each ky In pointsarray
                aecpoint = all_pointsarray(ky)
                If keeppointdesc = True Then
                    ' Only a whole-code match is changed: the description must start with the old
                    ' code and either end there or go on with a space or dot. With old KB and new
                    ' FB, KB.2 X becomes FB.2 X while KB12 is left as is.
                    If Left$(aecpoint.Rawdescription, Len(pointdesc)) = pointdesc Then
                        If Len(aecpoint.Rawdescription) = Len(pointdesc) Then
                            aecpoint.Rawdescription = newdesc & Mid$(aecpoint.Rawdescription, Len(pointdesc) + 1)
                            UPDATEPOINT(aecpoint)
                        Else
                            If Mid$(aecpoint.Rawdescription, Len(pointdesc) + 1, 1) = " " Or Mid$(aecpoint.Rawdescription, Len(pointdesc) + 1, 1) = "." Then
                                aecpoint.Rawdescription = newdesc & Mid$(aecpoint.Rawdescription, Len(pointdesc) + 1)
                                UPDATEPOINT(aecpoint)
                            End If
                        End If
                    End If
                Else
                    If pointdesc = "" Then
                        aecpoint.Rawdescription = newdesc
                        UPDATEPOINT(aecpoint)
                    Else
                        If InStr(1, aecpoint.Rawdescription, pointdesc, vbTextCompare) > 0 Then
                            aecpoint.Rawdescription = Replace(aecpoint.Rawdescription, pointdesc, newdesc, 1, -1, vbTextCompare)
                            UPDATEPOINT(aecpoint)
                        End If
                    End If
                End If
            Next
            joincode = checkifstring(pointdesc)
            checkmaxdistance = False
            If isstring = True Then
                DELETESTRINGS(joincode)
                joinbycode()
            End If
            joincode = checkifstring(newdesc)
            If isstring = True Then
                joinbycode()
            End If
        End If
        exporttofile(False)
    End Sub
    ''' <summary>
    ''' Splits a string at a picked run: the first picked point keeps the old code and gains the
    ''' replacement after it, points in the range case take the replacement, the last picked point
    ''' gets the replacement then a new unique code, and later points go on with that unique code.
    ''' </summary>
    Public Sub insertcode()

        Dim [ushort]
        Dim firstbit
        Dim scode As String
        Dim replacement As String
        Dim uniquecode As String
        Dim newpoint(2) As Double
        Dim foundit As Boolean
        Dim i As Integer

        MsgBox("Select Points to Replace")
        getblockpts()
        If pointsarray Is Nothing Then Exit Sub

        ' pickedpoints keeps the user's selection; pointsarray is later pointed at a new list of
        ' every key, which leaves this reference unchanged.
        Dim pickedpoints As ArrayList = pointsarray
        Dim finalpoint = pickedpoints.Count - 1
        Dim firstpoint = all_pointsarray(pickedpoints(0))
        Dim pointlist
        Dim pointdesc
        ' scode is the first token of the first picked point with any dot suffix cut, then passed
        ' through checkifstring and tested by isstring below.
        pointlist = Split(firstpoint.Rawdescription, " ", , vbTextCompare)
        scode = pointlist(0)
        If InStr(scode, ".", vbTextCompare) > 0 Then scode = Left(scode, InStr(scode, ".", vbTextCompare) - 1)
        scode = checkifstring(scode)
        ' Computed before the string check, from curcodeonly as left by the calls above.
        uniquecode = scanforunique(curcodeonly)
        If Not isstring = True Then
            MsgBox("This routine is for String Manipulation")
            Exit Sub
        End If
        ' GetString throws when the prompt is cancelled; that is taken as no replacement.
        Try
            replacement = App.ActiveDocument.Utility.GetString(0, "Enter Code for Replacement (NO string number) : ")
        Catch
            replacement = ""
        End Try
        If Len(replacement) > 0 Then
            replacement = checkifstring(replacement)
            ' scanforunique reads curcodeonly rather than its argument, so this gives the next
            ' free number of whatever code is left in curcodeonly.
            replacement = scanforunique(replacement)
        End If
        pointsarray = New ArrayList
        For Each k In all_pointsarray.Keys
            pointsarray.Add(k)
        Next
        ' Every point is scanned, and only its first token whose part before a dot equals scode is
        ' changed.
        For Each ky In pointsarray
            aecpoint = all_pointsarray(ky)
            pointlist = Split(aecpoint.Rawdescription, " ", , vbTextCompare)
            foundit = False
            For i = 0 To UBound(pointlist)
                [ushort] = pointlist(i)
                If InStr([ushort], ".", vbTextCompare) > 0 Then
                    firstbit = Left([ushort], InStr([ushort], ".", vbTextCompare) - 1)
                Else
                    firstbit = [ushort]
                End If
                If firstbit = scode Then ''    first code found
                    ' Select Case stops at the first matching case, so a point with the first
                    ' pick's Number never reaches later cases, and points numbered below the first
                    ' pick match none and stay unchanged. Example with scode KB5, uniquecode KB6
                    ' and replacement FB2: the first pick's token becomes KB5 FB2, the last pick's
                    ' FB2 KB6, range points FB2 and later points KB6.
                    Select Case aecpoint.Number
                        Case firstpoint.Number '' same string number as the point to be changed so just add code to end of desc
                            If Len(replacement) > 0 Then pointlist(i) = pointlist(i) & " " & replacement
                            foundit = True
                            Exit For    '' don't want to keep scanning, only want EXACT bingo and not secondary bingo for insertion to follow on string
                        Case all_pointsarray(pickedpoints(finalpoint)).Number
                            pointlist(i) = Replace(pointlist(i), scode, uniquecode, 1, -1, vbTextCompare)
                            If Len(replacement) > 0 Then pointlist(i) = replacement & " " & pointlist(i)
                            foundit = True
                            Exit For
                        Case all_pointsarray(pickedpoints(0)).Number + 1 To pickedpoints(finalpoint) - 1
                            ' With no replacement this Replace removes scode from the token,
                            ' leaving it empty.
                            pointlist(i) = Replace(pointlist(i), scode, replacement, 1, -1, vbTextCompare)
                            foundit = True
                            Exit For    '' don't want to keep scanning, only want EXACT bingo and not secondary bingo for insertion to follow on string
                        Case Is > all_pointsarray(pickedpoints(finalpoint)).Number
                            pointlist(i) = Replace(pointlist(i), scode, uniquecode, 1, -1, vbTextCompare)
                            foundit = True
                            Exit For    '' don't want to keep scanning, only want EXACT bingo and not secondary bingo for insertion to follow on string
                    End Select
                End If
            Next
            If foundit = True Then
                ' Descriptions are rebuilt from the edited tokens with single spaces and saved
                ' only when a token matched.
                pointdesc = pointlist(0)
                For i = 1 To UBound(pointlist)
                    pointdesc = pointdesc & " " & pointlist(i)
                Next
                aecpoint.Rawdescription = pointdesc
                UPDATEPOINT(aecpoint)
            End If
        Next
        ' Each of the three codes has its strings deleted and rejoined, the replacement only when
        ' one was given.
        checkmaxdistance = False
        joincode = scode
        DELETESTRINGS(joincode)
        joinbycode()
        If Len(replacement) > 0 Then
            joincode = replacement
            DELETESTRINGS(joincode)
            joinbycode()
        End If
        joincode = uniquecode
        DELETESTRINGS(joincode)
        joinbycode()
        exporttofile(False)
    End Sub
    ''' <summary>
    ''' Returns curcodeonly followed by the lowest number from 1 to 10000 that no token in
    ''' all_pointsarray uses after that code, padded to two digits. The argument is not read, so
    ''' callers must set curcodeonly first, e.g. through stripcodeonly.
    ''' </summary>
    Public Function scanforunique(ByRef codetoscanfor As String) As String ''v5.33
        Dim strippedoutcodeonly As String
        strippedoutcodeonly = curcodeonly
        Dim codenumber As Integer
        Dim innerloop As Integer
        Dim existingcode As String
        Dim cle As Integer '' code length
        Dim aecpoint
        Dim gapjumper As String ''variable used to find gaps in numbering
        cle = Len(codetoscanfor)
        Dim alreadygotit As Boolean
        '' codetoscanfor is just the string without numbers
        On Error Resume Next
        ' counter indexes the last filled rawlist slot; -1 means empty, so the first suffix goes
        ' into slot 0.
        counter = -1 '' first code will be Zero
        ReDim rawlist(0)
        For Each aecpoint In all_pointsarray.Values.ToList
            existingcode = aecpoint.Rawdescription
            Dim newlist
            newlist = Split(existingcode, " ", , vbTextCompare)
            For Each loquatshrub In newlist
                If InStr(loquatshrub, ".", vbTextCompare) > 0 Then loquatshrub = Left(loquatshrub, InStr(loquatshrub, ".", vbTextCompare) - 1)
                ' A token equal to the bare code records nothing; text comparison makes kb match
                ' KB.
                If loquatshrub = strippedoutcodeonly Then  '' need to check ONLY first bit of the point
                    alreadygotit = True
                Else
                    alreadygotit = False
                End If
                If strippedoutcodeonly = Left(loquatshrub, Len(strippedoutcodeonly)) Then '' need to check ONLY first bit of the point
                    ' Skips suffixes already listed; the empty starting slot only matches the bare
                    ' code, which is already excluded.
                    For Each newline In rawlist
                        If loquatshrub = strippedoutcodeonly & newline Then
                            alreadygotit = True
                            Exit For
                        End If
                    Next
                    If alreadygotit = False Then
                        counter += 1
                        ReDim Preserve rawlist(counter) '' increase array size
                        ' Keeps only the suffix, e.g. 12 from KB12 or 2A from KB2A.
                        rawlist(counter) = (Replace(loquatshrub, strippedoutcodeonly, "", 1, -1, vbTextCompare))  '' keep only the number part in the array
                    End If
                End If
            Next
        Next

        ' Val reads leading digits, so suffixes 01, 1 and 1A all take number 1. Example: suffixes
        ' 01, 02 and 04 leave 3 free, giving KB03; numbers of 100 and above come out with three
        ' digits. If every number is taken the function returns without a value.
        For codenumber = 1 To 10000 ''maximum number of codes !!! 
            alreadygotit = False
            For innerloop = 0 To counter
                gapjumper = rawlist(innerloop)
                If Val(gapjumper) = codenumber Then
                    alreadygotit = True
                    Exit For
                End If
            Next
            If alreadygotit = False Then
                scanforunique = strippedoutcodeonly & Format(codenumber, "00")
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Reads old,new code pairs from a chosen text file and renames the code at the start of each
    ''' point's first token.
    ''' </summary>
    Public Sub replcodes() '' replace codes with numbers from text file
        ' Any runtime error, including a line without a comma, jumps to DONOTHING, which closes
        ' file 5 and shows the missing-file message.
        On Error GoTo DONOTHING
        Dim incode As String
        Dim point_point
        Dim ef As Integer
        Dim empnumber As Integer
        Dim stx
        Dim gg
        Dim foldname As String
        Dim smallarray(,) As String

        Dim fun As System.Windows.Forms.DialogResult
        Dim Filerereader As New form_convert_form

        Filerereader.cd_selectaccess.InitialDirectory = StringerDatalocation
        Filerereader.cd_selectaccess.FileName = StringerDatalocation & "replcodes.txt"
        Filerereader.cd_selectaccess.Filter = "Correlation File|REPLCODES*.TXT"
        Filerereader.cd_selectaccess.Title = "Nominate SAVE Filename"
        fun = Filerereader.cd_selectaccess.ShowDialog()
        If Not fun = DialogResult.OK Then Exit Sub
        foldname = Filerereader.cd_selectaccess.FileName

        FileOpen(5, foldname, Microsoft.VisualBasic.OpenMode.Input)
        empnumber = 0
        While Not (EOF(5))
            point_point = LineInput(5)
            ' Spaces are removed before splitting, so KB , FB reads as KB and FB; only the first
            ' two columns are used.
            point_point = Replace(point_point, " ", "", 1, -1, vbTextCompare)
            empnumber = empnumber + 1
            '' added code below for text file with two columns
            ReDim Preserve smallarray(1, empnumber - 1)
            stx = Split(point_point, ",", , vbTextCompare)
            smallarray(0, empnumber - 1) = stx(0)
            smallarray(1, empnumber - 1) = stx(1)
            '' end of added code
        End While
        FileClose(5)

        For Each aecpoint In all_pointsarray.Values.ToList
            point_point = aecpoint.Rawdescription
            gg = Split(point_point, " ", , vbTextCompare)
            incode = gg(0)
            ' Only curcodeonly, the code part left by stripcodeonly, is matched against the file.
            incode = stripcodeonly(incode)
            For ef = 0 To UBound(smallarray, 2)
                If curcodeonly = smallarray(0, ef) Then
                    ' Replaces the first occurrence within the first token and keeps the rest of
                    ' the description: with the pair KB,FB, KB12 X becomes FB12 X.
                    aecpoint.Rawdescription = Replace(gg(0), smallarray(0, ef), smallarray(1, ef), 1, 1, vbTextCompare) & Mid$(point_point, Len(gg(0)) + 1)
                    update_description_only(aecpoint)
                    Exit For
                End If
            Next
        Next
        Exit Sub
DONOTHING:
        FileClose(5)
        MsgBox("There is no replcodes.txt file in the Stringer Folder")
    End Sub
    ''' <summary>
    ''' Returns the leading code with its number, sets curcodeonly to the code part and sets
    ''' isstring when digits follow. With integerlength positive (0 is treated as 3), a token
    ''' starting with a digit takes its first integerlength characters as the code, e.g. 1012 gives
    ''' code 101 and result 1012; otherwise uppercase letters build the code and digits its number,
    ''' e.g. KB12.5 gives KB and KB12.
    ''' </summary>
    Public Function stripcodeonly(ByRef codetoscanfor As String) As String
        curcodeonly = ""
        If integerlength = 0 Then integerlength = 3 ''added for Leica version
        Dim numbercode
        If integerlength > 0 Then
            For cd = 1 To Len(codetoscanfor)
                ' Asc ranges: 48 to 57 digits, 65 to 90 uppercase letters, 32 space, 46 dot;
                ' lowercase and other characters are skipped without ending the scan.
                Select Case Asc(Mid$(codetoscanfor, cd, 1)) ''v 5.30
                    Case 48 To 57
                        If cd = 1 Then
                            stripcodeonly = Mid$(codetoscanfor, 1, integerlength)
                            curcodeonly = stripcodeonly
                            ' A remainder worth zero, such as in 101 or 101A, makes a plain code:
                            ' isstring is False and the result is just the code.
                            If Val(Mid$(codetoscanfor, integerlength + 1)) = 0 Then
                                isstring = False
                                Exit Function
                            End If
                            isstring = False
                            For jk = integerlength + 1 To Len(codetoscanfor)
                                Select Case Asc(Mid$(codetoscanfor, jk, 1))
                                    Case 48 To 57
                                        isstring = True
                                        stripcodeonly = stripcodeonly & Mid$(codetoscanfor, jk, 1)
                                    Case 65 To 90
                                        Exit Function
                                    Case 32, 46
                                        Exit Function
                                End Select
                            Next
                            Exit Function
                        Else
                            isstring = True
                            stripcodeonly = stripcodeonly & Mid$(codetoscanfor, cd, 1)
                        End If

                    Case 65 To 90
                        stripcodeonly = stripcodeonly & Mid$(codetoscanfor, cd, 1)
                        ' curcodeonly follows each letter, so in K1B the digit before B ends up in
                        ' the code, K1B.
                        curcodeonly = stripcodeonly
                    Case 32, 46
                        Exit For
                End Select
            Next
        Else
            ' A negative integerlength fixes the code to that many leading characters. Example
            ' with -2: AB12C gives curcodeonly AB and result AB12C, with isstring True.
            If Len(codetoscanfor) > Math.Abs(integerlength) Then
                curcodeonly = Mid$(codetoscanfor, 1, Math.Abs(integerlength))
                stripcodeonly = curcodeonly
                For cd = Math.Abs(integerlength) + 1 To Len(codetoscanfor)
                    Select Case Asc(Mid$(codetoscanfor, cd, 1)) ''v 5.30
                        Case 48 To 57
                            isstring = True
                            numbercode = numbercode & Mid$(codetoscanfor, cd, 1)
                            stripcodeonly = stripcodeonly & Mid$(codetoscanfor, cd, 1)
                        Case 65 To 122
                            stripcodeonly = stripcodeonly & Mid$(codetoscanfor, cd, 1)
                        Case 32, 46
                            Exit For
                    End Select
                Next
            Else
                curcodeonly = codetoscanfor
            End If
        End If
    End Function
    ''' <summary>
    ''' Builds a map from codes to replacement text out of the replcodes file plus key=code tokens
    ''' in descriptions, then replaces leading digit keys and then code parts with their mapped
    ''' text. Errors are skipped line by line, so a bad line leaves gaps in the map instead of
    ''' stopping.
    ''' </summary>
    Public Sub replcodes_firstcharacter()  '' replace code description with single alpha 
        Dim smallarray(,) As String
        Dim empnumber As Integer
        Dim incode
        Dim found As Boolean
        Dim c As Integer
        Dim newcodeonly As String
        Dim insertcharacter As String
        Dim newinsertcharacter As String
        insertcharacter = ""
        newinsertcharacter = ""
        On Error Resume Next
        Dim stx
        Dim ef As Integer
        Dim foldname As String

        Dim fun As System.Windows.Forms.DialogResult
        Dim Filerereader As New form_convert_form

        Filerereader.cd_selectaccess.InitialDirectory = StringerDatalocation
        Filerereader.cd_selectaccess.FileName = StringerDatalocation & "replcodes.txt"
        Filerereader.cd_selectaccess.Filter = "Correlation File|REPLCODES*.TXT"
        Filerereader.cd_selectaccess.Title = "Nominate SAVE Filename"
        fun = Filerereader.cd_selectaccess.ShowDialog()
        If Not fun = DialogResult.OK Then Exit Sub
        foldname = Filerereader.cd_selectaccess.FileName

        FileOpen(5, foldname, Microsoft.VisualBasic.OpenMode.Input)
        empnumber = 0
        While Not (EOF(5))
            incode = LineInput(5)
            incode = Replace(incode, " ", "", 1, -1, vbTextCompare)
            empnumber = empnumber + 1
            '' added code below for text file with two columns
            ReDim Preserve smallarray(1, empnumber - 1)
            stx = Split(incode, ",", , vbTextCompare)
            smallarray(0, empnumber - 1) = stx(0)
            smallarray(1, empnumber - 1) = stx(1)
            '' end of added code
        End While
        FileClose(5)
        Dim newcodelist
        found = False
        ' First pass: a token such as 5=KB sets or overrides the map entry for its first
        ' character, 5 to KB, and the token is cut back to that character.
        For Each aecpoint In all_pointsarray.Values.ToList
            incode = stripcodeonly(aecpoint.Rawdescription)

            newcodelist = Split(UCase(aecpoint.Rawdescription), " ", , vbTextCompare)
            newinsertcharacter = ""
            For Each insertcharacter In newcodelist
                c = InStr(insertcharacter, "=", vbTextCompare)
                If c > 0 Then
                    ' Only the first character is the key, so 12=KB maps 1 to KB and cuts the
                    ' token to 1.
                    curcodeonly = Mid(insertcharacter, 1, 1)
                    newcodeonly = Mid(insertcharacter, c + 1)
                    found = False
                    For ef = 0 To UBound(smallarray, 2)
                        If curcodeonly = smallarray(0, ef) Then
                            smallarray(1, ef) = newcodeonly
                            found = True
                            Exit For
                        End If
                    Next
                    If found = False Then
                        c = UBound(smallarray, 2) + 1
                        ReDim Preserve smallarray(1, c)
                        smallarray(0, c) = curcodeonly
                        smallarray(1, c) = newcodeonly
                    End If
                    ' The description was split upper-cased, so this text-compare Replace still
                    ' finds the original token whatever its case.
                    aecpoint.Rawdescription = Replace(aecpoint.Rawdescription, insertcharacter, curcodeonly, 1, 1, vbTextCompare) ''NOW need to strip out the =newcode from the string
                End If
                If Len(newinsertcharacter) > 0 Then '' add the rest of the old description into the new one
                    newinsertcharacter = newinsertcharacter & " " & insertcharacter
                Else
                    newinsertcharacter = insertcharacter
                End If
            Next
        Next

        ' Second pass: a token starting with a digit that is a map key has that digit replaced, so
        ' with 5 mapped to KB, 5 becomes KB and 52 becomes KB2.
        For Each aecpoint In all_pointsarray.Values.ToList
            newcodelist = Split(aecpoint.Rawdescription, " ", , vbTextCompare)
            newinsertcharacter = ""
            For Each insertcharacter In newcodelist
                curcodeonly = Mid(insertcharacter, 1, 1)
                If IsNumeric(curcodeonly) = True Then
                    For ef = 0 To UBound(smallarray, 2)
                        If curcodeonly = smallarray(0, ef) Then
                            insertcharacter = Replace(insertcharacter, smallarray(0, ef), smallarray(1, ef), 1, 1, vbTextCompare)
                            Exit For
                        End If
                    Next
                End If
                If Len(newinsertcharacter) > 0 Then
                    newinsertcharacter = newinsertcharacter & " " & insertcharacter
                Else
                    newinsertcharacter = insertcharacter
                End If
            Next
            aecpoint.Rawdescription = newinsertcharacter
            update_description_only(aecpoint)
        Next

        ' Reloads the points before the third pass, which maps tokens by the code part
        ' stripcodeonly leaves in curcodeonly, e.g. A12 becomes KB12 with the pair A,KB.
        get_all_blockpts()
        For Each aecpoint In all_pointsarray.Values.ToList
            newcodelist = Split(aecpoint.Rawdescription, " ", , vbTextCompare)
            newinsertcharacter = ""
            For Each insertcharacter In newcodelist
                incode = stripcodeonly(insertcharacter)
                For ef = 0 To UBound(smallarray, 2)
                    If curcodeonly = smallarray(0, ef) Then
                        insertcharacter = Replace(insertcharacter, smallarray(0, ef), smallarray(1, ef), 1, 1, vbTextCompare)
                        Exit For
                    End If
                Next
                If Len(newinsertcharacter) > 0 Then
                    newinsertcharacter = newinsertcharacter & " " & insertcharacter
                Else
                    newinsertcharacter = insertcharacter
                End If
            Next
            aecpoint.Rawdescription = newinsertcharacter
            update_description_only(aecpoint)
        Next
    End Sub

    ''' <summary>
    ''' Find-and-replace over point descriptions: the picked point's text seeds the search box, and
    ''' the dialog supplies the search and replacement texts and whether all points are used.
    ''' </summary>
    Public Sub FINDANDREPLAce()
        SELECTPT()
        Dim pointdesc As String
        Dim newdesc As String
        Dim newcodetext As String
        pointdesc = ""
        newdesc = ""
        newcodetext = ""
        newcodetext = pointtextcode

        Dim found As Boolean
        found = False
        ' form_repcode is the default form instance, so values set here show in the dialog and are
        ' read back after it closes.
        form_repcode.tb_currentcode.Text = newcodetext
        form_repcode.tb_pointdesc.Text = pointdesc
        form_repcode.Button1.Visible = True
        form_repcode.cb_okay.Text = "Check ALL PTS"
        Dim response As System.Windows.Forms.DialogResult
        response = Bricscad.ApplicationServices.Application.ShowModalDialog(form_repcode)
        If response = DialogResult.Cancel Then Exit Sub
        If SELECTALL = True Then
            get_all_blockpts()
            pointsarray = New ArrayList
            For Each k In all_pointsarray.Keys
                pointsarray.Add(k)
            Next
        Else
            getblockpts()
        End If
        ' Names are swapped here: newcodetext holds the search text and pointdesc the replacement.
        pointdesc = form_repcode.tb_pointdesc.Text
        newcodetext = form_repcode.tb_currentcode.Text
        On Error Resume Next
        Err.Clear()
        For Each keey In pointsarray
            aecpoint = all_pointsarray(keey)
            ' A search of * overwrites the whole description; otherwise every case-insensitive
            ' match is replaced.
            If newcodetext = "*" Then
                aecpoint.Rawdescription = pointdesc
            Else
                newdesc = Replace(aecpoint.Rawdescription, newcodetext, pointdesc, 1, -1, vbTextCompare)
                If Not newdesc = aecpoint.Rawdescription Then
                    aecpoint.Rawdescription = newdesc
                    If Not Err.Number = 0 Then
                        found = True
                        Err.Clear()
                    End If
                End If
            End If
            ' UPDATEPOINT runs for every selected point, changed or not.
            UPDATEPOINT(aecpoint)
        Next
        ' Strings of both the search and replacement codes are deleted and rejoined when each is a
        ' string code.
        joincode = checkifstring(newcodetext)
        If isstring = True Then
            DELETESTRINGS(joincode)
            checkmaxdistance = False
            joinbycode()
        End If
        joincode = checkifstring(pointdesc)
        If isstring = True Then
            DELETESTRINGS(joincode)
            checkmaxdistance = False
            joinbycode()
        End If
    End Sub


End Module
