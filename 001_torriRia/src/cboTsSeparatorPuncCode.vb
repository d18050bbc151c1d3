' Holds seven indexes into ts, filled by the constructor. combo lists each entry's t value after a
' blank first item. subsEnglishText and subsTranslation map a string to another field of the first
' entry it matches. Option Compare Text makes these = comparisons ignore case.
Option Compare Text
Public Class cboTsSeparatorPuncCode

    Private pList() As Integer

    Private Sub Class_Initialize_Renamed()
        'indexes here
        'esternally set it
        ReDim pList(7)
        ' Slot 0 stays zero because every loop starts at 1, so adding an entry also needs a larger
        ' ReDim.
        pList(1) = 254
        pList(2) = 255
        pList(3) = 256
        pList(4) = 257
        pList(5) = 258
        pList(6) = 259
        pList(7) = 260

    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub combo(ByRef cbo As ComboBox)
        Dim x As Integer
        cbo.Items.Clear()
        ' The blank item shifts every position by one, so box item 1 comes from ts(254) and item 7
        ' from ts(260), unless a lookup raises an error and is skipped.
        cbo.Items.Add("      ")
        For x = 1 To UBound(pList)
            On Error Resume Next
            cbo.Items.Add(ts(pList(x)).t)
        Next
    End Sub

    Public Function subsEnglishText(ByRef tStr As String) As String
        Dim x As Integer
        For x = 1 To UBound(pList)
            ' The first matching slot wins. A string that matches no entry, such as the blank
            ' item, comes back unchanged.
            If UCase(tStr) = ts(pList(x)).U Then Return ts(pList(x)).E
        Next
        Return tStr
    End Function

    Public Function subsTranslation(ByRef tStr As String) As String
        'returns the translated
        Dim x As Integer
        For x = 1 To UBound(pList)
            If UCase(tStr) = UCase(ts(pList(x)).E) Then Return ts(pList(x)).t
        Next
        Return tStr
    End Function

End Class
