' Carries a model name and an active flag as an ITrimming entry, and writes and reads a
' three-field record tagged from ts(45). It applies nothing to a road: performTrimming is empty
' and roadName returns an empty string.
Option Compare Text
Option Strict Off
Option Explicit On

Imports RoadsDrainsCommunicator

<Serializable()>
Public Class clsModelManIncludeModel
    Implements ITrimming

    Public cboModelName As String
    Public chkActive As String
    Public Function makeStr1() As String Implements ITrimming.makeStr1
        Dim out As String, useNumber As Boolean

        ' The fidTrim tag is prefixed without a separator, so it becomes part of field 0.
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

        Dim out$
        If useNumber Then
            out = ts(45).a & zdat.cSep
        Else
            out = ts(45).t & zdat.cSep
        End If

        ' No separator follows the flag, so breakString reads exactly indices 1 and 2.
        out = out & cboModelName & zdat.cSep & chkActive

        Return out

    End Function
    Public Sub breakString(ByRef param As String)
        Dim temp$()
        temp = Split(param, zdat.cSep)
        cboModelName = Trim$(temp(1))
        chkActive = Trim$(temp(2))
        ' A value that stringIsYes accepts is stored as "1", matching the form other entries test
        ' for.
        If stringIsYes(chkActive) Then chkActive = "1"

    End Sub

    Public Function active() As String Implements ITrimming.active
        active = chkActive
    End Function

    Public Function fidTrim() As String Implements ITrimming.fidTrim
        fidTrim = "modelMan08"
    End Function

    Public Function roadName() As String Implements ITrimming.roadName
        ' No single road belongs to this entry, so callers get an empty name.
        roadName = ""
    End Function

    Public Sub performTrimming(roadNum As Integer) Implements ITrimming.performTrimming
        ' not sure if this is needed here...probably done somewhere globally
    End Sub

End Class
