' Holds text fields for one item and splits a "|"-separated record into some of them.
Option Compare Text
Public Class clsTranslateText
    Public originalText As New clsDataStorage
    Public revisedText As New clsDataStorage
    Public translated As New clsDataStorage
    Public source As New clsDataStorage
    Public status As New clsDataStorage
    Public controlName As New clsDataStorage
    Public variableData As New List(Of clsDataStorage)

    ''' <summary>
    ''' The order here sets the mapping: field 0 goes to source, field 1 to status and field 2 to
    ''' controlName.
    ''' </summary>
    Public Sub New()
        variableData.Add(source)
        variableData.Add(status)
        variableData.Add(controlName)
    End Sub
    ''' <summary>
    ''' Missing fields leave their text unchanged and extra fields are ignored, so "a|b" sets only
    ''' source and status.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        Dim bits() As String
        bits = Split(data, "|")
        For i = 0 To (variableData.Count - 1)
            If i > UBound(bits) Then

            Else
                variableData(i).text = bits(i)
            End If
        Next
    End Sub
End Class
