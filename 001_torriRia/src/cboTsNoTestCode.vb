''' <summary>
''' Keeps a single index into ts. makePipeList, subsNumber and subsText pass it to their helpers,
''' and combo fills a ComboBox from that entry's t value.
''' </summary>
Public Class cboTsNoTestCode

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
        ReDim pList(1)
        ' Slot 0 stays zero because combo's loop starts at 1, so a second entry needs ReDim
        ' pList(2).
        pList(1) = 70

    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Sub combo(ByRef cbo As ComboBox)
        Dim x As Integer
        cbo.Items.Clear()
        For x = 1 To UBound(pList)
            ' The box ends with one item from ts(70), or empty if that lookup raises an error.
            On Error Resume Next
            cbo.Items.Add(ts(pList(x)).t)
        Next
    End Sub

End Class
