' Reads and writes the same ts(42) line as clsModelManAddVC: two chainages, a road, a spacing and
' a flag. It does not implement ITrimming and does not apply stringIsYes to the flag. It adds
' updateValue, which sets the start or end chainage from a given value.
Option Compare Text
Public Class clsModelManAddVCc3d

    Public txtStartChainage As Double
    Public txtEndChainage As Double
    Public cboRoadName As String
    Public txtVCSpacing As Double
    Public chkActive As String
    Public paramString As String

    Public Sub breakString(ByRef param As String)
        Dim DS() As String
        paramString = param
        DS = Split(param, zdat.cSep)
        txtStartChainage = Val(DS(1))
        txtEndChainage = Val(DS(2))
        cboRoadName = Trim(DS(3))
        txtVCSpacing = Val(DS(4))
        chkActive = Trim(DS(5))
        ' A spacing of 0 or below, including text that Val reads as 0, is replaced by 1.
        If txtVCSpacing <= 0.0# Then txtVCSpacing = 1
    End Sub

    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim tString As String
        If useNumber = True Then
            tString = ts(42).a & zdat.cSep
        Else
            tString = ts(42).t & zdat.cSep
        End If
        tString = tString & Trim(myUtility.fPbFormat(txtStartChainage, 10, 3)) & zdat.cSep
        tString = tString & Trim(myUtility.fPbFormat(txtEndChainage, 10, 3)) & zdat.cSep
        tString = tString & noComma(Trim(cboRoadName)) & zdat.cSep
        tString = tString & Trim(myUtility.fPbFormat(txtVCSpacing, 10, 3)) & zdat.cSep
        tString = tString & Trim(chkActive) & zdat.cSep

        Return tString
    End Function

    Public Sub updateValue(ByRef valueToUpdate As modelmanUpdateValue, ByRef value As Double)
        Select Case valueToUpdate
            Case modelmanUpdateValue.firstChainage
                ' Only values above -1.0E+29 are applied, so -1.0E+30 leaves the chainage as it
                ' is. The end chainage case below follows the same rule.
                If value > -1.0E+29 Then
                    txtStartChainage = value
                End If
            Case modelmanUpdateValue.secondChainage
                If value > -1.0E+29 Then
                    txtEndChainage = value
                End If
        End Select
    End Sub
End Class
