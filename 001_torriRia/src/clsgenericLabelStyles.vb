' Keeps the names of the label styles applied to a plot and saves or restores them as a pipe-split
' string.
Option Compare Text

Imports System.Text

Public Class clsgenericLabelStyles
	Public chkApplyLabelStyle, cboLabelStyle, cboLineLabelStyle, cboLeftLabelStyle, cboSUrfaceLabelStyle As String
    ''' <summary>
    ''' Default crank setting, kept when a restored string has no sixth field.
    ''' </summary>
    Public cboCrankSettings As String = "Default"

    Public Function makestring() As String
        Dim mystring As New StringBuilder
        appendItem(mystring, chkApplyLabelStyle)
        appendItem(mystring, cboLabelStyle)
        appendItem(mystring, cboLineLabelStyle)
        appendItem(mystring, cboLeftLabelStyle)
        appendItem(mystring, cboSUrfaceLabelStyle)
        appendItem(mystring, cboCrankSettings)
        Return mystring.ToString
    End Function

    Public Sub breakString(data As String)
        Dim myitems() As String = Split(data, "|")
        ' A short string stops at the first missing index; the Catch discards the error, so later
        ' fields keep their earlier values, and a five-field string leaves cboCrankSettings
        ' unchanged.
        Try
            chkApplyLabelStyle = myitems(0)
            cboLabelStyle = myitems(1)
            cboLineLabelStyle = myitems(2)
            cboLeftLabelStyle = myitems(3)
            cboSUrfaceLabelStyle = myitems(4)
            cboCrankSettings = myitems(5)
        Catch ex As Exception

        End Try
    End Sub

   
End Class
