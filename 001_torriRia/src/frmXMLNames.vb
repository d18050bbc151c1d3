''' <summary>
''' Shows the caller's names sorted in a grid whose second column the user can tick all on or all
''' off. The data field must be set before load; loading sorts that list in place, fills the grid
''' and wires both buttons.
''' </summary>
Public Class frmXMLNames
    Public data As List(Of String)

    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        fillFlex()
        AddHandlers()
        Call belvetecTrans.evaluateForm(Me)
    End Sub
    Private Sub cmdAllOn_Click(sender As Object, e As EventArgs)
        Dim i As Integer
        For i = 0 To acFlexSUrfaces.Rows.Count - 1
            acFlexSUrfaces.Rows.Item(i).Cells(1).Value = True
        Next
    End Sub
    Private Sub cmdAllOff_Click(sender As Object, e As EventArgs)
        Dim i As Integer
        For i = 0 To acFlexSUrfaces.Rows.Count - 1
            acFlexSUrfaces.Rows.Item(i).Cells(1).Value = False
        Next
    End Sub
    Private Sub fillFlex()
        Dim i As Integer = -1
        Dim k As String
        data.Sort()
        ' Adds one row per name in a single call; i starts at -1, so the first name lands in row
        ' 0.
        acFlexSUrfaces.Rows.Add(data.Count)

        For Each k In data
            i = i + 1
            acFlexSUrfaces.Rows.Item(i).Cells(0).Value = k
        Next

    End Sub


    Public Sub AddHandlers()
        AddHandler cmdAllOn.Click, AddressOf Me.cmdAllOn_Click
        AddHandler cmdAllOff.Click, AddressOf Me.cmdAllOff_Click
    End Sub

End Class
