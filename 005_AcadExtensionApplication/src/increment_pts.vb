' Adds a user-entered increment to the code words in survey point descriptions. run_incr shows the
' increment dialog. When wherefrom is 1, it takes point numbers from the selected survey point
' blocks, or from every key of all_pointsarray if none are selected. It then rewrites each point's
' Rawdescription word by word. testforstring_incr leaves each new word in the module field
' newcurrentcode, and makemember records each changed old and new code once in codestocheck. After
' all points are done, joins are resumed and the points are exported.
Option Compare Text
Imports BricscadDb
Imports BricscadApp
Imports Bricscad.ApplicationServices
Imports TeighaDNA
Imports System.Windows.Forms
Imports CSDApi
Imports System
Imports System.Math

Module increment_pts


    ''' <summary>
    ''' Output of testforstring_incr, read by run_incr straight after each call.
    ''' </summary>
    Dim newcurrentcode As String
    Dim code As String
    ''' <summary>
    ''' Distinct codes gathered in a run; numcodestocheck is the last used index and is -1 when the
    ''' list is empty.
    ''' </summary>
    Dim codestocheck() As String
    Dim numcodestocheck As Integer
    Public string_incr As Integer

    Sub run_incr(ByVal wherefrom As Integer)
        Dim Form As New INCREMENTSTRNUMS_FORM()
        ' Blocks until the dialog hides itself, so string_incr already holds the entered increment
        ' when the points are processed.
        Call Bricscad.ApplicationServices.Application.ShowModalDialog(Form)
        Form.Dispose()

        pointsarray = New ArrayList
        Dim point_number As Long
        Dim attrvals
        Dim pt_aecobj As AcadObject
        Dim newdescription
        Dim iposition
        Dim oneword As String
        Dim pointsplit() As String
        If wherefrom = 1 Then
            app_select = getselection_of_surveypoints(False, "surveypoint*")
            If app_select.Count > 0 Then

                For Each pt_aecobj In app_select
                    attrvals = pt_aecobj.GetAttributes()
                    Dim iX As Integer
                    For iX = 0 To UBound(attrvals)
                        Select Case attrvals(iX).TagString
                            Case "point_number"
                                ' Only the point_number attribute is kept, converted with CLng to
                                ' the key type used by all_pointsarray.
                                pointsarray.Add(CLng(attrvals(iX).textstring))
                        End Select
                    Next iX
                Next pt_aecobj
            Else
                For Each point_number In all_pointsarray.Keys ' to pointsarray
                    pointsarray.Add(point_number)
                Next
            End If
        Else

        End If
        ' From here on errors are skipped and execution continues with the next statement.
        On Error Resume Next
        interactive_code = False
        counter = 0
        numpts = aecpoints.Count - 1
        numcodestocheck = -1
        For Each point_number In pointsarray

            aecpoint = all_pointsarray.Item(point_number)

            newdescription = aecpoint.Rawdescription
            Dim iX As Integer
            pointsplit = Split(newdescription, " ", -1, vbTextCompare)
            For iX = 0 To UBound(pointsplit)
                oneword = pointsplit(iX)
                ' A word starting with "-" ends code processing, so it and every later word are
                ' kept unchanged.
                If Left(oneword, 1) = "-" Then
                    Exit For
                Else
                    iposition = InStr(oneword, ".", vbTextCompare)
                    ' Only the part before the first dot is tested. For "TR12.5", "TR12" becomes
                    ' "TR13", and Replace (first match only) turns the word into "TR13.5".
                    If iposition > 0 Then oneword = Mid(oneword, 1, iposition - 1)
                    Call testforstring_incr(oneword)
                    pointsplit(iX) = Replace(pointsplit(iX), oneword, newcurrentcode, 1, 1, vbTextCompare)
                    If oneword <> newcurrentcode Then
                        Call makemember(oneword)
                        Call makemember(newcurrentcode)

                    End If
                End If
            Next
            ' Rejoins with single spaces. Split keeps empty entries, so runs of spaces come back
            ' as they were.
            oneword = pointsplit(0)
            For iX = 1 To UBound(pointsplit)
                oneword = oneword + " " + pointsplit(iX)
            Next iX
            aecpoint.Rawdescription = oneword
            Call update_description_only(aecpoint)
            counter = counter + 1
        Next point_number
        Call RESUME_JOINALL()
        Call exporttofile(False)
    End Sub
    ''' <summary>
    ''' Under Option Compare Text this comparison ignores case, so "tr1" and "TR1" count as the same
    ''' code.
    ''' </summary>
    Sub makemember(ByRef stringtocheck As String)
        Dim icounter As Integer
        For icounter = 0 To numcodestocheck
            If codestocheck(icounter) = stringtocheck Then
                Exit Sub
            Else
            End If
        Next
        numcodestocheck = numcodestocheck + 1
        ReDim Preserve codestocheck(numcodestocheck)
        codestocheck(numcodestocheck) = stringtocheck
    End Sub
    ''' <summary>
    ''' When integerlength is positive, codes of pure digits keep their first integerlength
    ''' characters and have the rest incremented. Codes starting with an uppercase letter have
    ''' everything from their first digit incremented. When integerlength is zero or negative, the
    ''' first Abs(integerlength) characters are kept and a positive remainder is incremented.
    ''' </summary>
    Sub testforstring_incr(ByRef CurrentCode)

        Dim numlen As Integer
        Dim charnum As Integer
        Dim charcounter As Integer
        If integerlength > 0 Then
            numlen = Len(CurrentCode)
            charcounter = 1
            isstring = False
            newcurrentcode = CurrentCode


            ' Example with integerlength 2 and increment 1: for "1205", 1205 > 100 and 1205 Mod
            ' 100 = 5, so the result is "12" & (5 + 1) = "126". Multiples of 100 are left
            ' unchanged.
            If Val(CurrentCode) > (10 ^ integerlength) And (Val(CurrentCode) Mod 100) <> 0 Then
                newcurrentcode = Mid(CurrentCode, 1, integerlength) _
                & Val(Mid(CurrentCode, integerlength + 1)) + string_incr

            End If


            ' Asc 65 to 90 covers only "A" to "Z", so codes starting with a lowercase letter are
            ' not changed here. Example: "TR12" with increment 1 finds its first digit at position
            ' 3 and becomes "TR" & 13 = "TR13".
            If Asc(Left(CurrentCode, 1)) >= 65 And Asc(Left(CurrentCode, 1)) <= 90 Then



                Do While charcounter <= numlen
                    charnum = Asc(Mid(CurrentCode, charcounter, 1))

                    ' charcounter is advanced before the digit test, which is why the -2 and -1
                    ' offsets point back at the digit.
                    charcounter = charcounter + 1
                    If charnum >= 48 And charnum <= 57 Then
                        newcurrentcode = Mid(CurrentCode, 1, charcounter - 2) _
                            & Val(Mid(CurrentCode, charcounter - 1)) + string_incr
                        Exit Do
                    End If
                Loop
            Else

            End If
        Else
            newcurrentcode = CurrentCode
            ' Example with integerlength -2 and increment 5: "AB15" keeps "AB", Val("15") = 15 >
            ' 0, so it becomes "AB20".
            If Len(CurrentCode) > Abs(integerlength) Then
                If Val(Mid(CurrentCode, Abs(integerlength) + 1)) > 0 Then
                    newcurrentcode = Mid(CurrentCode, 1, Abs(integerlength)) _
                    & Val(Mid(CurrentCode, Abs(integerlength) + 1)) + string_incr
                End If

            End If

        End If
    End Sub
End Module
