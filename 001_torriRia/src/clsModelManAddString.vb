' Holds an add-string command: a chainage range, a road name, an active flag and a list of codes.
' It converts this to and from a zdat.cSep-delimited line whose first field is taken from ts(48).
' Through ITrimming it reports the id "modelMan02", its road and its flag. When the flag is "1",
' performTrimming passes each code and the range to roadBridge.setTrimOne. On reading, stringIsYes
' turns a yes-style flag into "1".
Option Compare Text
Imports RoadsDrainsCommunicator
Imports Microsoft.VisualBasic.Compatibility.VB6

<Serializable()> _
Public Class clsModelManAddString
    Implements RoadsDrainsCommunicator.ITrimming


    Public txtStartChainage As Double
    Public txtEndChainage As Double
    Public cboRoadName As String
    Public chkActive As String
    Public codeList() As String

    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim tString As String
        If useNumber = True Then
            tString = ts(48).a & zdat.cSep
        Else
            tString = ts(48).t & zdat.cSep
        End If
        tString = tString & Trim(myUtility.fPbFormat(txtStartChainage, 10, 3)) & zdat.cSep
        tString = tString & Trim(myUtility.fPbFormat(txtEndChainage, 10, 3)) & zdat.cSep
        tString = tString & cboRoadName & zdat.cSep
        tString = tString & chkActive & zdat.cSep
        Dim i As Integer
        ' codeList is used from index 1, and index 0 stays unused to match how breakString fills
        ' it. Blank codes are skipped here, so the empty field that the trailing separator leaves
        ' after a read is not written out again.
        For i = 1 To UBound(codeList)
            If Trim(codeList(i)) = "" Then
                'nothing
            Else
                tString = tString & codeList(i) & zdat.cSep
            End If
        Next
        Return tString
    End Function

    Public Sub breakString(ByRef param As String)
        Dim i As Integer
        Dim DS() As String
        DS = Split(param, zdat.cSep)
        txtStartChainage = Val(DS(1))
        txtEndChainage = Val(DS(2))
        cboRoadName = Trim(DS(3))
        chkActive = Trim(DS(4))
        If stringIsYes(chkActive) Then chkActive = "1"
        ' Fields 0 to 4 are the token, the two chainages, the road and the flag, and every later
        ' field becomes a code. For a line split into 8 fields, UBound is 7, so codeList gets
        ' bounds 0 to 3 and codes 1 to 3 come from fields 5 to 7.
        ReDim codeList(UBound(DS) - 4)
        For i = 1 To UBound(codeList)
            codeList(i) = Trim(DS(i + 4))
        Next
    End Sub
    Public Sub returnLabels(ByRef labels As String())
        labels = CopyArray(codeList)
    End Sub

    Public Function active() As String Implements ITrimming.active
        Return chkActive
    End Function

    Public Function fidTrim() As String Implements ITrimming.fidTrim
        Return "modelMan02"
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
        If txtStartChainage > txtEndChainage Then swapDouble(txtStartChainage, txtEndChainage)
        Dim i As Integer
        For i = 1 To UBound(codeList)
            ' Every code is trimmed over the same range with a final argument of False, whereas
            ' the exclude-string command passes True.
            roadBridge.setTrimOne(roadNum, codeList(i), txtStartChainage, txtEndChainage, False)
        Next
    End Sub
End Class
