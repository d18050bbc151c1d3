''' <summary>
''' Plain holder for old-version string settings. Nothing here parses or validates them.
''' </summary>
Public Class clsV5OldParameters
    'Historic (eg V5) components for use in converting data to LSS (ie Strings only ones!!!)
    Public v5StringType As String
    Public v5StringName As String
    Public v5StartChainage As Double
    Public v5EndChainage As Double
    Public v5PlotLabel As String
    Public v5DesignCode As String
    Public v5Active As String
    Public v5Offset As Double
    Public v5ParentRoad As String

    Public v5Converted As String

End Class
