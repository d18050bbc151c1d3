' Links a chainage and label on one road to a chainage and label on a second road. It converts
' these seven values to and from a zdat.cSep line that starts with a token from ts(46). As an
' ITrimming it reports the id "modelMan04" and its flag, returns an empty road name, and does
' nothing in performTrimming.
Option Compare Text
Imports RoadsDrainsCommunicator

<Serializable()> _
Public Class clsModelManBreakline
    Implements RoadsDrainsCommunicator.ITrimming


    Public txtRoadOneChainage As Double
    Public cboRoad1Name As String
    Public cboRoad1Label As String
    Public txtRoadTwoChainage As Double
    Public cboRoad2Name As String
    Public cboRoad2Label As String
    Public chkActive As String

    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim tString As String
        If useNumber = True Then
            tString = ts(46).a & zdat.cSep
        Else
            tString = ts(46).t & zdat.cSep
        End If

        tString = tString & Trim(myUtility.fPbFormat(txtRoadOneChainage, 10, 3)) & zdat.cSep
        tString = tString & noComma(cboRoad1Name) & zdat.cSep
        tString = tString & noComma(cboRoad1Label) & zdat.cSep
        tString = tString & Trim(myUtility.fPbFormat(txtRoadTwoChainage, 10, 3)) & zdat.cSep
        tString = tString & noComma(cboRoad2Name) & zdat.cSep
        tString = tString & noComma(cboRoad2Label) & zdat.cSep
        ' The flag closes the line with no separator after it, which is why breakString finds it
        ' in field 7.
        tString = tString & chkActive
        Return tString
    End Function
    Public Sub breakString(ByRef param As String)
        Dim DS() As String
        DS = Split(param, zdat.cSep)
        ' Fields 1 to 7 hold the chainage, name and label for the first road, then the same for
        ' the second road, then the flag. A line with fewer than eight fields raises an index
        ' error here, since no error handling is set.
        txtRoadOneChainage = Val(DS(1))
        cboRoad1Name = Trim(DS(2))
        cboRoad1Label = Trim(DS(3))
        txtRoadTwoChainage = Val(DS(4))
        cboRoad2Name = Trim(DS(5))
        cboRoad2Label = Trim(DS(6))
        chkActive = Trim(DS(7))
        If stringIsYes(chkActive) Then chkActive = "1"
    End Sub

    Public Function active() As String Implements ITrimming.active
        Return chkActive
    End Function

    Public Function fidTrim() As String Implements ITrimming.fidTrim
        Return "modelMan04"
    End Function

    Public Function roadName() As String Implements ITrimming.roadName
        Return ""
    End Function
    Public Function makeStr1() As String Implements ITrimming.makeStr1
        Return (fidTrim() & makeARDString())
    End Function
    Public Function makeStr1Form() As String Implements ITrimming.makeStr1Form
        Dim b As Boolean = False
        Return makeARDString(b)
    End Function

    Public Sub performTrimming(roadNum As Integer) Implements ITrimming.performTrimming
        ' do nothing
    End Sub

End Class
