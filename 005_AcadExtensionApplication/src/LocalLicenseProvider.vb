''' <summary>
''' Stands in for the licence provider of the licensing library, which is not to be had here. It
''' gives only the program's year version, which names the registry key of this release.
''' </summary>
Public Class LocalLicenseProvider
    Public Shared _programsYearVersion As String = stringeryear
End Class
