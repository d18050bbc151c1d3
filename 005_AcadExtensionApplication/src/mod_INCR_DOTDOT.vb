' Rewrites point descriptions so that survey string codes get distinct numbers, working on the
' shared all_pointsarray collection and the module-level dic_codes map. INCR_DOTDOT turns each
' code written with a trailing ".." into a new numbered name that is not yet used in the drawing,
' and carries that name onto matching codes on points later in key order. renumberstringsform
' shows the dialog, and if the user confirms it, calls get_dictionary_of_codes_v2 to group every
' string code by its code part, then gives out sequential numbers starting from newstringnumber.
' Each routine writes the changed points back and ends with RESUME_JOINALL, which runs after every
' description has been rewritten.
Option Compare Text
Imports Bricscad.Runtime
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports System
Imports System.Reflection
Imports System.Collections

Module Mod_INCR_DOTDOT
    ''' <summary>
    ''' Base number for renumbering. Both renumber routines treat 0 as 300, and only
    ''' renumberstringsform_old moves it forward.
    ''' </summary>
    Public newstringnumber As Integer
    ''' <summary>
    ''' Filled by get_dictionary_of_codes_v2. Each key is the code part left in curcodeonly, and it
    ''' maps each full uppercased join code to the points and token positions where that code
    ''' occurs.
    ''' </summary>
    Public dic_codes As New Generic.Dictionary(Of String, Generic.Dictionary(Of String, str_listofcodes))
    ''' <summary>
    ''' Runs in two passes. First it collects every join code already in the drawing into allpoints,
    ''' so generated names never clash with them. Then it scans each point in snapshot order for
    ''' "..".
    ''' </summary>
    Public Sub INCR_DOTDOT()
        'Codes ending in .. get a new unique string number
        'the same code on the following points is renamed to match
        Dim thispoint As surveypoint
        Dim currentnewstringname As String
        Dim tempstring As String
        'THIS IS THE COUNTER THAT ADDS A NUMBER TO THE END, STARTS AT 10
        Dim suffix As Integer
        Dim dotdot_position As Integer
        Dim last2 As Short
        ' The key list is copied so the loop below walks a fixed order, and index j can refer to
        ' the points after the current one.
        Dim allfeaturingpointswithextratexton As New ArrayList
        For Each pointnumber As Long In all_pointsarray.Keys
            allfeaturingpointswithextratexton.Add(pointnumber)
        Next
        ' Incremented before each use, so the first candidate is 11. It is never reset between
        ' codes, so the numbers keep climbing across the whole run.
        suffix = 10
        ' Set of names already taken: every join code that checkifstring returns for the
        ' uppercased tokens, plus each name generated below in uppercase.
        Dim allpoints As New ArrayList
        For Each pointdetails As surveypoint In all_pointsarray.Values.ToArray
            point = pointdetails
            'COMPILE LIST OF ALL STRING CODES IN DRAWING

            currentnewstringname = UCase(point.Rawdescription)
            Dim split_codes As String() = Split(currentnewstringname, " ", , CompareMethod.Text)
            For i As Integer = 0 To UBound(split_codes)
                currentnewstringname = split_codes(i)
                ' Tokens from the first one starting with "-" onward are not treated as codes, so
                ' the scan of this point stops there.
                If Left(currentnewstringname, 1) = "-" Then Exit For
                joincode = checkifstring(currentnewstringname)
                If Not allpoints.Contains(joincode) Then allpoints.Add(joincode)
            Next
        Next

        For pointcounter As Integer = 0 To allfeaturingpointswithextratexton.Count - 1
            Dim pointnumber As Long = CType(allfeaturingpointswithextratexton.Item(pointcounter), Long)
            thispoint = all_pointsarray.Item(pointnumber)
            Dim previous_layer As Integer
            Dim startingpartofname As String
            ' Position of the first ".." in the description. A value of 0 means the point has
            ' nothing to number, and the While below is skipped.
            dotdot_position = InStr(1, thispoint.Rawdescription, "..")
            If dotdot_position > 0 Then
                ' last2 decides whether the character just before ".." is dropped. If it reads as
                ' a non-zero digit, the suffix replaces it: "CL1.." becomes "CL11", while "KERB.."
                ' becomes "KERB11". A "0" also reads as 0, so it is kept.
                If Val(Mid(thispoint.Rawdescription, (dotdot_position - 1), 1)) = 0 Then
                    'last characters before .. is not a number so no adding 1 digit
                    last2 = 0
                Else
                    last2 = 1
                End If
            End If

            While dotdot_position > 0
                ' The name runs from just after the first space in the description up to the "..".
                ' It starts at the beginning instead when there is no space or the first space
                ' lies beyond the "..". For "100 CL1.." the space is at 4 and ".." at 8, which
                ' gives start 5 and the name "CL1".
                previous_layer = InStr(1, thispoint.Rawdescription, " ")
                If previous_layer > 0 Then
                    If previous_layer > dotdot_position Then
                        previous_layer = 1 ' if first space comes after the .. then we have a problem
                        'so start at the beginning
                    Else
                        previous_layer += 1
                    End If
                Else
                    previous_layer = 1
                End If
                startingpartofname = Mid(thispoint.Rawdescription, previous_layer, dotdot_position - previous_layer)
                suffix = suffix + 1
                tempstring = Mid(startingpartofname, 1, Len(startingpartofname) - last2) & suffix 'cut of the last character
                ' Bump the suffix until the candidate is neither a code already in the drawing nor
                ' a name issued earlier in this run.
                While allpoints.Contains(UCase(tempstring))
                    suffix += 1
                    tempstring = Mid(startingpartofname, 1, Len(startingpartofname) - last2) & suffix 'cut of the last character
                End While
                allpoints.Add(UCase(tempstring))

                aecpoint = thispoint
                ' Replace is case-insensitive here and replaces every occurrence of the name with
                ' ".." in this description, not just the first.
                aecpoint.Rawdescription = Replace(aecpoint.Rawdescription, startingpartofname & "..", tempstring, , , CompareMethod.Text)
                UPDATEPOINT(aecpoint)
                'rename the same code on the following points
                For j As Integer = pointcounter + 1 To allfeaturingpointswithextratexton.Count - 1
                    thispoint = all_pointsarray.Item(allfeaturingpointswithextratexton.Item(j))


                    Dim rebuilt_line As String = ""

                    Dim split_words As Object
                    split_words = Split(thispoint.Rawdescription, " ", , CompareMethod.Text)
                    Dim split2 As Integer

                    For split2 = 0 To UBound(split_words)
                        If split2 > 0 Then rebuilt_line &= " "
                        ' With CompareMethod.Text, the name plus ".." is matched anywhere in the
                        ' token, ignoring case.
                        dotdot_position = InStr(split_words(split2), startingpartofname & "..", CompareMethod.Text)
                        If dotdot_position > 0 Then
                            suffix = suffix + 1
                            tempstring = Mid(startingpartofname, 1, Len(startingpartofname) - last2) & suffix 'cut of the last character
                            While allpoints.Contains(UCase(tempstring))
                                suffix += 1
                                tempstring = Mid(startingpartofname, 1, Len(startingpartofname) - last2) & suffix 'cut of the last character
                            End While
                            allpoints.Add(UCase(tempstring))
                            split_words(split2) = Replace(split_words(split2), startingpartofname & "..", tempstring, 1, 1, CompareMethod.Text)

                        Else
                            'check for unnamed
                            If InStr((split_words(split2)), startingpartofname, CompareMethod.Text) > 0 Then
                                ' The Mid check looks at the character right after the name's
                                ' length, so it only finds the "." when the token begins with the
                                ' name. For example, "CL1.5" matches "CL1" and becomes "CL11.5".
                                If Len(split_words(split2)) = Len(startingpartofname) Then
                                    split_words(split2) = Replace(split_words(split2), startingpartofname, tempstring, 1, 1, CompareMethod.Text)
                                Else
                                    If Mid(split_words(split2), Len(startingpartofname) + 1, 1) = "." Then
                                        split_words(split2) = Replace(split_words(split2), startingpartofname, tempstring, 1, 1, CompareMethod.Text)
                                    End If
                                End If
                            End If
                        End If
                        rebuilt_line &= split_words(split2)
                    Next
                    ' Splitting on single spaces and rejoining gives back the same text when
                    ' nothing was replaced, so this comparison skips points that did not change.
                    If thispoint.Rawdescription <> rebuilt_line Then
                        thispoint.Rawdescription = rebuilt_line
                        UPDATEPOINT(thispoint)
                    End If

                Next
                'look for the next .. on this point
                thispoint = all_pointsarray.Item(allfeaturingpointswithextratexton.Item(pointcounter))
                ' The current point is read again and searched for a further "..". The loop
                ' continues while one is found, and last2 is recomputed for it.
                dotdot_position = InStr(1, thispoint.Rawdescription, "..")
                If dotdot_position > 0 Then
                    If Val(Mid(thispoint.Rawdescription, (dotdot_position - 1), 1)) = 0 Then
                        'last characters before .. is not a number so no adding 1 digit
                        last2 = 0
                    Else
                        last2 = 1
                    End If
                End If

            End While
        Next
        RESUME_JOINALL()
    End Sub
    ''' <summary>
    ''' Shows the dialog without checking its result. It then collects each distinct join code
    ''' together with a comma-separated list of the points that carry it. Finally it gives each code
    ''' its own number from newstringnumber and moves that shared counter forward.
    ''' </summary>
    Public Sub renumberstringsform_old()

        Dim renumbering_form As New renumberSTRNUMSform
        Bricscad.ApplicationServices.Application.ShowModalDialog(renumbering_form)
        Dim allpoints() As String 'point numbers of each code, comma separated
        Dim pointnamecounter, pointcounter As Integer
        Dim cliplongstring As String
        ' Index of the last entry in alloldnums and allpoints. A value of -1 means nothing has
        ' been collected yet, which also makes the match loop below run zero times.
        Dim VancouverToOctoberPartOne As Object = -1
        'This method uses one new string number per code
        Dim SubMarineRestaurantPrawnPedroWithCocktail, Barcode As Object

        Dim Vancouver As Object
        Dim alloldnums(0) As String 'THIS ARRAY IS NEEDED TO MAKE SURE WE ASSIGN DIFFERENT NEW NUMBERS
        Dim SOURCE As String
        For Each aecpoint In all_pointsarray.Values.ToList
            SOURCE = UCase(aecpoint.Rawdescription)
            Dim split_codes As Object
            split_codes = Split(SOURCE, " ", , CompareMethod.Text)
            For pointnamecounter = 0 To UBound(split_codes)
                SOURCE = split_codes(pointnamecounter)
                joincode = checkifstring(SOURCE)

                Dim find_if_already_added As Object = False
                ' A join code that was already collected only appends this point number to its
                ' existing comma-separated list.
                For pointcounter = 0 To VancouverToOctoberPartOne
                    If joincode = alloldnums(pointcounter) Then
                        allpoints(pointcounter) &= "," & aecpoint.Number
                        find_if_already_added = True
                        Exit For
                    End If
                Next

                If isstring And Not find_if_already_added Then
                    ' Barcode is the join code with the text of curcodeonly removed. It is added
                    ' to rawlist unless it is already there.
                    Barcode = Replace(joincode, curcodeonly, "", 1, , CompareMethod.Text)
                    ' AND NOT THE STRING NUMBER
                    If VancouverToOctoberPartOne > -1 Then
                        VancouverToOctoberPartOne = VancouverToOctoberPartOne + 1
                        Vancouver = False
                        For SubMarineRestaurantPrawnPedroWithCocktail = 0 To UBound(rawlist)
                            If rawlist(SubMarineRestaurantPrawnPedroWithCocktail) = Barcode Then
                                Vancouver = True
                                Exit For
                            End If
                        Next
                        If Not Vancouver Then
                            SubMarineRestaurantPrawnPedroWithCocktail = UBound(rawlist)
                            ReDim Preserve rawlist(SubMarineRestaurantPrawnPedroWithCocktail + 1)
                            rawlist(SubMarineRestaurantPrawnPedroWithCocktail + 1) = Barcode
                        End If
                    Else
                        ' For the first code found, rawlist is restarted with just this entry.
                        VancouverToOctoberPartOne = 0
                        ReDim rawlist(0)
                        rawlist(0) = Barcode
                    End If
                    ReDim Preserve alloldnums(VancouverToOctoberPartOne)
                    ReDim Preserve allpoints(VancouverToOctoberPartOne)
                    alloldnums(VancouverToOctoberPartOne) = joincode
                    allpoints(VancouverToOctoberPartOne) = aecpoint.Number
                End If
            Next
        Next
        ' 300 is the starting number when none is set. Format(n, "00") only pads values below 10,
        ' so 300 stays "300".
        If newstringnumber = 0 Then newstringnumber = 300


        ' Codes are numbered in the order they were first met. With newstringnumber at 300, the
        ' first gets curcodeonly & "300" and the next "301", and the counter stays moved forward
        ' for later runs.
        For counter = 0 To VancouverToOctoberPartOne

            Dim alllinkedpoints As Object
            alllinkedpoints = Split(allpoints(counter), ",", , CompareMethod.Text)
            joincode = alloldnums(counter)
            stripcodeonly(joincode)
            cliplongstring = curcodeonly & Format(newstringnumber, "00")

            For pointcounter = 0 To UBound(alllinkedpoints)

                'REPLACE OLD STRING NAMES WITH THE NEW ONE
                newaecpoint = all_pointsarray.Item(alllinkedpoints(pointcounter))
                newaecpoint.Rawdescription = replacecodetoken(newaecpoint.Rawdescription, joincode, cliplongstring)
                update_description_only(newaecpoint)
            Next
            newstringnumber = newstringnumber + 1
        Next
        RESUME_JOINALL()
    End Sub
    ''' <summary>
    ''' Only runs when points are loaded and the dialog returns OK. Numbering restarts at
    ''' newstringnumber (through farp) for each code part, and each distinct join code in that part
    ''' takes the next number. newstringnumber itself is not moved forward.
    ''' </summary>
    Public Sub renumberstringsform()
        If all_pointsarray Is Nothing Then Exit Sub 'Just quit if there's no pointfile loaded yet
        Dim renumbering_form As New renumberSTRNUMSform
        Dim re_number_confirmation = Bricscad.ApplicationServices.Application.ShowModalDialog(renumbering_form)
        If re_number_confirmation <> DialogResult.OK Then
            Exit Sub
        End If
        Dim pointcodedictionary As New Generic.Dictionary(Of String, str_listofcodes)
        Dim joins_point_list As str_listofcodes
        Dim cliplongstring As String
        Dim INCREMENT As String
        Dim farp As Long = 0 'need to start from the value on the textbox not from 0 always
        Dim split_terms As String()

        get_dictionary_of_codes_v2()
        Console.WriteLine("Processing")
        If newstringnumber = 0 Then newstringnumber = 300
        ' If dic_codes holds CL → {CL5 on points 101 and 102, CL7 on point 103} and
        ' newstringnumber is 300, then CL5 becomes CL300 on 101 and 102, and CL7 becomes CL301 on
        ' 103.
        For Each indexed_row_list In dic_codes
            curcodeonly = indexed_row_list.Key
            farp = newstringnumber
            For Each indexed_code_in_point In indexed_row_list.Value
                joins_point_list = indexed_code_in_point.Value
                Dim point_list = joins_point_list.pointnumber
                Dim index_list = joins_point_list.codelocations

                joincode = indexed_code_in_point.Key
                ' DELETESTRINGS is called with the old join code before any of its points is
                ' renamed.
                DELETESTRINGS(joincode)
                ' AND NOT THE STRING NUMBER
                For VancouverToOctoberPartOne As Integer = 0 To point_list.Count - 1
                    newaecpoint = all_pointsarray.Item(point_list(VancouverToOctoberPartOne))

                    cliplongstring = curcodeonly & Format(farp, "00")
                    ' Index 0 replaces the first case-insensitive match anywhere in the
                    ' description. Any other index replaces only inside the stored token, so the
                    ' same text elsewhere on the line is left alone. The indexes line up because
                    ' get_dictionary_of_codes_v2 split the uppercased text on the same spaces.
                    If index_list(VancouverToOctoberPartOne) = 0 Then
                        newaecpoint.Rawdescription = Replace(newaecpoint.Rawdescription, joincode, cliplongstring, 1, 1, CompareMethod.Text)
                    Else
                        'replace the code only at its indexed location in the description
                        split_terms = Split(newaecpoint.Rawdescription, " ", , CompareMethod.Text)
                        split_terms(index_list(VancouverToOctoberPartOne)) = Replace(split_terms(index_list(VancouverToOctoberPartOne)), joincode, cliplongstring, 1, 1, CompareMethod.Text)
                        INCREMENT = split_terms(0)
                        For pointcounter As Long = 1 To UBound(split_terms)
                            INCREMENT &= " " & split_terms(pointcounter)
                        Next
                        newaecpoint.Rawdescription = INCREMENT
                    End If
                    update_description_only(newaecpoint)
                Next
                farp += 1
            Next
        Next

        RESUME_JOINALL()
    End Sub

    ''' <summary>
    ''' Rebuilds dic_codes from scratch by scanning each point's uppercased description token by
    ''' token, stopping at the first token that starts with "-". For each token that checkifstring
    ''' marks as a string, the point number and the token's position are appended under its code
    ''' part and join code. A code used twice on one point is recorded twice, with different
    ''' positions.
    ''' </summary>
    Sub get_dictionary_of_codes_v2()

        REM  >    CREATE DICTIONARY OF ALL STRING CODES
        Dim dictionary_of_points_and_indexes As New Generic.Dictionary(Of String, str_listofcodes)
        dictionary_of_points_and_indexes.Clear()
        dic_codes.Clear()
        counter = -1 'start list at zero
        Dim join_by_code_list() As String
        Dim source As String
        Dim pntnums As ArrayList

        For Each aecpoint In all_pointsarray.Values.ToList
            source = UCase(aecpoint.Rawdescription)
            counter = counter + 1
            join_by_code_list = Split(source, " ", , CompareMethod.Text)
            Dim joinclasses As str_listofcodes
            For pointcodeindex As Integer = 0 To UBound(join_by_code_list)
                source = join_by_code_list(pointcodeindex)
                If Left(source, 1) = "-" Then Exit For
                joincode = checkifstring(source)
                If isstring Then
                    If dic_codes.ContainsKey(curcodeonly) Then
                        dictionary_of_points_and_indexes = dic_codes(curcodeonly)
                        If dictionary_of_points_and_indexes.ContainsKey(joincode) Then
                            'in dictionary
                            joinclasses = dictionary_of_points_and_indexes(joincode)
                            ' str_listofcodes is a structure, but its fields hold ArrayList
                            ' references, so Add changes the stored lists. The structure is still
                            ' written back into both dictionaries.
                            pntnums = joinclasses.pointnumber
                            pntnums.Add(aecpoint.Number)
                            ' Echoes each repeated code and its running occurrence count to the
                            ' command line.
                            sub_registry.App.ActiveDocument.Utility.Prompt(joincode & " , " & pntnums.Count)
                            joinclasses.pointnumber = pntnums
                            pntnums = joinclasses.codelocations
                            pntnums.Add(pointcodeindex)
                            joinclasses.codelocations = pntnums
                            dictionary_of_points_and_indexes(joincode) = joinclasses
                            dic_codes(curcodeonly) = dictionary_of_points_and_indexes
                        Else
                            pntnums = New ArrayList
                            pntnums.Add((aecpoint.Number))
                            joinclasses.pointnumber = pntnums
                            pntnums = New ArrayList
                            pntnums.Add((pointcodeindex))
                            joinclasses.codelocations = pntnums
                            dictionary_of_points_and_indexes.Add(joincode, joinclasses)
                            dic_codes(curcodeonly) = dictionary_of_points_and_indexes
                        End If
                    Else 'doesnt exist
                        dictionary_of_points_and_indexes = New Generic.Dictionary(Of String, str_listofcodes)
                        pntnums = New ArrayList
                        pntnums.Add(aecpoint.Number)
                        joinclasses.pointnumber = pntnums
                        pntnums = New ArrayList
                        pntnums.Add(pointcodeindex)
                        joinclasses.codelocations = pntnums
                        dictionary_of_points_and_indexes.Add(joincode, joinclasses)
                        dic_codes.Add(curcodeonly, dictionary_of_points_and_indexes)
                    End If
                End If
            Next
        Next


    End Sub
    ''' <summary>
    ''' Parallel lists: entry i of codelocations is the token index of the code on the point at
    ''' entry i of pointnumber.
    ''' </summary>
    Public Structure str_listofcodes
        Dim pointnumber As ArrayList
        Dim codelocations As ArrayList
    End Structure

End Module
