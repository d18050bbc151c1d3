''' <summary>
''' Record tying a tag id to a text line and an image line, each with its line number and changed
''' flag.
''' </summary>
Public Class clsTDTag
    Public tagID As String
    Public firstText As String
    Public textLineNo As Integer
    Public used As Boolean
    Public changedText As Boolean

    Public imageLine As String
    Public imageLineNo As Integer
    Public changedImage As Boolean
End Class
