' Stores a vertical line's top, bottom and layer. makeARDString writes them as zdat.cSep-separated
' text starting with the fixed tag XsectVertical, and breakString reads fields 1 to 3 back without
' checking the tag.
Option Compare Text
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class clsXsectPlotVerticalLine
    Implements IFormReader

    Public txtDTop As Double
    Public txtDBottom As Double
    Public cboLayer As String
    Public Function makeARDString() As String Implements IFormReader.makeARDString
        Dim outstring As String
        outstring = "XsectVertical" & zdat.cSep
        ' Three decimals with a '.' point. For example, -2.5 gives -2.500 and 0.4 gives .400, and
        ' Val reads both back.
        outstring = outstring & Trim$(Me.txtDTop.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        outstring = outstring & Trim$(Me.txtDBottom.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        outstring = outstring & Me.cboLayer & zdat.cSep
        ' The text ends with a separator, so Split yields one more element after the layer.
        ' breakString never reads that element.
        makeARDString = outstring
    End Function

    ''' <summary>
    ''' There is no error trap, so text with fewer than four elements raises an index error after
    ''' the earlier fields are set.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IFormReader.breakString
        Dim myStrings() As String
        myStrings = Split(param, zdat.cSep)
        Me.txtDTop = Val(myStrings(1))
        Me.txtDBottom = Val(myStrings(2))
        Me.cboLayer = Trim(myStrings(3))
    End Sub

    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        If chkBox.Checked Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If
    End Function
    ''' <summary>
    ''' Only the exact text "1" checks the box.
    ''' </summary>
    Public Sub setCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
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
    Public Sub New()

    End Sub
End Class
