' Holds the settings for adding pipes to a profile and converts them to and from one
' separator-delimited record whose field 0 is the tag "ProfileAddPipes". makeARDString writes the
' offsets, layers, flags, text size and styles in a fixed order, and breakString reads them back
' by the same indexes, so a change to one order must be mirrored in the other. Once the settings
' are loaded, makeLayers creates the pipe, line and text layers named in them. The checkbox
' helpers convert between a checkbox state and "1"/"0" text.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility

Public Class clsAddProfilePipes
    Implements IFormReader

    Public txtDMaximumOffsetLeft As Double
    Public txtDMaximumOffsetRight As Double
    Public cboPipeLayer As String
    Public cboCrossingOptions As String
    Public chkDiameter As String
    Public chkPlotInvert As String
    Public chkDescription As String
    Public txtTextSize As Double
    Public cboTextStyle As String
    Public cboTextLayer As String
    Public cboLineLayer As String
    '
    '--------------------------------------------------------------------------------
    Public Function makeARDString() As String Implements IFormReader.makeARDString
        '--------------------------------------------------------------------------------
        '    ProfileAddPipes,txtDMaximumOffsetLeft,txtDMaximumOffsetRight,cboPipeLayer,cboCrossingOptions,chkDiameter,chkPlotInvert,chkDescription,txtTextSize,cboTextStyle,cboTextLayer,cboLineLayer,
        Dim rString As String
        rString = "ProfileAddPipes" & zdat.cSep
        ' The invariant culture and the "########.000" pattern give a "." decimal and exactly
        ' three decimals, e.g. 2.5 becomes "2.500"; because # suppresses leading zeros, 0.25
        ' becomes ".250", which Val still reads back as 0.25.
        rString = rString & Trim(txtDMaximumOffsetLeft.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        rString = rString & Trim(txtDMaximumOffsetRight.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        rString = rString & cboPipeLayer & zdat.cSep
        rString = rString & cboCrossingOptions & zdat.cSep
        rString = rString & chkDiameter & zdat.cSep
        rString = rString & chkPlotInvert & zdat.cSep
        rString = rString & chkDescription & zdat.cSep
        ' Text size uses no fixed pattern, so it keeps its significant digits, again with an
        ' invariant "." decimal that Val reads back.
        rString = rString & txtTextSize.ToString(System.Globalization.CultureInfo.InvariantCulture) & zdat.cSep
        rString = rString & cboTextStyle & zdat.cSep
        rString = rString & cboTextLayer & zdat.cSep
        ' The record ends with a separator, so splitting it yields an empty element after field
        ' 11.
        rString = rString & cboLineLayer & zdat.cSep
        makeARDString = rString
    End Function
    '
    '--------------------------------------------------------------------------------
    Public Sub breakString(ByVal param As String) Implements IFormReader.breakString
        '--------------------------------------------------------------------------------
        Dim bits() As String
        bits = Split(param, zdat.cSep)
        ' With errors resumed, each index a short record lacks fails silently, and that setting
        ' keeps its earlier value instead of the whole load stopping.
        On Error Resume Next
        txtDMaximumOffsetLeft = Val(bits(1))
        txtDMaximumOffsetRight = Val(bits(2))
        cboPipeLayer = Trim(bits(3))
        cboCrossingOptions = Trim(bits(4))
        chkDiameter = Trim(bits(5))
        chkPlotInvert = Trim(bits(6))
        chkDescription = Trim(bits(7))
        txtTextSize = Val(bits(8))
        cboTextStyle = Trim(bits(9))
        ' A blank style falls back to the default font from zdat.myFonts. This includes a style
        ' that stayed blank because field 9 was missing.
        If cboTextStyle = "" Then cboTextStyle = zdat.myFonts.defaultFont()
        cboTextLayer = Trim(bits(10))
        cboLineLayer = Trim(bits(11))
        ' These fallbacks run after the pipe layer is read, so a record without separate text and
        ' line layers puts labels and lines on the pipe layer. Moving them earlier would copy a
        ' stale pipe layer name.
        If Trim(cboTextLayer) = "" Then cboTextLayer = cboPipeLayer
        If Trim(cboLineLayer) = "" Then cboLineLayer = cboPipeLayer
    End Sub
    '
    '--------------------------------------------------------------------------------
    Public Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String
        '--------------------------------------------------------------------------------
        If (chkBox.Checked = True) Then readCheckBox = "1" Else readCheckBox = "0"
    End Function
    '
    '--------------------------------------------------------------------------------
    Public Sub setCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox, ByRef value As String)
        '--------------------------------------------------------------------------------
        If value = "1" Then
            ' Only the exact text "1" checks the box; "0", blank or any other text clears it,
            ' which matches the "1"/"0" output of readCheckBox.
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

    '
    '--------------------------------------------------------------------------------
    Public Sub makeLayers()
        '--------------------------------------------------------------------------------
        layerMaker(cboPipeLayer)
        ' Each name is passed separately, so when the line and text layers fell back to the pipe
        ' layer, the same name goes through layerMaker more than once.
        layerMaker(cboLineLayer)
        layerMaker(cboTextLayer)
    End Sub
    '
    '--------------------------------------------------------------------------------
    Private Sub layerMaker(ByRef name As String)
        '--------------------------------------------------------------------------------
        Dim Lcolour As myColourRec
        Dim dxfName As String
        ' Blank names are skipped so no unnamed layer is requested.
        If Trim(name) = "" Then Exit Sub
        ' The lookup must come first: Lcolour and dxfName are handed to findlayer and then passed,
        ' with the name, 0 and True, to makeV5Layers.
        zdat.localProfileLayers.findlayer(name, Lcolour, dxfName)
        zdat.myLayers.makeV5Layers(name, Lcolour, dxfName, 0, True)
    End Sub

    '
    '--------------------------------------------------------------------------------
    Public Sub readFromForm(ByRef aForm As System.Windows.Forms.Form) Implements IFormReader.readFromForm
        '--------------------------------------------------------------------------------

    End Sub
    '
    '--------------------------------------------------------------------------------
    Public Sub writeToForm(ByRef aform As System.Windows.Forms.Form) Implements IFormReader.writeToForm
        '--------------------------------------------------------------------------------
    End Sub

End Class
