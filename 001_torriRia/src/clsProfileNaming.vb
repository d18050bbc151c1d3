' Holds the fields that name one profile sheet and turns them into a record that starts with
' 0003_PROFILE, and back again. makeString writes the chainages with G17 so they read back
' unchanged. breakstring reads fields 1 to 8 by position and skips the tag. No shown method sets
' _extracted. isExtracted is true only when _extracted equals X, and under Option Compare Text
' that test ignores case.
Option Compare Text
Imports System.Text

Public Class clsProfileNaming
    Public _drawingtype As String
    Public _sheettype As String
    Public _baseAlignment As String
    Public _shiftAlign As String
    Public _surfacename As String
    Public _sheetno As Integer
    Public _startch As Double
    Public _endch As Double
    Public _extracted As String
    Public Sub New(ByVal drawingtype As String, ByVal sheettype As String, ByVal baseAlignment As String, ByVal shiftAlign As String, ByVal surfacename As String, ByVal sheetno As Integer, ByVal startch As Double, ByVal endch As Double, ByVal extracted As String)
        ' this is used in searches
        _drawingtype = drawingtype
        _sheettype = sheettype
        _baseAlignment = baseAlignment
        _shiftAlign = shiftAlign
        _surfacename = surfacename
        _sheetno = sheetno

        _startch = startch
        _endch = endch
    End Sub
    Public Function makeString() As String
        Dim st As New StringBuilder

        appendItem(st, "0003_PROFILE")
        appendItem(st, _drawingtype)
        appendItem(st, _sheettype)
        appendItem(st, _baseAlignment)
        appendItem(st, _shiftAlign)
        appendItem(st, _surfacename)
        appendItem(st, _sheetno)
        appendItem(st, _startch.ToString("G17"))
        appendItem(st, _endch.ToString("G17"))

        Return st.ToString

    End Function
    Public Sub breakstring(ByVal data As String)
        Dim st() As String
        st = Split(data, "|")
        _drawingtype = st(1)
        _sheettype = st(2)
        _baseAlignment = st(3)
        _shiftAlign = st(4)
        _surfacename = st(5)
        ' These string fields convert implicitly to Integer and Double, so a non-numeric field
        ' throws here.
        _sheetno = st(6)
        _startch = st(7)
        _endch = st(8)
    End Sub
    Public Function isExtracted() As Boolean
        If _extracted = "X" Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
