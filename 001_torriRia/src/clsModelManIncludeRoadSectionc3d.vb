' Holds an included road section as a comma-delimited record tagged from ts(41): a chainage range,
' a road name and an active flag. changeNames and updateValue edit these fields in place.
Option Compare Text

Public Class clsModelManIncludeRoadSectionc3d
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

        ' The comma delimiter matches breakString below rather than zdat.cSep.
        out = out & Trim$(myUtility.fPbFormat(txtStartChainage, 10, 3)) & ","
        out = out & Trim$(myUtility.fPbFormat(txtEndChainage, 10, 3)) & ","
        out = out & Trim$(cboRoadName) & ","

        out = out & chkActive

        Return out

    End Function

    Public Sub changeNames(ByVal oldName As String, ByVal newName As String)
        If UCase$(cboRoadName) = UCase$(oldName) Then
            cboRoadName = newName
        End If
    End Sub
    Public Sub breakString(ByRef param As String)
        Dim temp$()
        temp = Split(param, ",")
        ' A record with fewer than five fields throws on the missing index, and Val turns text
        ' that is not numeric into 0.
        txtStartChainage = Val(temp(1))
        txtEndChainage = Val(temp(2))
        cboRoadName = Trim$(temp(3))
        ' The flag is kept as read, without the yes-to-"1" step that the ITrimming version
        ' applies.
        chkActive = Trim(temp(4))

    End Sub
    Public Sub updateValue(ByRef valueToUpdate As modelmanUpdateValue, ByRef value As Double)

        Select Case valueToUpdate
            Case modelmanUpdateValue.firstChainage
                ' Values at or below -1.0E+29 are ignored.
                If value > -1.0E+29 Then
                    Me.txtStartChainage = value
                End If
            Case modelmanUpdateValue.secondChainage
                If value > -1.0E+29 Then
                    Me.txtEndChainage = value
                End If
        End Select

    End Sub

End Class
