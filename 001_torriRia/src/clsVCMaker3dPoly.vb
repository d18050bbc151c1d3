' Holds the chainage range and active flag for a 3D polyline VC step. It converts them to and from
' a record tagged "VCMaker3dPoly", with each field followed by zdat.cSep. breakString reads
' indices 1 to 3 in the order makeARDString writes them, and the checkbox helpers carry chkActive
' as "1" or "0".
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class clsVCMaker3dPoly
    Implements IFormReader

    Public txtDSTartChainage As Double
    Public txtDEndChainage As Double
    Public chkActive As String

    Public Function makeARDString() As String Implements IFormReader.makeARDString
        Dim parmString As String

        parmString = "VCMaker3dPoly" & zdat.cSep
        ' Chainages are written with three decimals and trimmed, e.g. 1200 becomes "1200.000".
        parmString = parmString & Trim(Format(Val(txtDSTartChainage), "########.000")) & zdat.cSep
        parmString = parmString & Trim(Format(Val(txtDEndChainage), "########.000")) & zdat.cSep
        parmString = parmString & chkActive & zdat.cSep

        makeARDString = parmString

    End Function

    Sub breakString(ByVal param As String) Implements IFormReader.breakString
        Dim chunks() As String

        chunks = Split(param, zdat.cSep)

        ' Missing trailing fields are skipped and keep their previous values.
        On Error Resume Next
        txtDSTartChainage = Val(chunks(1))
        txtDEndChainage = Val(chunks(2))
        chkActive = Trim(chunks(3))

    End Sub

    Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String

        If (chkBox.Checked = True) Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If

    End Function

    Sub SetCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox, ByRef value As String)

        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False

        End If

    End Sub

    Public Sub readFromForm(ByRef aForm As System.Windows.Forms.Form) Implements IFormReader.readFromForm

    End Sub

    Public Sub writeToForm(ByRef aform As System.Windows.Forms.Form) Implements IFormReader.writeToForm

    End Sub

End Class
