''' <summary>
''' Marked Serializable; it holds a single public string field, a.
''' </summary>
<Serializable()>
Public Class clsTestSerialize
    Public a As String

End Class
