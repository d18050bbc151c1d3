' Holds the settings of a complex batter copy-existing step and converts them to and from one
' cSep-delimited record. makeARDString writes the record and breakString reads it by position, a
' ts(8) tag followed by eleven fields, so both must keep the same order. printIt writes only a
' header and a fixed notice, not the field values. The form methods required by IFormReader have
' empty bodies.
Option Compare Text
Option Explicit On

Public Class clsComplexBatCopyExisting
    Implements IFormReader

    Public txtDistance As Double
    Public cboAlignment As String
    Public txtElevationDifference As Double
    Public txtMasimumOffset As Double
    Public cboDIstABoveBelow As String
    Public cboDIstanceGreaterThan As String
    Public txtDistanceElevationDifference As Double
    Public txtGOTOLabel As String
    Public copyOption As Integer
    Public continuation As ComplexBatContinueEnum 'cboTsAcceptBatterLeg
    Public signConvention As Integer
    ''' <summary>
    ''' Chooses ts(8).a instead of ts(8).t as the tag at index 0, which breakString skips.
    ''' </summary>
    Public useNumber As Boolean

    Public Function makeARDString() As String Implements IFormReader.makeARDString

        Dim result As String
        If useNumber Then
            result = ts(8).a & zdat.cSep
        Else
            result = ts(8).t & zdat.cSep
        End If
        ' Each numeric field passes through myUtility.fPbFormat with arguments 10 and 3, then
        ' Trim, before being joined.
        result = result & Trim(myUtility.fPbFormat(txtDistance, 10, 3)) & zdat.cSep
        result = result & cboAlignment & zdat.cSep
        result = result & Trim(myUtility.fPbFormat(txtElevationDifference, 10, 3)) & zdat.cSep
        result = result & Trim(myUtility.fPbFormat(txtMasimumOffset, 10, 3)) & zdat.cSep
        result = result & cboDIstABoveBelow & zdat.cSep
        result = result & cboDIstanceGreaterThan & zdat.cSep
        result = result & Trim(myUtility.fPbFormat(txtDistanceElevationDifference, 10, 3)) & zdat.cSep
        result = result & txtGOTOLabel & zdat.cSep
        ' copyOption is joined directly with &, which adds no leading space, while signConvention
        ' goes through Str and Trim to remove the space Str adds.
        result = result & copyOption & zdat.cSep
        result = result & Trim(Str(signConvention)) & zdat.cSep
        ' continuation is the last field and has no trailing separator. & writes its numeric enum
        ' value, which breakString reads back at index 11 with Val.
        result = result & continuation
        makeARDString = result
    End Function

    ''' <summary>
    ''' Needs at least twelve elements after the split, otherwise an IndexOutOfRangeException is
    ''' thrown, because no error trapping is set here.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IFormReader.breakString
        Dim mlist() As String = Split(param, zdat.cSep)
        txtDistance = Val(mlist(1))
        cboAlignment = Trim(mlist(2))
        txtElevationDifference = Val(mlist(3))
        txtMasimumOffset = Val(mlist(4))
        cboDIstABoveBelow = Trim(mlist(5))
        cboDIstanceGreaterThan = Trim(mlist(6))
        txtDistanceElevationDifference = Val(mlist(7))
        txtGOTOLabel = Trim(mlist(8))
        copyOption = Val(mlist(9))
        signConvention = Val(mlist(10))
        continuation = Val(mlist(11))        'cboTsAcceptBatterLeg
    End Sub

    ''' <summary>
    ''' Appends a blank line, a header and a fixed notice, each fetched through GETTEXT with
    ''' fallback text.
    ''' </summary>
    Public Sub printIt(ByRef fnum As List(Of String))
        printLine1(fnum, " ")
        Dim hdr As String
        hdr = GETTEXT(6792, "ITEM Copy Surface")
        printLine1(fnum, hdr)
        Dim tester As String
        tester = GETTEXT(6793, "Not yet implemented")
        printLine1(fnum, tester)
    End Sub

    ''' <summary>
    ''' The form is neither read nor changed by this method or by writeToForm.
    ''' </summary>
    Public Sub readFromForm(ByRef aform As System.Windows.Forms.Form) Implements IFormReader.readFromForm
    End Sub

    Public Sub writeToForm(ByRef aform As System.Windows.Forms.Form) Implements IFormReader.writeToForm
    End Sub
End Class
