' Holds the table title, row-height settings, six prefix/item/suffix label groups, two check flags
' and a direction option. makeString writes them as one comma-separated record tagged
' "TableHeight", and breakString reads them back by fixed position. The two methods must keep the
' same order. dataSet is neither written nor read by them.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class zclsTableHeights
Public txtDTitleRowHeight As Double
Public txtDTitleTextHeight As Double
Public cboTitleFont As String
Public txtDHeadingLine1RowHeight As Double
Public txtDHeadingLine2RowHeight As Double
Public txtDTableDataRowHeight As Double

Public txtSItemPrefix1 As String
Public cboItem1 As String
Public txtSItemSuffix1 As String
Public txtSItemPrefix2 As String
Public cboItem2 As String
Public txtSItemSuffix2 As String
Public txtSItemPrefix3 As String
Public cboItem3 As String
Public txtSItemSuffix3 As String
Public txtSItemPrefix4 As String
Public cboItem4 As String
Public txtSItemSuffix4 As String
Public txtSItemPrefix5 As String
Public cboItem5 As String
Public txtSItemSuffix5 As String
Public txtSItemPrefix6 As String
Public cboItem6 As String
Public txtSItemSuffix6 As String
Public chkDownstreamPitUsed As String
Public chkLineChainageFromZero As String
Public optDirection As Integer
Public txtSTitlePrefix As String
Public chkAddNetworkName As String
Public txtSTitleSuffix As String
Public dataSet As Boolean

''' <summary>
''' Layout after the tag: title prefix, network-name flag and suffix at 1–3, five heights and the
''' title font at 4–9, the six label groups at 10–27, the two flags at 28–29 and the direction at
''' 30. The trailing comma adds an empty element 31.
''' </summary>
Public Function makeString() As String
    Dim ret As String
    ret = "TableHeight" & ","
    ret = ret & txtSTitlePrefix & ","
    ret = ret & chkAddNetworkName & ","
    ret = ret & txtSTitleSuffix & ","
    ret = ret & Trim(Support.Format(Val(txtDTitleRowHeight), "########.000")) & ","
    ret = ret & Trim(Support.Format(Val(txtDTitleTextHeight), "########.000")) & ","
    ret = ret & cboTitleFont & ","
    ret = ret & Trim(Support.Format(Val(txtDHeadingLine1RowHeight), "########.000")) & ","
    ret = ret & Trim(Support.Format(Val(txtDHeadingLine2RowHeight), "########.000")) & ","
    ret = ret & Trim(Support.Format(Val(txtDTableDataRowHeight), "########.000")) & ","

    ret = ret & txtSItemPrefix1 & ","
    ret = ret & cboItem1 & ","
    ret = ret & txtSItemSuffix1 & ","

    ret = ret & txtSItemPrefix2 & ","
    ret = ret & cboItem2 & ","
    ret = ret & txtSItemSuffix2 & ","

    ret = ret & txtSItemPrefix3 & ","
    ret = ret & cboItem3 & ","
    ret = ret & txtSItemSuffix3 & ","

    ret = ret & txtSItemPrefix4 & ","
    ret = ret & cboItem4 & ","
    ret = ret & txtSItemSuffix4 & ","

    ret = ret & txtSItemPrefix5 & ","
    ret = ret & cboItem5 & ","
    ret = ret & txtSItemSuffix5 & ","

    ret = ret & txtSItemPrefix6 & ","
    ret = ret & cboItem6 & ","
    ret = ret & txtSItemSuffix6 & ","


    ret = ret & chkDownstreamPitUsed & ","
    ret = ret & chkLineChainageFromZero & ","
    ' Str puts a leading space before a non-negative number, so Trim turns " 2" into "2".
    ret = ret & Trim(Str(optDirection)) & ","
    Return ret
End Function
''' <summary>
''' Index 0 holds the tag and is not checked. Label group n starts at 10 + 3*(n-1); for example,
''' group 4 uses 19, 20 and 21. In a short record, On Error Resume Next skips every assignment past
''' the end, and those fields keep their old values.
''' </summary>
Public Sub breakString(ByRef param As String)
    Dim arr() As String = Split(param, ",")
    On Error Resume Next

    txtSTitlePrefix = Trim(arr(1))
    chkAddNetworkName = Trim(arr(2))
    txtSTitleSuffix = Trim(arr(3))
    txtDTitleRowHeight = Val(arr(4))
    txtDTitleTextHeight = Val(arr(5))
    cboTitleFont = Trim(arr(6))
    txtDHeadingLine1RowHeight = Val(arr(7))
    txtDHeadingLine2RowHeight = Val(arr(8))
    txtDTableDataRowHeight = Val(arr(9))

    txtSItemPrefix1 = Trim(arr(10))
    cboItem1 = Trim(arr(11))
    txtSItemSuffix1 = Trim(arr(12))

    txtSItemPrefix2 = Trim(arr(13))
    cboItem2 = Trim(arr(14))
    txtSItemSuffix2 = Trim(arr(15))

    txtSItemPrefix3 = Trim(arr(16))
    cboItem3 = Trim(arr(17))
    txtSItemSuffix3 = Trim(arr(18))

    txtSItemPrefix4 = Trim(arr(19))
    cboItem4 = Trim(arr(20))
    txtSItemSuffix4 = Trim(arr(21))

    txtSItemPrefix5 = Trim(arr(22))
    cboItem5 = Trim(arr(23))
    txtSItemSuffix5 = Trim(arr(24))

    txtSItemPrefix6 = Trim(arr(25))
    cboItem6 = Trim(arr(26))
    txtSItemSuffix6 = Trim(arr(27))

    chkDownstreamPitUsed = Trim(arr(28))
    chkLineChainageFromZero = Trim(arr(29))
    ' CInt rounds to the nearest integer, with halves going to the even neighbour: "2.6" gives 3
    ' and "2.5" gives 2.
    optDirection = CInt(Val(arr(30)))

End Sub
Public Function readCheckBox(ByRef chkBox As CheckBox) As String
    If chkBox.Checked = True Then
        readCheckBox = "1"
    Else
        readCheckBox = "0"
    End If
End Function

''' <summary>
''' Any value other than "1" clears the box.
''' </summary>
Public Sub SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
    If value = "1" Then
        chkBox.Checked = True
    Else
        chkBox.Checked = False
    End If
End Sub
End Class
