''' <summary>
''' Supplies a single fixed index to the shared helpers and to combo, which refills a combo box with
''' that entry's t text.
''' </summary>
Public Class cboTsUseExistingCode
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
        ReDim pList(1)
        pList(1) = 231
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    Public Sub combo(ByRef cbo As System.Windows.Forms.ComboBox)

        Dim i As Integer
        ' Clearing first means that calling combo again does not duplicate the item.
        cbo.Items.Clear()

        For i = 1 To UBound(pList)
            On Error Resume Next
            cbo.Items.Add(ts(pList(i)).t)

        Next i

    End Sub

End Class
