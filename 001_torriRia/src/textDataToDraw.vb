''' <summary>
''' Carries one value to draw as text, in string, double or integer form, tagged by a type string.
''' </summary>
Public Class textDataToDraw
    Public dataStr As String
    Public dataDub As Double
    Public dataInt As Integer
    Public thetype As String
End Class
