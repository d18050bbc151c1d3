' Keeps the settings for labelling an intersection: four text items, each with a prefix, suffix,
' new-line flag and decimals, plus line lengths above and below, offsets, angle, text style, size,
' layers and justification. makeARDString writes every field, in a fixed order, into one
' zdat.cSep-separated record headed "addIntersection", and breakString reads them back by the same
' positions, so the two must change together. createPlottingStrings uses returnString to turn the
' four items into text lines for a given side road name, chainages and level. makeLayers creates
' the text and line layers before anything is drawn on them.
Option Compare Text
Option Strict Off
Option Explicit On
Imports BrxMgd
Imports Microsoft.VisualBasic.Compatibility
Public Class clsAddIntersection
    Implements IformReader
    Public cboItem1 As String
    Public cboItem2 As String
    Public cboItem3 As String
    Public cboItem4 As String
    ''' <summary>
    ''' Check-box values are kept as "1" or "0", as readCheckBox produces them; only "1" starts a
    ''' new line in createPlottingStrings.
    ''' </summary>
    Public chkNewLine1 As String
    Public chkNewLine2 As String
    Public chkNewLine3 As String
    Public chkNewLine4 As String
    Public txtsPrefix1 As String
    Public txtSPrefix2 As String
    Public txtSPrefix3 As String
    Public txtSPrefix4 As String
    Public txtSSuffix1 As String
    Public txtSSuffix2 As String
    Public txtSSuffix3 As String
    Public txtSSuffix4 As String
    ''' <summary>
    ''' Decimal counts are kept as text; returnString turns them into 1 to 3 and uses 3 for anything
    ''' else.
    ''' </summary>
    Public cboDecimals1 As String
    Public cboDecimals2 As String
    Public cboDecimals3 As String
    Public cboDecimals4 As String
    Public txtDLineLengthAbove As Double
    Public txtDLineLengthBelow As Double
    Public cboLineLayer As String
    Public txtDXoffset As Double
    Public txtDYoffset As Double
    Public txtDAngle As Double
    Public cboTextStyle As String
    Public cboTextLayer As String
    Public txtDTextSize As Double
    Public cboTextHorizontal As String
    Public cboTextVertical As String

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Field 0 is the tag and fields 1 to 31 follow in declaration order. Every field, the last
    ''' included, is followed by a separator, so splitting the result gives 33 parts with an empty
    ''' last one.
    ''' </summary>
    Public Function makeARDString() As String Implements IFormReader.makeARDString
        ' intersection

        Dim s As String
        s = "addIntersection" & zdat.cSep
        s = s & cboItem1 & zdat.cSep
        s = s & cboItem2 & zdat.cSep
        s = s & cboItem3 & zdat.cSep
        s = s & cboItem4 & zdat.cSep
        s = s & chkNewLine1 & zdat.cSep
        s = s & chkNewLine2 & zdat.cSep
        s = s & chkNewLine3 & zdat.cSep
        s = s & chkNewLine4 & zdat.cSep
        s = s & txtsPrefix1 & zdat.cSep
        s = s & txtSPrefix2 & zdat.cSep
        s = s & txtSPrefix3 & zdat.cSep
        s = s & txtSPrefix4 & zdat.cSep
        s = s & txtSSuffix1 & zdat.cSep
        s = s & txtSSuffix2 & zdat.cSep
        s = s & txtSSuffix3 & zdat.cSep
        s = s & txtSSuffix4 & zdat.cSep
        s = s & cboDecimals1 & zdat.cSep
        s = s & cboDecimals2 & zdat.cSep
        s = s & cboDecimals3 & zdat.cSep
        s = s & cboDecimals4 & zdat.cSep
        ' The invariant culture keeps a period as the decimal mark, which is what Val expects on
        ' reading. The # placeholders drop the leading zero: 2.5 gives "2.500" and 0 gives ".000",
        ' and Val(".000") reads back as 0.
        s = s & Trim(txtDLineLengthAbove.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        s = s & Trim(txtDLineLengthBelow.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        s = s & cboLineLayer & zdat.cSep
        s = s & Trim(txtDXoffset.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        s = s & Trim(txtDYoffset.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        s = s & Trim(txtDAngle.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        s = s & cboTextStyle & zdat.cSep
        s = s & cboTextLayer & zdat.cSep
        s = s & Trim(txtDTextSize.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        s = s & cboTextHorizontal & zdat.cSep
        s = s & cboTextVertical & zdat.cSep
        makeARDString = s

    End Function
    ''' <summary>
    ''' Part 0, the tag, is skipped. Because errors are ignored, a record that is too short stops
    ''' raising at the first missing index, and every field from there on keeps its old value. Text
    ''' fields are trimmed, and numbers go through Val, which reads a period decimal in any culture.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IFormReader.breakString
        On Error Resume Next
        Dim s() As String

        s = Split(param, zdat.cSep)
        cboItem1 = Trim(s(1)) 'intersection
        cboItem2 = Trim(s(2))
        cboItem3 = Trim(s(3))
        cboItem4 = Trim(s(4))
        chkNewLine1 = Trim(s(5))
        chkNewLine2 = Trim(s(6))
        chkNewLine3 = Trim(s(7))
        chkNewLine4 = Trim(s(8))
        txtsPrefix1 = Trim(s(9))
        txtSPrefix2 = Trim(s(10))
        txtSPrefix3 = Trim(s(11))
        txtSPrefix4 = Trim(s(12))
        txtSSuffix1 = Trim(s(13))
        txtSSuffix2 = Trim(s(14))
        txtSSuffix3 = Trim(s(15))
        txtSSuffix4 = Trim(s(16))
        cboDecimals1 = Trim(s(17))
        cboDecimals2 = Trim(s(18))
        cboDecimals3 = Trim(s(19))
        cboDecimals4 = Trim(s(20))
        txtDLineLengthAbove = Val(s(21))
        txtDLineLengthBelow = Val(s(22))
        cboLineLayer = Trim(s(23))
        txtDXoffset = Val(s(24))
        txtDYoffset = Val(s(25))
        txtDAngle = Val(s(26))
        cboTextStyle = Trim(s(27))
        cboTextLayer = Trim(s(28))
        txtDTextSize = Val(s(29))
        cboTextHorizontal = Trim(s(30))
        cboTextVertical = Trim(s(31))
    End Sub
    Public Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String
        If chkBox.Checked Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If
    End Function
    Public Sub SetCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Fills data from index 1 upward and leaves data(0) unused. Item 1 always opens a line. Items
    ''' 2 to 4 are joined to the current line with a space unless their new-line flag is set or no
    ''' line exists yet. Example: item 1 is the side road name with prefix "Rd_", item 2 is a
    ''' chainage without a new line, and item 3 is an elevation with a new line; the result is
    ''' data(1) = "Rd NAME 12.345" and data(2) holding the level.
    ''' </summary>
    Public Sub createPlottingStrings(ByRef sideName As String, _
                            ByRef sideChain As Double, _
                            ByRef mainChain As Double, _
                            ByRef level As Double, _
                            ByRef data() As String)
        Dim s As String
        s = ""
        ReDim data(0)

        Dim I As Integer
        Dim tNL As Boolean
        I = 0
        ' tNL is overwritten by every returnString call, so each test reads the flag of the item
        ' just formatted.
        If returnString(cboItem1, txtsPrefix1, txtSSuffix1, chkNewLine1, cboDecimals1, sideName, sideChain, mainChain, level, s, tNL) Then
            I = I + 1
            ReDim Preserve data(I)
            data(I) = s
        End If
        If returnString(cboItem2, txtSPrefix2, txtSSuffix2, chkNewLine2, cboDecimals2, sideName, sideChain, mainChain, level, s, tNL) Then
            If Not tNL AndAlso I > 0 Then
                data(I) = data(I) & " " & s
            Else
                I = I + 1
                ReDim Preserve data(I)
                data(I) = s
            End If
        End If
        If returnString(cboItem3, txtSPrefix3, txtSSuffix3, chkNewLine3, cboDecimals3, sideName, sideChain, mainChain, level, s, tNL) Then
            If Not tNL AndAlso I > 0 Then
                data(I) = data(I) & " " & s
            Else
                I = I + 1
                ReDim Preserve data(I)
                data(I) = s
            End If
        End If
        If returnString(cboItem4, txtSPrefix4, txtSSuffix4, chkNewLine4, cboDecimals4, sideName, sideChain, mainChain, level, s, tNL) Then
            If Not tNL AndAlso I > 0 Then
                data(I) = data(I) & " " & s
            Else
                I = I + 1
                ReDim Preserve data(I)
                data(I) = s
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns False only when the item name matches none of the four cases, such as a blank combo;
    ''' the item then adds nothing. A side road name that is not found still returns True with an
    ''' empty string, so the caller may add an empty line or a trailing space.
    ''' </summary>
    Private Function returnString(ByRef cboItem As String, _
                                ByRef txtSPrefix As String, _
                                ByRef txtSSuffix As String, _
                                ByRef chkNewLine As String, _
                                ByRef cboDecimals As String, _
                                ByRef sideName As String, _
                                ByRef sideChain As Double, _
                                ByRef mainChain As Double, _
                                ByRef level As Double, _
                                ByRef newString As String, _
                                ByRef newLine As Boolean) As Boolean

        If chkNewLine = "1" Then
            newLine = True
        Else
            newLine = False
        End If
        returnString = True
        newString = ""
        Dim Decimals, listPos As Integer
        ' Under Option Compare Text these case labels match regardless of letter case.
        Select Case cboItem

            Case "Side road name"
                listPos = myalign.findAlignment(sideName)
                ' When the lookup gives a position of zero or less, no name text is produced.
                If listPos <= 0 Then
                    ' do not plot
                    newString = ""
                Else
                    ' Underscores in the prefix and suffix become spaces. breakString trims every
                    ' stored value, so spaces at the ends would be lost, but underscores survive.
                    newString = Replace(txtSPrefix, "_", " ") _
                            & sideName & Replace(txtSSuffix, "_", " ")

                End If
            Case "Side road chainage"
                On Error Resume Next
                ' Val of the stored text: "2" gives 2 decimals, while "", "0" or "5" fall outside
                ' 1 to 3 and become 3.
                Decimals = Val(cboDecimals)
                If Decimals < 1 Or Decimals > 3 Then Decimals = 3
                newString = Replace(txtSPrefix, "_", " ") _
                            & Trim(myUtility.fPbFormat(sideChain, 10, Decimals)) _
                            & Replace(txtSSuffix, "_", " ")
            Case "Main road chainage"
                On Error Resume Next
                Decimals = Val(cboDecimals)
                If Decimals < 1 Or Decimals > 3 Then Decimals = 3
                newString = Replace(txtSPrefix, "_", " ") _
                            & Trim(myUtility.fPbFormat(mainChain, 10, Decimals)) _
                            & Replace(txtSSuffix, "_", " ")
            Case "Elevation"
                On Error Resume Next
                Decimals = Val(cboDecimals)
                If Decimals < 1 Or Decimals > 3 Then Decimals = 3
                newString = Replace(txtSPrefix, "_", " ") _
                            & Trim(myUtility.fPbFormat(level, 10, Decimals)) _
                            & Replace(txtSSuffix, "_", " ")
            Case Else
                returnString = False
        End Select

    End Function
    ''' <summary>
    ''' The text layer is created first, then the line layer; blank names are skipped in layerMaker.
    ''' </summary>
    Public Sub makeLayers()
        layerMaker(cboTextLayer)
        layerMaker(cboLineLayer)

    End Sub
    ''' <summary>
    ''' Looks up the colour record and code for the name in zdat.localProfileLayers, then passes
    ''' them to makeV5Layers to create the layer.
    ''' </summary>
    Private Sub layerMaker(ByRef Name As String)
        If Trim(Name) = "" Then Exit Sub

        Dim aRec As myColourRec, code As String
        zdat.localProfileLayers.findlayer(Name, aRec, code)
        zdat.myLayers.makeV5Layers(Name, aRec, code, 0, True)
    End Sub


    Public Sub readFromForm(ByRef aForm As System.Windows.Forms.Form) Implements IformReader.readFromForm

    End Sub

    Public Sub writeToForm(ByRef aform As System.Windows.Forms.Form) Implements IformReader.writeToForm

    End Sub
End Class
