' Marks one road as excluded, stored as a zdat.cSep line of a ts(44) token, the road name and an
' active flag. Through ITrimming it reports the id "modelMan05", that road and its flag. When the
' flag is "1", performTrimming calls roadBridge.setTrimAll for the given road number with True.
Option Compare Text
Imports RoadsDrainsCommunicator

<Serializable()> _
Public Class clsModelManExcludeRoad
    Implements RoadsDrainsCommunicator.ITrimming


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
        ' There is no trailing separator, so the active flag is read back from the last field.
        tString = tString & chkCommandIsActive

        Return tString
    End Function
    Public Sub breakString(ByRef param As String)
        Dim DS() As String
        DS = Split(param, zdat.cSep)
        ' Everything between the token and the last field is treated as the road name, so a name
        ' that itself contains the separator is joined back together. For example, fields [token,
        ' "A", "B", flag] give UBound 3, a two-slot array and a copy of two fields, producing the
        ' name "A" & cSep & "B".
        Dim nameParts(UBound(DS) - 2) As String
        Array.Copy(DS, 1, nameParts, 0, UBound(DS) - 1)
        cboRoadNameToExclude = Trim(Join(nameParts, zdat.cSep))
        chkCommandIsActive = Trim(DS(UBound(DS)))
        If stringIsYes(chkCommandIsActive) Then chkCommandIsActive = "1"
    End Sub

    Public Function active() As String Implements ITrimming.active
        Return chkCommandIsActive
    End Function

    Public Function fidTrim() As String Implements ITrimming.fidTrim
        Return "modelMan05"
    End Function

    Public Function roadName() As String Implements ITrimming.roadName
        Return cboRoadNameToExclude
    End Function
    Public Function makeStr1() As String Implements ITrimming.makeStr1
        Return (fidTrim() & makeARDString())
    End Function
    Public Function makeStr1Form() As String Implements ITrimming.makeStr1Form
        Dim b As Boolean = False
        Return makeARDString(b)
    End Function

    Public Sub performTrimming(roadnum As Integer) Implements ITrimming.performTrimming
        If chkCommandIsActive <> "1" Then Exit Sub
        roadBridge.setTrimAll(roadnum, True)
    End Sub
End Class
