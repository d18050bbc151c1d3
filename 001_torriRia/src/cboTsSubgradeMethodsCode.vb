''' <summary>
''' Wraps a fixed list of five ts indices: the three public functions pass it to the shared helpers,
''' and combo turns it into combo box entries.
''' </summary>
Public Class cboTsSubgradeMethodsCode
    Private pList() As Integer
    Public Function makePipeList() As String
        Return makePipeListH(pList)
    End Function
    Public Function subsNumber(ByRef tStr As String) As String
        Return makeNumberH(pList, tStr)
    End Function
    Public Function subsText(ByRef tStr As String) As String
        Return makeTextH(pList, tStr)
    End Function
    ' Initialize
    Private Sub Class_Initialize_Renamed()
        ReDim pList(5)
        pList(1) = 85
        pList(2) = 194
        pList(3) = 113
        pList(4) = 196
        pList(5) = 197

    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    Public Sub combo(ByRef cbo As System.Windows.Forms.ComboBox)

        Dim i As Integer
        cbo.Items.Clear()

        ' Runs from 1 to UBound, which is 5 here, so slot 0 from ReDim is never read. Items follow
        ' the order of the assignments, not the size of the numbers.
        For i = 1 To UBound(pList)
            On Error Resume Next
            cbo.Items.Add(ts(pList(i)).t)

        Next i

    End Sub

End Class
