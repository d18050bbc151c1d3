' Holds the settings for building a VC from another profile and converts them to and from one
' zdat.cSep-delimited record tagged "VCFromProfile". The settings cover the chainage range, a
' level adjustment and its method, crossfall values, alignment and profile names, and the active
' flag. breakString reads indices 1 to 9 in the order makeARDString writes them. The checkbox
' helpers carry chkActive as "1" or "0".
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class clsVCFromProfile
    Implements IFormReader

    Public txtDSTartChainage As Double
    Public txtDEndChainage As Double
    Public optDjustmentMethod As Integer
    Public txtDLevelAdjustment As Double
    Public txtDCurrentXFall As Double
    Public txtXFallToCL As String
    Public cboRoadAlignment As String
    Public cboProfileToCopy As String
    Public chkActive As String

    Public Function makeARDString() As String Implements IFormReader.makeARDString

        Dim parmString As String

        parmString = "VCFromProfile" & zdat.cSep
        parmString = parmString & Trim(Format(Val(txtDSTartChainage), "########.000")) & zdat.cSep
        parmString = parmString & Trim(Format(Val(txtDEndChainage), "########.000")) & zdat.cSep
        ' Str adds a leading space for non-negative values and Trim strips it, so method 1 is
        ' written as "1".
        parmString = parmString & Trim(Str(optDjustmentMethod)) & zdat.cSep
        parmString = parmString & Trim(Format(Val(txtDLevelAdjustment), "########.000")) & zdat.cSep
        parmString = parmString & Trim(Format(Val(txtDCurrentXFall), "########.000")) & zdat.cSep
        ' Text fields are written as they stand; breakString trims them when reading back.
        parmString = parmString & txtXFallToCL & zdat.cSep
        parmString = parmString & cboRoadAlignment & zdat.cSep
        parmString = parmString & cboProfileToCopy & zdat.cSep
        parmString = parmString & chkActive & zdat.cSep

        makeARDString = parmString

    End Function

    Sub breakString(ByVal param As String) Implements IFormReader.breakString

        Dim chunks() As String

        chunks = Split(param, zdat.cSep)

        ' If the record has too few parts, the remaining fields keep their previous values instead
        ' of raising.
        On Error Resume Next
        txtDSTartChainage = Val(chunks(1))
        txtDEndChainage = Val(chunks(2))
        optDjustmentMethod = Val(chunks(3))
        txtDLevelAdjustment = Val(chunks(4))
        txtDCurrentXFall = Val(chunks(5))
        txtXFallToCL = Trim(chunks(6))
        cboRoadAlignment = Trim(chunks(7))
        cboProfileToCopy = Trim(chunks(8))
        chkActive = Trim(chunks(9))

    End Sub

    Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String

        If (chkBox.Checked = True) Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If

    End Function

    Sub SetCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox, ByRef value As String)

        ' Any value other than "1" unchecks the box.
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
