''' <summary>
''' Declares user32 window-style and window-enumeration calls, and provides a routine that toggles
''' the popup style bit on the window whose handle is kept in ThisHwnd.
''' </summary>
Module Mod_for64

    Private ThisHwnd As Integer
    Public Const GWL_STYLE As Short = -16
    Public Const WS_POPUP As Integer = &H80000000


    Public Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hWnd As Integer, ByVal nIndex As Integer) As Integer
    Public Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hWnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    Public Declare Function EnumWindows Lib "user32" (ByVal lpEnumFunc As Integer, ByVal lParam As Integer) As Long
    Public Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hWnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer


    Public Function SubClass() As Integer
        ' Where user32 lacks these calls (Mono), the style is left as it is.
        On Error Resume Next
        Dim p As Integer

        p = GetWindowLong(ThisHwnd, GWL_STYLE)
        ' Xor flips only the WS_POPUP high bit, so a second call restores the original style.
        p = p Xor WS_POPUP
        SetWindowLong(ThisHwnd, GWL_STYLE, p)

    End Function
End Module
