' Converts a fixed-column text file into an RW5-style text file, writing each input line either as
' observation records or as a -- comment line. Lines whose first character is 1 are observations.
' A non-blank name in columns 2 to 7 starts a setup, and its name and column-8 value carry over to
' the observation lines after it, along with its column-22 value, which those lines may replace.
Option Compare Text
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime

Module mod_convert_cngraw
    Public Sub convert_cng_raw(ByRef CNGfilename As String, ByRef rwfilename As String)

        Dim cngstring As String = ""
        Dim ch As Double = 0
        Dim clin As Single = 0
        Dim newclin As Single = 0
        Dim csl As String = ""
        Dim crddescr As String = ""
        Dim obj As String = ""
        Dim sname As String = ""
        Dim typecng As String = ""
        Dim att As String = ""
        ' The extension test ignores case under Option Compare Text, so a name ending in .rw5 or
        ' .RW5 is kept; any other name, or one of three characters or fewer, gets .rw5 appended,
        ' and the change reaches the caller through ByRef.
        If Len(rwfilename) > 3 Then
            If Mid(rwfilename, Len(rwfilename) - 3) <> ".RW5" Then
                rwfilename = rwfilename & ".rw5"
            End If
        Else
            rwfilename = rwfilename & ".rw5"
        End If


        FileOpen(1, CNGfilename, Microsoft.VisualBasic.OpenMode.Input)
        FileOpen(2, rwfilename, Microsoft.VisualBasic.OpenMode.Output)
        PrintLine(2, "--Created from file : " & CNGfilename)
        PrintLine(2, "--This Filename : " & rwfilename)

        Do While Not EOF(1)


            cngstring = LineInput(1)

            ' Blank lines and lines not starting with 1 give Val 0 and are copied as -- comments.
            If Val(Mid(cngstring, 1, 1)) = 1 Then ' create observation string
                If Len(Trim(Mid(cngstring, 2, 6))) > 0 Then
                    sname = Trim(Mid(cngstring, 2, 6))

                    ch = Val(Trim(Mid(cngstring, 8, 8)))
                    obj = Trim(Mid(cngstring, 16, 6))
                    clin = Val(Trim(Mid(cngstring, 22, 8)))
                    typecng = Trim(Mid(cngstring, 30, 10))
                    crddescr = Trim(Mid(cngstring, 40, 9))
                    csl = Trim(Mid(cngstring, 49, 10))

                    PrintLine(2, "LS,HI " & Format(ch, "#0.000##") & ",HR " & Format(clin, "#0.000##"))

                    PrintLine(2, "BK ,OP " & sname & ",BP" & obj & ",BC0,BS" & Format(typecng, "#0.0000"))

                    PrintLine(2, "SS,OP " & sname & ",FP " & obj & ",AR" & typecng & ",ZE" & csl & ",SD" & crddescr & ",--STN BS")
                Else
                    newclin = Val(Trim(Mid(cngstring, 22, 8)))
                    ' A new LS line is written only when the column-22 value differs from the last
                    ' one written; it reuses the current setup's column-8 value.
                    If newclin <> clin Then
                        clin = newclin
                        PrintLine(2, "LS,HI " & Format(ch, "#0.000##") & ",HR " & Format(clin, "#0.000##"))
                    End If
                    typecng = Trim(Mid(cngstring, 30, 10))
                    crddescr = Trim(Mid(cngstring, 40, 9))
                    csl = Trim(Mid(cngstring, 49, 10))
                    obj = Trim(Mid(cngstring, 59, 6))
                    att = Trim(Mid(cngstring, 65))
                    PrintLine(2, "SS,OP " & sname & ",FP " & obj & ",AR" & typecng & ",ZE" & csl & ",SD" & crddescr & ",--" & att)
                End If
            Else

                PrintLine(2, "--" & cngstring)
            End If


        Loop

        FileClose(1)
        FileClose(2)

    End Sub

End Module
