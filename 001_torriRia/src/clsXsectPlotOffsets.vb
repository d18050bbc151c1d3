' Stores the settings of the offsets row: heading text, decimal places and an active flag. It
' writes them as zdat.cSep-separated text whose first field is a form of ts(180) chosen by
' useNumbers, and breakString reads them back by position.
Option Compare Text
Imports System.Windows.Forms

Public Class clsXsectPlotOffsets
    Implements IFormReader

 Public txtHeading As String
 Public cboDecimals As Integer
 Public chkActive As String

 '*** remember if changing make new drawing type, this DOES not handle old drawings properly!

 Public Function makeARDString() As String Implements IFormReader.makeARDString
  Dim outstring As String
  If Me.useNumbers Then
   outstring = ts(180).a & zdat.cSep
  Else
   outstring = ts(180).t & zdat.cSep
  End If
  outstring = outstring & txtHeading & zdat.cSep
  outstring = outstring & Trim$(Str$(cboDecimals)) & zdat.cSep
  outstring = outstring & chkActive
  makeARDString = outstring
 End Function
 ''' <summary>
 ''' Field 0 is skipped. There is no error trap, so text with fewer than four fields raises an index
 ''' error after the earlier fields are set.
 ''' </summary>
 Public Sub breakString(ByVal param As String) Implements IFormReader.breakString
  Dim myStrings() As String
  myStrings = Split(param, zdat.cSep)
  Me.txtHeading = Trim(myStrings(1))
  Me.cboDecimals = Val(myStrings(2))
  Me.chkActive = Trim(myStrings(3))
 End Sub

 Public Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm

 End Sub

 Public Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm
 End Sub
 Public useNumbers As Boolean

 Public Sub New()
 End Sub
End Class
