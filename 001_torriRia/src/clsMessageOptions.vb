''' <summary>
''' Holds a list of message strings together with a messageOptions setting.
''' </summary>
Public Class clsMessageOptions
    Public mlist As List(Of String)
    Public messageOption As messageOptions
    Public Sub New()
        mlist = New List(Of String)
    End Sub
End Class
