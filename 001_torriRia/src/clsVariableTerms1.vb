' Returns display text for numbered terms, taken first from myMessages and otherwise from
' VariableTerms.txt, which readData loads once on first use.
Option Compare Text

Public Class clsVariableTerms1
    Public terms As New Dictionary(Of Int32, clsVariableTerms0)
    Private dataRead As Boolean

    ''' <summary>
    ''' A message stored at number + 8253 takes priority, so number 5 checks message 8258; otherwise
    ''' the file term's VariableText is returned, or defaultstr when the number is absent.
    ''' </summary>
    Public Function returnString(ByVal number As Int32, ByVal defaultstr As String) As String
        If dataRead = False Then readData()
        Dim s As String = myMessages.returnMessage(number + 8253)
        If s <> "" Then Return s
        If terms.ContainsKey(number) = False Then Return defaultstr
        Dim aterm As clsVariableTerms0 = terms.Item(number)
        Return aterm.VariableText

    End Function

    Public Sub readData()
        Dim value As String = Nothing
        If iniHandler.findItem("TranslateFiles", value) = False Then
            MsgBox("Error. Translation Ini not found")
        End If
        Dim filename As String = pbFixed(value) & "VariableTerms.txt"
        ' Set before the file check so a missing file is not looked for again on later calls.
        dataRead = True
        If PBFileExists(filename) = False Then Exit Sub
        Dim bvar() As String = System.IO.File.ReadAllLines(filename)
        Dim astring As String

        Dim n As Int32 = UBound(bvar)
        ' Each record is three lines: item number, English text, variant text. The first
        ' occurrence of a number is kept.
        For i = 0 To n Step 3 'increses by 3 to allow for comment, eng, varient
            Dim item As New clsVariableTerms0
            astring = bvar(i)
            item.itemNo = Val(astring)
            replaceendUnder(bvar(i + 1))
            replaceendUnder(bvar(i + 2))
            item.ARDEnglish = bvar(i + 1)
            item.VariableText = bvar(i + 2)
            If terms.ContainsKey(item.itemNo) = False Then terms.Add(item.itemNo, item)
        Next
    End Sub
    ''' <summary>
    ''' Turns only trailing underscores into spaces, scanning back from the end and stopping at the
    ''' first other character; for example, "Pit_name__" becomes "Pit_name  ".
    ''' </summary>
    Public Sub replaceendUnder(ByRef astring As String)
        Dim n As Int32 = Len(astring)
        For i = n To 1 Step -1
            Select Case Mid(astring, i, 1)
                Case "_"
                    Mid(astring, i, 1) = " "
                Case Else
                    Exit Sub
            End Select
        Next
    End Sub

End Class
