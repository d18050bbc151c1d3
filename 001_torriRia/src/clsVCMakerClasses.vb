' Holds the settings of five kinds of task as public fields and converts each set to and from one
' delimited text record. Each makeARDString writes a fixed tag, then every field in a fixed order,
' each followed by zdat.cSep. The matching breakString splits on that separator and reads the
' fields back by position, ignoring the tag at index 0. The reference-line and resheet classes
' append free-form grid text after the marker \G#@, and breakString separates that before
' splitting the fields. Positions are the only key, so the field order in makeARDString and
' breakString of a class must stay identical.
Option Compare Text
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility

''' <summary>
''' Record for the VCMakerExisting tag: eight numeric and four text settings. They are written in
''' declaration order, except that chkActive comes before cboSurfaceANDGUID.
''' </summary>
Public Class clsVCMakerExisting
    Implements IFormReader


    'txtDSTartChainage|31
    'txtDEndChainage|91
    'chkFit|1
    'txtDCutFactor|1
    'txtDFillFactor|1
    'txtDMinVCLength|1
    'txtDSagK|12
    'txtDCrestK|12
    'txtDHeightAdjust|55
    'cboSurface|GROUND
    'chkActive|1
    'cboSurfaceANDGUID|GROUND{94BF1629-ECF0-4492-97DA-929675E38768}

    Public txtDSTartChainage As Double
    Public txtDEndChainage As Double
    ''' <summary>
    ''' Checkbox state kept as the text "1" or "0" (see readCheckBox), written and read without
    ''' conversion.
    ''' </summary>
    Public chkFit As String
    Public txtDCutFactor As Double
    Public txtDFillFactor As Double
    Public txtDMinVCLength As Double
    Public txtDSagK As Double
    Public txtDCrestK As Double
    Public txtDHeightAdjust As Double
    Public cboSurface As String
    Public cboSurfaceANDGUID As String
    Public chkActive As String

    ''' <summary>
    ''' Builds "VCMakerExisting" and then the 12 fields, each followed by zdat.cSep. The record
    ''' therefore ends with a separator, and splitting it later gives 14 parts, the last one empty.
    ''' </summary>
    Public Function makeARDString() As String Implements IFormReader.makeARDString
        Dim retString As String

        retString = "VCMakerExisting" & zdat.cSep
        ' Numbers are written with exactly three decimals: 31 becomes 31.000 and 12.34567 rounds
        ' to 12.346, so digits beyond the third are lost on a round trip. Trim strips any
        ' surrounding spaces.
        retString = retString & Trim(VB6.Format(Val(txtDSTartChainage), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDEndChainage), "########.000")) & zdat.cSep
        retString = retString & chkFit & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDCutFactor), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDFillFactor), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDMinVCLength), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDSagK), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDCrestK), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDHeightAdjust), "########.000")) & zdat.cSep
        retString = retString & cboSurface & zdat.cSep
        retString = retString & chkActive & zdat.cSep
        ' The surface-with-GUID text is written last, after chkActive, and breakString reads it
        ' from index 12.
        retString = retString & cboSurfaceANDGUID & zdat.cSep

        makeARDString = retString
    End Function
    ''' <summary>
    ''' Reads a record made by makeARDString back into the fields by position. Index 0 holds the tag
    ''' and is not checked; indexes 1 to 12 map to the fields in write order.
    ''' </summary>
    Public Sub breakString(param As String) Implements IFormReader.breakString
        Dim s() As String

        ' The limit is left at its default so every part is returned; the final argument 1 selects
        ' text comparison when matching the separator.
        s = Split(param, zdat.cSep, , 1)

        ' If the record has fewer parts than expected, reading a missing index raises an error
        ' that is skipped. That field and every later missing one keep their previous values
        ' rather than being cleared.
        On Error Resume Next  'not nice but crashes hit with debugger when not lined up positions
        ' Val returns the leading numeric part of the text, or 0 when there is none, so "12.500"
        ' gives 12.5 and an empty part gives 0.
        txtDSTartChainage = Val(s(1))
        txtDEndChainage = Val(s(2))
        ' Text fields are trimmed so that a stray space around "1" cannot stop SetCheckBox from
        ' matching.
        chkFit = Trim(s(3))
        txtDCutFactor = Val(s(4))
        txtDFillFactor = Val(s(5))
        txtDMinVCLength = Val(s(6))
        txtDSagK = Val(s(7))
        txtDCrestK = Val(s(8))
        txtDHeightAdjust = Val(s(9))
        cboSurface = Trim(s(10))
        chkActive = Trim(s(11))
        cboSurfaceANDGUID = Trim(s(12))

    End Sub
    ''' <summary>
    ''' Encodes a checkbox as "1" when checked and "0" otherwise, the form in which the flag fields
    ''' are stored.
    ''' </summary>
    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        readCheckBox = If(chkBox.Checked, "1", "0")
    End Function
    ''' <summary>
    ''' Only the exact text "1" checks the box; "0", an empty string or any other value unchecks it.
    ''' </summary>
    Public Sub SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
        chkBox.Checked = If(value = "1", True, False)
    End Sub
    Public Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm

    End Sub
    Public Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm


    End Sub

End Class

''' <summary>
''' Shares positions 1 to 9 and 11 with clsVCMakerExisting. Position 10 holds a file name instead of
''' a surface, and there is no twelfth field.
''' </summary>
Public Class clsVCMakerFromFile
    Implements IFormReader

    'txtDSTartChainage|2
    'txtDEndChainage|65
    'chkFit|1
    'txtDCutFactor|3
    'txtDFillFactor|23
    'txtDMinVCLength|54
    'txtDSagK|24
    'txtDCrestK|423
    'txtDHeightAdjust|0
    'txtsfilename|withProfileNumbers.txt
    'chkActive|1

    Public txtDSTartChainage As Double
    Public txtDEndChainage As Double
    Public chkFit As String
    Public txtDCutFactor As Double
    Public txtDFillFactor As Double
    Public txtDMinVCLength As Double
    Public txtDSagK As Double
    Public txtDCrestK As Double
    Public txtDHeightAdjust As Double
    Public txtsfilename As String
    Public chkActive As String

    ''' <summary>
    ''' Writes the "VCMakerFromFile" tag and 11 fields, each followed by zdat.cSep, with numbers at
    ''' three decimals.
    ''' </summary>
    Public Function makeARDString() As String Implements IFormReader.makeARDString
        Dim retString As String

        retString = "VCMakerFromFile" & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDSTartChainage), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDEndChainage), "########.000")) & zdat.cSep
        retString = retString & chkFit & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDCutFactor), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDFillFactor), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDMinVCLength), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDSagK), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDCrestK), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDHeightAdjust), "########.000")) & zdat.cSep
        ' The file name is written as it stands, so if it contained the zdat.cSep text, every
        ' later position would shift on reading.
        retString = retString & txtsfilename & zdat.cSep
        retString = retString & chkActive & zdat.cSep

        makeARDString = retString
    End Function
    ''' <summary>
    ''' Reverses makeARDString by position; index 0, the tag, is ignored.
    ''' </summary>
    Public Sub breakString(param As String) Implements IFormReader.breakString
        Dim s() As String

        s = Split(param, zdat.cSep, , 1)

        ' Missing trailing parts leave their fields unchanged, as in
        ' clsVCMakerExisting.breakString.
        On Error Resume Next  'not nice but crashes hit with debugger when not lined up positions
        txtDSTartChainage = Val(s(1))
        txtDEndChainage = Val(s(2))
        chkFit = Trim(s(3))
        txtDCutFactor = Val(s(4))
        txtDFillFactor = Val(s(5))
        txtDMinVCLength = Val(s(6))
        txtDSagK = Val(s(7))
        txtDCrestK = Val(s(8))
        txtDHeightAdjust = Val(s(9))
        txtsfilename = Trim(s(10))
        chkActive = Trim(s(11))

    End Sub
    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        readCheckBox = If(chkBox.Checked, "1", "0")
    End Function
    Public Sub SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
        chkBox.Checked = If(value = "1", True, False)
    End Sub
    Public Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm

    End Sub

    Public Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm


    End Sub

