' Holds shared helpers for drawing output: chainage text formatting, placing stacks of text labels
' around a point, writing alignments to an XML file, grid and combo fill helpers, model and layer
' name building and checks, 2D point rotation, and copying a file under a lock. The text arrangers
' all set position, angle and alignment on each label, then append the whole list to
' plotObjects.text and raise plotObjects.updateText. The central arrangers first cut the list with
' splitTheList, then stack one part upward and the other downward from the same point. Option
' Compare Text makes every string "=" and InStr test here case-insensitive.
Option Compare Text

Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO
Imports subEyeShotV6
Imports subEyeShotV6.modPublics
Imports BricscadDb
Imports BricscadApp
Imports Teigha.DatabaseServices
Imports ardAssemblyOne.clsMyObjectCollection

Partial Public Module modStandardRoutines

    ''' <summary>
    ''' Builds a chainage label. In Imperial units the symbol is always taken from the settings;
    ''' otherwise the caller's symbol is used, with the settings value as a fallback when it is
    ''' blank. A non-blank symbol replaces the thousands group separator, for example 12345.678 with
    ''' numdec 2 and symbol "+" gives "12,345.68" and then "12+345.68". A blank symbol falls back to
    ''' myUtility.fPbFormat with no separator.
    ''' </summary>
    Public Function makeChString(chainage As Double, prefix As String, suffix As String, symbol As String, numdec As Integer,
                                 Optional chkremoveTrailingZero As String = "", Optional chkremoveTrailingDec As String = "") As String
        '
        ' takes chainage and converts to US+ linear if appropriate
        ' removes trailing zero digit and decimal
        ' removes trailing zero digit
        ' removes commas for tabular presentation
        '
        Dim retval As String
        ' Option Compare Text makes this units test case-insensitive.
        If zdat.myDefaults.mUnits = "Imperial" Then
            symbol = zdat.myDefaults.pointMonitorSettings.txtSUSChainageSymbol
            If Trim(symbol) <> "" Then
                ' The pattern is widened by one "0" per decimal place, so numdec 2 gives
                ' "######0,000.00" and numdec 0 adds no point at all.
                Dim numstring As String = "######0,000"
                If numdec > 0 Then numstring = numstring + "."
                For i = 1 To numdec
                    numstring = numstring + "0"
                Next
                retval = Format(chainage, numstring)
                ' US+ uses 3 less digits, due to natural radix placement
                If zdat.myDefaults.pointMonitorSettings.cboUSPlusLocation = "100" Then
                    Dim numstart As Integer
                    numstart = InStr(retval, ",", CompareMethod.Text)
                    ' The Mid statement writes only one character here, copying the digit that
                    ' follows the separator into the separator's place. The next line then puts
                    ' the separator one position further right.
                    Mid(retval, numstart, 1) = Mid(retval, numstart + 1)
                    Mid(retval, numstart + 1) = ","
                End If
                ' Every remaining separator is swapped for the symbol, not only the first.
                retval = Replace(retval, ",", symbol, 1, -1, CompareMethod.Text)
            Else
                retval = myUtility.fPbFormat(chainage, 12, numdec)
            End If
            ' The trim flags are strings and act only when they equal "1". The same removals run
            ' again after the Trim below, on both unit paths.
            If chkremoveTrailingZero = "1" Then retval = removeTrailingZero(retval)
            If chkremoveTrailingDec = "1" Then retval = removeTrailingDecimal(retval)
        Else
            If Trim(symbol) = "" Then symbol = zdat.myDefaults.pointMonitorSettings.txtSUSChainageSymbol
            If Trim(symbol) <> "" Then
                Dim numstring As String = "######0,000"
                If numdec > 0 Then numstring = numstring + "."
                For i = 1 To numdec
                    numstring = numstring + "0"
                Next
                retval = Format(chainage, numstring)
                ' US+ uses 3 less digits, due to natural radix placement
                If zdat.myDefaults.pointMonitorSettings.cboUSPlusLocation = "100" Then
                    Dim numstart As Integer
                    numstart = InStr(retval, ",", CompareMethod.Text)
                    Mid(retval, numstart, 1) = Mid(retval, numstart + 1)
                    Mid(retval, numstart + 1) = ","
                End If
                retval = Replace(retval, ",", symbol, 1, -1, CompareMethod.Text)
            Else
                retval = myUtility.fPbFormat(chainage, 12, numdec)
            End If
        End If

        '
        ' truncate leading and trailing spaces
        '
        retval = Trim(retval)
        ' 
        ' Removes trailing decimal and trailing zero
        '

        If chkremoveTrailingZero = "1" Then retval = removeTrailingZero(retval)
        If chkremoveTrailingDec = "1" Then retval = removeTrailingDecimal(retval)
        ' Prefix and suffix are added after trimming and zero removal, so their own spaces or
        ' zeros are kept.
        retval = prefix + retval + suffix

        makeChString = retval
    End Function
    ''' <summary>
    ''' Puts the first number items into toplist and the rest into bottomlist, both built fresh. For
    ''' 5 items and number 3, top gets indexes 0 to 2 and bottom gets 3 and 4. number must not
    ''' exceed mainlist.Count, and 0 leaves toplist empty.
    ''' </summary>
    Public Sub splitTheList(mainlist As List(Of clsAutocadText), ByRef toplist As List(Of clsAutocadText),
                           ByRef bottomlist As List(Of clsAutocadText), number As Integer)
        ''' Splits the main list into two at the number specificed
        toplist = New List(Of clsAutocadText)
        bottomlist = New List(Of clsAutocadText)
        For i = 1 To number
            toplist.Add(mainlist(i - 1))
        Next
        For i = number To mainlist.Count - 1
            bottomlist.Add(mainlist(i))
        Next
    End Sub


    ''' <summary>
    ''' Centres the stack on y1 with the larger half above. Ceiling puts 3 of 5 labels in the upward
    ''' stack and 2 in the downward one, and splits 4 labels into 2 and 2. The upward stack ends
    ''' nearest y1 with its last item, so the whole stack reads top to bottom in list order.
    ''' </summary>
    Public Sub arrangeTextCentralAbove(x1 As Double, y1 As Double, textclear As Double, textlist As List(Of clsAutocadText),
                                plotObjects As clsMyObjectCollection, Optional angle As Double = 0)
        '
        ' Calculate the number of labels which will be at line figure - could be double line height if 
        ' an even number of lines are involved otherwise the mid label will be centred about the insertion y1
        '
        Dim number As Integer = CType(Math.Ceiling(textlist.Count * 0.5), Integer)

        ' 
        ' Split list into  two chunks
        '
        Dim toplist As List(Of clsAutocadText), bottomlist As List(Of clsAutocadText)
        splitTheList(textlist, toplist, bottomlist, number)
        ' The count checks keep an empty half from reaching the stack routines. An empty textlist
        ' therefore adds nothing to plotObjects.
        If toplist.Count > 0 Then arrangeTextStackAbove(x1, y1, textclear, toplist, plotObjects, angle)
        If bottomlist.Count > 0 Then arrangeTextStackBelow(x1, y1, textclear, bottomlist, plotObjects, angle)

    End Sub

    ''' <summary>
    ''' Centres the whole stack vertically on y1, ignoring any line. Total height is the sum of text
    ''' sizes plus one gap per pair. Sizes 2, 2, 2 with clearance 1 give height 8, so baselines land
    ''' at y1-4, y1-1 and y1+2 and the first item is lowest. The angle is always forced to 0.
    ''' </summary>
    Public Sub arrangeTextCentreNoLine(x1 As Double, y1 As Double, textclear As Double, textlist As List(Of clsAutocadText),
                            plotObjects As clsMyObjectCollection)
        Dim textstackheight As Double = 0
        For Each textitem As clsAutocadText In textlist
            textstackheight = textstackheight + textitem.textSize
        Next
        textstackheight = textstackheight + (textlist.Count - 1) * textclear
        '
        ' subtract from insertion y to lower crest to half of text stack height
        '
        y1 = y1 - textstackheight * 0.5
        ' 
        ' For this Text Style - stack from below crest up
        '
        For Each textitem As clsAutocadText In textlist
            textitem.x = x1
            textitem.y = y1
            textitem.textAngle = 0
            textitem.verticalMode = TextVerticalMode.TextBase
            textitem.horizontalMode = TextHorizontalMode.TextCenter
            y1 = y1 + textitem.textSize + textclear
        Next
        plotObjects.updateText = True
        plotObjects.text.AddRange(textlist)
    End Sub

    ''' <summary>
    ''' Walks the list from its last item to its first, so the last item sits nearest y1 and the
    ''' first item ends at the top. Each step adds the clearance, places a baseline, then adds that
    ''' item's size. Two items of size 2 with clearance 1 put the last at y1+1 and the first at
    ''' y1+4.
    ''' </summary>
    Public Sub arrangeTextStackAbove(x1 As Double, y1 As Double, textclear As Double, textlist As List(Of clsAutocadText),
                            plotObjects As clsMyObjectCollection, Optional angle As Double = 0)
        ' ELEMENTS ARRANGED STACKED UPWARDS TOWARDS Y1. INDEX ORDER FIRST ELEMENT IS NEAREST Y1

        Dim textitem As clsAutocadText
        For i = textlist.Count - 1 To 0 Step -1
            textitem = textlist(i)
            y1 = y1 + textclear
            textitem.x = x1
            textitem.y = y1
            textitem.textAngle = angle
            textitem.verticalMode = TextVerticalMode.TextBase
            textitem.horizontalMode = TextHorizontalMode.TextCenter
            y1 = y1 + textitem.textSize
        Next

        plotObjects.updateText = True
        plotObjects.text.AddRange(textlist)
    End Sub
    ''' <summary>
    ''' Same placement as the overload above, but the caller chooses the alignment modes. The y
    ''' steps still assume the baseline sits at each item's y.
    ''' </summary>
    Public Sub arrangeTextStackAbove(x1 As Double, y1 As Double, textclear As Double, textlist As List(Of clsAutocadText),
                        plotObjects As clsMyObjectCollection, angle As Double, vmode As TextVerticalMode,
                                    hmode As TextHorizontalMode)
        ' ELEMENTS ARRANGED STACKED UPWARDS TOWARDS Y1. INDEX ORDER FIRST ELEMENT IS NEAREST Y1

        Dim textitem As clsAutocadText
        For i = textlist.Count - 1 To 0 Step -1
            textitem = textlist(i)
            y1 = y1 + textclear
            textitem.x = x1
            textitem.y = y1
            textitem.textAngle = angle
            textitem.verticalMode = vmode
            textitem.horizontalMode = hmode
            y1 = y1 + textitem.textSize
        Next

        plotObjects.updateText = True
        plotObjects.text.AddRange(textlist)
    End Sub

    ''' <summary>
    ''' Mirror of arrangeTextCentralAbove with the larger half below. Floor puts 2 of 5 labels in
    ''' the upward stack and 3 in the downward one.
    ''' </summary>
    Public Sub arrangeTextCentralBelow(x1 As Double, y1 As Double, textclear As Double, textlist As List(Of clsAutocadText),
                            plotObjects As clsMyObjectCollection, Optional angle As Double = 0)
        Dim number As Integer = CType(Math.Floor(textlist.Count * 0.5), Integer)
        '
        ' Split list into the two chunks
        '
        Dim toplist As List(Of clsAutocadText), bottomlist As List(Of clsAutocadText)
        splitTheList(textlist, toplist, bottomlist, number)
        If toplist.Count > 0 Then arrangeTextStackAbove(x1, y1, textclear, toplist, plotObjects, angle)
        If bottomlist.Count > 0 Then arrangeTextStackBelow(x1, y1, textclear, bottomlist, plotObjects, angle)
    End Sub

    ''' <summary>
    ''' Places the first item nearest y1 and works down, using top alignment so each item's top lies
    ''' at its y. Two items of size 2 with clearance 1 get tops at y1-1 and y1-4.
    ''' </summary>
    Public Sub arrangeTextStackBelow(x1 As Double, y1 As Double, textclear As Double, textlist As List(Of clsAutocadText),
                            plotObjects As clsMyObjectCollection, Optional angle As Double = 0)
        ' ELEMENTS ARRANGED TOP DOWN .  INDEX ORDER FIRST ELEMENT IS NEAREST Y1

        For Each textitem As clsAutocadText In textlist
            y1 = y1 - textclear
            textitem.x = x1
            textitem.y = y1
            textitem.textAngle = angle
            textitem.verticalMode = TextVerticalMode.TextTop
            textitem.horizontalMode = TextHorizontalMode.TextCenter
            y1 = y1 - textitem.textSize
        Next
        plotObjects.updateText = True
        plotObjects.text.AddRange(textlist)
    End Sub
    ''' <summary>
    ''' Same placement as the overload above, but the caller chooses the alignment modes. The y
    ''' steps still assume the top of each item sits at its y.
    ''' </summary>
    Public Sub arrangeTextStackBelow(x1 As Double, y1 As Double, textclear As Double, textlist As List(Of clsAutocadText),
                            plotObjects As clsMyObjectCollection, angle As Double, vmode As TextVerticalMode,
                                    hmode As TextHorizontalMode)
        ' ELEMENTS ARRANGED TOP DOWN .  INDEX ORDER FIRST ELEMENT IS NEAREST Y1

        For Each textitem As clsAutocadText In textlist
            y1 = y1 - textclear
            textitem.x = x1
            textitem.y = y1
            textitem.textAngle = angle
            textitem.verticalMode = vmode
            textitem.horizontalMode = hmode
            y1 = y1 - textitem.textSize
        Next
        plotObjects.updateText = True
        plotObjects.text.AddRange(textlist)
    End Sub

    ''' <summary>
    ''' Either starts a new label or joins tstr onto the previous one. lasttext is ByRef and is
    ''' reset to each new label, so a run of calls with chkMerge "1" keeps extending the same text.
    ''' Because plain Or evaluates both sides, itemData must be non-null even on the first call.
    ''' </summary>
    Public Sub addtostack(textStack As List(Of clsAutocadText), ByRef lasttext As clsAutocadText,
                          itemData As clsFrmProfLevelsVC0, tstr As String, deflayer As String, defstyle As String,
                          defht As Double)
        '
        ' Makes and adds text to stack or concatenates
        '
        If lasttext Is Nothing Or itemData.chkMerge <> "1" Then
            '
            '  here if first or not merging ..... 
            '
            Dim newtext As New clsAutocadText
            newtext.textStyle = defstyle
            newtext.setAlternateLayers(itemData.overRideLayer, deflayer)
            newtext.setAltyerNatesize(itemData.textHt, defht)
            newtext.text = tstr
            textStack.Add(newtext)
            lasttext = newtext
        Else
            ' In merge mode no layer, style or height is applied; the joined text keeps those of
            ' the label that began the run.
            lasttext.text += tstr
        End If
    End Sub


    Public Sub compareDoubles(v1 As Double, v2 As Double, label As String, tolerance As Double)
        Dim myval As Double = Math.Abs(v1 - v2)
        If myval > tolerance Then
        End If

    End Sub

    ''' <summary>
    ''' Writes the named alignments as one XML file in the XML folder, overwriting any existing
    ''' file. Nothing is written when the header check fails. The output starts with the header
    ''' lines and closes Alignments and LandXML itself, so the header is expected to open the
    ''' LandXML root.
    ''' </summary>
    Public Sub writeAlignXML(alignList As List(Of String), fileName As String, usfootconversion As clsUSFootConversion)
        Dim mdquotes As String = Chr(34)
        Dim adoc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim dwgname As String
        Dim title As String
        Dim xvariable As Double
        dwgname = adoc.Name
        If xmlHeaderExists() = False Then
            Exit Sub
        End If
        ' A conversion object is built when the caller passes none, so the header fix-up and every
        ' alignment below share the same one.
        If usfootconversion Is Nothing Then usfootconversion = setUpUSFUUT()
        '
        ' obtain xmlheader lines from file and add to xmllines for output
        '
        Dim xmlLines As New List(Of String)
        Dim section As String
        Dim LoadVal As String

        Dim myheader() As String = System.IO.File.ReadAllLines(pbFixed(zdat.filePaths.commonFolder) + "xmlHeader.txt")
        ' The header lines are adjusted in place before being added, so the changes reach the
        ' output.
        usfootconversion.fixupheaderWRITE(myheader)
        xmlLines.AddRange(myheader)
        '
        ' reset  name to be correct 
        '
        xmlLines.Add("<Project name=" & mdquotes & dwgname & mdquotes & ">" + "</Project>")

        '
        ' Add heading and ending to output
        '
        xmlLines.Add("<Alignments name=" & mdquotes + mdquotes & ">")
        Dim majoralign As clsMyAlignment
        For Each alignname As String In alignList
            ' Names that GetAlignment cannot resolve come back as Nothing and are skipped without
            ' any entry.
            majoralign = myalign.GetAlignment(alignname, True)
            If majoralign IsNot Nothing Then
                majoralign.addOneXMLAlignment(xmlLines, usfootconversion)
            End If
        Next
        xmlLines.Add("</Alignments>")
        xmlLines.Add("</LandXML>")
        Dim finalPath As String = pbFixed(zdat.filePaths.xmlFolder) & fileName
        System.IO.File.WriteAllLines(finalPath, xmlLines.ToArray)
    End Sub

    ''' <summary>
    ''' Turns a grid check box cell into the "1" or "0" form used in control text. Any value CBool
    ''' cannot convert also gives "0".
    ''' </summary>
    Public Function readCheckBoxGRID(cell As DataGridViewCell) As String
        '
        ' returns string to be stored in a control text property of a formgrid
        '
        Try
            If CBool(cell.Value) = True Then
                readCheckBoxGRID = "1"
            Else
                readCheckBoxGRID = "0"
            End If
        Catch ex As Exception
            readCheckBoxGRID = "0"
        End Try
    End Function
    ''' <summary>
    ''' Only the exact string "1" ticks the box; any other value, blank included, clears it. Errors
    ''' while setting the cell are ignored.
    ''' </summary>
    Public Sub setCheckBoxGRID(cell As DataGridViewCheckBoxCell, checkString As String)
        '
        ' sets the check box to value indicated in string 
        '
        Try
            If checkString = "1" Then
                cell.Value = True
            Else
                cell.Value = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Blanks every cell, and when setWhite is set also paints each row white. On Error Resume Next
    ''' stays in force for the rest of the routine once reached, so a cell that refuses the value is
    ''' skipped and the loops go on.
    ''' </summary>
    Public Sub clearFlex(ByRef grid As DataGridView, Optional setWhite As Boolean = False)
        For r As Integer = 0 To grid.Rows.Count - 1
            For rc = 0 To grid.Rows.Item(r).Cells.Count - 1
                On Error Resume Next
                grid.Rows.Item(r).Cells.Item(rc).Value = ""
                If setWhite = True Then grid.Rows.Item(r).DefaultCellStyle.BackColor = Color.White
            Next
        Next
    End Sub

    ''' <summary>
    ''' Same as above but leaves the columns before startColumn untouched and never recolours rows.
    ''' </summary>
    Public Sub clearFlex(ByRef grid As DataGridView, startColumn As Integer)
        For r As Integer = 0 To grid.Rows.Count - 1
            For rc = startColumn To grid.Rows.Item(r).Cells.Count - 1
                On Error Resume Next
                grid.Rows.Item(r).Cells.Item(rc).Value = ""
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns False and leaves value unchanged for blank or all-space input. Otherwise Val reads
    ''' only the leading number, so "12.5m" gives 12.5, "abc" gives 0, and both still return True.
    ''' </summary>
    Public Function valueSet(stringVal As String, ByRef value As Double) As Boolean
        If Trim(stringVal) = "" Then
            Return False
        End If
        value = Val(stringVal)
        Return True
    End Function

    ''' <summary>
    ''' True only for the seven listed country names, compared case-insensitively.
    ''' </summary>
    Public Function isEuropean(ByRef countryName As String) As Boolean
        If UCase(countryName) = "ROMANIA" _
        Or UCase(countryName) = "POLAND" _
        Or UCase(countryName) = "CROATIA" _
        Or UCase(countryName) = "BULGARIA" _
        Or UCase(countryName) = "RUSSIA" _
        Or UCase(countryName) = "UKRAINE" _
        Or UCase(countryName) = "MOLDAVIA" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds a surface layer name from prefix, surface name and suffix. A GUID surface name is
    ''' first swapped for roadBridge.nameForGradingGUID's result. For example, prefix "DTM-", name
    ''' "Ground" and suffix "" give "DTM-Ground".
    ''' </summary>
    Public Function DTMLayerNameMaker(surfaceName As String, prefix As String, suffix As String, addName As Boolean) _
                As String
        Dim retval As String = ""
        '' need to test for guid name
        Dim usename As String = surfaceName
        If isGUID(surfaceName) Then usename = roadBridge.nameForGradingGUID(surfaceName)

        If addName Then
            retval = prefix & usename & suffix
        Else
            retval = prefix & suffix
        End If
        Dim mRec As New myColourRec
        ' When the parts give a blank name, "ARDSurfaces" is used instead and a white layer with
        ' the Continuous linetype is created for it.
        If Trim(retval) = "" Then
            retval = "ARDSurfaces"
            makeWhite(mRec)
            zdat.myLayers.createLayer(retval, mRec, "Continuous", 0, True)
        End If
        Return retval
    End Function

    ''' <summary>
    ''' All three tests are case-insensitive: ToUpper does it for the first two and Option Compare
    ''' Text for the third.
    ''' </summary>
    Public Function reservedModelName(surfaceName As String) As Boolean
        If surfaceName.ToUpper = "TOTALMODEL" Then Return True
        If surfaceName.ToUpper = "_TOTALMODEL" Then Return True
        If surfaceName = "DATUMSURFACE" Then Return True

        Return False

    End Function

    ''' <summary>
    ''' Fills the combo with the names of the drawing's table styles. The combo is cleared first, so
    ''' an error while reading the dictionary leaves it holding only the names added before that
    ''' error.
    ''' </summary>
    Public Sub fillTableStyleCombo(cbo As ComboBox)
        Dim mydoc As AcadDocument = clsACW.acadDWG()
        cbo.Items.Clear()
        Try
            Dim dict As AcadDictionary = mydoc.Dictionaries.Item("acad_tablestyle")

            For Each itm As AcadTableStyle In dict
                cbo.Items.Add(itm.Name)
            Next
        Catch ex As Exception

        End Try
    End Sub

    Public Sub duplciateDTM(Name As String)
    End Sub

#Region "For adding text to combos grids listboc"

    ''' <summary>
    ''' Each of the four overloads adds the item and ignores any error the add raises.
    ''' </summary>
    Public Sub myZaddToCombo(cbo As System.Windows.Forms.ComboBox, item As String)
        On Error Resume Next
        cbo.Items.Add(item)
    End Sub
    Public Sub myZaddToCombo(cbo As System.Windows.Forms.ListBox, item As String)
        On Error Resume Next
        cbo.Items.Add(item)
    End Sub
    Public Sub myZaddToCombo(cbo As DataGridViewComboBoxColumn, item As String)
        On Error Resume Next
        cbo.Items.Add(item)
    End Sub
    Public Sub myZaddToCombo(cbo As DataGridViewComboBoxCell, item As String)
        On Error Resume Next
        cbo.Items.Add(item)
    End Sub
