' Describes subgrade layers at a chainage: each clsSubgrade2 lists its clsSubgrade1 layers and
' refers to a clsSubgrade3 parent.
Option Compare Text
Public Class clsSubgrade1
    Public layerNo As Integer
    Public material As String
    Public rawTop, rawBottom As New clsSubgrade0
    Public parent As clsSubgrade3
    Public section As clsSection2
    Public isKerb As Boolean

End Class

Public Class clsSubgrade2
    Public chainage As Double
    Public code1Visible As Boolean
    Public code2Visible As Boolean
    Public layerList As New List(Of clsSubgrade1)
    Public parent As clsSubgrade3

    ''' <summary>
    ''' Returns True only when both code flags are set; every other case, including the three listed
    ''' code pairs, reaches Return False. parent must be set whenever either flag is False, because
    ''' its codes are then read.
    ''' </summary>
    Public Function codesVisible() As Boolean


        If code1Visible And code2Visible Then
            Return True

        ElseIf parent.code1 = "REB" And parent.code2 = "LDUM" Then

        ElseIf parent.code1 = "LEB" And parent.code2 = "LNUK" Then

        ElseIf parent.code1 = "REB" And parent.code2 = "RNUK" Then

        Else
            Return False

        End If

        Return False

    End Function
End Class
