''' <summary>
''' A label style a plot item uses: its name and the source (kind of data) it labels, such as
''' "PLOTLAYERS".
''' </summary>
Public Class clsGenericLabelStyleItem
    Public name As String
    Public source As String

    Public Sub New(ByVal styleName As String, ByVal styleSource As String)
        name = styleName
        source = styleSource
    End Sub
End Class
