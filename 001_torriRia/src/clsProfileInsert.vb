' Saves road, profile and page numbers as an LS1-tagged pipe-separated record and reads them back;
' breakstring ignores field 0 and parses fields 1 to 3 with Val.
Option Compare Text

Public Class clsProfileInsert
    Public roadID As Integer
    Public profileID As Integer
    Public pageNumber As Integer

    Public Function makeString() As String
        makeString = "LS1|" & roadID.ToString & "|" & profileID.ToString & "|" & pageNumber.ToString
    End Function
    Public Sub breakstring(ByVal data As String)
        Dim st() As String
        st = Split(data, "|")
        roadID = Val(st(1))
        profileID = Val(st(2))
        pageNumber = Val(st(3))
    End Sub
End Class
