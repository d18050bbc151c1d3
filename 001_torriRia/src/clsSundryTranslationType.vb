' Loads sundry text translations once per instance from Sundry.trans, in the folder that
' iniHandler finds under TranslateFiles, and looks them up by ID. Each pipe-separated line holds a
' code and a value: code 1 starts an entry, and codes 2 and 3 set the English and translated text
' of the latest entry. readIn runs on the first findTranslation call and sets dataRead before
' reading, so a missing folder or file is not tried again.
Option Compare Text

Imports System.IO
Imports ardAssemblyOne

Public Class clsSundryTranslation0
    Public ID As String
    Public englishText As String
    Public translated As String
End Class

Public Class clsSundryTranslation1
    Private translist As Dictionary(Of String, clsSundryTranslation0)
    Private dataRead As Boolean = False

    Public Sub New()
        translist = New Dictionary(Of String, clsSundryTranslation0)
    End Sub

    Public Sub readIn()
        If dataRead Then Return
        dataRead = True

        Dim inData() As String

        Dim file0 As String = ""
        Dim path0 As String = ""

        translist.Clear()

        If Not iniHandler.findItem("TranslateFiles", path0) Then

            MsgBox(GETTEXT(-9999, "Error. Translation folder not found in Registry "))
            Exit Sub
        End If

        file0 = pbFixed(path0) & "Sundry.trans"

        If Not PBFileExists(file0) Then Exit Sub
        inData = System.IO.File.ReadAllLines(file0)


        Dim parts() As String
        Dim sundryT As clsSundryTranslation0 = Nothing

        For Each line1 As String In inData

            If Trim(line1) = "" Then GoTo nextLine

            parts = Split(line1, "|")

            ' A line needs a code and a non-blank value. For example, "2|" is skipped, and any
            ' text after a second pipe is ignored.
            If UBound(parts) < 1 Then GoTo nextLine
            If Trim(parts(1)) = "" Then GoTo nextLine


            Select Case Trim(parts(0))
                ' Code 1 starts a new item. A repeated ID replaces the earlier item.
                Case "1"    'ID on new item
                    sundryT = New clsSundryTranslation0
                    sundryT.ID = Trim(parts(1))

                    translist(sundryT.ID) = sundryT


                Case "2"    'english
                    sundryT.englishText = Trim(parts(1))


                Case "3"    'translated
                    sundryT.translated = Trim(parts(1))


            End Select
nextLine:
        Next

    End Sub

    ''' <summary>
    ''' Returns the key itself when no translation exists, including an ID that had no
    ''' code 3 line.
    ''' </summary>
    Public Function findTranslation(ByVal key As String) As String
        readIn()

        If translist.ContainsKey(key) AndAlso translist.Item(key).translated IsNot Nothing Then
            Return translist.Item(key).translated
        Else
            Return key
        End If
    End Function


End Class
