' Edits the descriptions ("codes"), numbers and elevations of survey points in a BricsCAD drawing.
' Most commands loop on SELECTPT, stop when curpointnumber is 0, write the change back with
' UPDATEPOINT, rebuild string linework for the affected codes with checkifstring then joinbycode,
' and finish with exporttofile(False). Module-level variables carry state between calls. Each
' add_*_to_codeS wrapper must set NewParameter before add_parameter_to_code runs. edit_code stores
' the starting code and elevation that RESUME_EDIT compares against once the modal form closes.
' Option Compare Text makes the = and <> comparisons here ignore case.
Option Compare Text

Imports Bricscad.ApplicationServices
Imports BricscadApp

Module sub_edit_code
    ''' <summary>
    ''' RESUME_EDIT applies nothing unless changepoint is True; it compares str_pointnumber with the
    ''' edited point's number to decide whether to renumber.
    ''' </summary>
    Public changepoint As Boolean
    Public str_pointdesc As String
    Public str_pointelev
    Public str_pointnumber As String

    Dim curaecpoint As surveypoint
    Dim BLOCKOBJ As surveypoint
    ''' <summary>
    ''' Set True by checkkdf whenever a key record matches; nothing in this module sets it back to
    ''' False.
    ''' </summary>
    Public FixAllocation As Boolean   'fix the point to a new alllocation
    Dim pt
    Dim startcode As String
    Dim startelev As Double
    Dim BLOCKDESC As Integer
    Dim BLOCKELEV As Integer
    Dim newcode As String
    Dim pointnumber As Integer
    Dim ICounter As Integer
    ''' <summary>
    ''' Suffix consumed by add_parameter_to_code; for .B and .O an offset is appended to it during a
    ''' pass.
    ''' </summary>
    Dim NewParameter As String

    ''' <summary>
    ''' Each wrapper only stores its suffix and starts the shared loop; add_F3_to_codeS uses ".E".
    ''' </summary>
    Sub ADD_C_TO_CODES()
        NewParameter = ".C"
        ADD_PARAMETER_TO_CODE()
    End Sub
    Sub add_L_to_codeS()
        NewParameter = ".L"

        ADD_PARAMETER_TO_CODE()
    End Sub
    Sub add_F_to_codeS()
        NewParameter = ".F"

        ADD_PARAMETER_TO_CODE()
    End Sub
    Sub add_F3_to_codeS()
        NewParameter = ".E"

        ADD_PARAMETER_TO_CODE()
    End Sub

    Sub add_J_to_codeS()
        NewParameter = ".J"

        ADD_PARAMETER_TO_CODE()
    End Sub


    Sub add_Z_to_codeS()
        NewParameter = ".Z"
        ADD_PARAMETER_TO_CODE()

    End Sub

    Sub add_U_to_codeS()
        NewParameter = ".U"

        ADD_PARAMETER_TO_CODE()
    End Sub


    Sub add_R_to_codeS()
        NewParameter = ".R"

        ADD_PARAMETER_TO_CODE()
    End Sub
    Sub add_A_to_codeS()
        NewParameter = ".A"

        ADD_PARAMETER_TO_CODE()
    End Sub
    Sub add_B_to_codeS()
        NewParameter = ".B"

        ADD_PARAMETER_TO_CODE()
    End Sub
    Sub add_O_to_codeS()
        NewParameter = ".O"

        ADD_PARAMETER_TO_CODE()
    End Sub


    ''' <summary>
    ''' Toggles NewParameter on the first space-separated code of each picked point. Example with
    ''' ".A" on "FENCE.L PIT": "FENCE.L" lacks ".A", so ".L" is stripped and ".A" appended, giving
    ''' "FENCE.A PIT"; picking it again removes ".A", giving "FENCE PIT".
    ''' </summary>
    Sub add_parameter_to_code()
        Dim parameterstring As String
        Dim new_parameter_string As String
        Dim codearray
        Dim spot As Integer
        Dim codestring As String
        Dim offsetconstant As Double = 0
        ' Kept because .B and .O append an offset to NewParameter, so the next pass must start
        ' from the bare suffix again.
        Dim base_parameter As String = NewParameter

        Do
            NewParameter = base_parameter
            aecpoint = SELECTPT()
            If curpointnumber = 0 Then Exit Do
            spot = aecpoint.Number
            parameterstring = aecpoint.Rawdescription
            codearray = Split(parameterstring, " ")
            ' joincode is taken from the whole description, and isstring is tested after this call
            ' to decide string handling.
            joincode = checkifstring(parameterstring)
            codestring = joincode 'gets the first string in the code 
            ' When .Z is already present, this pass removes it, so the Elevation attribute is made
            ' visible again and Elevation is restored from True_elevation.
            If NewParameter = ".Z" Then 'see if points are invisible on
                If InStr(codearray(0), NewParameter) Then
                    Dim All_attributes
                    All_attributes = aecpoint.blockref.GetAttributes
                    For k As Integer = 0 To UBound(All_attributes)
                        If All_attributes(k).TagString = "Elevation" Then
                            aecpoint.Elevation = aecpoint.True_elevation
                            All_attributes(k).INVISIBLE = False

                        End If
                    Next
                End If
            End If

            ' On a code that is not a string, only .U and .Z are accepted; any other suffix shows
            ' a message and ends the whole command.
            If Not isstring Then
                Select Case NewParameter
                    Case ".U", ".Z"
                    Case Else
                        MsgBox("This code is not a String code")
                        Exit Do
                End Select

            End If



            ' Already present means toggle off: every occurrence of the suffix is removed from the
            ' first code.
            If InStr(codearray(0), NewParameter) Then 'see if parameter is already there
                new_parameter_string = Replace(codearray(0), NewParameter, "")
            Else
                new_parameter_string = codearray(0)

                'if there are other parameters that required.

                Select Case NewParameter

                    ' A, F, J, E, L, R and B are mutually exclusive, so each strips the other six
                    ' before being appended; .O and the remaining suffixes strip nothing.
                    Case ".A"
                        new_parameter_string = remove_parameter(codearray(0), "L,F,R,B,E,J")
                    Case ".F"
                        new_parameter_string = remove_parameter(codearray(0), "L,A,R,B,E,J")
                    Case ".J"
                        new_parameter_string = remove_parameter(codearray(0), "L,F,A,R,B,E")
                    Case ".E"
                        new_parameter_string = remove_parameter(codearray(0), "L,F,A,R,B,J")
                    Case ".L"
                        new_parameter_string = remove_parameter(codearray(0), "F,A,R,B,E,J")

                    Case ".R"
                        new_parameter_string = remove_parameter(codearray(0), "L,F,A,B,E,J")
                    Case ".B"
                        ' Cancelling the prompt throws, which ends the command; an offset of 2.5
                        ' makes NewParameter ".B2.500".
                        Try
                            offsetconstant = App.ActiveDocument.Utility.GetReal("Enter Offset Distance : ")
                            NewParameter = NewParameter & Format(offsetconstant, "0.000")
                        Catch
                            Exit Do
                        End Try
                        new_parameter_string = remove_parameter(codearray(0), "L,F,A,R,E,J")

                    Case ".O"
                        Try
                            offsetconstant = App.ActiveDocument.Utility.GetReal("Enter Offset Distance : ")
                            NewParameter = NewParameter & Format(offsetconstant, "0.000")
                        Catch
                            Exit Do
                        End Try
                End Select

                new_parameter_string = new_parameter_string & NewParameter

            End If

            ' Only the first occurrence of the first code's text, which is the first code, is
            ' replaced.
            aecpoint.Rawdescription = Replace(aecpoint.Rawdescription, codearray(0), new_parameter_string, 1, 1)
            ' The point is written back before its string is deleted and rebuilt, so the rejoin
            ' reads the new description.
            Call UPDATEPOINT(aecpoint)
            ' Cleared before rejoining, as every other command here also does.
            checkmaxdistance = False
            DELETESTRINGS(joincode)
            checkifstring(joincode)

            If isstring Then
                joinbycode()
                exporttofile(False)
            End If

        Loop

    End Sub
    ''' <summary>
    ''' The first pick is the source and the second the target. The target keeps its description and
    ''' gets the source's full description appended after a space. Only the copied code's string is
    ''' rebuilt.
    ''' </summary>
    Sub APPENDcode()
        checkmaxdistance = False
        aecpoint = SELECTPT()
        If curpointnumber = 0 Then Exit Sub
        Dim tocopycode As String
        tocopycode = aecpoint.Rawdescription

        aecpoint = SELECTPT() ' button up
        If curpointnumber > 0 Then
            aecpoint.Rawdescription = aecpoint.Rawdescription & " " & tocopycode
            Call UPDATEPOINT(aecpoint)
            joincode = checkifstring(tocopycode)
            If isstring Then
                joinbycode()
                exporttofile(False)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Splits the comma list and removes every occurrence of "." plus each letter, e.g. "KERB.L.B"
    ''' with "L,F" gives "KERB.B"; input without any of them is returned unchanged.
    ''' </summary>
    Function remove_parameter(input_code As String, parameters_to_remove_string As String) As String

        ' goes through paramters to remoce from code

        Dim parameters_to_remove() As String
        Dim current_parameter As String
        parameters_to_remove = Split(parameters_to_remove_string, ",")

        For Each current_parameter In parameters_to_remove
            If InStr(input_code, "." & current_parameter) Then 'see if parameter is already there

                input_code = Replace(input_code, "." & current_parameter, "")

            End If


        Next
        Return input_code
    End Function

    ''' <summary>
    ''' The source is picked once and each later pick is overwritten with its description until a
    ''' pick returns point number 0. For every target, the strings of both its old code and the
    ''' copied code are rejoined. The export runs once, after the loop.
    ''' </summary>
    Sub copycode()


        checkmaxdistance = False
        aecpoint = SELECTPT()

        If curpointnumber = 0 Then Exit Sub
        Dim tocopycode As String, pointdesc As String, i As Integer
        tocopycode = aecpoint.Rawdescription

        aecpoint = SELECTPT() ' button up

        While curpointnumber > 0

            pointdesc = aecpoint.Rawdescription
            aecpoint.Rawdescription = tocopycode
            UPDATEPOINT(aecpoint)
            ' Matches the new description against the key records, which sets currkey and may set
            ' FixAllocation.
            checkkdf(aecpoint)

            joincode = checkifstring(pointdesc)
            If isstring Then joinbycode()
            joincode = checkifstring(tocopycode)
            If isstring Then joinbycode()

            aecpoint = SELECTPT() ' button up

        End While

        exporttofile(False)

    End Sub

    Sub edit_code()

        ' Builds the point dictionary on first use, since RESUME_EDIT looks numbers up in it.
        If all_pointsarray Is Nothing Then get_all_blockpts()

        On Error GoTo Err123 ' database not initialised

        checkmaxdistance = False
        aecpoint = SELECTPT()
        If curpointnumber = 0 Then Exit Sub

        ' Kept in a module field because RESUME_EDIT runs after the dialog and needs the same
        ' point.
        curaecpoint = aecpoint

        form_pointedit.tb_pointnum.Text = curaecpoint.Number
        pointnumber = curaecpoint.Number
        startcode = UCase(curaecpoint.Rawdescription)
        ' Stored rounded to three decimals, e.g. 12.34567 becomes 12.346, so RESUME_EDIT treats an
        ' unedited elevation as unchanged.
        startelev = Format(curaecpoint.Elevation, "0.000")
        form_pointedit.tb_pointdesc.Text = startcode
        form_pointedit.tb_pointelev.Text = startelev

        ' The dialog is modal, so RESUME_EDIT runs only after the form is closed.
        Bricscad.ApplicationServices.Application.ShowModalDialog(form_pointedit)
        RESUME_EDIT()