#End Region
    ''' <summary>
    ''' Makes a four-sided face with every edge visible and returns the surface that
    ''' Surface.CreateFrom builds from it.
    ''' </summary>
    Public Function addsurface(p1 As Teigha.Geometry.Point3d, p2 As Teigha.Geometry.Point3d,
                              p3 As Teigha.Geometry.Point3d, p4 As Teigha.Geometry.Point3d) As Teigha.DatabaseServices.Surface
        Dim face0 As New Teigha.DatabaseServices.Face(p1, p2, p3, p4, True, True, True, True)
        Dim surface0 As New Teigha.DatabaseServices.Surface
        surface0.SetDatabaseDefaults()
        surface0 = Teigha.DatabaseServices.Surface.CreateFrom(face0)
        Return surface0
    End Function

    ''' <summary>
    ''' The four round name builders wrap the round name between "RND-" and a fixed tag. Round "A"
    ''' gives "RND-A-BaseModel", "RND-A-Profiles", "RND-A-FinalModel" and "RND-A-TotalModelTrim".
    ''' </summary>
    Public Function roundBaseModelMakeName(roundName As String) As String
        Return "RND-" & roundName & "-BaseModel"
    End Function
    Public Function roundProfileModelMakeName(roundName As String) As String
        Return "RND-" & roundName & "-Profiles"
    End Function

    Public Function roundFinalModelMakeName(roundName As String) As String
        Return "RND-" & roundName & "-FinalModel"
    End Function

    Public Function roundTotalModelTrim(roundName As String) As String
        Return "RND-" & roundName & "-TotalModelTrim"
    End Function

    ''' <summary>
    ''' Adds up the InStr positions of each banned character. A position is 0 when the character is
    ''' absent and at least 1 when present, so the sum is above 0 exactly when any banned character
    ''' occurs.
    ''' </summary>
    Public Function invalidCharacterInName(ByRef alignmentName As String) As Boolean
        Dim num As Integer

        num = InStr(alignmentName, "*", CompareMethod.Text)
        num = num + InStr(alignmentName, "?", CompareMethod.Text)
        num = num + InStr(alignmentName, "/", CompareMethod.Text)
        num = num + InStr(alignmentName, "\", CompareMethod.Text)
        num = num + InStr(alignmentName, "<", CompareMethod.Text)
        num = num + InStr(alignmentName, ">", CompareMethod.Text)
        num = num + InStr(alignmentName, Chr(34), CompareMethod.Text)
        num = num + InStr(alignmentName, ":", CompareMethod.Text)
        num = num + InStr(alignmentName, ";", CompareMethod.Text)
        num = num + InStr(alignmentName, "|", CompareMethod.Text)
        num = num + InStr(alignmentName, ",", CompareMethod.Text)
        num = num + InStr(alignmentName, "=", CompareMethod.Text)
        num = num + InStr(alignmentName, "`", CompareMethod.Text)
        num = num + InStr(alignmentName, "~", CompareMethod.Text)
        If num > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same test as invalidCharacterInName with "^" also banned.
    ''' </summary>
    Public Function invalidCharacterInLabelName(ByRef alignmentName As String) As Boolean
        Dim num As Integer
        num = InStr(alignmentName, "*", CompareMethod.Text)
        num = num + InStr(alignmentName, "?", CompareMethod.Text)
        num = num + InStr(alignmentName, "/", CompareMethod.Text)
        num = num + InStr(alignmentName, "\", CompareMethod.Text)
        num = num + InStr(alignmentName, "<", CompareMethod.Text)
        num = num + InStr(alignmentName, ">", CompareMethod.Text)
        num = num + InStr(alignmentName, Chr(34), CompareMethod.Text)
        num = num + InStr(alignmentName, ":", CompareMethod.Text)
        num = num + InStr(alignmentName, ";", CompareMethod.Text)
        num = num + InStr(alignmentName, "|", CompareMethod.Text)
        num = num + InStr(alignmentName, ",", CompareMethod.Text)
        num = num + InStr(alignmentName, "=", CompareMethod.Text)
        num = num + InStr(alignmentName, "`", CompareMethod.Text)
        num = num + InStr(alignmentName, "~", CompareMethod.Text)
        num = num + InStr(alignmentName, "^", CompareMethod.Text)
        If num > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Lists the characters banned by invalidCharacterInName, separated by spaces for display.
    ''' </summary>
    Public Function invalidCharString() As String
        Return " * ? / \ < > : ; | , = ` ~ " & Chr(34)

    End Function


    ''' <summary>
    ''' Moves the start point so the pivot (ShiftX, ShiftY) becomes the origin, then rotates it
    ''' anticlockwise by the angle whose sine and cosine are given. The result is left relative to
    ''' the pivot. Start (11,10), pivot (10,10) and a 90 degree turn (sin 1, cos 0) give (0,1).
    ''' </summary>
    Public Sub sPBRotateAboutPt(ByRef dSin As Double, ByRef dCos As Double, ByRef ShiftX As Double, ByRef ShiftY As Double,
                                ByRef startx As Double, ByRef startY As Double, ByRef finalX As Double, ByRef finalY As Double)
        '
        ' assumed = absolute no scale
        ' assumes rotation about ShiftX, shiftY by the dSin/dcos
        ' zero rotation ==> 1,0  (maths based)
        '
        ' shift to new zero
        '
        Dim x1 As Double
        Dim y1 As Double
        x1 = startx - ShiftX
        y1 = startY - ShiftY
        '
        ' apply rotation
        '
        finalX = x1 * dCos - y1 * dSin
        finalY = x1 * dSin + y1 * dCos

    End Sub

    ''' <summary>
    ''' As the unscaled overload, but the offset from the pivot is scaled before the rotation. The
    ''' same example with scale 2 gives (0,2).
    ''' </summary>
    Public Sub sPBRotateAboutPt(ByRef dSin As Double, ByRef dCos As Double, ByRef ShiftX As Double, ByRef ShiftY As Double,
                                scale As Double,
                                ByRef startx As Double, ByRef startY As Double, ByRef finalX As Double, ByRef finalY As Double)
        '
        ' assumed = absolute with scale
        ' assumes rotation about ShiftX, shiftY by the dSin/dcos
        ' zero rotation ==> 1,0  (maths based)
        '
        ' shift applies scale    to new zero
        '
        Dim x1 As Double
        Dim y1 As Double
        x1 = (startx - ShiftX) * scale
        y1 = (startY - ShiftY) * scale
        '
        ' apply rotation
        '
        finalX = x1 * dCos - y1 * dSin
        finalY = x1 * dSin + y1 * dCos

    End Sub

    ''' <summary>
    ''' Returns the drawing's layers whose names begin with the plotting layer prefix,
    ''' case-insensitively, sorted, with layer "0" always added first. A blank prefix makes the
    ''' compared slice empty, so every layer matches.
    ''' </summary>
    Public Sub getLayerlistComboARDColours(ByRef colourLayerList As List(Of String))
        Dim mydoc As AcadDocument = clsACW.acadDWG()
        colourLayerList = New List(Of String)
        Dim layname As String
        Dim mylayer As AcadLayer
        Dim targetname As String = Trim(UCase(zdat.PlottingLayerPrefix))
        Dim tlen As Integer = Len(targetname)
        Dim tname As String
        For Each mylayer In mydoc.Layers
            tname = UCase(mylayer.Name)
            If Mid(tname, 1, tlen) = Trim(targetname) Then colourLayerList.Add(mylayer.Name)
        Next

        colourLayerList.Sort()
        colourLayerList.Insert(0, "0")

    End Sub

    ''' <summary>
    ''' Copies fromfile over tofile. A copy with no lock name goes ahead at once; otherwise the lock
    ''' is tried again and again until it is acquired, with no limit on retries.
    ''' </summary>
    Public Sub copywithlookupLock(fromfile As String, tofile As String)
        Dim lockname As String = lookupLockFile(tofile, "")
        If Trim(lockname) = "" Then
            My.Computer.FileSystem.CopyFile(fromfile, tofile, overwrite:=True)
            Exit Sub
        End If
        While True
            ' The Using block disposes the helper on every pass, including the Continue While and
            ' Exit Sub paths.
            Using myHelper = New clsLockFileHelper(lockname)
                If myHelper.LockAcquire(16) = True Then
                    My.Computer.FileSystem.CopyFile(fromfile, tofile, overwrite:=True)
                    Exit Sub
                Else
                    Continue While
                End If

            End Using
        End While

    End Sub

End Module
