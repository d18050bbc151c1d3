''' <summary>
''' Implements IEditor2 by keeping the identifier given at construction, exposing it through fid,
''' and turning each dataEdit call into a dataEditE event, while both button callbacks do nothing.
''' </summary>
Public Class clsEd2Tab55
    Implements IEditor2
    Private _Fid As String
    Sub New(ByVal Panel1 As Panel, ByVal classID As String)

        _Fid = classID

    End Sub

    Private Sub flex53Drains_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
        ' Setting ThrowException to False stops the grid from throwing when a cell value fails to
        ' convert or validate, so the error is absorbed instead of raised.
        e.ThrowException = False
    End Sub
    Public Event dataEditE() Implements IEditor2.dataEditE

    Public Event buttonclick(ByVal textbox As System.Windows.Forms.TextBox) Implements iEditor2.buttonclick

    Public Sub dataEdit() Implements IEditor2.dataEdit
        ' Listeners of dataEditE hear of edits only through calls to this method.
        RaiseEvent dataEditE()
    End Sub

    Public Sub buttonStartclicked() Implements IEditor2.ButtonStartclicked

    End Sub
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked

    End Sub
    Public Function Editor2Dummy() As Double Implements IEditor2.editor2Dummy
    End Function

    Public Sub fillcombos(ByVal data() As String)
        Dim comboboxTemp As New List(Of String)
        comboboxTemp.AddRange(data)

    End Sub

    Public Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal value As String)
            _Fid = value
        End Set
    End Property

End Class
