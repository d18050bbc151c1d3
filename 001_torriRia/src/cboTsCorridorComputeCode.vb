''' <summary>
''' Keeps two indexes into ts. makePipeList, subsNumber and subsText hand them to their helper
''' functions, and combo turns each entry's t value into a ComboBox item.
''' </summary>
Public Class cboTsCorridorComputeCode

    Private pList() As Integer

    Public Function makePipeList() As String
        'esternally set it
        Return makePipeListH(pList)
    End Function


    Public Function subsNumber(ByRef tStr As String) As String
        'esternally set it
        Return makeNumberH(pList, tStr)
    End Function

    Public Function subsText(ByRef tStr As String) As String
        'esternally set it
        Return makeTextH(pList, tStr)
    End Function

    Private Sub Class_Initialize_Renamed()
        'indexes here
        'esternally set it
        ReDim pList(2)
        ' Slot 0 is left at zero because combo reads from slot 1, so a new entry needs a larger
        ' ReDim.
        pList(1) = 84
        pList(2) = 85

    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Sub combo(ByRef cbo As ComboBox)
        Dim x As Integer
        cbo.Items.Clear()
        For x = 1 To UBound(pList)
            ' A lookup that raises an error is skipped. Otherwise item 0 comes from ts(84) and
            ' item 1 from ts(85).
            On Error Resume Next
            cbo.Items.Add(ts(pList(x)).t)
        Next
    End Sub

End Class
