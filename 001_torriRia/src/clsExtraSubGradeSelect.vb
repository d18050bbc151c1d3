' Stores two text values as a zdat.cSep-separated line tagged "extraSubGradeSelect". breakString
' reads fields 1 and 2 under On Error Resume Next, so a missing field leaves that value unchanged.
' The form methods do nothing.
Option Compare Text
Option Explicit On
Imports System.Windows.Forms
Imports torriRia.modEnums

Public Class clsExtraSubGradeSelect
    Implements IFormReader

    Public textBox1 As String
    Public textBox2 As String

    Public Sub New()
    End Sub

    Sub breakString(param As String) Implements IFormReader.breakString
        Dim bits As String() = Split(param, zdat.cSep)
        On Error Resume Next
        textBox1 = bits(1)
        textBox2 = bits(2)
    End Sub

    ''' <summary>
    ''' Each value is followed by a separator, so the line ends with an empty field.
    ''' </summary>
    Function makeARDString() As String Implements IFormReader.makeARDString
        Dim temp As String = "extraSubGradeSelect" & zdat.cSep
        temp = temp & textBox1 & zdat.cSep
        temp = temp & textBox2 & zdat.cSep

        Return temp
    End Function

    Public Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm
    End Sub
    Public Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm
    End Sub

End Class
