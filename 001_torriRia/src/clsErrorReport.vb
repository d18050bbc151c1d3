''' <summary>
''' One error for the global error list: the message and its level, the lines to dump with it, the
''' routines that can fix it, and the surface to fix when that routine is createsurface.
''' </summary>
Public Class clsErrorReport
    Public message As String
    Public level As errorlevel
    Public dumptext As New List(Of String)
    Public fixlist As New List(Of routinetofix)
    Public surfacetofix As String = ""

    Public Sub New(ByVal errorMessage As String, ByVal errorLevel As errorlevel)
        message = errorMessage
        level = errorLevel
    End Sub
End Class

''' <summary>
''' The errors gathered during a run (see addglobalerror), in the order they came.
''' </summary>
Public Class clsGlobalErrorReporting
    Public errors As New List(Of clsErrorReport)

    Public Sub adderror(ByVal errorStr As clsErrorReport)
        errors.Add(errorStr)
    End Sub
End Class
