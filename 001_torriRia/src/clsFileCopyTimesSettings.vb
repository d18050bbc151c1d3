' Holds the file-copy options as strings and writes or reads them as one "|"-separated line that
' starts with FILECOPY.
Option Compare Text
Public Class clsFileCopyTimesSettings
    Public cboCopyMethod As String = "None"
    Public cboCopyTime As String = "4"
    Public chkStartCopy As String = "0"
    Public cboDefaultPlotToFile As String = ""

    Public Function makeSTring() As String
        Dim astring As String = "FILECOPY|" & cboCopyMethod & "|" & cboCopyTime & "|" & chkStartCopy.ToString & "|" & cboDefaultPlotToFile & "|"
        Return astring
    End Function
    Public Sub breakString(ByVal data As String)
        Try
            ' parts(0) is the FILECOPY tag. A line that is too short throws, the error is
            ' swallowed, and the fields not yet reached keep their previous values.
            Dim parts() As String = Split(data, "|")
            cboCopyMethod = parts(1)
            cboCopyTime = parts(2)
            chkStartCopy = parts(3)
            cboDefaultPlotToFile = Trim(parts(4))
        Catch ex As Exception

        End Try

    End Sub
End Class
