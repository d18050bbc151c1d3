' Holds the settings of a complex batter start/end check and converts them to and from one
' cSep-delimited record. The record is a ts(12) tag, 26 scalar fields, then eight selects of
' twelve items each. makeARDString and breakString share this layout by position, so a field added
' to one must go in the other at the same index. subsText and subsNumber rewrite the combo fields
' and the coded items in each select through the cbo helpers. Like makeARDString, they need
' selects to be sized first.
Option Compare Text

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Public Class clsComplexBatCheckStartEnd
    Public txtDWidth As Double
    Public cboAlignment As String
    Public txtDSlope As Double
    Public cboLegDefaultCondition As String
    Public cboLegDefaultAction As String 'cboTsAcceptBatterLeg
    Public txtSLegDefaultGOTO As String
    Public cboInterceptDefaultAction As String '    cboTsCBAccept
    Public txtSInterceptDefaultLabel As String
    Public txtDStartFrom1 As Double
    Public txtDStartTo1 As Double
    Public txtDStartFrom2 As Double
    Public txtDStartTo2 As Double
    Public txtDStartFrom3 As Double
    Public txtDStartTo3 As Double
    Public txtDStartFrom4 As Double
    Public txtDStartTo4 As Double
    Public txtDEndFrom1 As Double
    Public txtDEndTo1 As Double
    Public txtDEndFrom2 As Double
    Public txtDEndTo2 As Double
    Public txtDEndFrom3 As Double
    Public txtDEndTo3 As Double
    Public txtDEndFrom4 As Double
    Public txtDEndTo4 As Double
    Public optWidthOrAlign As Integer
    Public signConvention As Integer
    ''' <summary>
    ''' Slot 0 is unused. breakString fills slots 1 to 8, and each slot holds twelve trimmed items,
    ''' each followed by cSep.
    ''' </summary>
    Public selects() As String
    'circa Compact.dat v3.0 and up
    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        Dim result As String
        If useNumber Then
            result = ts(12).a & zdat.cSep
        Else
            result = ts(12).t & zdat.cSep
        End If
        ' InvariantCulture keeps a period as the decimal point, and the format always gives three
        ' decimals with no leading zero, so 2.5 becomes "2.500" and 0.25 becomes ".250". Val reads
        ' both back correctly.
        result = result & Trim(txtDWidth.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & cboAlignment & zdat.cSep
        result = result & Trim(txtDSlope.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & cboLegDefaultCondition & zdat.cSep
        result = result & cboLegDefaultAction & zdat.cSep
        result = result & txtSLegDefaultGOTO & zdat.cSep
        result = result & cboInterceptDefaultAction & zdat.cSep
        result = result & txtSInterceptDefaultLabel & zdat.cSep
        result = result & Trim(txtDStartFrom1.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & Trim(txtDStartTo1.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & Trim(txtDStartFrom2.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & Trim(txtDStartTo2.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & Trim(txtDStartFrom3.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & Trim(txtDStartTo3.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & Trim(txtDStartFrom4.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & Trim(txtDStartTo4.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & Trim(txtDEndFrom1.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & Trim(txtDEndTo1.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & Trim(txtDEndFrom2.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & Trim(txtDEndTo2.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & Trim(txtDEndFrom3.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & Trim(txtDEndTo3.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & Trim(txtDEndFrom4.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        result = result & Trim(txtDEndTo4.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        ' Str puts a leading space before a non-negative number, so Str(1) gives " 1", and Trim
        ' removes it.
        result = result & Trim(Str(optWidthOrAlign)) & zdat.cSep
        result = result & Trim(Str(signConvention)) & zdat.cSep
        Dim i As Integer
        ' Each select already ends in cSep, so joining them with nothing between keeps item
        ' positions from 27 onward aligned with what breakString expects.
        For i = 1 To UBound(selects)
            result = result & selects(i)
        Next
        makeARDString = result
    End Function

    Public Sub breakString(ByRef param As String)
        ' Index 0 holds the tag and is not read. Val turns a non-numeric field into 0, and a
        ' record with fewer than 27 fields throws here, because error trapping only starts further
        ' down.
        Dim mlist() As String = Split(param, zdat.cSep)

        txtDWidth = Val(mlist(1))
        cboAlignment = Trim(mlist(2))
        txtDSlope = Val(mlist(3))
        cboLegDefaultCondition = Trim(mlist(4))
        cboLegDefaultAction = Trim(mlist(5))
        txtSLegDefaultGOTO = Trim(mlist(6))
        cboInterceptDefaultAction = Trim(mlist(7))
        txtSInterceptDefaultLabel = Trim(mlist(8))
        txtDStartFrom1 = Val(mlist(9))
        txtDStartTo1 = Val(mlist(10))
        txtDStartFrom2 = Val(mlist(11))
        txtDStartTo2 = Val(mlist(12))
        txtDStartFrom3 = Val(mlist(13))
        txtDStartTo3 = Val(mlist(14))
        txtDStartFrom4 = Val(mlist(15))
        txtDStartTo4 = Val(mlist(16))
        txtDEndFrom1 = Val(mlist(17))
        txtDEndTo1 = Val(mlist(18))
        txtDEndFrom2 = Val(mlist(19))
        txtDEndTo2 = Val(mlist(20))
        txtDEndFrom3 = Val(mlist(21))
        txtDEndTo3 = Val(mlist(22))
        txtDEndFrom4 = Val(mlist(23))
        txtDEndTo4 = Val(mlist(24))
        optWidthOrAlign = Val(mlist(25))
        signConvention = Val(mlist(26))
        Dim i, mmmCount, j As Integer
        ' Resizing discards any earlier selects, so every call rebuilds all eight from the record.
        ReDim selects(8)
        mmmCount = 26
        Dim temp As String

        ' With this in effect, a missing item raises an error and its whole concatenation is
        ' skipped, so a short record gives selects with fewer items and separators, not an
        ' exception.
        On Error Resume Next

        ' mmmCount starts at 26, so select i reads items 27+12(i-1) to 38+12(i-1). For example,
        ' select 1 reads items 27 to 38 and select 8 reads items 111 to 122.
        For i = 1 To 8    'how many selects in displaycurrent
            temp = ""
            For j = 1 To 12   'how many items per select
                mmmCount = mmmCount + 1
                temp = temp & Trim(mlist(mmmCount)) & zdat.cSep
            Next j
            selects(i) = temp
        Next i

    End Sub

    ''' <summary>
    ''' Returns "1" for checked and "0" otherwise, the form SetCheckBox reads back.
    ''' </summary>
    Public Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String
        If chkBox.Checked Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If
    End Function

    Public Sub SetCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox, ByRef value As String)
        ' Only exactly "1" checks the box; any other value, including an empty string, clears it.
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Leaves selects unallocated, so breakString, or some other assignment to selects, must run
    ''' before makeARDString, subsText or subsNumber.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        Dim v() As Object
        ReDim v(0)
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Converts the three default combo fields first, then the coded items in each select. Items 0,
    ''' 3, 6 and 9 go through cboTsCBDepthCheck, and items 1, 4, 7 and 10 through cboTsCBAccept.
    ''' Items 2, 5, 8 and 11 pass through unchanged.
    ''' </summary>
    Sub subsText()
        cboInterceptDefaultAction = cboTsCBAccept.subsText(cboInterceptDefaultAction)
        cboLegDefaultAction = cboTsAcceptBatterLeg.subsText(cboLegDefaultAction)
        cboLegDefaultCondition = cboTsCBDepthCheck.subsText(cboLegDefaultCondition)
        Dim i As Integer
        Dim sels() As String
        Dim dString As String
        Dim j As Integer
        Dim temp As String
        For i = 1 To UBound(selects)
            ' A select ending in cSep splits into thirteen elements with an empty last one. The
            ' rebuild below keeps only 0 to 11 and re-adds a separator after each, so the result
            ' again ends in cSep.
            sels = Split(selects(i), zdat.cSep)
            ' This stays in effect for the rest of the method. In a select with fewer items, the
            ' failing substitutions and rebuild steps are skipped, which shortens that select.
            On Error Resume Next
            sels(0) = cboTsCBDepthCheck.subsText(Trim(sels(0)))
            sels(3) = cboTsCBDepthCheck.subsText(Trim(sels(3)))
            sels(6) = cboTsCBDepthCheck.subsText(Trim(sels(6)))
            sels(9) = cboTsCBDepthCheck.subsText(Trim(sels(9)))

            sels(1) = cboTsCBAccept.subsText(Trim(sels(1)))
            sels(4) = cboTsCBAccept.subsText(Trim(sels(4)))
            sels(7) = cboTsCBAccept.subsText(Trim(sels(7)))
            sels(10) = cboTsCBAccept.subsText(Trim(sels(10)))


            dString = ""
            For j = 0 To 11
                temp = sels(j)
                dString = dString & sels(j) & zdat.cSep
            Next j
            selects(i) = dString
        Next i
    End Sub

    ''' <summary>
    ''' Mirrors subsText, using subsNumber on the same positions, so running one and then the other
    ''' with matching helpers rewrites exactly the same fields.
    ''' </summary>
    Sub subsNumber()
        cboInterceptDefaultAction = cboTsCBAccept.subsNumber(cboInterceptDefaultAction)
        cboLegDefaultAction = cboTsAcceptBatterLeg.subsNumber(cboLegDefaultAction)
        cboLegDefaultCondition = cboTsCBDepthCheck.subsNumber(cboLegDefaultCondition)
        Dim i As Integer
        Dim sels() As String
        Dim dString As String
        Dim j As Integer
        Dim temp As String
        For i = 1 To UBound(selects)
            sels = Split(selects(i), zdat.cSep)
            On Error Resume Next
            sels(0) = cboTsCBDepthCheck.subsNumber(Trim(sels(0)))
            sels(3) = cboTsCBDepthCheck.subsNumber(Trim(sels(3)))
            sels(6) = cboTsCBDepthCheck.subsNumber(Trim(sels(6)))
            sels(9) = cboTsCBDepthCheck.subsNumber(Trim(sels(9)))

            sels(1) = cboTsCBAccept.subsNumber(Trim(sels(1)))
            sels(4) = cboTsCBAccept.subsNumber(Trim(sels(4)))
            sels(7) = cboTsCBAccept.subsNumber(Trim(sels(7)))
            sels(10) = cboTsCBAccept.subsNumber(Trim(sels(10)))


            dString = ""
            For j = 0 To 11
                temp = sels(j)
                dString = dString & sels(j) & zdat.cSep
            Next j
            selects(i) = dString
        Next i
    End Sub
End Class
