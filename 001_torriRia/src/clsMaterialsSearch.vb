''' <summary>
''' Plain data records with no behaviour: one search entry pairs old and new material and depth
''' values, and the second class only wraps a list of entries.
''' </summary>
Public Class clsMaterialsSearch

    Public template As String
    Public code1 As String
    Public code2 As String
    Public oldmaterial As String
    Public material As String
    Public layer As Integer
    Public templateNo As Integer
    Public status As String
    Public oldDepth As Double
    Public depth As Double

End Class

Public Class clsMaterialsSearch1

    Public mats As List(Of clsMaterialsSearch)

    Public Sub New()
        mats = New List(Of clsMaterialsSearch)
    End Sub

End Class
