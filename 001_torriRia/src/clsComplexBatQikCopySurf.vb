' Holds quick surface copy settings: a copy method, two point choices each with a distance and an
' alignment name, and a sign convention. It converts them to and from a separator-delimited
' record. makeARDString and breakString share one fixed field order. printIt outputs only heading
' text, none of the settings.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class clsComplexBatQikCopySurf
    Implements IFormReader
    Public signConvention As Integer, optCopyMethod As Integer, optPoint1 As Integer, txtDDistance1 As Double, cboALign1 As String,
        optPoint2 As Integer, txtDistance2 As Double, cboAlignment2 As String

    ''' <summary>
    ''' Field order is tag, method, point 1, distance 1, alignment 1, point 2, distance 2, alignment
    ''' 2, then sign convention. An alignment name containing zdat.cSep would split and shift every
    ''' later field.
    ''' </summary>
    Public Function makeARDString() As String Implements IFormReader.makeARDString
        makeARDString = "QuickSurfaceCopy" & zdat.cSep
        makeARDString = makeARDString & Trim(Str(optCopyMethod)) & zdat.cSep
        makeARDString = makeARDString & Trim(Str(optPoint1)) & zdat.cSep
        makeARDString = makeARDString & Trim(VB6.Format(Val(txtDDistance1), "########.000")) & zdat.cSep
        makeARDString = makeARDString & cboALign1 & zdat.cSep
        makeARDString = makeARDString & Trim(Str(optPoint2)) & zdat.cSep
        makeARDString = makeARDString & Trim(VB6.Format(Val(txtDistance2), "########.000")) & zdat.cSep
        makeARDString = makeARDString & cboAlignment2 & zdat.cSep
        makeARDString = makeARDString & Trim(Str(signConvention)) & zdat.cSep

    End Function
    Sub breakString(ByVal param As String) Implements IFormReader.breakString
        Dim s() As String = Split(param, zdat.cSep)
        ' Each missing trailing index raises and is skipped, leaving that setting unchanged.
        On Error Resume Next
        optCopyMethod = Val(s(1))
        optPoint1 = Val(s(2))
        txtDDistance1 = Val(s(3))
        cboALign1 = Trim(s(4))
        optPoint2 = Val(s(5))
        txtDistance2 = Val(s(6))
        cboAlignment2 = Trim(s(7))
        signConvention = Val(s(8))

    End Sub
    Public Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String
        If chkBox.Checked = True Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If

    End Function
    ''' <summary>
    ''' Only "1" checks the box; anything else clears it.
    ''' </summary>
    Public Sub setCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If

    End Sub
    ''' <summary>
    ''' Adds a blank line, then a heading and one more line, both from GETTEXT.
    ''' </summary>
    Sub printIt(ByRef fnum As List(Of String))
        Dim aa1 As String
        Dim aa2 As String

        printLine1(fnum, " ")

        aa1 = GETTEXT(6792, "ITEM Copy Surface")
        printLine1(fnum, aa1)

        aa2 = GETTEXT(6793, "Not yet implemented")
        printLine1(fnum, aa2)

    End Sub
    Public Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm
        'none
    End Sub

    Public Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm
        'none
    End Sub
End Class
