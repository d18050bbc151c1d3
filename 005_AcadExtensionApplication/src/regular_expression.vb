' Normalises a survey code string: a leading pair of numeric tokens is merged into one zero-padded
' code, expanded point attributes are shortened back to their short dot form, and "--Beg"/"--End"
' become "--".
Option Compare Text

Module regular_expression

    Public Function fix_leica_codes(ByVal intext As String) As String
        Dim b As String
        Dim i As Integer
        Dim textsplit() As String
        Dim thistext As String = ""

        b = intext
        textsplit = Split(b, " ")
        If IsNumeric(textsplit(0)) = True Then
            Try
                ' With a single token, reading textsplit(1) throws, and the empty Catch leaves b
                ' as the input.
                If IsNumeric(textsplit(1)) Then
                    ' For example, "12 3 TREE" becomes "01203 TREE".
                    thistext = Format(Val(textsplit(0)), "000") & Format(Val(textsplit(1)), "00")
                    For i = 2 To UBound(textsplit)
                        thistext = thistext & " " & textsplit(i)
                    Next
                    b = thistext
                End If
            Catch
            End Try
        End If

        'some studios use '.z' for set to zero after '.z (remove rl)' is attached
        'change back to original leica attributes for correct symbology at completion
        b = Replace(b, " .Z (Remove RL)", ".Z", , 1, vbTextCompare)
        ' Spaced forms are replaced before the unspaced ones so that the preceding space is
        ' removed too; each call changes only the first occurrence.
        b = Replace(b, " .F (Start Arc)", ".F", , 1, vbTextCompare)
        b = Replace(b, " .L (End Arc)", ".L", , 1, vbTextCompare)
        b = Replace(b, " .C (Close Str)", ".C", , 1, vbTextCompare)
        b = Replace(b, " .N (Sym Align)", ".N", , 1, vbTextCompare)
        b = Replace(b, " .R (Create Last)", ".R", , 1, vbTextCompare)
        b = Replace(b, ".Z (Remove RL)", ".Z", , 1, vbTextCompare)
        b = Replace(b, ".F (Start Arc)", ".F", , 1, vbTextCompare)
        b = Replace(b, ".L (End Arc)", ".L", , 1, vbTextCompare)
        b = Replace(b, ".C (Close Str)", ".C", , 1, vbTextCompare)
        b = Replace(b, ".N (Sym Align)", ".N", , 1, vbTextCompare)
        b = Replace(b, ".R (Create Last)", ".R", , 1, vbTextCompare)

        ' Every occurrence is replaced here.
        b = Replace(b, "--Beg", "--", , -1, vbTextCompare)
        b = Replace(b, "--End", "--", , -1, vbTextCompare)

        Return b
    End Function

End Module
