Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

''' <summary>
''' References a civil point group over a chainage range. It is stored as one line, with the grid
''' data after a marker.
''' </summary>
Public Class clsVCCivilPoints

    Public txtDSTartChainage As Double = 0 'reserved variable = start chainage
    Public txtDEndChainage As Double = 10000 'reserved variable = end chainage
    Public pointGroupGUID As String = "" 'reserved variable = civil point group
    Public txtSlope As Double = 0.0 'reserved variable = slope as can deviate from point grouip
    Public chkActive As String = "1" 'reserved variable = active
    Public gridData As String 'reserved variable = grid
    Public txtMaximumOffset As Double = 1000.0# 'reserved variable = offset surface filter
    Public txtElevationAdjust As Double = 0.0# 'reserved variable = elevation
    Public useChainageProperty As String = "0"
    Public gridReader As clsFlexGridReader

    ''' <summary>
    ''' Grid data goes last, after the \G#@ marker, so it can contain cSep. breakString splits on
    ''' the marker first.
    ''' </summary>
    Public Function makeARDString() As String
        Dim aStr As String

        aStr = "VCReferenceCivilPoints" & zdat.cSep
        ' Three decimals with no forced leading digit, so 0 is written as ".000", which Val reads
        ' back as 0.
        aStr = aStr & Trim$(VB6.Format(Val(txtDSTartChainage), "########.000")) & zdat.cSep
        aStr = aStr & Trim$(VB6.Format(Val(txtDEndChainage), "########.000")) & zdat.cSep
        aStr = aStr & pointGroupGUID & zdat.cSep
        aStr = aStr & txtSlope & zdat.cSep
        aStr = aStr & chkActive & zdat.cSep
        aStr = aStr & txtMaximumOffset & zdat.cSep
        aStr = aStr & txtElevationAdjust & zdat.cSep
        aStr = aStr & useChainageProperty & zdat.cSep 'use point chainage property
        aStr = aStr & "\G#@" & gridData
        makeARDString = aStr
    End Function
    Public Sub breakString(ByRef param As String)
        Dim var() As String = Split(param, "\G#@") 'need to split out the data at the end of the arditem
        Dim ipVar() As String = Split(var(0), zdat.cSep) 'and deal with the "standard" variables first

        ' A short line stops at the first missing field, and the remaining fields keep their
        ' current values.
        Try 'otherwise assume that we are loading a file from before
            txtDSTartChainage = Val(ipVar(1))
            txtDEndChainage = Val(ipVar(2))
            pointGroupGUID = ipVar(3)
            txtSlope = Val(ipVar(4))
            chkActive = Trim(ipVar(5))
            txtMaximumOffset = Val(ipVar(6))
            txtElevationAdjust = Val(ipVar(7))
        Catch ex As Exception

        End Try
        Try
            ' Numeric text comes back as "1" or "0". Lines without field 8 give the text "False".
            useChainageProperty = CStr(Val(ipVar(8)))
        Catch ex As Exception
            useChainageProperty = CStr(False)
        End Try
        ' A line without the \G#@ marker throws here, because var(1) does not exist.
        gridData = Trim(var(1))
    End Sub
    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        If chkBox.Checked = True Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If
    End Function
    Public Sub setCheckBox(ByVal chkBox As CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

    Public Sub New()

    End Sub
End Class
