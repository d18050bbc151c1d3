' Implements IEditor2 around one identifier string, set by the constructor and read or replaced
' through fid, and passes dataEdit calls on to subscribers as the dataEditE event.
Imports System.Windows.Forms

Public Class clsEd2Tab70
    Implements IEditor2

    ''' <summary>
    ''' Backing field for fid, first set from classID.
    ''' </summary>
    Dim _Fid As String
    Public Event dataEditE() Implements IEditor2.dataEditE
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick

    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked

    End Sub

    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked

    End Sub

    ''' <summary>
    ''' Handlers of dataEditE run synchronously before this returns.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    Public Sub New(ByVal Panel1 As Panel, ByVal classID As String)

        ' The Panel argument is not stored.
        _Fid = classID

    End Sub



    Private Sub flex53Drains_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
        ' With ThrowException False, the grid does not rethrow the data error.
        e.ThrowException = False
    End Sub
    Public Function Editor2Dummy() As Double Implements torriRia.IEditor2.Editor2Dummy


    End Function


    Public Sub fillcombos(ByVal data() As String)

        Dim templist As New List(Of String)
        templist.AddRange(data)


    End Sub

    Property fid As String Implements IEditor2.fid
        Set(ByVal value As String)
            _Fid = value
        End Set
        Get
            Return _Fid
        End Get
    End Property

End Class
