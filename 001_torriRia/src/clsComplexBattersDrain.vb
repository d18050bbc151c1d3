' Holds the settings of a batter drain item: extents, batter and bench sizes, leg limit, profile
' name, sign convention, the action when the drain does not fit, and a table of extra width and
' depth pairs. makeARDString writes these as one comma-separated record and breakString reads one
' back by field position, so the two must keep the same field order; printIt writes the same
' values as report lines. Option Compare Text makes string comparisons in this file
' case-insensitive.
Option Compare Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class clsComplexBattersDrain
    '#TitleString ITEM BatterDrain, "Structure reference in
    '#VariableString txtDMaximumExtraWidth Max Extra Width for Batter *, "AMANNOTE, AMANNOTE,"
    '#VariableString txtDBatterHeight Batter Height  , "Distance below bed"
    '#VariableString txtDBatterWidth Batter Width ,"AMANNOTE from top of bench to bed"
    '#VariableString txtDBenchHeight Bench Height  , "AMANNOTE, AMANNOTE,"
    '#VariableString txtDBenchWidth Bench Width ,"AMANNOTE horizontal length of bench including batter"
    '#VariableString txtDStartPointExtension Start Extension ,"AMANNOTE, AMANNOTE,"
    '#VariableString txtDEndPointExtension End Extension  , "AMANNOTE, AMANNOTE,"
    '#VariableString txtIMaximumLegs Maximum legs   ,"AMANNOTE, AMANNOTE,"
    '#VariableString cboProfile Profile to use  , "AMANNOTE, AMANNOTE,"
    '#VariableString signConvention Use sign convention for level above and below surface  ,"AMANNOTE, AMANNOTE,"
    '#VariableString cboDoesNotFit When drain will not fit in at width specified
    '#VariableString dWidth() Table of extra widths that can be used
    '#VariableString dDepth() Table of extra depths that can be used
    Public dWidth() As Double
    ''' <summary>
    ''' Paired with dWidth entry for entry; both are used from index 1, index 0 unused, and
    ''' breakString resizes them together.
    ''' </summary>
    Public dDepth() As Double
    Public txtDMaximumExtraWidth As Double
    Public txtDBatterHeight As Double
    Public txtDBatterWidth As Double
    Public txtDBenchHeight As Double
    Public txtDBenchWidth As Double
    Public txtDStartPointExtension As Double
    Public txtDEndPointExtension As Double
    Public txtIMaximumLegs As Integer
    Public cboProfile As String
    Public signConvention As Integer
    Public cboDoesNotFit As String
    ''' <summary>
    ''' Record order is: tag, seven dimensions, leg count, profile, sign convention, does-not-fit
    ''' text, table count, then width/depth pairs; every field, including the last, is followed by a
    ''' comma.
    ''' </summary>
    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        If useNumber = True Then
            makeARDString = ts(11).a & ","
        Else
            makeARDString = ts(11).t & ","
        End If
        ' Invariant culture always gives a point separator; the # digits drop a leading zero, so
        ' 1.5 becomes "1.500" and 0.25 becomes ".250", which Val still reads back as 0.25.
        makeARDString = makeARDString & Trim(txtDMaximumExtraWidth.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & ","
        makeARDString = makeARDString & Trim(txtDBatterHeight.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & ","
        makeARDString = makeARDString & Trim(txtDBatterWidth.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & ","
        makeARDString = makeARDString & Trim(txtDBenchHeight.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & ","
        makeARDString = makeARDString & Trim(txtDBenchWidth.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & ","
        makeARDString = makeARDString & Trim(txtDStartPointExtension.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & ","
        makeARDString = makeARDString & Trim(txtDEndPointExtension.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & ","
        ' Str puts a leading space before positive numbers, so Trim is needed to keep the field
        ' tight.
        makeARDString = makeARDString & Trim(Str(txtIMaximumLegs)) & ","
        makeARDString = makeARDString & cboProfile & ","
        makeARDString = makeARDString & Trim(Str(signConvention)) & ","
        makeARDString = makeARDString & Trim(cboDoesNotFit) & ","
        Dim i As Integer
        ' The count is written first so breakString knows how many pairs follow; with an empty
        ' table it writes 0 and no pairs.
        makeARDString = makeARDString & Trim(Str(UBound(dWidth))) & ","
        For i = 1 To UBound(dWidth)
            makeARDString = makeARDString & Trim(myUtility.fPbFormat(dWidth(i), 10, 3)) & ","
            makeARDString = makeARDString & Trim(myUtility.fPbFormat(dDepth(i), 10, 3)) & ","
        Next
    End Function
    ''' <summary>
    ''' Parses a record in makeARDString's layout; params(0) is the tag and is not read back. Text
    ''' fields must not contain commas, since fields are found by position.
    ''' </summary>
    Public Sub breakString(ByRef param As String)
        Dim params() As String
        Dim i As Integer, tn As Integer, ub As Integer
        params = Split(param, ",", , vbTextCompare)
        txtDMaximumExtraWidth = Val(params(1))
        txtDBatterHeight = Val(params(2))
        txtDBatterWidth = Val(params(3))
        txtDBenchHeight = Val(params(4))
        txtDBenchWidth = Val(params(5))
        txtDStartPointExtension = Val(params(6))
        txtDEndPointExtension = Val(params(7))
        txtIMaximumLegs = Val(params(8))
        cboProfile = Trim(params(9))
        signConvention = Val(params(10))
        cboDoesNotFit = Trim(params(11))
        ' From here on, errors are skipped; a record cut short inside the table leaves the
        ' affected entries at their earlier values or zero instead of throwing. The fields before
        ' this line still throw if missing.
        On Error Resume Next
        ub = Val(params(12))
        tn = 12
        ' Example: "...,2,1.000,0.500,1.500,0.750," gives ub 2, reads indices 13 to 16 into two
        ' pairs, and the empty element after the final comma is never read.
        ReDim Preserve dWidth(ub)
        ReDim Preserve dDepth(ub)
        For i = 1 To ub
            tn = tn + 1
            dWidth(i) = Val(params(tn))
            tn = tn + 1
            dDepth(i) = Val(params(tn))
        Next
    End Sub
    ''' <summary>
    ''' Check boxes are stored as "1" for checked and "0" otherwise.
    ''' </summary>
    Public Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String
        If chkBox.Checked = True Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If
    End Function
    ''' <summary>
    ''' Any value other than "1", including an empty string, clears the box.
    ''' </summary>
    Public Sub SetCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Zero-bound arrays make UBound 0, so the table loops in this class do nothing until entries
    ''' are added.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ReDim dWidth(0)
        ReDim dDepth(0)
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Appends report lines for every setting except signConvention, then prints the width/depth
    ''' table.
    ''' </summary>
    Public Sub printIt(ByRef fnum As List(Of String))
        Call printLine1(fnum, New String() {" "})
        Dim i As Integer
        Dim string0 As String
        string0 = GETTEXT(6854, "ITEM BatterDrain")
        Call printLine1(fnum, New String() {string0})
        Dim string1 As String
        string1 = GETTEXT(6855, "Max Extra Width ")
        Dim string2 As String
        string2 = "   "
        Call printLine1(fnum, New String() {string1, string2, myUtility.fPbFormat(txtDMaximumExtraWidth, 10, 3)})
        Dim string3 As String
        string3 = GETTEXT(6856, "Batter Height ")
        Dim string4 As String
        string4 = "   "
        Call printLine1(fnum, New String() {string3, string4, myUtility.fPbFormat(txtDBatterHeight, 10, 3)})
        Dim string5 As String
        string5 = GETTEXT(6857, "Batter Width ")
        Dim string6 As String
        string6 = "   "
        Call printLine1(fnum, New String() {string5, string6, myUtility.fPbFormat(txtDBatterWidth, 10, 3)})
        Dim string7 As String
        string7 = GETTEXT(6858, "Bench Height ")
        Dim string8 As String
        string8 = "   "
        Call printLine1(fnum, New String() {string7, string8, myUtility.fPbFormat(txtDBenchHeight, 10, 3)})
        Dim string9 As String
        string9 = GETTEXT(6859, "Bench Width ")
        Dim string10 As String
        string10 = "   "
        Call printLine1(fnum, New String() {string9, string10, myUtility.fPbFormat(txtDBenchWidth, 10, 3)})
        Dim string11 As String
        string11 = GETTEXT(6860, "Start Extension ")
        Dim string12 As String
        string12 = "   "
        Call printLine1(fnum, New String() {string11, string12, myUtility.fPbFormat(txtDStartPointExtension, 10, 3)})
        Dim string13 As String
        string13 = GETTEXT(3539, "End Extension")
        Dim string14 As String
        string14 = "   "
        Call printLine1(fnum, New String() {string13, string14, myUtility.fPbFormat(txtDEndPointExtension, 10, 3)})
        Dim string15 As String
        string15 = GETTEXT(6861, "Maximum legs")
        Dim string16 As String
        string16 = "   "
        Call printLine1(fnum, New String() {string15, string16, CStr(txtIMaximumLegs)})
        Dim string17 As String
        string17 = GETTEXT(6862, "Profile to use")
        Dim string18 As String
        string18 = "   "
        Call printLine1(fnum, New String() {string17, string18, cboProfile})
        Dim string19 As String
        string19 = GETTEXT(6863, "Does not fit, Show ")
        Call printLine1(fnum, New String() {string19 & cboDoesNotFit})
        Dim string20 As String
        string20 = GETTEXT(6864, "Drain Dimensions")
        Call printLine1(fnum, New String() {string20})
        Dim string21 As String
        string21 = GETTEXT(6865, "    Width     Depth")
        Call printLine1(fnum, New String() {string21})
        ' Each row joins the width and the depth formatted by fPbFormat with no separator, relying
        ' on that fixed-width format to keep the columns apart.
        For i = 1 To UBound(dWidth)
            Call printLine1(fnum, New String() {myUtility.fPbFormat(dWidth(i), 10, 3) & myUtility.fPbFormat(dDepth(i), 10, 3)})
        Next
    End Sub
End Class
