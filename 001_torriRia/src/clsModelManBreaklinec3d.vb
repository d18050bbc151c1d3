' Uses the same seven-field ts(46) line as clsModelManBreakline, but without ITrimming and without
' applying stringIsYes to the flag. changeNames can rename either road, and updateValue sets the
' first or second road's chainage.
Option Compare Text
Public Class clsModelManBreaklinec3d

    Public txtRoadOneChainage As Double
    Public cboRoad1Name As String
    Public cboRoad1Label As String
    Public txtRoadTwoChainage As Double
    Public cboRoad2Name As String
    Public cboRoad2Label As String
    Public chkActive As String

    Public Sub changeNames(ByVal oldName As String, ByVal newName As String)
        Dim road As String
        ' Each road is checked on its own, so if both names match oldName, both are renamed.
        road = UCase(cboRoad1Name)
        If road = UCase(oldName) Then
            cboRoad1Name = newName
        End If
        road = UCase(cboRoad2Name)
        If road = UCase(oldName) Then
            cboRoad2Name = newName
        End If
    End Sub

    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim tString As String

        If useNumber = True Then
            tString = ts(46).a & zdat.cSep
        Else
            tString = ts(46).t & zdat.cSep
        End If

        ' Chainages are trimmed after fPbFormat, names and labels pass through noComma, and the
        ' flag ends the line without a separator.
        tString = tString & Trim(myUtility.fPbFormat(txtRoadOneChainage, 10, 3)) & zdat.cSep
        tString = tString & noComma(cboRoad1Name) & zdat.cSep
        tString = tString & noComma(cboRoad1Label) & zdat.cSep
        tString = tString & Trim(myUtility.fPbFormat(txtRoadTwoChainage, 10, 3)) & zdat.cSep
        tString = tString & noComma(cboRoad2Name) & zdat.cSep
        tString = tString & noComma(cboRoad2Label) & zdat.cSep
        tString = tString & chkActive
        Return tString
    End Function
    Public Sub breakString(ByRef param As String)
        Dim DS() As String
        DS = Split(param, zdat.cSep)
        txtRoadOneChainage = Val(DS(1))
        cboRoad1Name = Trim(DS(2))
        cboRoad1Label = Trim(DS(3))
        txtRoadTwoChainage = Val(DS(4))
        cboRoad2Name = Trim(DS(5))
        cboRoad2Label = Trim(DS(6))
        chkActive = Trim(DS(7))
    End Sub
    Public Sub updateValue(ByRef valueToUpdate As modelmanUpdateValue, ByRef value As Double)
        Select Case valueToUpdate
            Case modelmanUpdateValue.firstChainage
                ' firstChainage maps to road one and secondChainage to road two. Values at or
                ' below -1.0E+29 are ignored, so -1.0E+30 changes nothing.
                If value > -1.0E+29 Then
                    txtRoadOneChainage = value
                End If
            Case modelmanUpdateValue.secondChainage
                If value > -1.0E+29 Then
                    txtRoadTwoChainage = value
                End If
        End Select
    End Sub
End Class
