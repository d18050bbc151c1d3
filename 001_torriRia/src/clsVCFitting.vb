' Holds the numeric settings and flags of a VC fitting step and converts them to and from one
' zdat.cSep-delimited record tagged "VCFitting". breakString reads indices 1 to 10 in the same
' order makeARDString writes them. readCheckBox and SetCheckBox map a form checkbox to the "1"/"0"
' text stored in chkActive.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class clsVCFitting
    Implements IFormReader

    Public txtDSTartChainage As Double
    Public txtDEndChainage As Double
    Public txtDCutFactor As Double
    Public txtDFillFactor As Double
    Public txtDMinVCLength As Double
    Public txtDSagK As Double
    Public txtDCrestK As Double
    Public txtDHeightAdjust As Double
    Public chkActive As String
    Public optDataSelection As Integer

    Public Function makeARDString() As String Implements IFormReader.makeARDString
        Dim parmString As String

        parmString = "VCFitting" & zdat.cSep
        ' Each numeric field is written with three decimals and leading spaces trimmed, e.g. a sag
        ' K of 25 becomes "25.000".
        parmString = parmString & Trim(Format(Val(txtDSTartChainage), "########.000")) & zdat.cSep
        parmString = parmString & Trim(Format(Val(txtDEndChainage), "########.000")) & zdat.cSep
        parmString = parmString & Trim(Format(Val(txtDCutFactor), "########.000")) & zdat.cSep
        parmString = parmString & Trim(Format(Val(txtDFillFactor), "########.000")) & zdat.cSep
        parmString = parmString & Trim(Format(Val(txtDMinVCLength), "########.000")) & zdat.cSep
        parmString = parmString & Trim(Format(Val(txtDSagK), "########.000")) & zdat.cSep
        parmString = parmString & Trim(Format(Val(txtDCrestK), "########.000")) & zdat.cSep
        parmString = parmString & Trim(Format(Val(txtDHeightAdjust), "########.000")) & zdat.cSep
        parmString = parmString & chkActive & zdat.cSep
        ' Str puts a leading space before a non-negative number and Trim removes it, so option 2
        ' is written as "2".
        parmString = parmString & Trim(Str(optDataSelection)) & zdat.cSep

        makeARDString = parmString


    End Function

    Sub breakString(ByVal param As String) Implements IFormReader.breakString
        Dim chunks() As String

        ' Index 0 holds the "VCFitting" tag, so the fields start at index 1.
        chunks = Split(param, zdat.cSep)

        ' No error handler is set here, so a record with fewer than eleven parts raises
        ' IndexOutOfRangeException to the caller.
        txtDSTartChainage = Val(chunks(1))
        txtDEndChainage = Val(chunks(2))
        txtDCutFactor = Val(chunks(3))
        txtDFillFactor = Val(chunks(4))
        txtDMinVCLength = Val(chunks(5))
        txtDSagK = Val(chunks(6))
        txtDCrestK = Val(chunks(7))
        txtDHeightAdjust = Val(chunks(8))
        chkActive = Trim(chunks(9))
        optDataSelection = Val(chunks(10))

    End Sub


    Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String

        If (chkBox.Checked = True) Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If

    End Function

    Sub SetCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox, ByRef value As String)

        ' Only "1" checks the box; anything else, empty included, clears it.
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
