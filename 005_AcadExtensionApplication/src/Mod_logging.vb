' Appends each logged message and a line break to msgbuffer on write_message, so messages pile up
' in the order they are sent.
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports Bricscad.EditorInput
Imports Bricscad.Windows
Imports System.Windows.Forms


Partial Public Module Mod_logging

    Public message_string As String
    Public Function message(msg_string As String)
        write_message.msgbuffer.AppendText(msg_string & vbCrLf)
    End Function

End Module
