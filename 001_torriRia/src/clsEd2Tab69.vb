Imports System.Windows.Forms
Imports System.Drawing
Imports RDIS

Public Class clsEd2Tab69
    Implements IEditor2

#Region "Constructors, destructor, XML-routines and Properties"
    Public Event dataEditE() Implements IEditor2.dataEditE
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick

    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked

    End Sub
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked

    End Sub
    Public Sub dataEdit() Implements IEditor2.dataEdit
        ' The host learns of edits through dataEditE, which is raised only here.
        RaiseEvent dataEditE()
    End Sub
    'The standard New() statement for this class, it accepts a pointer to the paret Panel and its associated Class_ID
    Public Sub New(Panel1 As Panel, classID As String)
        'Store the clasID here, so we can access properties on the classID set from outside
        _Fid = classID

    End Sub
    '------------------------------------------------------------------------------------------------------
    ' if stored data in the database is incorrect throws an error and returns empty string 
    '------------------------------------------------------------------------------------------------------
    Private Sub flex53Drains_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)

        ' Setting this to False keeps the grid from rethrowing the conversion error, so a bad
        ' stored value does not stop editing.
        e.ThrowException = False

    End Sub

#End Region
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function
    ''' <summary>
    ''' Get the lists loaded with data for the combos
    ''' on the window.
    ''' </summary>
    ''' <param name="data">Array of Strings</param>
    Public Sub fillcombos(data As String())

        Dim EstTypes As New List(Of String)
        EstTypes.AddRange(data)

    End Sub
    ''' <summary>
    ''' The constructor writes _Fid, the backing field of this auto-property, so fid returns the
    ''' classID passed to New until the host sets it.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
End Class
