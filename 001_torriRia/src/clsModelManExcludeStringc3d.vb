' Holds one exclusion entry: a chainage range on a named road, with a label and an active flag. It
' turns the entry into one zdat.cSep record and back again. makeARDString writes the tag, start,
' end, road, label and flag in the order that breakString reads them at indices 0 to 5. So a
' written record reads back with the same values, apart from trimming.
Option Compare Text

Public Class clsModelManExcludeStringc3d
    Public txtStartChainage As Double
    Public txtEndChainage As Double
    Public cboRoadName As String
    Public cboLabelToExclude As String
    Public chkActive As String
    ''' <summary>
    ''' useNumber only chooses ts(47).a or ts(47).t as the first field, and breakString ignores
    ''' index 0.
    ''' </summary>
    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String

        Dim out$
        If useNumber Then
            out = ts(47).a & zdat.cSep
        Else
            out = ts(47).t & zdat.cSep
        End If

        out = out & Trim$(myUtility.fPbFormat(txtStartChainage, 10, 3)) & zdat.cSep
        out = out & Trim$(myUtility.fPbFormat(txtEndChainage, 10, 3)) & zdat.cSep
        out = out & Trim$(cboRoadName) & zdat.cSep
        out = out & Trim$(cboLabelToExclude) & zdat.cSep
        out = out & chkActive

        Return out

    End Function

    Public Sub changeNames(ByVal oldName As String, ByVal newName As String)
        ' Option Compare Text already makes this comparison ignore case, so a road written as
        ' "roada" matches "ROADA".
        If UCase$(cboRoadName) = UCase$(oldName) Then
            cboRoadName = newName
        End If
    End Sub
    Public Sub breakString(ByRef param As String)
        Dim temp$()
        temp = Split(param, zdat.cSep)
        ' Val gives 0 for text that is not numeric, and a record with fewer than six fields throws
        ' on the missing index.
        txtStartChainage = Val(temp(1))
        txtEndChainage = Val(temp(2))
        cboRoadName = Trim$(temp(3))
        cboLabelToExclude = Trim$(temp(4))
        chkActive = Trim$(temp(5))
    End Sub
    Public Sub updateValue(ByRef valueToUpdate As modelmanUpdateValue, ByRef value As Double)

        Select Case valueToUpdate
            Case modelmanUpdateValue.firstChainage
                ' Values at or below -1.0E+29 are ignored, so the stored chainage stays as it was.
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
