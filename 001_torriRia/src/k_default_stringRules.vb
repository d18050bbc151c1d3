' Holds three sets of default settings that are saved as flat delimited strings and copied to and
' from Windows Forms controls. clsDefaultsLayerNames keeps a 20-by-2 grid of strings, read from a
' comma list by breakString, written back by makeARDString and exchanged with a DataGridView.
' clsDefaultsLayerStyleItem stores seven style fields joined by zdat.cSep behind a "LayerStyle"
' tag, and builds layer names by appending road, label or model pieces to a prefix in the order
' its two display-order fields choose. clsDefaultsSectionsCheckBox keeps an 11-by-6 grid of 0/1
' integers that is shown as grid checkboxes. Option Compare Text makes the string "=", "<>" and
' Select Case matches below case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Public Class clsDefaultsLayerNames
    Public parameters As String
    ''' <summary>
    ''' Bounds run 0..20 and 0..2, but every loop uses indices from 1, so row 0 and column 0 stay
    ''' empty.
    ''' </summary>
    Private settings(20, 2) As String


    Private numRows, numCols As Integer

    ''' <summary>
    ''' Sets the loop limits to match the array bounds; New calls it, and without it both limits
    ''' stay 0 and every loop in the class does nothing.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        numRows = 20
        numCols = 2
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Fills settings row by row, two items per row, from a comma list. Because param is ByRef, a
    ''' short input is replaced by the default list in the caller's variable too.
    ''' </summary>
    Public Sub breakString(ByRef param As String)

        'Comes in as a string
        'Make into a string array
        'then read the string array to get the settings


        If Len(param) < 100 Then

            ' The default holds 18 name/style pairs, and each piece ends with a comma so that the
            ' copies join cleanly.
            param = "A-X-,Standard,A-TP-,Standard,A-3dM-,Standard,A-3dK-,Standard,A-3dVC-,Standard,A-2DR-,Standard,A-3dR-,Standard,A-3dF-,Standard,"
            param = param & "A-3dU-,Standard,A-N-,Standard,A-L-,Standard,A-SO-,Standard,A-SU-,Standard,A-S-,Standard,A-D-,Standard,A-B3D-,Standard,A-B2D-,Standard,A-Bat-,Standard,"
            ' Tripling gives 54 pairs. Only the first 40 items are read, so rows 19 and 20 get
            ' "A-X-" and "A-TP-" from the second copy.
            param = param & param & param 'extend it to 20
        End If

        Dim st() As String
        st = Split(param, ",")
        Dim iCounter As Integer

        Dim aCount As Integer
        Dim i, j, k As Integer
        Dim isOK As Boolean


        aCount = -1
        For i = 1 To numRows
            For j = 1 To numCols
                aCount = aCount + 1
                ' If st has fewer than 40 items, the out-of-range read is skipped and that cell
                ' keeps its earlier value.
                On Error Resume Next

                settings(i, j) = Trim(st(aCount))
            Next
        Next


        ' Rows 6 and 7 (by default "A-2DR-" and "A-3dR-") are renamed only when their name reads
        ' "UNUSED".
        If UCase(settings(6, 1)) = "UNUSED" Then
            settings(6, 1) = "TotalModel2D"
        End If
        If (UCase(settings(7, 1)) = "UNUSED") Then
            settings(7, 1) = "TotalModel3D"
        End If
    End Sub
    ''' <summary>
    ''' Emits all 40 trimmed values, each followed by a comma, in the same row-major order that
    ''' breakString reads. The trailing comma only adds an empty 41st item on Split, which
    ''' breakString ignores.
    ''' </summary>
    Public Function makeARDString() As String
        ' clsDefaultsLayerNames

        Dim tempstring As String
        tempstring = ""
        Dim i, j As Integer
        For i = 1 To numRows
            For j = 1 To numCols
                tempstring = tempstring & Trim(settings(i, j)) & ","
            Next
        Next
        Return tempstring
    End Function

    ''' <summary>
    ''' Valid for row 1..20 and column 1..2. An index past the array bounds throws, and row 0 or
    ''' column 0 returns an empty cell.
    ''' </summary>
    Public Function returnSetting(ByRef row As Integer, ByRef column As Integer) As String
        Return settings(row, column)
    End Function

    ''' <summary>
    ''' Settings row i goes to grid row i-1, and column j goes to cell j, so cell 0 is left alone. A
    ''' style that checkForName rejects is shown as the second entry of the style list instead.
    ''' </summary>
    Public Sub writetoform(ByRef flexLayerNames As System.Windows.Forms.DataGridView)
        Dim i As Integer
        Dim j As Integer
        Dim templist() As String
        ' returnList fills templist through its ByRef argument.
        zdat.tempLayerStyles.returnList(templist)
        With flexLayerNames
            For i = 1 To numRows

                addrowtoflexIfNeeded(i, flexLayerNames)
                For j = 1 To numCols
                    ' Errors are swallowed cell by cell, for example when the grid has too few
                    ' cells or templist has no index 1.
                    Try
                        .Rows.Item(i - 1).Cells.Item(j).Value = settings(i, j)
                        If j = 2 Then
                            If zdat.tempLayerStyles.checkForName(settings(i, j)) = False Then
                                .Rows.Item(i - 1).Cells.Item(j).Value = templist(1)
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' Reads grid rows 0..Count-2 into settings rows 1..Count-1, so the last grid row is never
    ''' read. noComma keeps commas out of the values so that the comma-delimited makeARDString
    ''' output still splits correctly.
    ''' </summary>
    Public Sub readFromForm(ByRef flexLayerNames As System.Windows.Forms.DataGridView)


        Dim i, j As Integer
        With flexLayerNames

            For i = 1 To .Rows.Count - 1
                For j = 1 To numCols

                    ' Writes past row 20, which happen when the grid has more than 21 rows, fail
                    ' and are skipped here.
                    On Error Resume Next
                    Me.settings(i, j) = noComma(.Rows.Item(i - 1).Cells.Item(j).Value)
                Next
            Next
        End With

    End Sub
    ''' <summary>
    ''' Returns True when any style cell (column 2) in rows 1 to 19 is blank. Row 20 and the name
    ''' column are not checked, because j starts at 2 and numCols is 2.
    ''' </summary>
    Public Function invalidEntry() As Boolean

        Dim i, j As Integer
        For i = 1 To 19
            For j = 2 To numCols
                If Trim(settings(i, j)) = "" Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function


End Class
Public Class clsDefaultsLayerStyleItem
    Implements IFormReader

    Public cboDIsplayOrderOne As String
    Public cboDisplayOrderTwo As String
    Public txtRoadNamePrefix As String
    Public txtRoadNameSuffix As String
    Public txtLabelPrefix As String
    Public txtLabelSuffix As String
    Public chkReplaceUnderscores As String
    ''' <summary>
    ''' Produces eight parts: the "LayerStyle" tag followed by the seven fields in declaration
    ''' order.
    ''' </summary>
    Public Function makeARDString() As String Implements IFormReader.makeARDString
        Dim tempstring As String
        tempstring = "LayerStyle" & zdat.cSep & cboDIsplayOrderOne & zdat.cSep & cboDisplayOrderTwo & zdat.cSep & txtRoadNamePrefix & zdat.cSep
        tempstring = tempstring & txtRoadNameSuffix & zdat.cSep & txtLabelPrefix & zdat.cSep & txtLabelSuffix & zdat.cSep & chkReplaceUnderscores

        Return tempstring
    End Function
    ''' <summary>
    ''' Index 0 holds the tag, so the fields are read from 1 to 7.
    ''' </summary>
    Public Sub breakString(param As String) Implements IFormReader.breakString
        Dim st() As String
        st = Split(param, zdat.cSep)

        ' A string with fewer parts leaves the later fields at their previous values.
        On Error Resume Next
        cboDIsplayOrderOne = Trim(st(1))
        cboDisplayOrderTwo = Trim(st(2))
        txtRoadNamePrefix = Trim(st(3))
        txtRoadNameSuffix = Trim(st(4))
        txtLabelPrefix = Trim(st(5))
        txtLabelSuffix = Trim(st(6))
        chkReplaceUnderscores = Trim(st(7))

    End Sub
    ''' <summary>
    ''' aform must be a frmDefaultLayerStyleCreate, or the implicit cast throws. Only the free-text
    ''' boxes go through noComma, and the combo texts are stored as they are.
    ''' </summary>
    Public Sub readFromForm(ByRef aform As System.Windows.Forms.Form) Implements IFormReader.readFromForm
        Dim aform2 As frmDefaultLayerStyleCreate
        aform2 = aform
        With aform2
            cboDIsplayOrderOne = .cboDIsplayOrderOne.Text
            cboDisplayOrderTwo = .cboDisplayOrderTwo.Text
            txtRoadNamePrefix = noComma(.txtRoadNamePrefix.Text)
            txtRoadNameSuffix = noComma(.txtRoadNameSuffix.Text)
            txtLabelPrefix = noComma(.txtLabelPrefix.Text)
            txtLabelSuffix = noComma(.txtLabelSuffix.Text)
            chkReplaceUnderscores = readCheckBoxAsString(.chkReplaceUnderscores)
        End With
    End Sub
    Public Sub writeToForm(ByRef aform As System.Windows.Forms.Form) Implements IFormReader.writeToForm
        Dim aform2 As frmDefaultLayerStyleCreate
        aform2 = aform
        With aform2
            setcombo(.cboDIsplayOrderOne, Me.cboDIsplayOrderOne)
            setcombo(.cboDisplayOrderTwo, Me.cboDisplayOrderTwo)
            .txtRoadNamePrefix.Text = Me.txtRoadNamePrefix
            .txtRoadNameSuffix.Text = Me.txtRoadNameSuffix
            .txtLabelPrefix.Text = Me.txtLabelPrefix
            .txtLabelSuffix.Text = Me.txtLabelSuffix
            SetCheckBox(stringIsYes(chkReplaceUnderscores), .chkReplaceUnderscores)
        End With
    End Sub

    ''' <summary>
    ''' Starts from prefix, appends the piece chosen by cboDIsplayOrderOne, then the piece for
    ''' cboDisplayOrderTwo unless the two choices are equal, so one choice is never added twice.
    ''' Example: prefix "A-X-", first choice ts(112).t, second ts(113).t, road "R1", label "L",
    ''' empty road affixes and label affixes "[" and "]" give "A-X-R1[L]".
    ''' </summary>
    Public Function fullString(ByRef prefix As String, ByRef temproadName As String, ByRef label As String, ByVal modelname As String) As String
        Dim us As String
        Dim uaa As String
        Dim road As String


        Dim tempstring As String

        ' Turns temproadName into a road name through roadBridge before the prefix and suffix are
        ' added.
        road = roadBridge.nameForGradingGUID(temproadName)
        Dim ud, ul As String
        ud = Me.txtRoadNamePrefix & road & Me.txtRoadNameSuffix
        ul = Me.txtLabelPrefix & label & Me.txtLabelSuffix
        fullString = prefix

        With Me
            tempstring = .cboDIsplayOrderOne
            Select Case tempstring
                ' This choice, like any value with no matching Case, adds nothing.
                Case ts(111).t 'layername only
                Case ts(112).t
                    fullString = fullString & ud
                Case ts(113).t
                    fullString = fullString & ul
                ' The three model-based choices wrap their text in the road prefix and suffix, not
                ' the label ones.
                Case ("ModelName")
                    fullString = fullString & Me.txtRoadNamePrefix & modelname & Me.txtRoadNameSuffix
                Case ("Road-Model")
                    fullString = fullString & Me.txtRoadNamePrefix & road & "-" & modelname & Me.txtRoadNameSuffix
                Case ("Model-Road")
                    fullString = fullString & Me.txtRoadNamePrefix & modelname & "-" & road & Me.txtRoadNameSuffix
            End Select

            If Me.cboDisplayOrderTwo <> Me.cboDIsplayOrderOne Then
                tempstring = .cboDisplayOrderTwo

                Select Case tempstring
                    Case ts(111).t 'layername only
                    Case ts(112).t
                        fullString = fullString & ud
                    Case ts(113).t
                        fullString = fullString & ul
                    Case ("ModelName")
                        fullString = fullString & Me.txtRoadNamePrefix & modelname & Me.txtRoadNameSuffix
                    Case ("Road-Model")
                        fullString = fullString & Me.txtRoadNamePrefix & road & "-" & modelname & Me.txtRoadNameSuffix
                    Case ("Model-Road")
                        fullString = fullString & Me.txtRoadNamePrefix & modelname & "-" & road & Me.txtRoadNameSuffix
                End Select
            End If
        End With

        ' removeUnder edits the finished name in place, so the prefix is affected too.
        If stringIsYes(Me.chkReplaceUnderscores) = True Then
            removeUnder(fullString)
        End If

        ' A blank result falls back to "ARD08".
        If Trim(fullString) = "" Then
            fullString = "ARD08"
        End If
    End Function

    ''' <summary>
    ''' This overload knows only the three ts(...) choices, so "ModelName", "Road-Model" and
    ''' "Model-Road" add nothing here. A blank result falls back to txtLabelPrefix instead of
    ''' "ARD08".
    ''' </summary>
    Public Function fullString(ByRef prefix As String, ByRef temproadName As String, ByRef label As String) As String
        Dim us As String
        Dim uaa As String
        Dim road As String


        Dim tempstring As String

        road = roadBridge.nameForGradingGUID(temproadName)
        Dim ud, ul As String
        ud = Me.txtRoadNamePrefix & road & Me.txtRoadNameSuffix
        ul = Me.txtLabelPrefix & label & Me.txtLabelSuffix
        fullString = prefix

        With Me
            tempstring = .cboDIsplayOrderOne
            Select Case tempstring
                Case ts(111).t 'layername only
                Case ts(112).t
                    fullString = fullString & ud
                Case ts(113).t
                    fullString = fullString & ul
            End Select

            If Me.cboDisplayOrderTwo <> Me.cboDIsplayOrderOne Then
                tempstring = .cboDisplayOrderTwo

                Select Case tempstring
                    Case ts(111).t 'layername only
                    Case ts(112).t
                        fullString = fullString & ud
                    Case ts(113).t
                        fullString = fullString & ul
                End Select
            End If
        End With

        If stringIsYes(Me.chkReplaceUnderscores) = True Then
            removeUnder(fullString)
        End If

        If Trim(fullString) = "" Then
            fullString = Me.txtLabelPrefix
        End If
    End Function
	 ''' <summary>
	 ''' Same as the three-argument fullString, except that only cboDIsplayOrderOne is applied and
	 ''' the blank fallback is "ARD08".
	 ''' </summary>
	 Public Function FirstLevelString(ByRef prefix As String, ByRef temproadName As String, ByRef label As String) As String
        Dim us As String
        Dim uaa As String
        Dim road As String


        Dim tempstring As String

        road = roadBridge.nameForGradingGUID(temproadName)
        Dim ud, ul As String
        ud = Me.txtRoadNamePrefix & road & Me.txtRoadNameSuffix
        ul = Me.txtLabelPrefix & label & Me.txtLabelSuffix
        FirstLevelString = prefix

        With Me
            tempstring = .cboDIsplayOrderOne
            Select Case tempstring
                Case ts(111).t 'layername only
                Case ts(112).t
                    FirstLevelString = FirstLevelString & ud
                Case ts(113).t
                    FirstLevelString = FirstLevelString & ul
            End Select


        End With

        If stringIsYes(Me.chkReplaceUnderscores) = True Then
            removeUnder(FirstLevelString)
        End If

        If Trim(FirstLevelString) = "" Then
            FirstLevelString = "ARD08"
        End If
    End Function

    ''' <summary>
    ''' Returns only the prefix, with the same optional underscore removal and "ARD08" fallback.
    ''' </summary>
    Public Function prefixOnlyNOTUSED(ByRef prefix As String) As String

        Dim us As String
        Dim uaa As String

        prefixOnlyNOTUSED = prefix


        If stringIsYes(Me.chkReplaceUnderscores) = True Then
            removeUnder(prefixOnlyNOTUSED)
        End If

        If Trim(prefixOnlyNOTUSED) = "" Then
            prefixOnlyNOTUSED = "ARD08"
        End If
    End Function
