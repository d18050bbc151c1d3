''' <summary>
''' Holds three strings: a form name, a control name and a useControl value.
''' </summary>
Public Class clsSpecialSizes
    Public formName As String
    Public controlName As String
    Public useControl As String

End Class
