Option Compare Text
Option Strict Off
Option Explicit On

Imports RoadsDrainsCommunicator

<Serializable()>
Public Class clsModelManIncludeRoadSection
    Implements ITrimming

    Public txtStartChainage As Double
    Public txtEndChainage As Double
    Public cboRoadName As String
    Public chkActive As String

    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String

        Dim out$
        If useNumber Then
            out = ts(41).a & ","
        Else
            out = ts(41).t & ","
        End If

        ' fPbFormat gets 10 and 3 with each chainage, and Trim$ removes surrounding spaces from
        ' its result before the comma is added.
        out = out & Trim$(myUtility.fPbFormat(txtStartChainage, 10, 3)) & ","
        out = out & Trim$(myUtility.fPbFormat(txtEndChainage, 10, 3)) & ","
        out = out & Trim$(cboRoadName) & ","

        out = out & chkActive

        Return out

    End Function
    Public Sub breakString(ByRef param As String)
        Dim temp$()
        temp = Split(param, ",")
        ' Fields are found by comma, so a comma inside any field would shift all later ones.
        txtStartChainage = Val(temp(1))
        txtEndChainage = Val(temp(2))
        cboRoadName = Trim$(temp(3))
        chkActive = Trim(temp(4))
        ' Accepted yes values become "1", which performTrimming requires.
        If stringIsYes(chkActive) Then chkActive = "1"

    End Sub

    Public Function active() As String Implements ITrimming.active
        active = chkActive
    End Function

    Public Function fidTrim() As String Implements ITrimming.fidTrim
        fidTrim = "modelMan09"
    End Function

    Public Function roadName() As String Implements ITrimming.roadName
        roadName = cboRoadName
    End Function

    Public Function makeStr1() As String Implements ITrimming.makeStr1
        Dim out As String, useNumber As Boolean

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

    Public Sub performTrimming(roadNum As Integer) Implements ITrimming.performTrimming

        If chkActive <> "1" Then Exit Sub
        ' The smaller chainage goes first, and the fields are not changed. Start 120 and end 80
        ' call setTrimAll(roadNum, 80, 120, False). Equal values take the Else branch and give the
        ' same call.
        If txtEndChainage > txtStartChainage Then ' get rid of the ones inside this zone
            Call roadBridge.setTrimAll(roadNum, txtStartChainage, txtEndChainage, False)
        Else
            Call roadBridge.setTrimAll(roadNum, txtEndChainage, txtStartChainage, False)
        End If
    End Sub


End Class
