' Holds a depth-check item: five depth ranges, each with a From and To value and a GOTO label,
' plus a sign convention, kept in a record with fields 0 to 16. makeARDString writes all the From
' values, then all the To values, then the labels and the sign convention. breakString reads them
' back by the same positions, and printIt lists each range with its label. readCheckBox and
' SetCheckBox map a check box to and from the text 1 or 0.
Option Compare Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Public Class clsComplexBatterDepthCheck
    Implements IFormReader
    Public txtDFrom1 As Double
    Public txtDFrom2 As Double
    Public txtDFrom3 As Double
    Public txtDFrom4 As Double
    Public txtDFrom5 As Double
    Public txtDTo1 As Double
    Public txtDTo2 As Double
    Public txtDTo3 As Double
    Public txtDTo4 As Double
    Public txtDTo5 As Double
    Public txtSGoto1 As String
    Public txtSGoto2 As String
    Public txtSGoto3 As String
    Public txtSGoto4 As String
    Public txtSGoto5 As String
    Public signConvention As Integer
    Public useNumber As Boolean
    Sub New()

    End Sub
    Public Function makeARDString() As String Implements IFormReader.makeARDString
        If useNumber = True Then
            ' useNumber picks the a or t member of ts(2) as field 0.
            makeARDString = ts(2).a & zdat.cSep
        Else
            makeARDString = ts(2).t & zdat.cSep
        End If


        ' Under the mask ########.000 each depth gets three decimals and no forced leading zero,
        ' so 1.5 becomes 1.500 and 0.25 becomes .250. Val reads either form back.
        makeARDString = makeARDString & Trim$(VB6.Format(Val(txtDFrom1), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim$(VB6.Format(Val(txtDFrom2), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim$(VB6.Format(Val(txtDFrom3), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim$(VB6.Format(Val(txtDFrom4), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim$(VB6.Format(Val(txtDFrom5), "########.000")) & zdat.cSep


        makeARDString = makeARDString & Trim$(VB6.Format(Val(txtDTo1), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim$(VB6.Format(Val(txtDTo2), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim$(VB6.Format(Val(txtDTo3), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim$(VB6.Format(Val(txtDTo4), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim$(VB6.Format(Val(txtDTo5), "########.000")) & zdat.cSep

        makeARDString = makeARDString & txtSGoto1 & zdat.cSep
        makeARDString = makeARDString & txtSGoto2 & zdat.cSep
        makeARDString = makeARDString & txtSGoto3 & zdat.cSep
        makeARDString = makeARDString & txtSGoto4 & zdat.cSep
        makeARDString = makeARDString & txtSGoto5 & zdat.cSep

        ' The record ends with a separator, so Split in breakString yields an extra empty element
        ' after index 16 that is never read.
        makeARDString = makeARDString & Trim$(Str(signConvention)) & zdat.cSep


    End Function
    Public Sub breakString(param As String) Implements IFormReader.breakString
        Dim s() As String
        ' Field 0 is the type token and is skipped. The record needs at least 17 fields, or an
        ' index error is raised, since this method has no error handler.
        s = Split(param, zdat.cSep)

        txtDFrom1 = Val(s(1))
        txtDFrom2 = Val(s(2))
        txtDFrom3 = Val(s(3))
        txtDFrom4 = Val(s(4))
        txtDFrom5 = Val(s(5))

        txtDTo1 = Val(s(6))
        txtDTo2 = Val(s(7))
        txtDTo3 = Val(s(8))
        txtDTo4 = Val(s(9))
        txtDTo5 = Val(s(10))
        txtSGoto1 = Trim(s(11))
        txtSGoto2 = Trim(s(12))
        txtSGoto3 = Trim(s(13))
        txtSGoto4 = Trim(s(14))
        txtSGoto5 = Trim(s(15))

        signConvention = Val(s(16))
    End Sub

    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        ' Checked maps to 1 and unchecked to 0, the same text that SetCheckBox reads.
        If chkBox.Checked Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If
    End Function
    Public Sub SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
        ' Only the exact text 1 checks the box; any other value, empty included, unchecks it.
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

    Public Sub printIt(ByRef fnum As List(Of String))
        Dim aStr As String
        printLine1(fnum, Space(1))
        aStr = GETTEXT(6853, "ITEM Depth Check")
        printLine1(fnum, aStr)
        ' Each range prints as its From and To depths, formatted through myUtility.fPbFormat with
        ' 10 and 3, followed by its GOTO label.
        printLine1(fnum, "From " & myUtility.fPbFormat(txtDFrom1, 10, 3) & " to " & myUtility.fPbFormat(txtDTo1, 10, 3) & " Goto " & txtSGoto1)
        printLine1(fnum, "From " & myUtility.fPbFormat(txtDFrom2, 10, 3) & " to " & myUtility.fPbFormat(txtDTo2, 10, 3) & " Goto " & txtSGoto2)
        printLine1(fnum, "From " & myUtility.fPbFormat(txtDFrom3, 10, 3) & " to " & myUtility.fPbFormat(txtDTo3, 10, 3) & " Goto " & txtSGoto3)
        printLine1(fnum, "From " & myUtility.fPbFormat(txtDFrom4, 10, 3) & " to " & myUtility.fPbFormat(txtDTo4, 10, 3) & " Goto " & txtSGoto4)
        printLine1(fnum, "From " & myUtility.fPbFormat(txtDFrom5, 10, 3) & " to " & myUtility.fPbFormat(txtDTo5, 10, 3) & " Goto " & txtSGoto5)
    End Sub

    Public Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm
    End Sub


    Public Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm
    End Sub

End Class
