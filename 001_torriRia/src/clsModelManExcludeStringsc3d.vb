' Keeps the same exclusion entry as the ITrimming version but does not apply it. The entry is a
' chainage range, a road name, an active flag and a list of codes, read from and written to one
' zdat.cSep record. updateValue and changeNames edit the fields in place, and returnLabels hands
' out the codes.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility

Public Class clsModelManExcludeStringsc3d
    Public txtStartChainage As Double
    Public txtEndChainage As Double
    Public cboRoadName As String
    Public chkActive As String   ' can strip this out  - any excluded road is excluded - simple
    Public codeList() As String

    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String

        Dim out$, cc&
        If useNumber Then
            ' The tag is the same in both branches, so useNumber has no effect.
            out = "ModelManExcludeStrings" & zdat.cSep
        Else
            out = "ModelManExcludeStrings" & zdat.cSep
        End If

        out = out & Trim$(myUtility.fPbFormat(txtStartChainage, 10, 3)) & zdat.cSep
        out = out & Trim$(myUtility.fPbFormat(txtEndChainage, 10, 3)) & zdat.cSep
        out = out & cboRoadName & zdat.cSep

        out = out & chkActive & zdat.cSep

        ' Index 0 of codeList is unused, and blank codes are left out of the record.
        For cc = 1 To UBound(codeList)
            If Trim$(codeList(cc)) <> "" Then
                out = out & codeList(cc) & zdat.cSep
            End If
        Next cc

        Return out

    End Function

    Public Sub changeNames(ByVal oldName As String, ByVal newName As String)
        ' Option Compare Text already makes this comparison ignore case.
        If UCase$(cboRoadName) = UCase$(oldName) Then
            cboRoadName = newName
        End If
    End Sub
    Public Sub breakString(ByRef param As String)
        Dim temp$(), c&
        temp = Split(param, zdat.cSep)
        txtStartChainage = Val(temp(1))
        txtEndChainage = Val(temp(2))
        cboRoadName = Trim$(temp(3))
        ' Unlike the ITrimming version, the flag is kept as read and is not turned into "1".
        chkActive = Trim$(temp(4))

        ' Every field after index 4 becomes a code, so a record that ends in a separator leaves an
        ' empty last code.
        ReDim codeList(UBound(temp) - 4)
        For c = 1 To UBound(codeList)
            codeList(c) = Trim$(temp(c + 4))
        Next

    End Sub
    Public Sub updateValue(ByRef valueToUpdate As modelmanUpdateValue, ByRef value As Double)

        Select Case valueToUpdate
            Case modelmanUpdateValue.firstChainage
                ' Values at or below -1.0E+29 leave the chainage unchanged.
                If value > -1.0E+29 Then
                    Me.txtStartChainage = value
                End If
            Case modelmanUpdateValue.secondChainage
                If value > -1.0E+29 Then
                    Me.txtEndChainage = value
                End If
        End Select

    End Sub
    Public Sub returnLabels(ByRef labels() As String)
        ' VB6.CopyArray gives the caller its own copy of the code list.
        labels = VB6.CopyArray(Me.codeList)
    End Sub

End Class
