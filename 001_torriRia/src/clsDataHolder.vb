''' <summary>
''' Groups separate lists of strings, doubles and integers so they travel together.
''' </summary>
Public Class clsDataHolder
    Public strings As New List(Of String)
    Public doubles As New List(Of Double)
    Public integers As New List(Of Integer)
End Class
