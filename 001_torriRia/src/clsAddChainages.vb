' Holds the chainage-column settings and turns them into, or reads them from, one comma-separated
' record: tag, heading1, heading2, decimal places and row height, with a trailing comma.
Option Compare Text
Option Explicit On
Public Class clsAddChainages
Public surface, heading1, heading2, numDec As String
Public txtDRowHeight As Double
Private Sub addChainagesClass_Initialize()
    heading1 = GETTEXT(1203, "Chainage")
    heading2 = ""
    numDec = "3"
End Sub
Sub New()
    addChainagesClass_Initialize()
End Sub

Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
    If useNumber Then
        makeARDString = ts(55).a & ","
    Else
        makeARDString = ts(55).t & ","
    End If
    makeARDString = makeARDString & heading1 & ","
    makeARDString = makeARDString & heading2 & ","
    makeARDString = makeARDString & numDec & ","
    makeARDString = makeARDString & Trim(myUtility.fPbFormat(txtDRowHeight, 10, 3)) & ","
    Exit Function
End Function

Sub breakString(ByRef aString As String)
    Dim bits() As String
    bits = Split(aString, ",")
    If UBound(bits) >= 2 Then
        heading1 = Trim(bits(1))
        heading2 = Trim(bits(2))
    Else
        heading1 = GETTEXT(1204, "Chainage")
        heading2 = ""
    End If

    ' bits(0) is the tag and is not read back. A missing trailing field raises an error that On
    ' Error Resume Next skips, leaving that value as it was. For example, 'X,Chainage,,7,2.5'
    ' gives numDec '3', since 7 is outside 0 to 4, and a row height of 2.5.
    On Error Resume Next
    numDec = Trim(bits(3))
    If Trim(numDec) = "" Then numDec = "3"
    If Val(numDec) < 0 Or Val(numDec) > 4 Then numDec = "3"
    txtDRowHeight = Val(bits(4))
End Sub

End Class
