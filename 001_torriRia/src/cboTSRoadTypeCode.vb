' Holds seven indexes into ts, filled by the constructor. combo fills a ComboBox with each entry's
' t value. subsEnglishText and subsTranslation map a string to another field of the first entry it
' matches. Option Compare Text makes the = comparisons below ignore case.
Option Compare Text
Public Class cboTSRoadTypeCode

    Private pList() As Integer

    Private Sub Class_Initialize_Renamed()
        'indexes here
        'esternally set it
        ReDim pList(7)
        ' Slot 0 stays zero because every loop starts at 1, so adding an entry also needs a larger
        ' ReDim.
        pList(1) = 247
        pList(2) = 248
        pList(3) = 249
        pList(4) = 250
        pList(5) = 251
        pList(6) = 150
        pList(7) = 253

    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub combo(ByRef cbo As ComboBox)
        Dim x As Integer
        cbo.Items.Clear()
        For x = 1 To UBound(pList)
            ' A lookup that raises an error is skipped. Otherwise item 0 comes from ts(247), item
            ' 5 from ts(150), and so on in slot order.
            On Error Resume Next
            cbo.Items.Add(ts(pList(x)).t)
        Next
    End Sub


    Public Function subsEnglishText(ByRef tStr As String) As String
        Dim x As Integer
        For x = 1 To UBound(pList)
            ' The first matching slot wins. Text that matches no entry, including an empty string,
            ' comes back unchanged.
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
