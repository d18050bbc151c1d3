' Stores a VC entry: a road, a chainage range and a spacing, with an active flag, kept as a
' zdat.cSep record. When the entry is active, performTrimming passes the range and spacing to
' roadBridge.createVC. makeARDString and breakString share the field order tag, road, start, end,
' spacing, flag.
Option Compare Text
Option Strict Off
Option Explicit On

Imports RoadsDrainsCommunicator

<Serializable()>
Public Class clsModelManOneNewVC
    Implements ITrimming

    Public cboRoadName As String
    Public startCh As Double
    Public endCh As Double
    Public spacing As Double
    Public chkActive As String
    Public Sub breakString(data As String)

        Dim temp() As String
        temp = Split(data, zdat.cSep)

        ' A short record leaves later fields at their earlier values because errors are skipped.
        On Error Resume Next
        cboRoadName = temp(1)
        startCh = Val(temp(2))
        endCh = Val(temp(3))
        spacing = Val(temp(4))

        chkActive = temp(5)
        ' Accepted yes values become "1", which performTrimming requires.
        If stringIsYes(chkActive) Then chkActive = "1"

    End Sub
    Public Function makeARDString() As String
        Dim out As String


        out = fidTrim() & zdat.cSep
        out = out & cboRoadName & zdat.cSep
        ' The invariant culture keeps a dot as the decimal mark, which Val in breakString expects
        ' whatever the machine's culture is.
        out = out & startCh.ToString(System.Globalization.CultureInfo.InvariantCulture) & zdat.cSep
        out = out & endCh.ToString(System.Globalization.CultureInfo.InvariantCulture) & zdat.cSep
        out = out & spacing.ToString(System.Globalization.CultureInfo.InvariantCulture) & zdat.cSep

        out = out & chkActive & zdat.cSep

        makeARDString = out
    End Function
    Public Function active() As String Implements ITrimming.active
        active = chkActive
    End Function

    Public Function fidTrim() As String Implements ITrimming.fidTrim
        fidTrim = "modelMan14"
    End Function

    Public Function roadName() As String Implements ITrimming.roadName
        roadName = cboRoadName
    End Function

    Public Function makeStr1() As String Implements ITrimming.makeStr1
        makeStr1 = makeARDString()
    End Function

    Public Function makeStr1Form() As String Implements ITrimming.makeStr1Form
        Dim out As String
        out = " VC " & zdat.cSep
        out = out & myalign.guidstuffCH(cboRoadName, GUIDSTuff.output) & zdat.cSep
        ' This display line uses the current culture, unlike the stored record.
        out = out & startCh.ToString & zdat.cSep
        out = out & endCh.ToString & zdat.cSep
        out = out & spacing.ToString & zdat.cSep
        out = out & chkActive & zdat.cSep
        makeStr1Form = out
    End Function

    Public Sub performTrimming(roadNum As Integer) Implements ITrimming.performTrimming
        If chkActive <> "1" Then Exit Sub
        Call roadBridge.createVC(roadNum, startCh, endCh, spacing)

    End Sub

End Class
