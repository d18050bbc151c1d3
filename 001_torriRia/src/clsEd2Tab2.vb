' Implements IEditor2 by holding an identifier, exposed through fid, and raising dataEditE
' whenever dataEdit is called.
Option Explicit On
Public Class clsEd2Tab2 : Implements IEditor2
    Private _Fid As String
    Public Event dataEditE() Implements IEditor2.dataEditE
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked

    End Sub
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked

    End Sub
    ''' <summary>
    ''' Only raises dataEditE, so any edit handling is left to the event's subscribers.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' Panel1 is neither stored nor used; only classID is kept.
    ''' </summary>
    Public Sub New(Panel1 As Panel, classID As String)
        _Fid = classID
    End Sub


    ''' <summary>
    ''' Setting ThrowException to False stops a grid data error from being rethrown.
    ''' </summary>
    Private Sub flex53Drains_DataError(sender As Object, e As DataGridViewDataErrorEventArgs)
        e.ThrowException = False
    End Sub

    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
    End Function

    Public Sub fillcombos(data() As String)
        Dim pvData As New List(Of String)
        pvData.AddRange(data)

    End Sub

    ''' <summary>
    ''' Shares _Fid with the constructor, so setting fid replaces the classID value.
    ''' </summary>
    Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal value As String)
            _Fid = value
        End Set
    End Property
End Class
