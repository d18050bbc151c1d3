' Uses the same line layout as the ITrimming add-string command: a ts(48) token, two chainages, a
' road, a flag, and codes from field 5 on. This class has no trimming step. Instead, changeNames
' can rename its road and updateValue can set either chainage. breakString stores the flag exactly
' as read, without stringIsYes.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class clsModelManAddStringc3d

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
        ' Index 0 is never written. Empty codes are left out, so the blank last field produced by
        ' the trailing separator does not reappear.
        For i = 1 To UBound(codeList)
            If Trim(codeList(i)) = "" Then
                'nothing
            Else
                tString = tString & codeList(i) & zdat.cSep
            End If
        Next
        Return tString
    End Function
    Public Sub changeNames(ByVal oldName As String, ByVal newName As String)
        Dim road As String
        ' Both names are upper-cased before comparing, so a stored "main rd" matches an oldName of
        ' "MAIN RD". The stored name is then replaced by newName exactly as given.
        road = UCase(cboRoadName)
        If road = UCase(oldName) Then
            cboRoadName = newName
        End If
    End Sub
    Public Sub breakString(ByRef param As String)
        Dim i As Integer
        Dim DS() As String
        DS = Split(param, zdat.cSep)
        txtStartChainage = Val(DS(1))
        txtEndChainage = Val(DS(2))
        cboRoadName = Trim(DS(3))
        chkActive = Trim(DS(4))
        ReDim codeList(UBound(DS) - 4)
        For i = 1 To UBound(codeList)
            codeList(i) = Trim(DS(i + 4))
        Next
    End Sub
    Public Sub updateValue(ByRef valueToUpdate As modelmanUpdateValue, ByRef value As Double)
        Select Case valueToUpdate
            Case modelmanUpdateValue.firstChainage
                ' Values at or below -1.0E+29 are ignored, so passing -1.0E+30 leaves the chainage
                ' unchanged. Any other value replaces it, and the second case follows the same
                ' rule for the end chainage.
                If value > -1.0E+29 Then
                    txtStartChainage = value
                End If
            Case modelmanUpdateValue.secondChainage
                If value > -1.0E+29 Then
                    txtEndChainage = value
                End If
        End Select
    End Sub
    Public Sub returnLabels(ByRef labels As String())
        labels = CopyArray(codeList)
    End Sub

End Class
