' Writes the survey records in surveyrec, a 2-D array indexed by field and then by record, to a
' text file of numbered record types. Export_to_Input sets the file name and empties the file,
' then walks the records in order while tracking the current target height. Shots are written by
' printshot as 201 lines, and orientation and coordinate records are handed to FORM_COORDS1. Every
' writer reopens file number 2 in append mode and closes it again, so that number must be free
' while this runs.
Option Compare Text

Module mod_exportinp
    Public RTA_filename As String
    Dim RECORD As String
    Dim STR_LINE As String
    Dim TEMPANGLE As String
    Dim VA As String
    Dim ha As String
    Dim SD As String
    Dim RL As String
    Dim EAST As String
    Dim Pn As String
    Dim NORTH As String
    Dim CODE As String
    Dim basestation As String
    Dim HeightTarget As String
    Dim retvar
    Dim i As Integer
    Dim IH As Single
    Dim th As String
    Public codearray

    Public export_to_rta As Boolean

    ''' <summary>
    ''' Forces a code to numchars characters; examples use numchars = 4. A longer code such as
    ''' "KERBS" is cut to "KERB" with a message naming Pn, the point last read by printshot. A
    ''' shorter code with no trailing digits is padded with underscores, so "AB" becomes "AB__".
    ''' Trailing digits are zero-padded in place: "A1" becomes "A" &amp; "00" &amp; "1" = "A001",
    ''' and an all-digit "12", where the loop ends with flag 0, becomes "0012".
    ''' </summary>
    Function checklength(ByRef inputcode As Object, ByRef numchars As Integer) As String
        Dim returncode As String = ""
        Dim numberstring As String
        Dim flag As Integer
        Dim x As Integer = Len(inputcode)
        Select Case x
            Case Is = numchars
                returncode = inputcode

            Case Is > numchars
                returncode = Left(inputcode, numchars)
                MsgBox("Code for Point " & Pn & " has more than " & numchars & " characters")

            Case Is < numchars
                numberstring = ""
                For flag = Len(inputcode) To 1 Step -1
                    ' Character codes 48 to 57 are the digits 0 to 9.
                    If Asc(Mid(inputcode, flag, 1)) > 47 And Asc(Mid(inputcode, flag, 1)) < 58 Then
                        numberstring = Mid(inputcode, flag, 1) & numberstring
                    Else
                        Exit For
                    End If
                Next
                Select Case numberstring
                    Case Is = ""
                        returncode = inputcode & New String("_", numchars - Len(inputcode))
                    Case Else
                        If flag < 1 Then
                            returncode = New String("0", numchars - Len(inputcode)) & inputcode
                        Else
                            returncode = Left(inputcode, flag) & New String("0", (numchars - flag - Len(numberstring))) & numberstring
                        End If
                End Select
        End Select
        Return returncode
    End Function


    ''' <summary>
    ''' Appends one shot record using fields 2 to 6 of record recnum and the target height passed
    ''' in. Shots whose field 3 is not above 0.001 write nothing.
    ''' </summary>
    Sub printshot(ByRef recnum As Integer, ByRef tht As String)

        FileOpen(2, RTA_filename, OpenMode.Append)
        Pn = surveyrec(2, recnum)
        ' Decimal points are removed from both angle fields, so "123.4530" is written as
        ' "1234530".
        ha = Replace(surveyrec(4, recnum), ".", "")
        VA = Replace(surveyrec(5, recnum), ".", "")
        SD = surveyrec(3, recnum)
        If Val(SD) > 0.001 Then
            CODE = surveyrec(6, recnum)
            ' Layout: 201, two empty fields, code, the two angle values, field 3, target height,
            ' two empty fields, point number.
            RECORD = "201,,," & CODE & "," & ha & "," & VA & "," & SD & "," & tht & ",,," & Pn
            PrintLine(2, RECORD)
        End If

        FileClose(2)

    End Sub

    ''' <summary>
    ''' Writes the whole record list as the input file: the open raw file with its extension made
    ''' INP. Each orientation gives a 200 line, each shot a 201 line with the target height of the
    ''' last HT record before it, and each coordinate a 100 line.
    ''' </summary>
    Sub Export_to_Input()
        If UCase(Right(datafilename, 3)) = "INP" Then
            RTA_filename = datafilename
        Else
            RTA_filename = Left(datafilename, InStrRev(datafilename, ".")) & "INP"
        End If
        ' The writers below append, so the file is started empty.
        FileOpen(2, RTA_filename, OpenMode.Output)
        FileClose(2)
        ' Reset so that shots before any HT record are written with an empty target height.
        th = ""
        ' UBound on dimension 2 is the last record index, so every record is visited once, in
        ' order.
        For i = 0 To UBound(surveyrec, 2)
            Select Case surveyrec(0, i)
                Case "HT"
                    th = surveyrec(2, i)
                Case "Orient"
                    FORM_COORDS1.write_orientation_change_to_inp(i)
                Case "Shot"
                    printshot(i, th)
                Case "Coord"
                    FORM_COORDS1.write_coord_change_to_inp(i)
            End Select
        Next
    End Sub
End Module
