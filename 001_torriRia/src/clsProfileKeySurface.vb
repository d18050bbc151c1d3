''' <summary>
''' Builds an upper-cased key of the form 9-road-surface, so case doesn't matter; e.g. road "main"
''' with surface "eg" gives 9-MAIN-EG.
''' </summary>
Public Class clsProfileKeySurface
    Implements IProfileKey
    Dim aroad As String
    Dim aSurface As String
    Public Function makestring() As String Implements IProfileKey.makestring
        Dim x As String
        x = 9 & "-" & aroad & "-" & aSurface
        Return UCase(x)
    End Function

    Public Sub New(ByVal roadname As String, ByVal surfaceName As String)
        aroad = roadname
        aSurface = surfaceName
    End Sub

End Class
