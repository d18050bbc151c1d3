Option Compare Text
Imports System.IO

''' <summary>
''' Converts a Leica GSI file (GSI-8 words of 16 characters, or GSI-16 lines starting with "*")
''' to an RW5 raw file. Each word is a two-digit word index, four information characters (the
''' last gives the units), a sign and the value; words are separated by spaces. Word 11 is the
''' point, 21/22 the horizontal and zenith angles, 31/32 the slope and horizontal distances,
''' 41-49 a code block, 71-79 remarks, 81-83 target and 84-86 station coordinates, 87 the target
''' height and 88 the instrument height. With codedafter a code block belongs to the record before
''' it, otherwise to the next record.
''' </summary>
Module mod_convertleica_1

    ''' <summary>
    ''' Drops the leading zeros that pad GSI point names and codes, so "00000123" gives "123". A
    ''' value of zeros only is returned as it is.
    ''' </summary>
    Public Function stripzeros(ByVal value As String) As String
        Dim stripped As String = value.TrimStart("0"c)
        If stripped = "" Then Return value
        Return stripped
    End Function

    ''' <summary>
    ''' Angle word as RW5 text DDD.MMSSs: gon (units 2), decimal degrees (3), DMS (4) or mil (5).
    ''' </summary>
    Private Function gsi_angle(ByVal word As String) As String
        Dim raw As Double = Val(Mid(word, 8)) / 100000.0#
        Dim degrees As Double
        Select Case Mid(word, 6, 1)
            Case "4"
                Return Format(raw, "0.00000")
            Case "2"
                degrees = raw * 0.9
            Case "5"
                degrees = Val(Mid(word, 8)) / 10000.0# * 360.0# / 6400.0#
            Case Else
                degrees = raw
        End Select
        Dim tenths As Long = Math.Round(degrees * 36000.0#)
        Return Format(tenths \ 36000, "0") & "." & Format((tenths Mod 36000) \ 600, "00") & Format(tenths Mod 600, "000")
    End Function

    ''' <summary>
    ''' Distance or coordinate word in metres or feet, by its units: 0 and 1 are thousandths, 6
    ''' and 7 ten-thousandths, 8 hundred-thousandths.
    ''' </summary>
    Private Function gsi_length(ByVal word As String) As Double
        Dim value As Double = Val(Mid(word, 8))
        Select Case Mid(word, 6, 1)
            Case "6", "7"
                value = value / 10000.0#
            Case "8"
                value = value / 100000.0#
            Case Else
                value = value / 1000.0#
        End Select
        If Mid(word, 7, 1) = "-" Then value = -value
        Return value
    End Function

    Public Sub convertleica_1(ByVal gsifilename As String, ByRef rwfilename As String)

        If Len(rwfilename) > 3 Then
            If Mid(rwfilename, Len(rwfilename) - 3) <> ".RW5" Then rwfilename = rwfilename & ".rw5"
        Else
            rwfilename = rwfilename & ".rw5"
        End If

        Dim output As New List(Of String)
        output.Add("--Created from file : " & gsifilename)
        output.Add("--This Filename : " & rwfilename)

        ' A record waits here until the next line shows whether a code block follows it.
        Dim pending As String = ""
        Dim pendingcode As String = ""
        Dim station As String = ""
        Dim lastht As Double = -9999

        For Each line As String In File.ReadAllLines(gsifilename)
            Dim words As New Dictionary(Of String, String)
            For Each word As String In Split(Trim(line.TrimStart("*"c)), " ")
                If Len(word) > 7 And Not words.ContainsKey(Left(word, 2)) Then words.Add(Left(word, 2), word)
            Next
            If words.Count = 0 Then Continue For

            Dim code As String = ""
            For w As Integer = 41 To 49
                If words.ContainsKey(CStr(w)) Then code = Trim(code & " " & stripzeros(Mid(words(CStr(w)), 8)))
            Next
            If code <> "" And Not words.ContainsKey("21") And Not words.ContainsKey("81") And Not words.ContainsKey("84") Then
                ' A code block alone.
                If codedafter And pending <> "" Then
                    pending = pending & If(pending.EndsWith(",--"), "", " ") & code
                Else
                    pendingcode = Trim(pendingcode & " " & code)
                End If
                Continue For
            End If

            If pending <> "" Then output.Add(pending)
            pending = ""
            Dim remark As String = ""
            For w As Integer = 71 To 79
                If words.ContainsKey(CStr(w)) Then remark = Trim(remark & " " & stripzeros(Mid(words(CStr(w)), 8)))
            Next
            If Not codedafter Then remark = Trim(pendingcode & " " & remark)
            pendingcode = ""
            Dim point As String = ""
            If words.ContainsKey("11") Then point = stripzeros(Mid(words("11"), 8))

            If Not words.ContainsKey("21") And (words.ContainsKey("84") Or words.ContainsKey("88")) Then
                ' Station setup.
                station = point
                If words.ContainsKey("84") Then
                    output.Add("SP,PN" & station & ",N " & Format(gsi_length(words("85")), "0.0000###") & ",E " & Format(gsi_length(words("84")), "0.0000###") _
                               & ",EL " & Format(If(words.ContainsKey("86"), gsi_length(words("86")), 0.0#), "0.0000###") & ",--" & remark)
                End If
                output.Add("BK,OP" & station & ",BP,BS0.0000,BC0.0000")
                If words.ContainsKey("88") Then output.Add("LS,HI " & Format(gsi_length(words("88")), "0.000####"))
            ElseIf words.ContainsKey("21") Then
                If words.ContainsKey("87") Then
                    If gsi_length(words("87")) <> lastht Then
                        lastht = gsi_length(words("87"))
                        output.Add("LS,HR " & Format(lastht, "0.000####"))
                    End If
                End If
                pending = "SS,OP" & station & ",FP" & point & ",AR" & gsi_angle(words("21"))
                If words.ContainsKey("22") Then pending = pending & ",ZE" & gsi_angle(words("22"))
                If words.ContainsKey("31") Then
                    pending = pending & ",SD" & Format(gsi_length(words("31")), "0.0000###")
                ElseIf words.ContainsKey("32") Then
                    pending = pending & ",HD" & Format(gsi_length(words("32")), "0.0000###")
                End If
                pending = pending & ",--" & remark
            ElseIf words.ContainsKey("81") Then
                pending = "SP,PN" & point & ",N " & Format(gsi_length(words("82")), "0.0000###") & ",E " & Format(gsi_length(words("81")), "0.0000###") _
                          & ",EL " & Format(If(words.ContainsKey("83"), gsi_length(words("83")), 0.0#), "0.0000###") & ",--" & remark
            End If
        Next
        If pending <> "" Then output.Add(pending)

        File.WriteAllLines(rwfilename, output)

    End Sub

End Module