Err123:
        Exit Sub
        Resume Next

    End Sub

    ''' <summary>
    ''' Each picked point gets Elevation = -reading / 1000, e.g. 1250 gives -1.25. An initial
    ''' reading of 0 ends the command. Later, an entered 0 reuses the previous reading, so the loop
    ''' is left through the error handler, for example when GetReal is cancelled.
    ''' </summary>
    Sub applylevel()
        'this sub steps through points setting points of a level
        On Error GoTo Err123

        checkmaxdistance = False
        aecpoint = SELECTPT()
        If curpointnumber = 0 Then Exit Sub
        Dim reading As Double = App.ActiveDocument.Utility.GetReal("Enter Reading : ")
        Dim original_reading As Double = reading
        While reading <> 0
            aecpoint.Elevation = -reading / 1000
            aecpoint = SELECTPT()
            reading = App.ActiveDocument.Utility.GetReal("Enter Reading <" & Format(reading, "0.000"))
            If reading = 0 Then reading = original_reading Else original_reading = reading
        End While

Err123:
        Exit Sub
        Resume Next

    End Sub


    ''' <summary>
    ''' Applies the form's values to curaecpoint. The code is upper-cased and copied to the USERS2
    ''' system variable. A blank elevation becomes -999 and marks the point as not contourable, as
    ''' does a .Z in the code.
    ''' </summary>
    Sub RESUME_EDIT()

        Dim joinnumberstring As String

        joinnumberstring = ""

        newcode = UCase(form_pointedit.tb_pointdesc.Text)
        App.ActiveDocument.SetVariable("users2", newcode)
        Dim i As Integer, codestring As String
        Dim codearray
        Dim newelev As Double

        If form_pointedit.tb_pointelev.Text = "" Then
            newelev = -999
            curaecpoint.contourable = 0
        Else
            newelev = Val(form_pointedit.tb_pointelev.Text)
        End If

        If InStr(1, newcode, ".Z") > 0 Then
            curaecpoint.contourable = 0
        End If

        form_pointedit.Hide()

        If changepoint Then

            ' If the new number is already a dictionary key, assigning it is tried under Resume
            ' Next. An error reports the duplicate; otherwise editing continues on the point
            ' stored under that number. A free number is re-keyed: the old entry is removed, the
            ' point renumbered and re-added, and its attributes refreshed.
            If str_pointnumber <> curaecpoint.Number Then


                On Error Resume Next

                If all_pointsarray.ContainsKey(str_pointnumber) Then
                    aecpoint.Number = str_pointnumber


                    If Err.Number <> 0 Then

                        MsgBox("Entered Point Number Exists")
                        Err.Clear()
                    Else

                        curaecpoint = all_pointsarray.Item(str_pointnumber)

                    End If

                Else

                    all_pointsarray.Remove(curaecpoint.Number)

                    curaecpoint.Number = Val(str_pointnumber)
                    all_pointsarray.Add(curaecpoint.Number, curaecpoint)
                    update_attributes(curaecpoint, False)
                End If

            End If

            Dim attribute_updated As Boolean

            On Error GoTo Err123

            ' Both Elevation and True_elevation take the new value, and attribute_updated lets an
            ' unchanged code still trigger a rejoin.
            If startelev <> newelev Then
                curaecpoint.Elevation = newelev
                curaecpoint.True_elevation = newelev
                attribute_updated = True
                UPDATEPOINT(curaecpoint)
            End If


            If newcode <> startcode Then

                curaecpoint.Rawdescription = newcode

                newaecpoint = curaecpoint
                ' .P and .N are replaced by a bearing computed by ROTATEPOINT from newaecpoint,
                ' which must be set first.
                If InStr(1, newcode, ".P") > 0 Then
                    newcode = ROTATEPOINT()
                Else
                    If InStr(1, newcode, ".N") > 0 Then
                        newcode = ROTATEPOINT()
                    Else

                    End If
                End If

                curaecpoint.Rawdescription = newcode

                UPDATEPOINT(curaecpoint)
                'extract code with space to split

                codearray = Split(startcode, " ")

                ' Strings of every old code are rejoined first, so linework the point has left is
                ' rebuilt without it, then every new code is rejoined.
                For i = 0 To UBound(codearray)

                    codestring = codearray(i)
                    joincode = checkifstring(codestring)

                    If isstring Then joinbycode()

                Next


                codearray = Split(curaecpoint.Rawdescription, " ")

                For i = 0 To UBound(codearray)

                    codestring = codearray(i)
                    joincode = checkifstring(codestring)

                    ' joinnumberstring is always empty here, so only codes with an empty joincode
                    ' are skipped.
                    If isstring And joincode <> joinnumberstring Then joinbycode()


                Next


                If InStr(1, newcode, ".X") > 0 Then

                    Dim externalstring As String

                    ' Everything after .X plus a trailing space is passed on, e.g. "TREE.XFOO"
                    ' sends "FOO "; nothing follows when .X ends the code.
                    externalstring = Mid(newcode, InStr(1, newcode, ".X") + 2) & " "

                    If Len(externalstring) > 1 Then

                        RUNEXTERNAL(externalstring)

                    End If

                End If


            Else 'if code the same then check otehr attributes

                ' Code unchanged but elevation edited: only the starting code's string is
                ' rejoined.
                If attribute_updated Then
                    joincode = checkifstring(startcode)
                    If isstring Then
                        joinbycode()
                    End If

                End If

            End If
            exporttofile(False)

        End If
