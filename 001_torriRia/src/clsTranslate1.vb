Option Compare Text
Imports System.IO
Imports torriRia.modPublics

Public Class clsTranslate1

    Public items As New List(Of clsTranslateText)
    Public filename As String
    Public lookup As New Dictionary(Of String, clsTranslateText)
    Public Sub New(dfilename As String)
        filename = dfilename
        Call read()
    End Sub
    Public Sub read()

        items.Clear()

        lookup.Clear()

        If Not My.Computer.FileSystem.FileExists(filename) Then
            Exit Sub
        End If


        Dim allString() As String = File.ReadAllLines(filename)
        Dim tItem As clsTranslateText = Nothing
        For Each item As String In allString
            If Trim(item) = "" Then Continue For

            Dim stStr() As String = Split(item, "/*\", 2)
            Select Case CType(Val(stStr(0)), modEnums.items)
                Case modEnums.items.item1
                    tItem = New clsTranslateText
                    items.Add(tItem)
                    tItem.breakstring(stStr(1))
                    ' Only the first record for a given trimmed, upper-cased control name goes
                    ' into lookup; later duplicates stay in items but returnClass cannot reach
                    ' them.
                    If lookup.ContainsKey(Trim(UCase(tItem.controlName.text))) = False Then
                        lookup.Add(Trim(UCase(tItem.controlName.text)), tItem)
                    End If
                Case modEnums.items.item2
                    tItem.originalText.text = stStr(1)
                Case modEnums.items.item3
                    tItem.revisedText.text = stStr(1)
                Case modEnums.items.item4
                    tItem.translated.text = stStr(1) & "##"
            End Select
        Next

    End Sub
    Public Function returnClass(key As String) As clsTranslateText
        ' The key is normalised the same way as in read; returns Nothing when no record matches.
        key = Trim(UCase(key))

        If lookup.ContainsKey(key) = True Then
            Return lookup.Item(key)
        End If

        Return Nothing
    End Function

End Class
