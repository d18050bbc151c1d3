''' <summary>
''' Holds a single public Boolean flag, chkBuildModelFromVGE, for callers to set and read.
''' </summary>
Public Class clsNotifications
  Public chkBuildModelFromVGE As Boolean
End Class
