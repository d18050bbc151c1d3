' Holds the surface, text, heading and option settings for a cross-section cut/fill item and
' converts them to and from one delimited record headed "XsectCutFill". makeARDString writes
' sixteen fields after the header, each followed by zdat.cSep. breakString reads them back from
' positions 1 to 16. readCheckBox and SetCheckBox map a check box to and from the strings "1" and
' "0".
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.DatabaseServices.TransactionManager
Imports Teigha.GraphicsInterface
Imports Teigha.Geometry
Imports TEIGHA_TX
Imports TTGeometrySupport.TypeMethods
Imports System.Math
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Public Class clsXsectCutFill
    Implements IFormReader
    Public cboSurface1 As String
    Public cboSurface2 As String
    Public txtDHeight As Double
    Public cboTextFont As String
    Public cboTextLayer As String
    Public chkOffsetsFirstSurface As String
    Public chkOffsets2NDSurface As String
    Public chkDesignOffsets As String
    Public chkAbsoluteVALUE As String
    Public txtHeading1 As String
    Public txtDHeadingTextHeight As Double
    Public cboHeadingTextFont As String
    Public cboHeadingTextLayer As String
    Public optLeaders As Integer
    Public cboDecimals As String
    Public chkUseAllOffsets As String
    Function makeARDString() As String Implements IFormReader.makeARDString
        makeARDString = "XsectCutFill" & zdat.cSep
        makeARDString = makeARDString & cboSurface1 & zdat.cSep
        makeARDString = makeARDString & cboSurface2 & zdat.cSep
        ' The invariant culture keeps a period as the decimal mark, so Val can read the value
        ' back. The # placeholders drop a leading zero: 2.5 is written as "2.500" and 0.25 as
        ' ".250", which Val still reads as 0.25.
        makeARDString = makeARDString & Trim(txtDHeight.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        makeARDString = makeARDString & cboTextFont & zdat.cSep
        makeARDString = makeARDString & cboTextLayer & zdat.cSep
        makeARDString = makeARDString & chkOffsetsFirstSurface & zdat.cSep
        makeARDString = makeARDString & chkOffsets2NDSurface & zdat.cSep
        makeARDString = makeARDString & chkDesignOffsets & zdat.cSep
        makeARDString = makeARDString & chkAbsoluteVALUE & zdat.cSep
        makeARDString = makeARDString & txtHeading1 & zdat.cSep
        makeARDString = makeARDString & Trim(txtDHeadingTextHeight.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        makeARDString = makeARDString & cboHeadingTextFont & zdat.cSep
        makeARDString = makeARDString & cboHeadingTextLayer & zdat.cSep
        ' Str puts a leading space before non-negative numbers, and Trim removes it.
        makeARDString = makeARDString & Trim(Str(optLeaders)) & zdat.cSep
        makeARDString = makeARDString & cboDecimals & zdat.cSep
        makeARDString = makeARDString & chkUseAllOffsets & zdat.cSep

    End Function
    'sub to break input param into data fields
    Sub breakString(param As String) Implements IFormReader.breakString
        ' Because errors are resumed, missing trailing fields leave their settings as they were.
        ' Numeric fields go through Val, which yields 0 for text that does not start with a
        ' number.
        On Error Resume Next
        Dim ts() As String = Split(param, zdat.cSep)
        cboSurface1 = Trim(ts(1))
        cboSurface2 = Trim(ts(2))
        txtDHeight = Val(ts(3))
        cboTextFont = Trim(ts(4))
        cboTextLayer = Trim(ts(5))
        chkOffsetsFirstSurface = Trim(ts(6))
        chkOffsets2NDSurface = Trim(ts(7))
        chkDesignOffsets = Trim(ts(8))
        chkAbsoluteVALUE = Trim(ts(9))
        txtHeading1 = Trim(ts(10))
        txtDHeadingTextHeight = Val(ts(11))
        cboHeadingTextFont = Trim(ts(12))
        cboHeadingTextLayer = Trim(ts(13))
        optLeaders = Val(ts(14))
        cboDecimals = Trim(ts(15))
        chkUseAllOffsets = Trim(ts(16))
    End Sub
    Function readCheckBox(ByRef chkBox As CheckBox) As String
        If chkBox.Checked Then
            Return "1"
        End If
        Return "0"
    End Function
    ''' <summary>
    ''' Only the exact string "1" ticks the box. Any other value, including empty text, clears it,
    ''' which matches what readCheckBox produces.
    ''' </summary>
    Sub SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub
    Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm

    End Sub

    Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm

    End Sub

End Class
