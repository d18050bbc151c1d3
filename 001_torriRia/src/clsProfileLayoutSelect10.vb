Option Compare Text

Public Class clsProfileLayoutSelect10
    'used in the register layout as a  class / structure

    Public item As viewportSetUp

    Public addText As String

    ''' <summary>
    ''' VB concatenation turns the enum into its number, which breakstring reads back with Val.
    ''' </summary>
    Public Function makestring() As String
        makestring = item & "|" & addText

    End Function
    ''' <summary>
    ''' Needs at least one "|". Text after a second "|" is lost, so addText must not contain "|".
    ''' </summary>
    Public Sub breakstring(data As String)

        Dim texts() As String = Split(data, "|")
        item = CType(Val(texts(0)), viewportSetUp)

        addText = texts(1)

    End Sub

End Class