End Class
Public Class clsDefaultsSectionsCheckBox

    Public parameters As String

    ''' <summary>
    ''' Rows 1..11 and columns 1..6 hold 1 for on and 0 for off. Index 0 is unused.
    ''' </summary>
    Private settings(11, 6) As Integer

    ''' <summary>
    ''' An input shorter than 10 characters is replaced by the default 0/1 list, in the caller's
    ''' variable as well, because param is ByRef.
    ''' </summary>
    Public Sub breakString(ByRef param As String)

        'Coming in as a string

        'Make into a string array
        'then read the string array to get the settings
        If Len(param) < 10 Then

            param = "1,1,1,1,1,1,0,0,0,1,1,1,0,0,0,1,1,1,1,1,1,1,1,1,1,1,0,0,1,1,1,1,1,1,1,0,1,1,1,1,1,1,0,0,0,0,1,1,1,1,1,1,0,0,1,1,1,1,0,0,0,0,0,0,0,0,"
        End If
        Dim st() As String

        st = Split(param, ",")

        Dim iCounter As Integer
        Dim iSection As Integer
        Dim aCount As Integer
        Dim i, j, k As Integer
        aCount = -1
        For i = 1 To 11
            For j = 1 To 6
                aCount = aCount + 1
                ' A missing or non-numeric item makes the read fail, and the cell keeps its
                ' previous value.
                On Error Resume Next
                settings(i, j) = CInt(st(aCount))
            Next
        Next
    End Sub
    Public Function makeARDString() As String
        'START TYPE: clsDefaultsSections

        Dim tempstring As String
        tempstring = ""
        Dim i, j As Integer
        For i = 1 To 11
            For j = 1 To 6
                ' Str puts a leading space before non-negative numbers, and Trim removes it, so a
                ' 1 is written as "1".
                tempstring = tempstring & Trim(Str(settings(i, j))) & ","
            Next
        Next

        Return tempstring
    End Function
    ''' <summary>
    ''' row is ByVal, so remapping row 13 to 8 does not change the caller's value. Rows 12 and above
    ''' (apart from 13) always return 1. An out-of-range column is caught and returns 0.
    ''' </summary>
    Public Function returnSetting(ByVal row As Integer, ByRef column As Integer) As Integer
        If row = 13 Then
            'back compatiility
            row = 8
        End If
        If row > 11 Then
            returnSetting = 1
        Else
            Try
                returnSetting = settings(row, column)
                ' Row 4, column 5 always reports 1, whatever is stored.
                If row = 4 Then If column = 5 Then returnSetting = 1
            Catch ex As Exception

            End Try
        End If
    End Function
    Public Sub writetoform(ByRef flexXsectUsage As System.Windows.Forms.DataGridView)
        Dim i, j As Integer

        With flexXsectUsage
            For i = 1 To 11
                addrowtoflexIfNeeded(i, flexXsectUsage)
                For j = 1 To 6

                    ' Only a stored 1 shows as checked. Any other value shows as unchecked.
                    If Me.settings(i, j) = 1 Then
                        .Rows(i - 1).Cells(j).Value = True
                    Else
                        .Rows(i - 1).Cells(j).Value = False
                    End If

                Next j
            Next i
        End With
    End Sub
    Public Sub readFromForm(ByRef flexXsectUsage As System.Windows.Forms.DataGridView)
        Dim i, j As Integer
        With flexXsectUsage
            For i = 1 To 11
                For j = 1 To 6
                    ' The cell value is converted to Boolean under Option Strict Off, so a checked
                    ' cell stores 1 and anything else stores 0.
                    If .Rows(i - 1).Cells(j).Value Then
                        settings(i, j) = 1
                    Else
                        settings(i, j) = 0
                    End If

                Next j
            Next i
        End With
    End Sub
    ''' <summary>
    ''' Maps 1 to 1 and every other value to 2.
    ''' </summary>
    Private Function setValue(ByRef value As Integer) As Integer
        If value = 1 Then
            Return 1
        Else
            Return 2
        End If

    End Function
    ''' <summary>
    ''' Maps 1 to 1 and every other value to 0.
    ''' </summary>
    Private Function getValue(ByRef setting As Integer) As Integer
        If setting = 1 Then
            Return 1
        Else
            Return 0
        End If
    End Function


End Class
