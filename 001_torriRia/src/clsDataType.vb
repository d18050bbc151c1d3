''' <summary>
''' Flags how one named item shows: heading, combo, check or button.
''' </summary>
Public Class clsDataType
    Public isHeading As Boolean
    Public itemName As String
    Public isCombo As Boolean
    Public isCheck As Boolean
    Public isButton As Boolean
End Class
