' Sets up the profile levels options form: on load it fills every combo box and grid column with
' choices (layers, fonts, arrow blocks, surfaces, alignments, code names, roads and fixed item
' lists), then fills the form's fields and takes all tab pages off the tab control. The order in
' Load matters: the choice lists are built first, then writeToForm runs, then setUpTabs, and only
' then is formLoading cleared and displayButtons called. Option Compare Text makes string
' comparisons case-insensitive, so the Select Case tests on plotType and zdat.plotFormatProfiles
' also match "drive" or "us".
Option Compare Text

Partial Public Class frmProfLevels
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In Load, column 3 of this grid and of flexHighLow and flexAlignStartEnd gets the fixed list
    ''' "0|1|2|3" and column 4 gets the layer list. setUpGridText fills column 0.
    ''' </summary>
    Friend WithEvents flexVCTangents As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewComboBoxColumn10 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn11 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn12 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn5 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn6 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents flexHighLow As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewComboBoxColumn13 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn14 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn15 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn7 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn8 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TabPage12 As System.Windows.Forms.TabPage
    Friend WithEvents flexAlignStartEnd As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewComboBoxColumn16 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn17 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn18 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn9 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn10 As System.Windows.Forms.DataGridViewCheckBoxColumn

    Public passedInClass As clsfrmProfLevels
    ''' <summary>
    ''' Must be assigned before Load, which calls UBound on it. Load overwrites element 0 with a
    ''' single space, so the caller's array is changed.
    ''' </summary>
    Public codeNameList() As String
    ''' <summary>
    ''' If it is "Drive", cboProfileType gets two entries; any other value gives all twelve.
    ''' </summary>
    Public plotType As String
    ''' <summary>
    ''' Must be assigned before Load when plotType is not "Drive". Every element, including index 0,
    ''' is added after "(Current Road)".
    ''' </summary>
    Public roadList() As String
    ''' <summary>
    ''' Filled by setUpTabs from slot 1; displayTabs adds pages back from it.
    ''' </summary>
    Dim TABsSuck() As TabPage

    ''' <summary>
    ''' Each caption is looked up by a numeric index in zdat.variableItems, with the English text
    ''' passed as the second argument. evaluateForm runs only after all these captions are assigned.
    ''' </summary>
    Sub setupcaptions()
        GroupBox6.Text = zdat.variableItems.returnString(9, "Chainages")
        chkCrestChainages.Text = zdat.variableItems.returnString(74, "Include Crest Chainages")
        chkSagChainages.Text = zdat.variableItems.returnString(75, "Include Sag Chainages")
        chkStartEndChainages.Text = zdat.variableItems.returnString(76, "Include Start/End Chainages")
        chkIPChainages.Text = zdat.variableItems.returnString(77, "Include IP Chainages")
        Label26.Text = zdat.variableItems.returnString(78, "End Ch:")
        Label25.Text = zdat.variableItems.returnString(79, "Start Ch:")
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>
    ''' Every choice list is filled before writeToForm, so stored settings are written into combos
    ''' and grid columns that already hold their items.
    ''' </summary>
    Private Sub frmProfLevels_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        setupcaptions()
        ' A new clsSymbolsSelect replaces zdat.symbolList on every load, before the four arrow
        ' combos are filled from it.
        zdat.symbolList = New clsSymbolsSelect
        zdat.myFonts.fontsAddToCombo(cboHeadingStyle)
        zdat.myFonts.fontsAddToCombo(cboVCTextStyleMidBands)
        zdat.myFonts.fontsAddToCombo(cboTextStyle)

        ' lyrList gets its value only from getLayerlistComboARDColours. The same list is then
        ' reused for every layer combo and for column 4 of each grid.
        Dim lyrList As List(Of String)
        getLayerlistComboARDColours(lyrList)
        cboHeadingLayer.Items.AddRange(lyrList.ToArray)
        cboLinesLayer.Items.AddRange(lyrList.ToArray)
        cboTextLayer.Items.AddRange(lyrList.ToArray)
        cboVCTextLayerDefault.Items.AddRange(lyrList.ToArray)
        cboGradeLineLayer.Items.AddRange(lyrList.ToArray)
        cboLengthLineLayer.Items.AddRange(lyrList.ToArray)
        cboNormalArrowLayer.Items.AddRange(lyrList.ToArray)
        cboContinuationArrowLayer.Items.AddRange(lyrList.ToArray)

        zdat.symbolList.fillComboArrow(cboNormalArrow)
        zdat.symbolList.fillComboArrow(cboContinuationArrow)
        zdat.symbolList.fillComboArrow(cboUSCOntArrowBlock)
        zdat.symbolList.fillComboArrow(cboUSNormalArrowBlock)

        cboUSContLayer.Items.AddRange(lyrList.ToArray)
        cboUSNormalLayer.Items.AddRange(lyrList.ToArray)

        zdat.mysurface.fillComboBox(cboExistingSUrface, False)

        myalign.fillComboList(cboOffsetAlignment, True)

        ' "(Current Road)" is always the first road choice, and it is the only one when plotType
        ' is "Drive".
        cboRoadToUse.Items.Add("(Current Road)")
        ' Nothing is added unless the array has at least two elements. For example
        ' {"X","EDGE","KERB"} becomes the items " ", "EDGE", "KERB", so the first choice is a
        ' blank entry.
        If UBound(codeNameList) >= 1 Then
            codeNameList(0) = " "
            cboOffsetCode.Items.AddRange(codeNameList)
        End If

        ' colComboList takes either a pipe-separated string or a List(Of String). Here "0|1|2|3"
        ' gives four fixed choices.
        colComboList(FlexSimpleVC.Columns(3), "0|1|2|3")
        colComboList(FlexSimpleVC.Columns(4), lyrList)

        colComboList(flexvcstartend.Columns(3), "0|1|2|3")
        colComboList(flexvcstartend.Columns(4), lyrList)

        colComboList(flexVCTangents.Columns(3), "0|1|2|3")
        colComboList(flexVCTangents.Columns(4), lyrList)

        colComboList(flexHighLow.Columns(3), "0|1|2|3")
        colComboList(flexHighLow.Columns(4), lyrList)

        colComboList(flexAlignStartEnd.Columns(3), "0|1|2|3")
        colComboList(flexAlignStartEnd.Columns(4), lyrList)

        ' The grades and length grids are set up like the other grids, and they also get fonts in
        ' column 5.
        colComboList(flexGradesText.Columns(3), "0|1|2|3")
        colComboList(flexLengthText.Columns(3), "0|1|2|3")

        colComboList(flexGradesText.Columns(4), lyrList)
        colComboList(flexLengthText.Columns(4), lyrList)

        zdat.myFonts.fontsAddToCombo(flexGradesText.Columns(5))
        zdat.myFonts.fontsAddToCombo(flexLengthText.Columns(5))

        ' Cleared so that the list holds only the profile types for the current plotType.
        cboProfileType.Items.Clear()

        Select Case plotType
            Case "Drive"
                cboProfileType.Items.Add("Design VC")
                cboProfileType.Items.Add("Existing C.L.")
            Case Else
                cboProfileType.Items.Add("Design VC")
                cboProfileType.Items.Add("Design Code")
                cboProfileType.Items.Add("Design Offset")
                cboProfileType.Items.Add("Design Offset Alignment")
                cboProfileType.Items.Add("Existing C.L.")
                cboProfileType.Items.Add("Existing Code")
                cboProfileType.Items.Add("Existing Offset")
                cboProfileType.Items.Add("Existing Alignment")
                cboProfileType.Items.Add("Surface at C.L.")
                cboProfileType.Items.Add("Surface at Code")
                cboProfileType.Items.Add("Surface at Offset")
                cboProfileType.Items.Add("Surface at Alignment")
                If UBound(roadList) >= 1 Then cboRoadToUse.Items.AddRange(roadList)
        End Select

        ' Column 0 of each grid gets its item list here, before writeToForm fills the rows.
        setUpDIsplayMethods()
        setUpGridText()

        writeToForm()
        setUpTabs()

        ' Cleared only after writeToForm and setUpTabs, so any code that checks formLoading treats
        ' those steps as still part of loading.
        formLoading = False
        displayButtons()
    End Sub

    ''' <summary>
    ''' Both display-method combos get the same five entries in the same order, so a given index
    ''' means the same method in each.
    ''' </summary>
    Sub setUpDIsplayMethods()

        Dim strList As New List(Of String)
        strList.Add("Above/Below")
        strList.Add("Stack Above")
        strList.Add("Stack Below")
        strList.Add("Side by Side Above")
        strList.Add("Side by Side Below")

        cboDisplayMethodLength.Items.AddRange(strList.ToArray)
        cboGradeDisplayMethod.Items.AddRange(strList.ToArray)

        strList = New List(Of String)
        strList.Add("Grade %")
        strList.Add("Grade 1:")
        ' The trailing empty item gives column 0 of the grades grid a blank choice; the length
        ' grid gets one the same way.
        strList.Add("")
        colComboList(flexGradesText.Columns(0), strList)

        strList = New List(Of String)
        strList.Add("Length")
        strList.Add("Radius")
        strList.Add("")
        colComboList(flexLengthText.Columns(0), strList)

    End Sub

    ''' <summary>
    ''' Builds the column 0 lists for the five label grids. When zdat.plotFormatProfiles is "US",
    ''' station/elevation wording replaces chainage/level wording.
    ''' </summary>
    Sub setUpGridText()
        Dim strList As New List(Of String)
        strList.Add("Tang: Grades")
        strList.Add("Tang: Line to IP")
        strList.Add("")
        colComboList(flexVCTangents.Columns(0), strList)

        strList = New List(Of String)
        strList.Add("IP: VC Length")
        strList.Add("IP: Draw Line")
        ' In every block the US and non-US branches add the same number of items, so each item
        ' keeps its position whichever format is used. For example FlexSimpleVC gets 18 items
        ' either way: 10 IP items, 7 radius/K/grade/secant items and the blank.
        Select Case zdat.plotFormatProfiles
            Case "US"
                strList.Add("IP: VC IP Sta")
            Case Else
                strList.Add("IP: VC IP Ch")
        End Select
        Select Case zdat.plotFormatProfiles
            Case "US"
                strList.Add("IP: VC IP Elev")
            Case Else
                strList.Add("IP: VC IP Level")
        End Select
        Select Case zdat.plotFormatProfiles
            Case "US"
                strList.Add("IP: VC Start Sta")
                strList.Add("IP: VC End Sta")
            Case Else
                strList.Add("IP: VC Start Ch")
                strList.Add("IP: VC End Ch")
        End Select
        Select Case zdat.plotFormatProfiles
            Case "US"
                strList.Add("IP: VC Sag Sta")
                strList.Add("IP: VC Sag Elev")
            Case Else
                strList.Add("IP: VC Sag Ch")
                strList.Add("IP: VC Sag Level")
        End Select
        Select Case zdat.plotFormatProfiles
            Case "US"
                strList.Add("IP: VC Crest Sta")
                strList.Add("IP: VC Crest Elev")
            Case Else
                strList.Add("IP: VC Crest Ch")
                strList.Add("IP: VC Crest Level")
        End Select
        strList.Add("IP: VC Radius")
        strList.Add("IP: VC K")
        strList.Add("IP: Grade In%")
        strList.Add("IP: Grade Out%")
        strList.Add("IP: Grade Change")
        strList.Add("IP: Secant Ht")
        strList.Add("IP: Secant Length")
        strList.Add("")
        colComboList(FlexSimpleVC.Columns(0), strList)

        strList = New List(Of String)
        Select Case zdat.plotFormatProfiles
            Case "US"
                strList.Add("VC: Start Sta")
                strList.Add("VC: Start Elev")
            Case Else
                strList.Add("VC: Start Ch")
                strList.Add("VC: Start Level")
        End Select
        ' The start line and end line items have no format-specific wording, so they sit between
        ' the two format blocks.
        strList.Add("VC: Start Line")
        Select Case zdat.plotFormatProfiles
            Case "US"
                strList.Add("VC: End Sta")
                strList.Add("VC: End Elev")
            Case Else
                strList.Add("VC: End Ch")
                strList.Add("VC: End Level")
        End Select
        strList.Add("VC: End Line")
        strList.Add("")
        colComboList(flexvcstartend.Columns(0), strList)

        strList = New List(Of String)
        Select Case zdat.plotFormatProfiles
            Case "US"
                strList.Add("ALIGN: Start Sta")
                strList.Add("ALIGN: Start Elev")
            Case Else
                strList.Add("ALIGN: Start Ch")
                strList.Add("ALIGN: Start Level")
        End Select
        strList.Add("ALIGN: Start Line")
        Select Case zdat.plotFormatProfiles
            Case "US"
                strList.Add("ALIGN: End Sta")
                strList.Add("ALIGN: End Elev")
            Case Else
                strList.Add("ALIGN: End Ch")
                strList.Add("ALIGN: End Level")
        End Select
        strList.Add("ALIGN: End Line")
        strList.Add("")
        colComboList(flexAlignStartEnd.Columns(0), strList)

        ' Only the first two HILO labels change with the format; "HILO: Line" appears in both
        ' branches, so the list has six items either way.
        strList = New List(Of String)
        Select Case zdat.plotFormatProfiles
            Case "US"
                strList.Add("HILO: Sta")
                strList.Add("HILO: Elev")
                strList.Add("HILO: Line")
            Case Else
                strList.Add("HILO: Chn")
                strList.Add("HILO: Level")
                strList.Add("HILO: Line")
        End Select
        strList.Add("HILO: Low Type")
        strList.Add("HILO: High Type")
        strList.Add("")
        colComboList(flexHighLow.Columns(0), strList)

    End Sub


    ''' <summary>
    ''' Copies every tab page into TABsSuck and then removes all pages from TabControl1, leaving it
    ''' empty when Load finishes.
    ''' </summary>
    Sub setUpTabs()
        Dim counter As Integer = 0
        ' ReDim to Count gives indices 0 to Count, so the array has one more slot than there are
        ' pages. Slot 0 stays Nothing.
        ReDim TABsSuck(TabControl1.TabPages.Count)
        For Each z As TabPage In TabControl1.TabPages
            counter += 1
            TABsSuck(counter) = z
        Next
        For I As Integer = counter To 1 Step -1
            TabControl1.TabPages.RemoveAt(I - 1)
        Next
    End Sub

End Class
