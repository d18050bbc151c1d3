' Loads numbered prompt texts from the newest message file in the folder stored under the Messages
' entry, and returns them by number. returnMessage and doesThisWork each call the initialiser
' first. The dataRead flag makes only the first call locate the file through loadDirectory and
' highestMessage and fill theText through readInMessages. A marker file decides whether prompts
' get their number as a prefix.
Option Compare Text
Public Class clsMessages
    Private readName As String
    Private showNumber As Boolean
    Private Structure messageType
        Dim English As String
    End Structure
    Private dataRead As Boolean = False
    Private theText() As messageType

    Private Function highestMessage(ByRef list() As String, ByRef nextFileName As String) As String
        Dim i As Integer, highestIndex As Integer = 0, highestValue As Integer = 0
        Dim breaks() As String, aname As String

        ' The loop starts at 1, so list(0) is never compared and is returned when no later name
        ' has a number above 0. Each name needs a dash before its first dot. For message-3.txt and
        ' message-12.txt the value is 12 and nextFileName becomes message-13.txt.
        For i = 1 To UBound(list)
            breaks = Split(list(i), ".")
            aname = breaks(0)
            breaks = Split(aname, "-")
            If Val(breaks(1)) > highestValue Then
                highestIndex = i
                highestValue = CInt(Val(breaks(1)))
            End If
        Next
        nextFileName = "message-" & Trim(Str(highestValue + 1)) & ".txt"
        Return list(highestIndex)
    End Function
    Private Sub Class_Initialize_Renamed()


        Dim dpath As String, bname As String, nextName As String
        If Not iniHandler.findItem("Messages", bname) Then
            MsgBox("Unable to find Messages in the Registry", , "Civil Site Design") : Stop
        End If
        bname = pbFixed(bname) & "ShowNumbersInMessagePrompts.txt"
        ' The flag is tested after the registry lookup, so that lookup, and its Stop on failure,
        ' runs on every call.
        If dataRead Then Exit Sub
        dataRead = True
        If PBFileExists(bname) Then showNumber = True Else showNumber = False
        ReDim theText(0)

        Dim thelist() As String

        iniHandler.findItem("Messages", dpath)
        dpath = pbFixed(dpath)

        loadDirectory(dpath & "trans-81.txt", thelist)

        readName = highestMessage(thelist, nextName)

        readInMessages()
    End Sub

    Public Sub New()

    End Sub

    Private Sub readInMessages()

        ReDim theText(0)
        If Trim(readName) = "" Then Exit Sub

        Dim dirpath As String
        If Not iniHandler.findItem("Messages", dirpath) Then MsgBox("Unable to find Regstry entry for Messages", , "Civil Site Design") : Stop
        dirpath = pbFixed(dirpath) & readName
        Dim myid As New clsMyFileRead

        Dim tempStr As String = Dir(dirpath)
        If Trim(tempStr) = "" Then
            'no file?
            Exit Sub
        End If

        myid.open(dirpath)
        myid.setEof = True

        Dim ctr As Integer
        Dim aline, messageText As String

        ctr = 0
        Do Until myid.eof
            ' Each entry takes two lines, a numeric line and then the text, and is stored by this
            ' running count rather than by the number read from the file.
            ctr += 1
            aline = myid.lineInput
            If myid.eof = False Then
                If IsNumeric(aline) = False Then
                    MsgBox("Error reading translation. About entry " & Trim(Str(ctr)))
                    Stop
                End If
                messageText = myid.lineInput

                ' Grows 100 slots ahead when the count passes the end; the ReDim after the loop
                ' trims the array back to the count.
                If ctr > UBound(theText) Then ReDim Preserve theText(ctr + 100)
                theText(ctr).English = messageText
            End If
        Loop
        ReDim Preserve theText(ctr)
    End Sub
    Public Function returnMessage(ByRef number As Integer) As String

        Class_Initialize_Renamed()

        ' Guards UBound against an array that was never allocated, leaving temp at 0 so every
        ' number yields an empty string.
        On Error Resume Next
        Dim temp As Integer = 0
        temp = UBound(theText)
        On Error GoTo 0

        If number >= 1 And number <= temp Then
            If showNumber Then
                returnMessage = Trim(Str(number)) & "-" & theText(number).English
            Else
                returnMessage = theText(number).English
            End If
        Else
            returnMessage = ""
        End If
    End Function

    Public Function doesThisWork() As String
        Class_Initialize_Renamed()
        Return UBound(theText).ToString
    End Function
End Class
