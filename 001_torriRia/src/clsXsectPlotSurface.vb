' Holds one surface row of a cross-section plot and writes it as zdat.cSep-separated text. A
' leading ts(181) field comes first, in the form useNumber selects. The remaining fields follow in
' declaration order: plot item, heading, figures flag, decimals, active flag and masking flag.
' breakString reads them back by position.
Option Compare Text
Imports System.Windows.Forms

Public Class clsXsectPlotSurface
    Implements IFormReader

    Public cboPlotItem As String
    Public txtHeading As String
    Public chkPlotFigures As String
    Public cboDecimals As Integer
    Public chkActive As String
    Public chkMasking As String
    Public useNumber As Boolean
    Public Function makeARDString() As String Implements IFormReader.makeARDString
        Dim outstring As String
        If Me.useNumber Then
            outstring = ts(181).a & zdat.cSep
        Else
            outstring = ts(181).t & zdat.cSep
        End If
        outstring = outstring & cboPlotItem & zdat.cSep
        outstring = outstring & txtHeading & zdat.cSep
        outstring = outstring & chkPlotFigures & zdat.cSep
        ' Str puts a leading space before a non-negative number, for example Str(2) gives " 2".
        ' Trim removes that space before the field is joined.
        outstring = outstring & Trim(Str(cboDecimals)) & zdat.cSep
        outstring = outstring & chkActive & zdat.cSep
        outstring = outstring & chkMasking
        makeARDString = outstring
    End Function

    Public Sub breakString(ByVal param As String) Implements IFormReader.breakString
        Dim myStrings() As String
        myStrings = Split(param, zdat.cSep)
        Me.cboPlotItem = Trim(myStrings(1))
        Me.txtHeading = Trim(myStrings(2))
        Me.chkPlotFigures = Trim(myStrings(3))
        Me.cboDecimals = Val(myStrings(4))
        Me.chkActive = Trim(myStrings(5))
        ' The error trap starts only after field 5. So text missing any of fields 1 to 5 still
        ' raises an error, while text without a sixth field loads and leaves chkMasking unchanged.
        On Error Resume Next
        Me.chkMasking = Trim(myStrings(6))
    End Sub

    Public Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm
    End Sub

    Public Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm
    End Sub
    Public Sub New()

    End Sub
End Class
