' Holds a copied array of comma-separated road lines and returns the first line whose second field
' names a given road. Index 0 is never searched, so the data is expected to start at index 1.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility
Public Class clsAutoRoadGetValues
    Private data() As String

    Public Sub New()
        Call Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Initialize_Renamed()
        ReDim data(0)

    End Sub
    Public Sub passInData(ByRef tData() As String)
        ' The copy means later changes to the caller's array do not affect searches.
        data = VB6.CopyArray(tData)
    End Sub
    Public Function searchForRoad(ByRef roadName As String) As String
        Dim retLine As String
        Dim i As Integer
        Dim holdList() As String

        retLine = ""
        ' An array holding only index 0, as after construction, or an empty first data line gives
        ' an empty string.
        If UBound(data) = 0 Then
            'other wise no option but to return retline as blank
        Else
            If data(1) = "" Then
            Else
                For i = 1 To UBound(data)
                    ' Field 1 is trimmed but roadName is not; both are upper-cased, so the match
                    ' ignores case.
                    holdList = Split(data(i), ",")
                    ' A line with no comma has no field 1 and is skipped.
                    If UBound(holdList) >= 1 AndAlso Trim(UCase(holdList(1))) = UCase(roadName) Then
                        retLine = data(i)
                        Exit For
                    End If
                Next
            End If
        End If
        Return retLine
    End Function


End Class
