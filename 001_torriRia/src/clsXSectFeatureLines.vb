' Holds the settings for a cross-section feature-line item and converts them to and from one
' separator-delimited text record. makeARDString writes a leading tag, chosen by useNumber, and
' then eleven fields, each closed by zdat.cSep. breakString reads the same fields back from
' positions 1 to 11 and skips the tag at position 0. The two form methods have empty bodies, so
' this record is the only way these settings move.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports Bricscad.ApplicationServices
Imports Bricscad.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.DatabaseServices.TransactionManager
Imports Teigha.Geometry
Imports TEIGHA_TX
Imports TTGeometrySupport.TypeMethods
Public Class clsXSectFeatureLines
    Implements IFormReader
    Public cboPlotItem As String
    Public txtHeading As String
    Public chkPlotFigures As String
    Public cboDecimals As Integer
    Public chkActive As String
    Public leftOffset As Double
    Public rightOffset As Double
    Public chkMasking As String
    Public chkPlotXFalls As String
    Public chkShowLabels As String
    Public cboLineLayer As String
    Public useNumber As Boolean

    Function makeARDString() As String Implements IFormReader.makeARDString
        ' useNumber picks between the a and t members of the same ts(183) entry for the leading
        ' tag; breakString never reads that tag back.
        If (useNumber) Then
            makeARDString = ts(183).a & zdat.cSep
        Else
            makeARDString = ts(183).t & zdat.cSep
        End If
        makeARDString = makeARDString & cboPlotItem & zdat.cSep
        makeARDString = makeARDString & txtHeading & zdat.cSep
        makeARDString = makeARDString & chkPlotFigures & zdat.cSep
        makeARDString = makeARDString & Trim(Str(cboDecimals)) & zdat.cSep
        makeARDString = makeARDString & chkActive & zdat.cSep
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(leftOffset, 10, 3)) & zdat.cSep
        makeARDString = makeARDString & Trim(myUtility.fPbFormat(rightOffset, 10, 3)) & zdat.cSep
        makeARDString = makeARDString & chkMasking & zdat.cSep
        makeARDString = makeARDString & chkPlotXFalls & zdat.cSep
        makeARDString = makeARDString & chkShowLabels & zdat.cSep
        makeARDString = makeARDString & cboLineLayer & zdat.cSep
    End Function
    'sub to break input param into data fields
    Sub breakString(param As String) Implements IFormReader.breakString
        Dim ts() As String = Split(param, zdat.cSep)
        ' Because errors are resumed, a record with fewer fields leaves the missing trailing
        ' settings at their previous values instead of stopping. Val turns text that does not
        ' start with a number into 0.
        On Error Resume Next
        cboPlotItem = Trim(ts(1))
        txtHeading = Trim(ts(2))
        chkPlotFigures = Trim(ts(3))
        cboDecimals = Val(ts(4))
        chkActive = Trim(ts(5))
        leftOffset = Val(ts(6))
        ' An out-of-range index skips the assignment above, so this sets the offset to 15 when the
        ' record has no field at position 6.
        If Err.Number Then
            leftOffset = 15
            Err.Clear()
        End If
        rightOffset = Val(ts(7))
        If Err.Number Then
            rightOffset = 15
        End If
        On Error Resume Next
        chkMasking = Trim(ts(8))
        chkPlotXFalls = Trim(ts(9))
        chkShowLabels = Trim(ts(10))
        cboLineLayer = Trim(ts(11))
    End Sub

    Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm

    End Sub

    Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm

    End Sub
End Class
