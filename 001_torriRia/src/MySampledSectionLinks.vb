''' <summary>
''' Declares a type with no fields or methods.
''' </summary>
Public Class MySampledSectionLinks

End Class
