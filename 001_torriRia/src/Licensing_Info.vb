''' <summary>
''' The names this release is registered under: HKEY_LOCAL_MACHINE\Software\SyroTo\ then
''' "Software_Name IniFilePath" holds the IniFilePath value, and "Software_Name HelpFilePath" the
''' Help value. Both suffixes are the release's major version. It holds no licence state.
''' </summary>
Public Module Licensing_Info
    Public ReadOnly Software_Name As String = My.Application.Info.ProductName
    Public ReadOnly IniFilePath As String = My.Application.Info.Version.Major.ToString
    Public ReadOnly HelpFilePath As String = IniFilePath
End Module
