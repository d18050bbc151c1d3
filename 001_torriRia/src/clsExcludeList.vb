' Stores labels upper-cased and upper-cases each query, so inList matches regardless of case.
' Adding the same label twice keeps both copies.
Option Compare Text
Imports System.Collections.Generic

Public Class clsExcludeList
    Dim theList As List(Of String)

    Public Sub New()
        theList = New List(Of String)
    End Sub

    Function inList(ByVal label As String) As Boolean
        label = UCase(label)
        For Each myTest In theList
            If myTest = label Then Return True
        Next
        Return False
    End Function
    Sub addLabel(ByVal theLabel As String)
        theList.Add(UCase(theLabel))
    End Sub
End Class