End Class


''' <summary>
''' Smallest record: a file name and one flag after the "VCImport" tag.
''' </summary>
Public Class clsVCMakerImport
    Implements IFormReader


    Public txtSFileName As String '|args.txt
    Public chkTrim As String ' |1
    ''' <summary>
    ''' Produces "VCImport", the file name and chkTrim, each followed by zdat.cSep. A file name of
    ''' args.txt with flag 1 gives those three texts joined by the separator, plus a trailing one.
    ''' </summary>
    Public Function makeARDString() As String Implements IFormReader.makeARDString
        Dim retValue As String

        retValue = "VCImport" & zdat.cSep
        retValue = retValue & txtSFileName & zdat.cSep
        retValue = retValue & chkTrim & zdat.cSep

        makeARDString = retValue

    End Function
    ''' <summary>
    ''' Reads positions 1 and 2. There is no error trapping here, so a record with fewer than three
    ''' parts raises an index error to the caller.
    ''' </summary>
    Public Sub breakString(param As String) Implements IFormReader.breakString
        Dim s() As String
        s = Split(param, zdat.cSep, , 1)
        txtSFileName = Trim(s(1))
        chkTrim = Trim(s(2))
    End Sub

    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        readCheckBox = If(chkBox.Checked, "1", "0")
    End Function
    Public Sub SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
        chkBox.Checked = If(value = "1", True, False)
    End Sub
    Public Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm

    End Sub

    Public Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm


    End Sub

End Class
''' <summary>
''' Reference-line record: 23 fields after the "VCReferenceLine" tag, then the marker \G#@ and the
''' grid text. It has the same make/break pair as the IFormReader classes but does not declare the
''' interface, so it cannot be used through an IFormReader reference.
''' </summary>
Public Class clsVCReferenceLine
    'txtDSTartChainage|31.23
    'txtDEndChainage|123.2
    'optSurface|1
    'cboCentreLineAlignment|sadfsf-Plan4
    'cboReferenceAlignment|R1
    'cboDesignLabel|Offset Point
    'optAlignmentSelect|1
    'txtDOffsetAdjustment|12.3
    'optSlopeMethod|0
    'txtDConstantSlope|12.2
    'optSlope2|1
    'cboPoint2Alignment|sadfsf-Plan4
    'txtDPoint2Offset|23
    'cboPoint2Label|Offset Point
    'chkAddHeightadjustment|0
    'txtDHeightadjustment|3.4
    'chkReverseSlopes|0
    'optSlope1|1
    'cboPoint1Alignment|R1
    'txtDPoint1Offset|65
    'cboPoint1Label|Offset Point
    'chkActive|1
    'maximumOffset|33.3
    'gridval-0||R1|1
    'gridval-1|Road|341|
    'gridval-2|Kerb|342|
    'gridval-3||343|
    'gridval-4||344|

    Public txtDSTartChainage As Double
    Public txtDEndChainage As Double
    Public optSurface As Integer 'one = existing 2= proposed
    Public cboCentreLineAlignment As String
    Public cboReferenceAlignment As String
    Public cboDesignLabel As String
    Public optAlignmentSelect As Integer 'offset X alignment along,parallel, perpendicular
    Public txtDOffsetAdjustment As Double
    Public optSlopeMethod As Integer 'one = constant slope 2 = use surface
    Public txtDConstantSlope As Double
    Public optSlope2 As Integer
    Public cboPoint2Alignment As String
    Public txtDPoint2Offset As Double
    Public cboPoint2Label As String
    Public chkAddHeightadjustment As String
    Public txtDHeightadjustment As Double
    Public chkReverseSlopes As String
    Public optSlope1 As Integer
    Public cboPoint1Alignment As String
    Public txtDPoint1Offset As Double
    Public cboPoint1Label As String
    Public chkActive As String
    ''' <summary>
    ''' Grid text stored verbatim after the \G#@ marker; neither method looks inside it.
    ''' </summary>
    Public gridData As String
    ''' <summary>
    ''' Kept as text and written without number formatting, unlike the other numeric settings.
    ''' </summary>
    Public maximumOffset As String

    'for make and break
    Public gridReader As clsFlexGridReader

    ''' <summary>
    ''' Builds the tag, 23 fields each followed by zdat.cSep, then \G#@ and gridData. Because the
    ''' last field also ends with a separator, the part before the marker splits into 25 pieces, the
    ''' last of them empty.
    ''' </summary>
    Public Function makeARDString() As String
        Dim retString As String
        retString = "VCReferenceLine" & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDSTartChainage), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDEndChainage), "########.000")) & zdat.cSep
        ' Option fields are integers written with Str$ and Trim$: Str$(1) yields " 1" with a
        ' leading sign space, which Trim$ removes to give "1".
        retString = retString & Trim$(Str$(optSurface)) & zdat.cSep
        retString = retString & cboCentreLineAlignment & zdat.cSep
        retString = retString & cboReferenceAlignment & zdat.cSep
        retString = retString & cboDesignLabel & zdat.cSep
        retString = retString & Trim$(Str$(optAlignmentSelect)) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDOffsetAdjustment), "########.000")) & zdat.cSep
        retString = retString & Trim$(Str$(optSlopeMethod)) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDConstantSlope), "########.000")) & zdat.cSep
        retString = retString & Trim(Str(optSlope2)) & zdat.cSep
        retString = retString & cboPoint2Alignment & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDPoint2Offset), "########.000")) & zdat.cSep
        retString = retString & cboPoint2Label & zdat.cSep
        retString = retString & chkAddHeightadjustment & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDHeightadjustment), "########.000")) & zdat.cSep
        retString = retString & chkReverseSlopes & zdat.cSep
        retString = retString & Trim$(Str$(optSlope1)) & zdat.cSep
        retString = retString & cboPoint1Alignment & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDPoint1Offset), "########.000")) & zdat.cSep
        retString = retString & cboPoint1Label & zdat.cSep
        retString = retString & chkActive & zdat.cSep
        retString = retString & maximumOffset & zdat.cSep


        ' The marker follows the last separator directly. Grid text that itself contained \G#@
        ' would split into more parts on reading, and only the first of them would reach gridData.
        retString = retString & "\G#@" & gridData

        makeARDString = retString

    End Function

    ''' <summary>
    ''' Separates the grid part first, then reads positions 1 to 23 of the field part, ignoring the
    ''' tag at index 0.
    ''' </summary>
    Public Sub breakString(ByRef param As String)

        Dim s() As String
        Dim bits() As String

        ' With no marker in param, s has a single element, and the later read of s(1) fails.
        s = Split(param, "\G#@", , 1)
        bits = Split(s(0), zdat.cSep, , 1)

        ' Missing positions leave their fields as they were.
        On Error Resume Next     'not nice but crashes hit with debugger when not lined up positions
        txtDSTartChainage = Val(bits(1))
        txtDEndChainage = Val(bits(2))
        ' Val returns a Double, which is converted into the Integer option field, so "1" gives 1.
        optSurface = Val(bits(3))
        cboCentreLineAlignment = Trim(bits(4))
        cboReferenceAlignment = Trim(bits(5))
        cboDesignLabel = Trim(bits(6))
        optAlignmentSelect = Val(bits(7))
        txtDOffsetAdjustment = Val(bits(8))
        optSlopeMethod = Val(bits(9))
        txtDConstantSlope = Val(bits(10))
        optSlope2 = Val(bits(11))
        cboPoint2Alignment = Trim(bits(12))
        txtDPoint2Offset = Val(bits(13))
        cboPoint2Label = Trim(bits(14))
        chkAddHeightadjustment = Trim(bits(15))
        txtDHeightadjustment = Val(bits(16))
        chkReverseSlopes = Trim(bits(17))
        optSlope1 = Val(bits(18))
        cboPoint1Alignment = Trim(bits(19))
        txtDPoint1Offset = Val(bits(20))
        cboPoint1Label = Trim(bits(21))
        chkActive = Trim(bits(22))
        maximumOffset = Trim(bits(23))

        On Error Resume Next
        ' Without a grid part, reading s(1) fails and the error is skipped, so gridData keeps its
        ' earlier value. Otherwise the grid text is trimmed, which the resheet class does not do.
        gridData = Trim(s(1))

    End Sub
    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        readCheckBox = If(chkBox.Checked, "1", "0")
    End Function
    ''' <summary>
    ''' Same rule as the other classes: only "1" checks the box.
    ''' </summary>
    Public Sub setCheckBox(chkBox As CheckBox, ByRef value As String)
        chkBox.Checked = If(value = "1", True, False)
    End Sub

