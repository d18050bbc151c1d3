''' <summary>
''' Holds four fixed ts indexes, 119 to 122, in slots 1 to 4 of pList, leaving slot 0 unused. The
''' constructor fills the list before any other call. The pipe-list and substitution methods pass it
''' to modStandardRoutines helpers. combo clears a combo box, then adds each entry's .t value in
''' list order.
''' </summary>
Public Class cboTsCivil3dSuperCode
    Private pList() As Integer
    Private Sub Class_Initialize_Renamed()
        ReDim pList(4)
        pList(1) = 119
        pList(2) = 120
        pList(3) = 121
        pList(4) = 122
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Public Function makePipeList() As String
        Return modStandardRoutines.makePipeListH(pList)
    End Function


    Public Function subsNumber(ByRef tStr As String) As String
        Return modStandardRoutines.makeNumberH(pList, tStr)
    End Function

    Public Function subsText(ByRef tStr As String) As String
        Return modStandardRoutines.makeTextH(pList, tStr)
    End Function

    Public Sub combo(ByRef cbo As System.Windows.Forms.ComboBox)
        Dim i As Integer
        cbo.Items.Clear()
        For i = 1 To UBound(pList)
            cbo.Items.Add(ts(pList(i)).t)
        Next
    End Sub
End Class
