' Holds one table column's display settings in public fields and turns them into a single
' comma-separated record tagged "zTabColSetting", or fills the fields back from such a record.
' makeString and breakString must agree position by position, and neither follows the field
' declaration order, so adding or moving a field means changing both together. Numbers are written
' with three decimals. Numbers that fail to parse read back as zero.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class zclsTableColumnSettings
Public cboItem As String
Public cboHeading1Rotation As String
Public txtSHeading2 As String
Public cboHeadingFont2 As String
Public txtDHeadingTextSize2 As Double
Public txtDHeadingRowHeight2 As Double
Public txtSHeading3 As String
Public txtDHeadingTextSize3 As Double
Public txtDHeadingRowHeight3 As Double
Public cboHeading3Rotation As String
Public cboHeadingFont3 As String
Public cboHeadingLayer As String
Public cboDataFont As String
Public txtDDataTextSize As Double
Public cboDataLayer As String
Public txtDDataRowHeight As Double
Public cboTextAngle As String
Public txtDColumnWidth As Double
Public cboTextJustify As String
Public txtDVertOffsetFromHorizontal As Double
Public txtDHorOffsetFromVert As Double
Public cboNumDec As String
Public cboFieldWidth As String
Public cboReturnPeriod As String

''' <summary>
''' Every value, including the last, is followed by a comma, so splitting the result gives 26
''' elements: the tag at 0, fields at 1–24 and an empty 25. Numbers go through Format and Trim, so a
''' text size of 2.5 is written as "2.500".
''' </summary>
Public Function makeString() As String
    Dim ret As String = "zTabColSetting" & ","
    ret = ret & cboItem & ","
    ret = ret & txtSHeading2 & ","
    ret = ret & txtSHeading3 & ","

    ret = ret & cboHeadingFont2 & ","
    ret = ret & Trim(Support.Format(Val(txtDHeadingTextSize2), "########.000")) & ","
    ret = ret & cboHeadingLayer & ","

    ret = ret & cboDataFont & ","
    ret = ret & Trim(Support.Format(Val(txtDDataTextSize), "########.000")) & ","
    ret = ret & cboDataLayer & ","
    ret = ret & cboTextAngle & ","
    ret = ret & Trim(Support.Format(Val(txtDColumnWidth), "########.000")) & ","
    ret = ret & Trim(Support.Format(Val(txtDDataRowHeight), "########.000")) & ","

    ret = ret & cboTextJustify & ","
    ret = ret & Trim(Support.Format(Val(txtDVertOffsetFromHorizontal), "########.000")) & ","
    ret = ret & Trim(Support.Format(Val(txtDHorOffsetFromVert), "########.000")) & ","
    ret = ret & cboNumDec & ","
    ret = ret & cboFieldWidth & ","
    ret = ret & Trim(Support.Format(Val(txtDHeadingRowHeight2), "########.000")) & ","
    ret = ret & cboHeading1Rotation & ","
    ret = ret & cboHeadingFont3 & ","
    ret = ret & Trim(Support.Format(Val(txtDHeadingTextSize3), "########.000")) & ","
    ret = ret & Trim(Support.Format(Val(txtDHeadingRowHeight3), "########.000")) & ","
    ret = ret & cboHeading3Rotation & ","
    ret = ret & cboReturnPeriod & ","
    Return ret
End Function
''' <summary>
''' Reads by fixed position and skips index 0 without checking the tag. Under On Error Resume Next,
''' a shorter record raises index errors that skip the later assignments, so those fields keep their
''' previous values instead of being cleared.
''' </summary>
Public Sub breakString(ByRef param As String)
    Dim arr() As String = Split(param, ",")
    On Error Resume Next

    cboItem = Trim(arr(1))
    txtSHeading2 = Trim(arr(2))
    txtSHeading3 = Trim(arr(3))
    cboHeadingFont2 = Trim(arr(4))
    txtDHeadingTextSize2 = Val(arr(5))
    cboHeadingLayer = Trim(arr(6))
    cboDataFont = Trim(arr(7))
    txtDDataTextSize = Val(arr(8))
    cboDataLayer = Trim(arr(9))
    cboTextAngle = Trim(arr(10))
    txtDColumnWidth = Val(arr(11))
    txtDDataRowHeight = Val(arr(12))
    cboTextJustify = Trim(arr(13))
    txtDVertOffsetFromHorizontal = Val(arr(14))
    txtDHorOffsetFromVert = Val(arr(15))
    cboNumDec = Trim(arr(16))
    cboFieldWidth = Trim(arr(17))
    txtDHeadingRowHeight2 = Val(arr(18))
    cboHeading1Rotation = Trim(arr(19))
    cboHeadingFont3 = Trim(arr(20))
    txtDHeadingTextSize3 = Val(arr(21))
    txtDHeadingRowHeight3 = Val(arr(22))
    cboHeading3Rotation = Trim(arr(23))
    cboReturnPeriod = Trim(arr(24))


End Sub
''' <summary>
''' Gives the "1"/"0" text form used for check-style values in these records.
''' </summary>
Public Function readCheckBox(ByRef chkBox As CheckBox) As String
    If chkBox.Checked = True Then
        readCheckBox = "1"
    Else
        readCheckBox = "0"
    End If
End Function

''' <summary>
''' Only the exact text "1" checks the box; "0", an empty string or any other value clears it.
''' </summary>
Public Function SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
    If value = "1" Then
        chkBox.Checked = True
    Else
        chkBox.Checked = False
    End If
End Function

End Class
