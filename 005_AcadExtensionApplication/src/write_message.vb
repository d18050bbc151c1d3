''' <summary>
''' Collects the messages Mod_logging.message writes, one a line.
''' </summary>
Public Class write_message
End Class
