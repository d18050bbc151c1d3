Imports System.Windows.Forms
Imports Xunit
Imports torriRia

' Each test opens a part 001 dialog modally under Xvfb with what its caller passes, acts on it
' once it is shown, and checks what the caller reads back.
Public Class Part001FormsDialogTests

    Private Shared Function Ctl(Of T As Control)(frm As Form, name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Shows frm modally and runs act once it is on screen; returns the dialog result.</summary>
    Private Shared Function ShowAndDo(frm As Form, act As Action) As DialogResult
        AddHandler frm.Shown, Sub() frm.BeginInvoke(act)
        Return frm.ShowDialog()
    End Function

    <Fact>
    Public Sub SelectChainageList_OkStaysOpenUntilAListIsChosen()
        Dim frm As New frmSelectChainageList
        Dim list = Ctl(Of ComboBox)(frm, "cboChainageList")
        list.Items.AddRange({"Standard", "Sheets"})
        Dim stillOpen As Boolean
        Dim result = ShowAndDo(frm, Sub()
                                        Ctl(Of Button)(frm, "cmdOK").PerformClick()
                                        stillOpen = frm.Visible
                                        list.SelectedIndex = 1
                                        Ctl(Of Button)(frm, "cmdOK").PerformClick()
                                    End Sub)
        Assert.True(stillOpen)
        Assert.Equal(DialogResult.OK, result)
        Assert.Equal("Sheets", list.Text)
    End Sub

End Class
