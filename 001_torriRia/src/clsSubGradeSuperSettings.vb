''' <summary>
''' Holds a file name, left and right labels and settings, and one flag.
''' </summary>
Public Class clsSubGradeSuperSettings
    Public fileName As String
    Public leftLabel As String
    Public rightLabel As String
    Public leftSetting As String
    Public rightSetting As String
    Public chkTemp As Boolean
End Class
