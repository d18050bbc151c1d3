' Keeps the profile heading layout: box length, justification option, offset from the border, a
' show-sample flag and a gap. makeARDString writes them as a zdat.cSep-separated record led by a
' field from ts(50), chosen by useNumber, and breakString reads them back by position.
' returnHeadingPosition and headingFrameLengthSet read the stored values for the code that draws
' the heading.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Public Class clsAddProfileHeadings
    Implements IformReader
    Public txtDHeadingBoxLength As Double
    Public optJustification As Integer
    Public txtDOffsetFromBorder As Double

    Public chkSHowSample As String

    Public useNumber As Boolean
    Public txtdGap As Double
    Public Function makeARDString() As String Implements IFormReader.makeARDString

        Dim s As String
        If useNumber Then
            s = ts(50).a & zdat.cSep
        Else
            s = ts(50).t & zdat.cSep
        End If

        s = s & Trim(txtDHeadingBoxLength.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        ' Str puts a leading space before a positive number, so Str(2) is " 2"; Trim removes it.
        s = s & Trim(Str(optJustification)) & zdat.cSep
        s = s & Trim(txtDOffsetFromBorder.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        s = s & chkSHowSample & zdat.cSep
        ' The gap is written with G17, which keeps full precision, unlike the three-decimal fields
        ' above.
        s = s & txtdGap.ToString("G17") & zdat.cSep

        Return s

    End Function
    ''' <summary>
    ''' Part 0, the tag, is skipped, and missing later fields keep their values. optJustification
    ''' takes the Double from Val, rounded to an Integer, so "2.6" becomes 3.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IFormReader.breakString
        On Error Resume Next
        Dim s() As String

        s = Split(param, zdat.cSep)
        txtDHeadingBoxLength = Val(s(1))
        optJustification = Val(s(2))
        txtDOffsetFromBorder = Val(s(3))
        chkSHowSample = Trim(s(4))
        txtdGap = myUVal(s(5))

    End Sub
    Public Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String
        If chkBox.Checked Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If
    End Function
    Public Sub SetCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Any stored value other than 0 is returned unchanged, so an unset option of 0 is treated as
    ''' 1.
    ''' </summary>
    Public Function returnHeadingPosition() As Integer
        ' returns vboptions value
        returnHeadingPosition = optJustification
        If returnHeadingPosition = 0 Then returnHeadingPosition = 1
    End Function
    ''' <summary>
    ''' Any non-zero length, negative included, counts as set.
    ''' </summary>
    Public Function headingFrameLengthSet() As Boolean
        If txtDHeadingBoxLength = 0 Then
            headingFrameLengthSet = False
        Else
            headingFrameLengthSet = True
        End If
    End Function

    Public Sub readFromForm(ByRef aForm As System.Windows.Forms.Form) Implements IformReader.readFromForm

    End Sub

    Public Sub writeToForm(ByRef aform As System.Windows.Forms.Form) Implements IformReader.writeToForm

    End Sub
End Class
