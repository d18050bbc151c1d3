' Stores the chosen table style as the record "TableStyle,<style>," and reads it back from element
' 1. If the record has no second element, the style keeps its previous value.
Option Compare Text

Public Class zclsTableStyle
Public cboTableStyle As String

Public Function makeString() As String
    Dim ret As String
    ret = "TableStyle" & ","
    ret = ret & cboTableStyle & ","
    Return ret
End Function
Public Sub breakString(ByRef param As String)
    Dim arr() As String = Split(param, ",")
    On Error Resume Next

    cboTableStyle = Trim(arr(1))
End Sub
    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        If chkBox.Checked = True Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If
    End Function

    ''' <summary>
    ''' Only "1" checks the box; any other value clears it.
    ''' </summary>
    Public Function SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Function

End Class
