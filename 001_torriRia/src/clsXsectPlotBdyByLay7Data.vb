' Holds the settings for plotting section boundary items, including lists of codes, layers,
' alignments, offsets and text-stacking entries. Each list has three forms: a delimited string,
' with items ended by "|" and stacking entries by "\#@"; a list rebuilt from that string with
' blank pieces dropped; and column 0 of a DataGridView, with columns 0 and 1 used for stacking.
' The last* functions join a list or the surface names with the chainage range, maximum offset and
' point-range option into one string. Settings that differ in any of those parts therefore give
' different strings.
Option Compare Text

Imports System.Windows.Forms

Public Class clsXsectPlotBdyByLay7Data
    Public cboSelectLayer As String
    Public txtDMaximumOffset As Double
    Public optPointRange As Integer
    Public cboMainSurface As String
    Public cboAlternateSurface As String
    Public txtDDistAbove As Double
    Public txtDDistBelow As Double
    Public cboLineLayer As String
    Public txtText As String
    Public txtDHeight As Double
    Public cboTextFont As String
    Public cboTextLayer As String
    Public txtDTextAngle As Double
    Public txtDXOffsetforText As Double
    Public txtDYOffsetForText As Double
    Public chkAttachSymbol As String
    Public cboSymbolName As String
    Public cboSymbolLayer As String
    Public txtDSymbolXOffset As Double
    Public txtDSymbolYOffset As Double
    Public chkAddText As String
    Public chkAddOffset As String
    Public chkAddLevel As String
    Public txtSOffsetPrefix As String
    Public txtSLevelPrefix As String
    Public cboDecimalsOffset As String
    Public cboDecimalsLevel As String
    Public cboTextVertical As String
    Public cboTextHorizontal As String
    Public txtIDrawingID As Integer
    Public txtsfillsuffix As String
    Public txtsfillprefix As String
    Public txtscutsuffix As String
    Public txtscutprefix As String
    Public txtdHeightDiffAdjustment As String
    Public cboFillSign As String
    Public cboCutSign As String
    Public cboHeightDiffSecond As String
    Public cboHtDiffFirst As String
    Public cboHDiffDecimals As String
    Public chkscalex As String
    Public chkscaley As String
    Public txtsdescription As String
    Public txtdStartChain As Double
    Public txtdEndChain As Double

    Public codes As New List(Of String)
    Public layers As New List(Of String)
    Public alignments As New List(Of String)
    Public offsets As New List(Of Double)
    Public stacking As New List(Of clsPlotTextItems)

    Public Function lastsurfaces() As String
        Return cboMainSurface & cboAlternateSurface
    End Function

    Public Function lastLayer() As String
        ' Values are joined with no separator and numbers use current-culture text, so layer "L"
        ' with chainages 100 and 250, offset 20 and option 1 gives "L100250201".
        Return cboSelectLayer & txtdStartChain & txtdEndChain & txtDMaximumOffset & optPointRange
    End Function
    Public Function lastcodestring() As String
        Return codestring() & txtdStartChain & txtdEndChain & txtDMaximumOffset & optPointRange
    End Function
    Public Function lastoffsetstring() As String
        Return offsetstring() & txtdStartChain & txtdEndChain & txtDMaximumOffset & optPointRange
    End Function

    Public Function codestring() As String
        Return makeStrList(codes)
    End Function
    Public Function layerstring() As String
        Return makeStrList(layers)
    End Function
    Public Function alignstring() As String
        Return makeStrList(alignments)
    End Function
    Public Function offsetstring() As String
        Dim s As String
        ' s starts as Nothing, so an empty list returns Nothing, which VB string comparison treats
        ' as equal to "". Each Double is converted with current culture, and breakOffsets uses
        ' CDbl, so [1.5, -2] gives "1.5|-2|" and reads back on the same culture.
        For Each [of] In offsets
            s = s & [of] & "|"
        Next
        Return s
    End Function
    Public Function stackingstring() As String
        Dim s As String = ""
        For Each st In stacking
            ' Each entry's text is followed by "\#@", the separator breakStack splits on.
            s = s & st.makeString & "\#@"
        Next
        Return s
    End Function

    ''' <summary>
    ''' Every item is followed by "|", including the last, so ["A","B"] gives "A|B|"; listfromstr
    ''' drops the empty final piece when reading back.
    ''' </summary>
    Private Function makeStrList(a As List(Of String))
        Dim s As String
        For Each item In a
            s = s & item & "|"
        Next
        Return s
    End Function

    Public Sub breakCodes(param As String)
        codes = listfromstr(param)
    End Sub
    Public Sub breakAlign(param As String)
        alignments = listfromstr(param)
    End Sub
    Public Sub breakLayers(param As String)
        layers = listfromstr(param)
    End Sub
   
    Public Sub breakOffsets(param As String)
        offsets = New List(Of Double)
        Dim b() As String = Split(param, "|")
        For Each c In b
            If Trim(c) <> "" Then
                ' CDbl, unlike Val, raises an error on non-numeric text; whitespace-only pieces
                ' are skipped before it is called.
                offsets.Add(CDbl(c))
            End If
        Next
    End Sub
    Public Sub breakStack(param As String)
        Dim sitem As clsPlotTextItems
        stacking = New List(Of clsPlotTextItems)
        Dim b() As String = Split(param, "\#@")
        For Each c In b
            If Trim(c) <> "" Then
                sitem = New clsPlotTextItems
                sitem.breakString(c)
                stacking.Add(sitem)
            End If
        Next
    End Sub

    Private Function listfromstr(param As String) As List(Of String)
        Dim a As New List(Of String)
        Dim b() As String = Split(param, "|")
        For Each c In b
            ' Pieces that are blank after trimming are skipped, but the pieces that are kept are
            ' stored untrimmed.
            If Trim(c) <> "" Then a.Add(c)
        Next
        Return a
    End Function
   

    Public Sub readstack(flex As DataGridView)
        Dim item As clsPlotTextItems
        stacking = New List(Of clsPlotTextItems)
        For Each r As DataGridViewRow In flex.Rows
            If Trim(r.Cells(0).Value) <> "" Then
                If Trim(r.Cells(1).Value) <> "" Then
                    item = New clsPlotTextItems
                    item.lineNo = Val(r.Cells(0).Value)
                    item.itemName = r.Cells(1).Value
                    stacking.Add(item)
                End If
            End If
        Next
    End Sub
    Public Sub readcodes(flex As DataGridView)
        codes = readcolumn(flex)
    End Sub
    Public Sub readalignments(flex As DataGridView)
        alignments = readcolumn(flex)
    End Sub

    Public Sub readlayers(flex As DataGridView)
        layers = readcolumn(flex)
    End Sub
    Public Sub readoffsets(flex As DataGridView)
        offsets = readdoubles(flex)
    End Sub
    Public Sub writecodes(flex As DataGridView)
        writeToFlexString(flex, codes)
    End Sub

    Public Sub writeAlignments(flex As DataGridView)
        writeToFlexString(flex, alignments)
    End Sub

    Public Sub writelayers(flex As DataGridView)
        writeToFlexString(flex, layers)
    End Sub

    Public Sub writeoffsets(flex As DataGridView)
        writeToFlexDouble(flex, offsets)
    End Sub

    Public Sub writestack(flex As DataGridView)
        ' rown starts at -1 so that the first entry goes to row 0; addrowtoflexIfNeeded is called
        ' with each index before that row is written.
        Dim rown As Integer = -1
        For Each st In stacking
            rown = rown + 1
            addrowtoflexIfNeeded(rown, flex)
            flex.Rows(rown).Cells(0).Value = st.lineNo.ToString
            flex.Rows(rown).Cells(1).Value = st.itemName
        Next
    End Sub

    Private Function readcolumn(flex As DataGridView) As List(Of String)
       
        Dim code As String
        Dim outstring As New List(Of String)
        ' Every row is scanned, and Trim turns a Nothing cell value into "", so empty cells are
        ' skipped and the result holds only trimmed text.
        For i = 0 To flex.Rows.Count - 1
            code = flex.Rows(i).Cells(0).Value
            code = Trim(code)
            If Trim(code) <> "" Then outstring.Add(Trim(code))
        Next
        Return outstring
    End Function
    Private Function readdoubles(flex As DataGridView) As List(Of Double)
        Dim code As String
        Dim outstring As New List(Of Double)
        For i = 0 To flex.Rows.Count - 1
            code = flex.Rows(i).Cells(0).Value
            code = Trim(code)
            ' Val reads the leading number, so a cell of "12.5m" gives 12.5 and text with no
            ' leading number gives 0.
            If Trim(code) <> "" Then outstring.Add(Val((code)))
        Next
        Return outstring
    End Function

    Private Sub writeToFlexString(flex As DataGridView, alist As List(Of String))
        Dim rown As Integer = -1
        ' Only rows 0 to the list count minus one are written; any rows beyond that keep their
        ' current values.
        For Each item In alist
            rown = rown + 1
            addrowtoflexIfNeeded(rown, flex)
            flex.Rows(rown).Cells(0).Value = item
        Next
    End Sub
    Private Sub writeToFlexDouble(flex As DataGridView, alist As List(Of Double))
        Dim rown As Integer = -1
        ' Declaring item As String converts each Double to text before it is passed to fPbFormat
        ' with 12 and 3.
        For Each item As String In alist
            rown = rown + 1
            addrowtoflexIfNeeded(rown, flex)
            flex.Rows(rown).Cells(0).Value = Trim(myUtility.fPbFormat(item, 12, 3))
        Next
    End Sub

End Class
