' Describes one partial-model section of a road: its chainage range, left and right codes, left
' and right extensions and an active flag. breakString and makeArdString share fields 1 to 8 after
' the tag modelMan17, and makeStr1Form gives a display line. performTrimming passes the section to
' roadBridge.setPartialModel for the road number it receives.
Option Compare Text
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary
Imports RoadsDrainsCommunicator
<Serializable> _
Public Class clsModelManOneRoadPartialModel
    Implements ITrimming

    Public cboRoadName As String
    Public startCh As Double
    Public endCh As Double
    Public leftCode As String
    Public rightCode As String
    Public leftExtend As Double
    Public rightExtend As Double
    Public chkActive As String

    Public Sub breakString(ByVal data As String)
        Dim DummyArray() As String
        DummyArray = Split(data, zdat.cSep, , CompareMethod.Text)
        ' In a record that is cut short, each failing line is skipped, so the unread fields keep
        ' their earlier values.
        On Error Resume Next

        Me.cboRoadName = DummyArray(1)
        Me.startCh = Val(DummyArray(2))
        Me.endCh = Val(DummyArray(3))
        Me.leftCode = DummyArray(4)
        Me.rightCode = DummyArray(5)
        Me.leftExtend = Val(DummyArray(6))
        Me.rightExtend = Val(DummyArray(7))

        chkActive = DummyArray(8)
        ' Only text that stringIsYes accepts is normalised to "1"; "0" or any other text is kept,
        ' and later makes performTrimming do nothing.
        If stringIsYes(Me.chkActive) Then
            Me.chkActive = "1"
        End If

    End Sub

    Public Function makeArdString() As String
        Dim RetStr As String
        RetStr = fidTrim() & zdat.cSep

        RetStr = RetStr & cboRoadName & zdat.cSep
        ' Chainages and extensions use the invariant culture, so the "." decimal mark survives the
        ' round trip through Val.
        RetStr = RetStr & Me.startCh.ToString(System.Globalization.CultureInfo.InvariantCulture) & zdat.cSep
        RetStr = RetStr & Me.endCh.ToString(System.Globalization.CultureInfo.InvariantCulture) & zdat.cSep
        RetStr = RetStr & Me.leftCode & zdat.cSep
        RetStr = RetStr & Me.rightCode & zdat.cSep
        RetStr = RetStr & Me.leftExtend.ToString(System.Globalization.CultureInfo.InvariantCulture) & zdat.cSep
        RetStr = RetStr & Me.rightExtend.ToString(System.Globalization.CultureInfo.InvariantCulture) & zdat.cSep
        RetStr = RetStr & Me.chkActive & zdat.cSep
        makeArdString = RetStr
    End Function


    Public Function active() As String Implements ITrimming.active
        active = chkActive
    End Function


    Function fidTrim() As String Implements ITrimming.fidTrim
        fidTrim = "modelMan17"
    End Function

    Function roadName() As String Implements ITrimming.roadName
        roadName = cboRoadName
    End Function

    Public Function makeStr1() As String Implements ITrimming.makeStr1
        makeStr1 = makeArdString()
    End Function

    Public Function makeStr1Form() As String Implements ITrimming.makeStr1Form
        Dim RetStr As String = " Sect " & zdat.cSep
        RetStr = RetStr & myalign.guidstuffCH(cboRoadName, GUIDSTuff.output) & zdat.cSep
        RetStr = RetStr & Me.startCh.ToString & zdat.cSep
        RetStr = RetStr & Me.endCh.ToString & zdat.cSep
        RetStr = RetStr & Me.leftCode & zdat.cSep
        RetStr = RetStr & Me.rightCode & zdat.cSep
        ' Extensions show three decimals, so 2.5 appears as "2.500", while the chainages keep
        ' default formatting.
        RetStr = RetStr & Format(Me.leftExtend, "###0.000") & zdat.cSep
        RetStr = RetStr & Format(Me.rightExtend, "###0.000") & zdat.cSep
        RetStr = RetStr & Me.chkActive & zdat.cSep
        makeStr1Form = RetStr
    End Function

    Public Sub performTrimming(ByVal roadNum As Integer) Implements ITrimming.performTrimming
        ' Only "1" counts as active.
        If chkActive <> "1" Then Exit Sub
        ' swapDouble is called when the range is reversed, for example start 500 and end 200,
        ' before the chainages go to setPartialModel.
        If startCh > endCh Then swapDouble(startCh, endCh)

        roadBridge.setPartialModel(roadNum, startCh, endCh, leftCode, rightCode, leftExtend, rightExtend)
    End Sub
End Class
