''' <summary>
''' Holds a main alignment name and a shift alignment name as public fields.
''' </summary>
Public Class clsShiftListing
    Public MainALignment As String
    Public shiftALignment As String
End Class
