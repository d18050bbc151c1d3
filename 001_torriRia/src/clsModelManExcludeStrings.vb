' Stores an exclusion of listed string codes over a chainage range of one road. It writes the
' entry to a delimited record and, through ITrimming, applies it to a road. breakString fills the
' fields and codeList from a record, and makeARDString and makeStr1 write them back. When the
' entry is active, performTrimming passes each code to roadBridge.setTrimOne with the ordered
' range.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports RoadsDrainsCommunicator

<Serializable()>
Public Class clsModelManExcludeStrings
    Implements ITrimming

    Public txtStartChainage As Double
    Public txtEndChainage As Double
    Public cboRoadName As String
    Public chkActive As String   ' can strip this out  - any excluded road is excluded - simple
    Public codeList() As String
    Public Function makeStr1() As String Implements ITrimming.makeStr1
        Dim out As String, useNumber As Boolean

        ' fidTrim is joined straight onto the record with no separator, so after a split it merges
        ' with the tag at index 0.
        out = Me.fidTrim
        useNumber = False
        out = out & Me.makeARDString(useNumber)

        Return out

    End Function
    Public Function makeStr1Form() As String Implements ITrimming.makeStr1Form
        Dim out As String, useNumber As Boolean
        out = ""
        useNumber = False
        out = out & Me.makeARDString(useNumber)

        Return out

    End Function
    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String

        Dim out$, cc&
        ' Both branches write the same literal tag, so useNumber does not change the output.
        If useNumber Then
            out = "ModelManExcludeStrings" & zdat.cSep
        Else
            out = "ModelManExcludeStrings" & zdat.cSep
        End If

        out = out & Trim$(myUtility.fPbFormat(txtStartChainage, 10, 3)) & zdat.cSep
        out = out & Trim$(myUtility.fPbFormat(txtEndChainage, 10, 3)) & zdat.cSep
        out = out & cboRoadName & zdat.cSep

        out = out & chkActive & zdat.cSep

        ' codeList(0) is never used, blank codes are skipped, and a separator follows each written
        ' code.
        For cc = 1 To UBound(codeList)
            If Trim$(codeList(cc)) <> "" Then
                out = out & codeList(cc) & zdat.cSep
            End If
        Next cc

        Return out

    End Function

    Public Sub breakString(ByRef param As String)
        Dim temp$(), c&
        temp = Split(param, zdat.cSep)
        txtStartChainage = Val(temp(1))
        txtEndChainage = Val(temp(2))
        cboRoadName = Trim$(temp(3))
        chkActive = Trim$(temp(4))

        ' Any value that stringIsYes accepts becomes "1", the only value performTrimming acts on.
        If stringIsYes(chkActive) Then chkActive = "1"

        ' Codes start at index 5. For example, tag, start, end, road, flag, LK, RK and the empty
        ' text after the trailing separator give UBound 7, so codeList(1 to 3) holds LK, RK and an
        ' empty code.
        ReDim codeList(UBound(temp) - 4)
        For c = 1 To UBound(codeList)
            codeList(c) = Trim$(temp(c + 4))
        Next

    End Sub

    Public Function active() As String Implements ITrimming.active
        active = chkActive
    End Function

    Public Function fidTrim() As String Implements ITrimming.fidTrim
        fidTrim = "modelMan07"
    End Function

    Public Function roadName() As String Implements ITrimming.roadName
        roadName = cboRoadName
    End Function

    Public Sub performTrimming(roadNum As Integer) Implements ITrimming.performTrimming
        Dim c&

        If chkActive <> "1" Then Exit Sub
        ' swapDouble is called so that the lower chainage is handed to roadBridge first.
        If Me.txtStartChainage > Me.txtEndChainage Then swapDouble(Me.txtStartChainage, Me.txtEndChainage)

        For c = 1 To UBound(Me.codeList)

            Call roadBridge.setTrimOne(roadNum, Me.codeList(c), Me.txtStartChainage, Me.txtEndChainage, True)
        Next
    End Sub

    Public Sub returnLabels(ByRef labels() As String)
        labels = VB6.CopyArray(Me.codeList)
    End Sub
End Class
