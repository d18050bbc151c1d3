' Holds one row of a superelevation table, made of a radius, a length and an e value, stored as a
' bar-separated record and sorted by descending radius. returnActualE turns the e value into a
' cross slope: NC and RC take it from the normal camber passed in, and any other value is read as
' a percentage.
Option Compare Text
Public Class clsSuperTableMaker0
    Implements IComparable
    Public radius As Double
    Public length As Double
    Public eVal As String
    Public Function makestring() As String
        Return radius & "|" & length & "|" & eVal
    End Function
    ''' <summary>
    ''' Val reads leading numbers only, so 450|60|NC gives radius 450, length 60 and e value NC, and
    ''' a non-numeric radius becomes 0.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim temp() As String
        temp = Split(data, "|", , CompareMethod.Text)
        radius = Val(temp(0))
        length = Val(temp(1))
        eVal = Trim(temp(2))
    End Sub
    ''' <summary>
    ''' Orders by descending radius; equal radii return 0.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer _
      Implements IComparable.CompareTo

        If obj Is Nothing Then
            Return -1
        End If

        Dim otherTemperature As clsSuperTableMaker0 = CType(obj, clsSuperTableMaker0)

        If Me.radius < otherTemperature.radius Then
            Return 1
        ElseIf Me.radius = otherTemperature.radius Then
            Return 0
        Else
            Return -1
        End If

    End Function
    ''' <summary>
    ''' NC gives minus the magnitude of normalval and RC gives plus it; anything else is read as a
    ''' percentage, so 4.5 becomes 0.045.
    ''' </summary>
    Public Function returnActualE(ByVal normalval As Double) As Double
        If Trim(UCase(eVal)) = "NC" Then
            Return -System.Math.Abs(normalval)
        ElseIf Trim(UCase(eVal)) = "RC" Then
            Return System.Math.Abs(normalval)
        Else
            Return Val(eVal) / 100.0
        End If
    End Function

End Class