End Class
''' <summary>
''' Resheet record: 14 fields after the "VCReSheet" tag, then \G#@ and the grid text. Like
''' clsVCReferenceLine, it does not declare IFormReader.
''' </summary>
Public Class clsVCResheet
    'txtDSTartChainage|30
    'txtDEndChainage|200
    'cboLeftSideAlignment|sadfsf-Plan4
    'cboRightSideAlignment|R1
    'txtDOverlayDepth|23.2
    'chkUseTable|1
    'chkFit|0
    'txtDCutFactor|23.2
    'txtDFillFactor|0
    'txtDMinVCLength|0
    'txtDSagK|12
    'txtDCrestK|2
    'txtDHeightAdjust|43
    'chkActive|1
    'gridval-0||R1|
    'gridval-1|Road|341|
    'gridval-2|Kerb|345|
    'gridval-3||347|
    'gridval-4||344|


    Public txtDSTartChainage As Double
    Public txtDEndChainage As Double
    Public cboLeftSideAlignment As String
    Public cboRightSideAlignment As String
    Public txtDOverlayDepth As Double
    Public chkUseTable As String
    Public chkFit As String
    Public txtDCutFactor As Double
    Public txtDFillFactor As Double
    Public txtDMinVCLength As Double
    Public txtDSagK As Double
    Public txtDCrestK As Double
    Public txtDHeightAdjust As Double
    Public chkActive As String
    Public gridData As String
    Public gridRead As clsFlexGridReader

    ''' <summary>
    ''' Each field is followed by zdat.cSep and numbers carry three decimals, so an overlay depth of
    ''' 23.2 is written as 23.200. The marker and gridData come last, unchanged.
    ''' </summary>
    Public Function makeARDString() As String
        Dim retString As String
        retString = "VCReSheet" & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDSTartChainage), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDEndChainage), "########.000")) & zdat.cSep
        retString = retString & cboLeftSideAlignment & zdat.cSep
        retString = retString & cboRightSideAlignment & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDOverlayDepth), "########.000")) & zdat.cSep
        retString = retString & chkUseTable & zdat.cSep
        retString = retString & chkFit & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDCutFactor), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDFillFactor), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDMinVCLength), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDSagK), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDCrestK), "########.000")) & zdat.cSep
        retString = retString & Trim(VB6.Format(Val(txtDHeightAdjust), "########.000")) & zdat.cSep
        retString = retString & chkActive & zdat.cSep
        retString = retString & "\G#@" & gridData

        makeARDString = retString

    End Function

    ''' <summary>
    ''' Reads positions 1 to 14 of the part before \G#@ and takes the text after the marker as
    ''' gridData without trimming.
    ''' </summary>
    Public Sub breakString(ByRef param As String)
        Dim s() As String
        Dim g() As String

        ' This Split runs before error trapping is turned on; everything after it runs with errors
        ' skipped.
        s = Split(param, "\G#@", , 1)

        On Error Resume Next  'not nice but crashes hit with debugger when not lined up positions
        g = Split(s(0), zdat.cSep, , 1)
        txtDSTartChainage = Val(g(1))
        txtDEndChainage = Val(g(2))
        cboLeftSideAlignment = Trim(g(3))
        cboRightSideAlignment = Trim(g(4))
        txtDOverlayDepth = Val(g(5))
        chkUseTable = Trim(g(6))
        chkFit = Trim(g(7))
        txtDCutFactor = Val(g(8))
        txtDFillFactor = Val(g(9))
        txtDMinVCLength = Val(g(10))
        txtDSagK = Val(g(11))
        txtDCrestK = Val(g(12))
        txtDHeightAdjust = Val(g(13))
        chkActive = Trim(g(14))

        ' If the record has no marker, s(1) does not exist; the error is skipped and gridData
        ' keeps its previous value.
        gridData = s(1)


    End Sub
    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        readCheckBox = If(chkBox.Checked, "1", "0")
    End Function
    ''' <summary>
    ''' Only "1" checks the box. breakString trims chkUseTable, chkFit and chkActive, so padded
    ''' values do not fail this test.
    ''' </summary>
    Public Sub SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
        chkBox.Checked = If(value = "1", True, False)
    End Sub


End Class
