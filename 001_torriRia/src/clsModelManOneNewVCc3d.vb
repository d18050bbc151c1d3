' Stores one c3d entry (road name, start and end chainage, spacing and an active flag) and
' converts it to and from a separator-delimited record whose field 0 is the tag modelMan14.
' breakString and makeARDString use the same field order, 1 to 5, and makeStr1Form builds a
' display line from the same values.
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary
Imports RoadsDrainsCommunicator
<Serializable> _
Public Class clsModelManOneNewVCc3d
    Implements ITrimming

    Public cboRoadName As String
    Public startCh As Double
    Public endCh As Double
    Public spacing As Double

    Public chkActive As String

    Public Sub breakString(ByVal data As String)
        Dim DummyArray() As String
        DummyArray = Split(data, zdat.cSep, , CompareMethod.Text)
        ' Resume Next skips any missing trailing field, so that field keeps its earlier value.
        On Error Resume Next

        Me.cboRoadName = DummyArray(1)
        Me.startCh = Val(DummyArray(2))
        Me.endCh = Val(DummyArray(3))
        Me.spacing = Val(DummyArray(4))

        chkActive = DummyArray(5)
        ' Text that stringIsYes accepts becomes "1", and any other text is kept as read.
        If stringIsYes(Me.chkActive) Then
            Me.chkActive = "1"
        End If
    End Sub

    Public Function makeARDString() As String
        Dim RetStr As String
        RetStr = fidTrim() & zdat.cSep

        RetStr = RetStr & cboRoadName & zdat.cSep
        ' The invariant culture keeps "." as the decimal mark, which Val reads back, so 100.5
        ' stays "100.5" under any locale.
        RetStr = RetStr & Me.startCh.ToString(System.Globalization.CultureInfo.InvariantCulture) & zdat.cSep
        RetStr = RetStr & Me.endCh.ToString(System.Globalization.CultureInfo.InvariantCulture) & zdat.cSep
        RetStr = RetStr & Me.spacing.ToString(System.Globalization.CultureInfo.InvariantCulture) & zdat.cSep
        RetStr = RetStr & Me.chkActive & zdat.cSep
        makeARDString = RetStr
    End Function

    Public Function active() As String Implements ITrimming.active
        Return chkActive
    End Function
    Function fidTrim() As String Implements ITrimming.fidTrim
        fidTrim = "modelMan14"
    End Function
    Function roadName() As String Implements ITrimming.roadName
        roadName = cboRoadName
    End Function
    Public Function makeStr1() As String Implements ITrimming.makeStr1
        makeStr1 = makeARDString()
    End Function

    Public Function makeStr1Form() As String Implements ITrimming.makeStr1Form
        ' The current-culture formatting here is only for display and is not parsed by
        ' breakString.
        Dim RetStr As String = " VC " & zdat.cSep
        RetStr = RetStr & myalign.guidstuffCH(cboRoadName, GUIDSTuff.output) & zdat.cSep
        RetStr = RetStr & Me.startCh.ToString & zdat.cSep
        RetStr = RetStr & Me.endCh.ToString & zdat.cSep
        RetStr = RetStr & Me.spacing.ToString & zdat.cSep
        RetStr = RetStr & Me.chkActive & zdat.cSep
        makeStr1Form = RetStr
    End Function

    Public Sub performTrimming(ByVal roadNum As Integer) Implements ITrimming.performTrimming

    End Sub
End Class