Err123:
        Exit Sub
        Resume Next

    End Sub

    ''' <summary>
    ''' Returns the description with .P or .N replaced by a bearing in degrees to four places from
    ''' this point to a target, measured from the X axis; a target directly +Y gives 90 degrees.
    ''' Both tests need the suffix after the first character. With neither, no value is assigned.
    ''' </summary>
    Function ROTATEPOINT() As String
        '' for .P code
        Dim totpoint(2) As Double
        Dim targetpoint(2) As Double
        Dim bearing As String
        Dim pointnumber As Long
        Dim arraykey As surveypoint
        totpoint(0) = newaecpoint.Easting
        totpoint(1) = newaecpoint.Northing
        totpoint(2) = 0
        Dim targetfound As Boolean
        targetfound = True

        If InStr(2, UCase(newaecpoint.Rawdescription), ".P") > 1 Then ' see if there is a point number to sight on
            ' don't use pointnumber. Use all points array if no
            arraykey = all_pointsarray.First.Value
            ' Walks down from the previous number to the first dictionary entry's number. The
            ' first key that exists becomes the target and sets targetfound to False; missing keys
            ' throw and are skipped.
            For pointnumber = newaecpoint.Number - 1 To arraykey.Number Step -1

                Try
                    arraykey = all_pointsarray(pointnumber)
                    targetfound = False
                    Exit For
                Catch
                    Continue For
                End Try

            Next
            ' targetfound stays True only when no lower-numbered point exists, and then a bearing
            ' of 0 is written.
            If targetfound Then
                bearing = " 0"
                ROTATEPOINT = Replace(newaecpoint.Rawdescription, ".P", " " & bearing)
            Else
                targetpoint(0) = arraykey.Easting
                targetpoint(1) = arraykey.Northing
                targetpoint(2) = 0
                bearing = " " & App.ActiveDocument.Utility.AngleToString(App.ActiveDocument.Utility.AngleFromXAxis(totpoint, targetpoint), BricscadDb.AcAngleUnits.acDegrees, 4)
                ROTATEPOINT = Replace(newaecpoint.Rawdescription, ".P", " " & bearing)
            End If

        Else

            If InStr(2, UCase(newaecpoint.Rawdescription), ".N") > 1 Then ' see if there is a point number to sight on
                Dim aecpoint As surveypoint
                ' For .N the target is whatever get_next_point returns for this number.
                aecpoint = get_next_point(newaecpoint.Number)

                targetpoint(0) = aecpoint.Easting
                targetpoint(1) = aecpoint.Northing
                targetpoint(2) = 0
                bearing = " " & App.ActiveDocument.Utility.AngleToString(App.ActiveDocument.Utility.AngleFromXAxis(totpoint, targetpoint), BricscadDb.AcAngleUnits.acDegrees, 4)
                ROTATEPOINT = Replace(newaecpoint.Rawdescription, ".N", " " & bearing)


            End If

        End If

    End Function


    ''' <summary>
    ''' Returns False when a key record matches curcodeonly and True otherwise, setting currkey to
    ''' the match. A record ending in "*" matches as a prefix, e.g. "TR*" matches "TREE". The scan
    ''' continues after a prefix match, so a later, more complete match replaces it, and stops at an
    ''' exact-length match. Any error sets the result to True and resumes.
    ''' </summary>
    Function checkkdf(ByRef aecpointtocheck As surveypoint) As Boolean


        'checks the code file for the the current code
        ' if any code is not found sets true;
        ' enters cde variables

        Dim checkedcode As String = checkifstring(aecpointtocheck.Rawdescription)

        On Error GoTo badkey

        currkey = Nothing
        checkkdf = True
        Dim i As Integer
        Dim codestringtocheck As String
        Dim substrlen As Integer
        For i = 0 To KEYRECORDS.GetLength(0) - 1

            keyrecord = KEYRECORDS(i)
            codestringtocheck = keyrecord.code

            If Right(codestringtocheck, 1) = "*" Then
                codestringtocheck = Mid(codestringtocheck, 1, Len(codestringtocheck) - 1)
                substrlen = Len(codestringtocheck)
            Else
                ' Without "*", the comparison covers all of curcodeonly, so only an exact match
                ' counts.
                substrlen = Len(curcodeonly)

            End If

            If codestringtocheck = Mid(curcodeonly, 1, substrlen) Then
                currkey = keyrecord
                checkkdf = False
                FixAllocation = True
                If Len(curcodeonly) = substrlen Then Exit Function
            End If
        Next


        On Error Resume Next

        Exit Function

badkey:

        checkkdf = True
        Resume Next
    End Function

    ''' <summary>
    ''' Returns the layer of the point's block reference.
    ''' </summary>
    Function getpointlayer(ByRef cur_point As surveypoint) As String
        getpointlayer = cur_point.blockref.Layer

    End Function

End Module
