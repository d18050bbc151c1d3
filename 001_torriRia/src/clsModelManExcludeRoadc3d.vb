' Holds a road to exclude and its flag, using the same ts(44) line as clsModelManExcludeRoad.
' Here, breakString takes the name only from field 1 and the flag from field 2, and does not apply
' stringIsYes.
Option Compare Text
Public Class clsModelManExcludeRoadc3d
    Public cboRoadNameToExclude As String
    Public chkCommandIsActive As String

    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim tString As String
        If useNumber = True Then
            tString = ts(44).a & zdat.cSep
        Else
            tString = ts(44).t & zdat.cSep
        End If
        tString = tString & cboRoadNameToExclude & zdat.cSep
        tString = tString & chkCommandIsActive

        Return tString
    End Function
    Public Sub breakString(ByRef param As String)
        Dim DS() As String
        DS = Split(param, zdat.cSep)
        cboRoadNameToExclude = Trim(DS(1))
        chkCommandIsActive = Trim(DS(2))
    End Sub

End Class
