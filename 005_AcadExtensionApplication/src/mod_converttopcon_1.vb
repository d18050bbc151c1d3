' Converts a line-based survey text file to RW5 text in two passes. First it copies each line
' longer than six characters, minus the first character and the last five, to a temp file. Then it
' reads that temp file one byte at a time, using SA_POINTS.counter as the 1-based position.
' Two-character markers split the stream: "_'" starts a station record and "_+" starts a shot
' record. gettopconrecord gathers each record's text into STR_LINE, and processtopstn or
' processtopshot parses it and writes RW5 lines. All routines share the module fields, so they
' only work inside a run of converttopcon_1, after its files are opened.
Option Compare Text
Imports System.IO

Module mod_converttopcon_1

    Dim newstationcode As String
    Dim newshotcode As String
    ''' <summary>
    ''' FileGet with StringIsFixedLength reads as many characters as the string's current length.
    ''' These one- and two-character fields therefore control how much each read takes.
    ''' </summary>
    <VBFixedString(2)> Dim dln As String
    <VBFixedString(1)> Dim ln As String
    <VBFixedString(1)> Dim lastln As String
    Dim lenoffile As Integer
    Dim comment As String
    Dim sss As Char = " "
    Dim STR_LINE As String
    Dim HeightTarget, heightInst As Single
    ''' <summary>
    ''' oldht is the last target height written, so an LS,HR line is only written when the height
    ''' changes.
    ''' </summary>
    Dim oldht As Single
    Dim ocptnum As String
    Dim inputfilenum As Short
    Dim outputfilenum As Short
    Dim Processed As Boolean
    Dim elevation As Double

    Public Sub converttopcon_1(ByRef topfilename As String, ByRef rwfilename As String)

        On Error GoTo TRY_AGAIN
        inputfilenum = FreeFile()
        outputfilenum = inputfilenum

        newstationcode = "_'"
        newshotcode = "_+"
        oldht = 0

        If Len(rwfilename) > 3 Then
            If Mid(rwfilename, Len(rwfilename) - 3) <> ".RW5" Then
                rwfilename = rwfilename & ".rw5"
            End If
        Else
            rwfilename = rwfilename & ".rw5"
        End If

        FileOpen(inputfilenum, topfilename, OpenMode.Input)
        outputfilenum = FreeFile()
        FileOpen(outputfilenum, Path.Combine(Path.GetTempPath(), "tempfile.fc"), OpenMode.Output)
        Do Until EOF(inputfilenum)
            STR_LINE = LineInput(inputfilenum)
            If Len(STR_LINE) > 6 Then
                ' Keeps characters 2 to Len−5. For example, a 10-character line gives characters
                ' 2–5.
                PrintLine(outputfilenum, Mid(STR_LINE, 2, Len(STR_LINE) - 6))
            End If
        Loop
        FileClose(inputfilenum)
        FileClose(outputfilenum)

        ocptnum = "1"
        ' A record length of 1 lets each FileGet read a single character at a given byte position.
        FileOpen(inputfilenum, Path.Combine(Path.GetTempPath(), "tempfile.fc"), OpenMode.Random, , , 1)
        lenoffile = LOF(inputfilenum)

        FileOpen(outputfilenum, rwfilename, OpenMode.Output)

        PrintLine(outputfilenum, "--Created from file : " & topfilename)
        PrintLine(outputfilenum, "--This Filename : " & rwfilename)

        SA_POINTS.counter = 1
        ' ln and lastln are set to one space so the first fixed-length reads take one character.
        ln = " "
        lastln = " "

        FileGet(inputfilenum, lastln, SA_POINTS.counter, True)
        Dim startloop As Boolean = False

        ' After a record is handled, dln already holds the next marker, because gettopconrecord
        ' stopped on it. With startloop set, that marker is matched again without reading a new
        ' character.
        Do While SA_POINTS.counter < lenoffile

            If Not startloop Then
                nextcharacter()
                dln = lastln & ln

                If SA_POINTS.counter >= lenoffile Then Exit Do
            End If


            Select Case dln
                Case newstationcode
                    gettopconrecord()
                    processtopstn()
                    comment = ""
                    Debug.Print(dln)
                    startloop = True
                Case newshotcode
                    gettopconrecord()
                    processtopshot()
                    comment = ""
                    Debug.Print(dln)
                    startloop = True
                Case Else
                    ' Characters outside records are collected in comment, which is cleared after
                    ' each record and never written.
                    comment = comment & ln
                    startloop = False
            End Select
            lastln = ln
        Loop

        FileClose(inputfilenum)
        FileClose(outputfilenum)
        Exit Sub

