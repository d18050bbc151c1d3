''' <summary>
''' This class has a Code for a line string from ERSI with the required feature code
''' </summary>
''' <remarks></remarks>
Public Class clsMXLookUP0
    ''' <summary>
    ''' Strings start empty, so a default instance, as used for missing codes, has no symbol and
    ''' draws no 2D copy.
    ''' </summary>
    Public Sub New()
        code = ""
        symbol = ""
        draw2d = ""
    End Sub
    Public code As String
    Public contourable As Boolean
    Public breakline As Boolean
    Public draw2d As String
    Public symbol As String
End Class
