' Stores a drawing length and an overlap distance and converts them to and from a record joined by
' zdat.cSep: the tag "addDrawingLength", then both values with three decimals.
Option Compare Text

Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class clsAddDrawingLength
    Implements IFormReader


    Public txtDDrawingLength As Double
    Public txtDOverLapDistance As Double

    Public Function makeARDString() As String Implements IFormReader.makeARDString
        Dim s1 As String
        s1 = "addDrawingLength" + zdat.cSep

        ' The "########.000" format always gives three decimals, so 12.5 is written as "12.500".
        s1 = s1 + Trim(Support.Format(Val(CStr(txtDDrawingLength)), "########.000")) + zdat.cSep
        s1 = s1 + Trim(Support.Format(Val(CStr(txtDOverLapDistance)), "########.000")) + zdat.cSep
        makeARDString = s1
    End Function
    ''' <summary>
    ''' Expects at least three fields: reading splitv(1) and splitv(2) throws on shorter input, and
    ''' field 0 is not checked.
    ''' </summary>
    Public Sub breakString(param As String) Implements IFormReader.breakString
        Dim splitv() As String
        splitv = Split(param, zdat.cSep)

        txtDDrawingLength = Val(splitv(1))
        txtDOverLapDistance = Val(splitv(2))

    End Sub

    ''' <summary>
    ''' Maps a check box to "1" when checked and "0" otherwise.
    ''' </summary>
    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        If chkBox.Checked = True Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"

        End If

    End Function

    ''' <summary>
    ''' Only "1" checks the box; any other text, including "", unchecks it.
    ''' </summary>
    Public Sub SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If

    End Sub
    Public Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm

    End Sub

    Public Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm

    End Sub
End Class
