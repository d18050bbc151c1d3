''' <summary>
''' Builds an upper-cased key of the form 6-road-code, so case doesn't matter; e.g. road "main" with
''' code "ab" gives 6-MAIN-AB.
''' </summary>
Public Class clsProfileKeyCode
    Implements IProfileKey
    Dim aroad As String
    Dim aCode As String

    Public Function makestring() As String Implements IProfileKey.makestring
        Dim x As String
        x = 6 & "-" & aroad & "-" & aCode
        Return UCase(x)
    End Function

    Public Sub New(ByVal roadname As String, ByVal code As String)
        aroad = roadname
        aCode = code
    End Sub

End Class
