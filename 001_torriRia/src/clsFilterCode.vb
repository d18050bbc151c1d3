''' <summary>
''' Declares an empty public class with no fields or methods.
''' </summary>
Public Class clsFilterCode

End Class
