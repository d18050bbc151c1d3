' Holds the settings of a VC copy-profile step and turns them into and out of one text record. The
' record starts with the tag "VCCopyProfile" and each field is followed by zdat.cSep. breakString
' reads the fields from index 1 in the order makeARDString writes them. The checkbox helpers map a
' form checkbox to the "1"/"0" text kept in chkActive.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class clsVCCopyProfile

    Public txtDSTartChainage As Double
    Public txtDEndChainage As Double
    Public cboProfileToCopy As String
    Public cboRoadToUse As String
    Public chkActive As String

    Public Function makeARDString() As String
        Dim parmString As String

        parmString = "VCCopyProfile" & zdat.cSep
        ' Chainages are written with three decimals and leading spaces trimmed, so 12.5 becomes
        ' "12.500".
        parmString = parmString & Trim(Format(Val(txtDSTartChainage), "########.000")) & zdat.cSep
        parmString = parmString & Trim(Format(Val(txtDEndChainage), "########.000")) & zdat.cSep
        parmString = parmString & cboProfileToCopy & zdat.cSep
        parmString = parmString & cboRoadToUse & zdat.cSep
        parmString = parmString & chkActive & zdat.cSep

        makeARDString = parmString

    End Function

    Sub breakString(ByRef param As String)
        Dim chunks() As String

        chunks = Split(param, zdat.cSep)

        ' If the record has too few parts, the index errors are skipped, and each unread field
        ' keeps its previous value instead of raising.
        On Error Resume Next
        txtDSTartChainage = Val(chunks(1))
        txtDEndChainage = Val(chunks(2))
        cboProfileToCopy = Trim(chunks(3))
        cboRoadToUse = Trim(chunks(4))
        chkActive = Trim(chunks(5))

    End Sub

    Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String

        If (chkBox.Checked = True) Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If

    End Function

    Sub SetCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox, ByRef value As String)

        ' Any value other than "1", an empty string included, clears the box.
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False

        End If

    End Sub


End Class
