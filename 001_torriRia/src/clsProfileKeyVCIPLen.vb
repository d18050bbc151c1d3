''' <summary>
''' Builds an upper-cased key of the form 11-road, so case doesn't matter; e.g. road "main" gives
''' 11-MAIN.
''' </summary>
Public Class clsProfileKeyVCIPLen
    Implements IProfileKey
    Dim aroad As String
    Public Function makestring() As String Implements IProfileKey.makestring
        Dim x As String
        x = 11 & "-" & aroad
        Return UCase(x)
    End Function

    Public Sub New(ByVal roadname As String)
        aroad = roadname

    End Sub

End Class
