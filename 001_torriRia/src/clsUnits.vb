' Chooses between a metric and a non-metric value, reading zdat.myDefaults.mUnits on every call,
' so a change of setting applies from the next call. Overloads cover Double, Short, Integer and
' String.
Option Compare Text
Option Strict Off
Option Explicit On
Public Class clsUnits

    Public Function Value(ByVal v1 As Double, ByVal v2 As Double) As Double
        Dim mUnits As String
        mUnits = zdat.myDefaults.mUnits
        ' Option Compare Text makes this test ignore case, so "metric" also selects v1. Any other
        ' setting selects v2; for example, Value(0.5, 1.5) gives 1.5 under "Imperial".
        If mUnits = "Metric" Then
            Value = v1
        Else
            Value = v2
        End If
    End Function

    Public Function Value(ByVal v1 As Short, ByVal v2 As Short) As Short
        Dim mUnits As String
        mUnits = zdat.myDefaults.mUnits
        If mUnits = "Metric" Then
            Value = v1
        Else
            Value = v2
        End If
    End Function

    Public Function Value(ByVal v1 As Integer, ByVal v2 As Integer) As Integer
        Dim mUnits As String
        mUnits = zdat.myDefaults.mUnits
        If mUnits = "Metric" Then
            Value = v1
        Else
            Value = v2
        End If
    End Function

    Public Function Text(ByVal v1 As String, ByVal v2 As String) As String
        Dim mUnits As String
        mUnits = zdat.myDefaults.mUnits
        If mUnits = "Metric" Then
            Text = v1
        Else
            Text = v2
        End If
    End Function

End Class
