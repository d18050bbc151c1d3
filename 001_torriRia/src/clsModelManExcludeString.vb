' Excludes one string label from a road over a chainage range, stored as a ts(47) line of two
' chainages, a road, a label and a flag. Through ITrimming it reports the id "modelMan06", its
' road and its flag. When the flag is "1", performTrimming calls roadBridge.setTrimOne with the
' label, the lower chainage, the higher chainage and True.
Option Compare Text
Imports RoadsDrainsCommunicator

<Serializable()> _
Public Class clsModelManExcludeString
    Implements RoadsDrainsCommunicator.ITrimming


    Public txtStartChainage As Double
    Public txtEndChainage As Double
    Public cboRoadName As String
    Public cboLabelToExclude As String
    Public chkActive As String

    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim tString As String
        If useNumber = True Then
            tString = ts(47).a & zdat.cSep
        Else
            tString = ts(47).t & zdat.cSep
        End If
        tString = tString & Trim(myUtility.fPbFormat(txtStartChainage, 10, 3)) & zdat.cSep
        tString = tString & Trim(myUtility.fPbFormat(txtEndChainage, 10, 3)) & zdat.cSep
        tString = tString & Trim(cboRoadName) & zdat.cSep
        tString = tString & Trim(cboLabelToExclude) & zdat.cSep
        ' The flag is appended before the stringIsYes check below, so the line holds the flag as
        ' it was. Only the field itself is changed to "1", which affects later calls.
        tString = tString & chkActive
        If stringIsYes(chkActive) Then chkActive = "1"
        Return tString
    End Function
    Public Sub breakString(ByRef param As String)
        Dim DS() As String
        DS = Split(param, zdat.cSep)
        txtStartChainage = Val(DS(1))
        txtEndChainage = Val(DS(2))
        cboRoadName = Trim(DS(3))
        cboLabelToExclude = Trim(DS(4))
        chkActive = Trim(DS(5))
        If stringIsYes(chkActive) Then chkActive = "1"
    End Sub

    Public Function active() As String Implements ITrimming.active
        Return chkActive
    End Function
    Public Function fidTrim() As String Implements ITrimming.fidTrim
        Return "modelMan06"
    End Function

    Public Function roadName() As String Implements ITrimming.roadName
        Return cboRoadName
    End Function
    Public Function makeStr1() As String Implements ITrimming.makeStr1
        Return (fidTrim() & makeARDString())
    End Function
    Public Function makeStr1Form() As String Implements ITrimming.makeStr1Form
        Dim b As Boolean = False
        Return makeARDString(b)
    End Function

    Public Sub performTrimming(roadNum As Integer) Implements ITrimming.performTrimming
        If chkActive <> "1" Then Exit Sub
        ' The range is put in order only for the call, and the stored chainages keep their
        ' original order. When the two chainages are equal, the Else branch runs and passes the
        ' same value twice.
        If txtEndChainage > txtStartChainage Then
            roadBridge.setTrimOne(roadNum, cboLabelToExclude, txtStartChainage, txtEndChainage, True)
        Else
            roadBridge.setTrimOne(roadNum, cboLabelToExclude, txtEndChainage, txtStartChainage, True)
        End If
    End Sub
End Class