' Any runtime error ends up here. The error is printed and the files are closed, and no exception
' reaches the caller.
TRY_AGAIN:
        Debug.Print(Err.Description & dln)
        FileClose(inputfilenum)
        FileClose(outputfilenum)

    End Sub

    Public Sub processtopshot()

        Dim tcode As String

        Dim ecode, ndirection, zdirection, foresightd, ZE As Double
        Dim a1, b1, c1 As Short
        Dim a As String = ""


        ' The point code is the text before the first "_ ".
        a1 = InStr(STR_LINE, "_ ", CompareMethod.Text)
        If a1 > 0 Then
            tcode = Mid(STR_LINE, 1, a1 - 1)
        Else
            tcode = ""
        End If

        STR_LINE = Mid(STR_LINE, a1 + 2)

        Processed = False

        If Mid(STR_LINE, 1, 2) = "?+" Then

            ' For "?+00012345m0900000+1234500", zdirection = 12.345 (written after SD), ZE = 90,
            ' and foresightd = 123.45 (written after AR).
            zdirection = Val(Mid(STR_LINE, 3, 8)) / 1000
            b1 = InStr(STR_LINE, "m", CompareMethod.Text)
            ZE = Val(Mid(STR_LINE, b1 + 1, 7)) / 10000
            c1 = InStr(3, STR_LINE, "+", CompareMethod.Text)
            foresightd = Val(Mid(STR_LINE, c1 + 1, 7)) / 10000

        ElseIf Mid(STR_LINE, 1, 2) = "R+" Then

            zdirection = Val(Mid(STR_LINE, 3, 8)) / 1000
            b1 = InStr(STR_LINE, "m", CompareMethod.Text)
            ZE = Val(Mid(STR_LINE, b1 + 1, 7)) / 10000
            c1 = InStr(3, STR_LINE, "+", CompareMethod.Text)
            foresightd = Val(Mid(STR_LINE, c1 + 1, 7)) / 10000

        ElseIf Mid(STR_LINE, 1, 2) = "W+" Then

            zdirection = Val(Mid(STR_LINE, 3, 8)) / 1000
            b1 = InStr(STR_LINE, "m", CompareMethod.Text)
            ZE = Val(Mid(STR_LINE, b1 + 1, 7)) / 10000
            c1 = InStr(3, STR_LINE, "+", CompareMethod.Text)
            foresightd = Val(Mid(STR_LINE, c1 + 1, 7)) / 10000

        ElseIf Mid(STR_LINE, 1, 1) = "<" Then

            ' In this form the distance is set to 500, and the zenith is read straight after the
            ' "<".
            zdirection = 500
            b1 = InStr(STR_LINE, "m", CompareMethod.Text)
            ZE = Val(Mid(STR_LINE, 2, 7)) / 10000
            c1 = InStr(3, STR_LINE, "+", CompareMethod.Text)
            foresightd = Val(Mid(STR_LINE, c1 + 1, 7)) / 10000

        ElseIf Mid(STR_LINE, 1, 2) = "f+" Then
            STR_LINE = Mid(STR_LINE, 3)
            ' Val stops at the first character that is not part of a number, so each read takes
            ' only the number after its tag: f+ goes to N, g+ to E and h+ to EL, each divided by
            ' 1000.
            ndirection = Val(STR_LINE) / 1000
            STR_LINE = Mid(STR_LINE, InStr(STR_LINE, "g+", CompareMethod.Text) + 2)
            ecode = Val(STR_LINE) / 1000
            STR_LINE = Mid(STR_LINE, InStr(STR_LINE, "h+", CompareMethod.Text) + 2)
            elevation = Val(STR_LINE) / 1000
            a1 = InStr(STR_LINE, "_*", CompareMethod.Text)
            If a1 > 0 Then
                a = Trim(Mid(STR_LINE, a1 + 2))
                ' The record text ends with the "_" of the next marker, because gettopconrecord
                ' adds it before it sees the marker. That "_" is removed here.
                If Right(a, 1) = "_" Then
                    a = Left(a, Len(a) - 1)
                End If
            Else
                a = "-- "
            End If

            PrintLine(outputfilenum, "SP,PN " & Trim(tcode) & ",E " & Format(ecode, "000.0000###") & ",N " & Format(ndirection, "000.0000###") & ",EL " & Format(elevation, "000.0000###") & ",--" & a)
            ' Setting Processed skips the observation output below, since a coordinate record
            ' writes only its SP line.
            Processed = True

        Else

            a1 = InStr(STR_LINE, "c+", CompareMethod.Text)
            zdirection = Val(Mid(STR_LINE, a1 + 2, 8)) / 1000

            b1 = 0
            b1 = InStr(STR_LINE, "b+", CompareMethod.Text)
            If b1 = 0 Then
                ' If there is no "b+", the zenith is taken after " b" instead.
                b1 = InStr(STR_LINE, " b", CompareMethod.Text)
            End If
            ZE = Val(Mid(STR_LINE, b1 + 2, 7)) / 10000
            c1 = InStr(STR_LINE, "a+", CompareMethod.Text)
            foresightd = Val(Mid(STR_LINE, c1 + 2, 7)) / 10000

        End If

        If Not Processed Then

            a1 = InStr(STR_LINE, "_*", CompareMethod.Text)
            b1 = InStr(STR_LINE, "_,", CompareMethod.Text)
            If b1 > a1 Then
                ' The description is the text between "_*" and "_,".
                a = Mid(STR_LINE, a1 + 2, b1 - a1 - 2)
            End If
            ' The target height is read as written, with no division. oldht starts at 0, so a
            ' height of 0 is never written.
            HeightTarget = Val(Mid(STR_LINE, b1 + 2, 6))
            If HeightTarget <> oldht Then
                PrintLine(outputfilenum, "LS,HR " & Format(HeightTarget, "#0.000##"))
                oldht = HeightTarget
            End If

            ' ocptnum comes from the most recent station record, or is "1" if none has been read.
            PrintLine(outputfilenum, "SS,OP " & ocptnum & ",FP " & tcode & ",AR" & Format(foresightd, "000.0000") & ",ZE" & Format(ZE, "000.0000") & ",SD" & Format(zdirection, "000.00000") & ",--" & a)
        End If

    End Sub

    Public Sub processtopstn()

        Dim a1 As Short
        Dim b1 As Short

        Dim descriptor As String

        a1 = InStr(STR_LINE, "_(", CompareMethod.Text)
        b1 = InStr(STR_LINE, "_)", CompareMethod.Text)
        ' The occupied point is the text before "_(". If that text is missing, "1" is used.
        If a1 > 1 Then
            ocptnum = Left(STR_LINE, a1 - 1)
        Else
            ocptnum = "1"
        End If
        descriptor = Mid(STR_LINE, a1 + 2, b1 - a1 - 2)
        ' The instrument height is the number that follows "_)".
        heightInst = Val(Mid(STR_LINE, b1 + 2))

        PrintLine(outputfilenum, "--New Station Setup " & descriptor)
        PrintLine(outputfilenum, "BK ,OP " & ocptnum & ",BP,BS0.0,BC0.0")

        PrintLine(outputfilenum, "LS,HI " & Format(heightInst, "#0.000##"))

    End Sub

    ''' <summary>
    ''' On entry, dln is a marker and ln is its second character. Reading stops when the next marker
    ''' appears or at end of file.
    ''' </summary>
    Public Sub gettopconrecord()
        ' collect data.
        nextcharacter()
        lastln = ln
        ' The first character is kept without the validcharacter check.
        STR_LINE = ln

        nextcharacter()
        dln = lastln & ln

        Do While dln <> newstationcode And dln <> newshotcode

            If validcharacter(ln) Then
                STR_LINE = STR_LINE & ln
            End If

            If SA_POINTS.counter >= lenoffile Then Exit Sub

            lastln = ln
            nextcharacter()
            dln = lastln & ln

        Loop

    End Sub

    ''' <summary>
    ''' Characters with codes below 14 are skipped, including the line breaks in the temp file, so
    ''' one record can run across several lines. Reading never goes past lenoffile.
    ''' </summary>
    Public Sub nextcharacter()
        SA_POINTS.counter = SA_POINTS.counter + 1
        FileGet(inputfilenum, ln, SA_POINTS.counter, True)
        Do While Asc(ln) < 14 And SA_POINTS.counter < lenoffile
            SA_POINTS.counter = SA_POINTS.counter + 1
            FileGet(inputfilenum, ln, SA_POINTS.counter, True)
        Loop
    End Sub

    Public Function validcharacter(ByRef testcharacter As String) As Boolean

        Select Case Asc(testcharacter)
            ' Only codes 32 to 125 are accepted, so "~" and DEL are dropped.
            Case 32 To 125
                Return True
            Case Else
                Return False
        End Select

    End Function

End Module
