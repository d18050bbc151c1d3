''' <summary>
''' Declares a public class that defines no members or behavior.
''' </summary>
Public Class Form_display_matrix

End Class
