' Fills a combo box from six fixed ts indices after a blank first item, and maps strings between
' fields of those entries. subsEnglishText compares the upper-cased input with U and returns E,
' while subsTranslation compares the upper-cased input with the upper-cased E and returns t. In
' both, the first match wins and unmatched input comes back unchanged.
Option Compare Text

Public Class cboTsXsectListingCode
    Private pList() As Integer
    ' Initialize
    Private Sub Class_Initialize_Renamed()
        ReDim pList(6)
        pList(1) = 261
        pList(2) = 262
        pList(3) = 263
        pList(4) = 264
        pList(5) = 265
        pList(6) = 266
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    Public Sub combo(ByRef cbo As System.Windows.Forms.ComboBox)

        Dim i As Integer
        cbo.Items.Clear()
        ' Six spaces go in first, so item 0 is blank and the looked-up entries start at item 1.
        cbo.Items.Add("      ")

        For i = 1 To UBound(pList)
            On Error Resume Next
            cbo.Items.Add(ts(pList(i)).t)

        Next i

    End Sub
    Public Function subsEnglishText(ByRef tStr As String) As String
        Dim i As Integer
        For i = 1 To UBound(pList)
            If UCase(tStr) = ts(pList(i)).U Then
                subsEnglishText = ts(pList(i)).E
                Exit Function
            End If
        Next i
        subsEnglishText = tStr
    End Function

    Public Function subsTranslation(ByRef tStr As String) As String
        Dim i As Integer
        For i = 1 To UBound(pList)
            If UCase(tStr) = UCase(ts(pList(i)).E) Then
                subsTranslation = ts(pList(i)).t
                Exit Function
            End If
        Next i
        subsTranslation = tStr
    End Function

End Class
