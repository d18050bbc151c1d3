' Splits a point code into a leading code and any trailing number, and reports the result through
' shared fields as well as the return value. curcodeonly receives the code part,
' join_by_code.isstring becomes True only when a positive trailing number is found, and
' numericcodelen copies the length setting. mod_main.integerlength drives the split. A positive
' value caps the length of a code that starts with a digit, zero is first replaced by 3, and a
' negative value takes a fixed-length prefix of its absolute size.
Imports Autodesk.AutoCAD.Geometry
Imports Bricscad.Publishing
Imports Bricscad.PlottingServices
Imports Bricscad.Windows
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports Bricscad.EditorInput
Imports Bricscad.ApplicationServices
Imports Teigha
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Windows.Forms
Imports System.Guid


Module subcheckifstring


    ''' <summary>
    ''' Returns "" for empty input, or for a digit code cut short by a decimal point: "12.5" with
    ''' length 3 sets curcodeonly to "12" and returns "". The argument is never changed despite
    ''' ByRef.
    ''' </summary>
    Function checkifstring(ByRef codetoscanfor As String) As String

        Dim j As Integer
        Dim codereturn As String = ""

        Dim intstring As String = ""
        Dim codenumberstring As String
        If mod_main.integerlength = 0 Then mod_main.integerlength = 3
        numericcodelen = mod_main.integerlength
        ' Cleared first, so every exit path that does not set it leaves False.
        join_by_code.isstring = False
        If Len(codetoscanfor) < 1 Then
            codereturn = ""
            curcodeonly = ""
            GoTo cont_
        End If
        If mod_main.integerlength > 0 Then
            codenumberstring = ""
            ' Digit-led code: digits are taken up to integerlength, and the first non-digit ends
            ' the code.
            If 47 < Asc(Mid(codetoscanfor, 1, 1)) And Asc(Mid(codetoscanfor, 1, 1)) < 58 Then
                For j = 2 To Len(codetoscanfor)
                    If Asc(Mid(codetoscanfor, j, 1)) >= 48 And Asc(Mid(codetoscanfor, j, 1)) <= 57 Then
                        If j > mod_main.integerlength Then Exit For
                        curcodeonly = Left(codetoscanfor, j)
                    ElseIf Asc(Mid(codetoscanfor, j, 1)) = 46 Then
                        curcodeonly = Left(codetoscanfor, j - 1)
                        join_by_code.isstring = False
                        GoTo cont_
                    Else
                        ' Any other character ends the code and the whole input is returned. The
                        ' input counts as numbered when the text after that character reads
                        ' positive, e.g. "12A5" gives curcodeonly "12" and Val("5") = 5, so
                        ' isstring is True.
                        curcodeonly = Left(codetoscanfor, j - 1)
                        codereturn = codetoscanfor
                        If Len(codetoscanfor) > j Then
                            If Val(Mid(codetoscanfor, j + 1)) > 0 Then
                                join_by_code.isstring = True
                            Else
                                join_by_code.isstring = False
                            End If
                        Else
                            join_by_code.isstring = False
                        End If
                        GoTo cont_
                    End If
                Next
                ' An all-digit input exactly integerlength long is a bare code with no number,
                ' e.g. "123".
                If Len(codetoscanfor) = mod_main.integerlength Then
                    codereturn = codetoscanfor
                    curcodeonly = codetoscanfor
                    join_by_code.isstring = False
                    GoTo cont_
                End If
                ' For longer digit-led input, the first integerlength characters are the code and
                ' any following digits are appended, so "1234" gives code "123", number "4" and
                ' returns "1234".
                intstring = Mid(codetoscanfor, 1, mod_main.integerlength)
                curcodeonly = intstring

                ' Shorter input such as "12" reads Val("") = 0 and returns "12" with no number.
                If Val(Mid(codetoscanfor, mod_main.integerlength + 1)) = 0 Then
                    join_by_code.isstring = False
                Else
                    ' Uppercase letters, or characters from space through slash, stop the scan.
                    ' Other characters, such as lowercase letters, are skipped without ending it.
                    For j = mod_main.integerlength + 1 To Len(codetoscanfor)
                        If Asc(Mid(codetoscanfor, j, 1)) >= 48 And Asc(Mid(codetoscanfor, j, 1)) <= 57 Then
                            join_by_code.isstring = True
                            intstring = intstring & Mid(codetoscanfor, j, 1)
                            codenumberstring = codenumberstring & Mid(codetoscanfor, j, 1)
                        ElseIf Asc(Mid(codetoscanfor, j, 1)) >= 65 And Asc(Mid(codetoscanfor, j, 1)) <= 90 Then
                            Exit For
                        ElseIf Asc(Mid(codetoscanfor, j, 1)) >= 32 And Asc(Mid(codetoscanfor, j, 1)) <= 47 Then
                            Exit For
                        End If
                    Next
                End If
            Else
                'no digit in first member of string
                For j = 1 To Len(codetoscanfor)
                    ' Letters and digits accumulate in order, so "TREE12" sets curcodeonly to
                    ' "TREE" and returns "TREE12". curcodeonly is updated only on letters, so it
                    ' ends at the last letter seen.
                    If Asc(Mid(codetoscanfor, j, 1)) >= 48 And Asc(Mid(codetoscanfor, j, 1)) <= 57 Then
                        join_by_code.isstring = True
                        codenumberstring = codenumberstring & Mid(codetoscanfor, j, 1)
                        intstring = intstring & Mid(codetoscanfor, j, 1)
                    ElseIf Asc(Mid(codetoscanfor, j, 1)) >= 65 And Asc(Mid(codetoscanfor, j, 1)) <= 122 Then
                        intstring = intstring & Mid(codetoscanfor, j, 1)
                        curcodeonly = intstring
                    ElseIf Asc(Mid(codetoscanfor, j, 1)) >= 32 And Asc(Mid(codetoscanfor, j, 1)) <= 47 Then
                        Exit For
                    End If
                Next
            End If
            codereturn = intstring
            ' Also catches tails such as "FN0", whose digits are all zero.
            If Val(codenumberstring) = 0 Then
                join_by_code.isstring = False
            End If
        Else
            join_by_code.isstring = False
            codenumberstring = ""

                ' Negative setting: the first Abs(integerlength) characters are the code whatever
                ' their type, e.g. -2 with "TR15" gives code "TR" and number "15".
                If Len(codetoscanfor) > Abs(mod_main.integerlength) Then
                    curcodeonly = Mid(codetoscanfor, 1, Abs(mod_main.integerlength))
                    intstring = curcodeonly
                    For j = Abs(mod_main.integerlength) + 1 To Len(codetoscanfor)
                        If Asc(Mid(codetoscanfor, j, 1)) >= 48 And Asc(Mid(codetoscanfor, j, 1)) <= 57 Then
                            join_by_code.isstring = True
                            codenumberstring = codenumberstring & Mid(codetoscanfor, j, 1)
                            intstring = intstring & Mid(codetoscanfor, j, 1)
                        ElseIf Asc(Mid(codetoscanfor, j, 1)) >= 65 And Asc(Mid(codetoscanfor, j, 1)) <= 122 Then
                            intstring = intstring & Mid(codetoscanfor, j, 1)
                        ElseIf Asc(Mid(codetoscanfor, j, 1)) >= 32 And Asc(Mid(codetoscanfor, j, 1)) <= 47 Then
                            Exit For
                        End If
                        ' codereturn is updated only after a character passes the checks, so a
                        ' space right after the prefix, as in "TR 5", returns "".
                        codereturn = intstring
                    Next
                    ' A number that reads as zero is not a line number.
                    If Val(codenumberstring) = 0 Then
                        join_by_code.isstring = False
                    End If
                Else
                    ' Input no longer than the prefix is taken whole as the code.
                    curcodeonly = codetoscanfor
                    codereturn = curcodeonly
                End If
        End If
cont_:
        Return (codereturn)
    End Function


End Module
