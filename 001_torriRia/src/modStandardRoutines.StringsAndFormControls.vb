' General helpers for the rest of the program: message routing, a shell sort, lookups into the ts
' table, yes/no and check-box conversions, trimming of numeric text, combo and grid filling, layer
' reading from the active BricsCAD drawing, queuing of text and blocks into a paper cache, and
' some plane geometry. Option Compare Text makes every =, < and > string comparison in this module
' ignore case, so the sort, the first-letter tests and the ts lookups are all case-insensitive.
' The layer readers open a transaction on the active document, read the layer table and commit
' before they return. fillComboWithLayers chains getLayerList into a clsListChecker, which is
' cleared, sorted and then fills the combo. The text and block helpers only add objects to
' paperCache lists and set its update flags; they draw nothing themselves.
Option Compare Text

Partial Public Module modStandardRoutines
    ''' <summary>
    ''' With no options the message is shown at once in a box titled with the program name.
    ''' Otherwise messageOption decides: drop the message, show it, or append it to options.mlist so
    ''' the caller can report collected messages later. Any other option value falls through and
    ''' does nothing.
    ''' </summary>
    Public Sub Qmessage(ByRef Msg As String, ByVal options As clsMessageOptions)
        If options Is Nothing Then
            MsgBox(Msg, , "Civil Site Design")
        Else
            Select Case options.messageOption
                Case modEnums.messageOptions.ignoremessage
                    Exit Sub
                Case modEnums.messageOptions.showmessage
                    MsgBox(Msg, , "Civil Site Design")
                    Exit Sub
                Case modEnums.messageOptions.storemessage
                    options.mlist.Add(Msg)
                    Exit Sub
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Sorts SortArray(minRow) through SortArray(MaxRow) in place, both ends inclusive. Because of
    ''' Option Compare Text, "apple" and "Apple" compare equal and are never swapped. Example with
    ''' rows 1 to 4: gap 2 compares (1,3) and (2,4); gap 1 then compares neighbours up to row 3,
    ''' repeating passes until a pass makes no swap.
    ''' </summary>
    Public Sub PBSortStringArray(ByRef SortArray() As String, ByVal MaxRow As Integer, Optional ByVal minRow As Integer = 1)
        ' sort a string array in ascending order

        ' array to be sorted
        ' number of entries  counting from one
        ' first row of array, default=1

        Dim doSwap As String                    ' for swapping two entries  
        Dim flipped As Integer                  ' flag for ending loop
        Dim gap As Integer                      ' gap width between entries being tested

        Dim i As Integer, top As Integer        ' counters
        ' The starting gap is half the number of entries, e.g. rows 1 to 5 give 5 \ 2 = 2. With
        ' one entry, or MaxRow below minRow, the gap is 0 or less and the array is left as it is.
        gap = (MaxRow - minRow + 1) \ 2

        ' Shell interval sort: sort array, narrow by gap \ 2 each time
        Do While gap > 0

            top = MaxRow - gap
            Do
                flipped = 0                     ' reset flag

                For i = minRow To top

                    ' compare two array entries, if out of order then swap
                    If (SortArray(i) > SortArray(i + gap)) Then
                        doSwap = SortArray(i)
                        SortArray(i) = SortArray(i + gap)
                        SortArray(i + gap) = doSwap
                        ' A nonzero flipped counts as True in the Loop While test, so another pass
                        ' at this gap runs only if a swap happened.
                        flipped = i                 ' i is last flip position
                    End If

                Next i

                ' Entries after the last swap position are already in order for this gap, so the
                ' next pass stops at flipped - gap.
                top = flipped - gap                 ' decrease end of test area
            Loop While flipped            ' continue if more flips necessary

            gap = gap \ 2                     ' decrease gap
        Loop

    End Sub
    Public Sub finishTimer(ByVal startTime As Integer, ByVal message As String)
        startTime = GetTickCount() - startTime
    End Sub
    ''' <summary>
    ''' Builds a pipe-delimited list from the t field of each ts entry indexed by pipeList(1)
    ''' onward; index 0 is skipped and every entry is followed by "|". Example: pipeList holding 5
    ''' and 9 in slots 1 and 2 gives ts(5).t &amp; "|" &amp; ts(9).t &amp; "|". An upper bound of 0
    ''' gives "".
    ''' </summary>
    Public Function makePipeListH(ByRef pipeList() As Integer) As String
        Dim i As Integer
        makePipeListH = ""
        For i = 1 To UBound(pipeList)
            makePipeListH = makePipeListH & ts(pipeList(i)).t & "|"
        Next i
    End Function
    ''' <summary>
    ''' Looks for the first ts entry, among those listed in pList from index 1, whose U field equals
    ''' tStr uppercased, and returns that entry's a field. When nothing matches, tStr comes back
    ''' unchanged.
    ''' </summary>
    Public Function makeNumberH(ByRef pList() As Integer, ByRef tStr As String) As String
        Dim i As Integer
        For i = 1 To UBound(pList)
            If UCase(tStr) = ts(pList(i)).U Then Return ts(pList(i)).a
        Next i
        Return tStr
    End Function

    ''' <summary>
    ''' Works the other way from makeNumberH: tStr matches an entry if it equals either its E field
    ''' or its a field, and the entry's t field is returned. Both tests ignore case, the second
    ''' through Option Compare Text. The first matching entry wins, and with no match tStr is
    ''' returned.
    ''' </summary>
    Public Function makeTextH(ByRef pList() As Integer, ByRef tStr As String) As String
        Dim i As Integer, us As Integer
        For i = 1 To UBound(pList)
            If UCase(tStr) = UCase(ts(pList(i)).E) Then Return ts(pList(i)).t
            If tStr = ts(pList(i)).a Then Return ts(pList(i)).t
        Next i
        Return tStr
    End Function
    ''' <summary>
    ''' Sets up the plot-item edit form with the label-style ID for this combo kind, the style to
    ''' preselect and zdat.localPlotItems, then shows it modally through BricsCAD, so this call
    ''' returns only after the form closes.
    ''' </summary>
    Public Sub editLabelStyle(ByVal editList As modUtilStandard.comboSpecial, ByVal selectedEntry As String)
        Dim frm As New frmPlotItemEditList
        frm.plottingtype = clsALLData.labelStyleTextID(editList)
        frm.specifiedStyle = selectedEntry
        frm.editplotlist = zdat.localPlotItems
        Bricscad.ApplicationServices.Application.ShowModalDialog(frm)
    End Sub
    ''' <summary>
    ''' Returns the number after the first "=" or "/" in a scale string, with "=" checked first, and
    ''' returns 1 when neither is present. Examples: "1=250" gives 250, "1/500" gives 500 and
    ''' "1:100" gives 1. Val reads only the leading number, so "1=250 m" gives 250, while "1=" gives
    ''' 0 because Val("") is 0.
    ''' </summary>
    Public Function workoutscale(ByVal scale As String) As Double
        Dim t() As String
        workoutscale = 1
        On Error Resume Next
        If InStr(scale, "=") > 0 Then
            t = Split(scale, "=")
            workoutscale = Val(t(1))
            Exit Function
        End If
        If InStr(scale, "/") > 0 Then
            t = Split(scale, "/")
            workoutscale = Val(t(1))
            Exit Function
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Inclusive range test that widens both ends by 0.001. With start 100 and end 200, 99.9995 is
    ''' in range and 200.0015 is not.
    ''' </summary>
    Public Function inRange(ByRef chainage As Double, ByRef startVal As Double, ByRef endVal As Double) As Boolean
        If chainage + 0.001 >= startVal And chainage - 0.001 <= endVal Then Return True Else Return False
    End Function
    ''' <summary>
    ''' Open interval from v1 to v2, widened by tolerance on both sides; v1 must be the lower bound.
    ''' With v1 10, v2 20 and tolerance 0.5, 9.6 is inside, and 9.5 is outside because the
    ''' comparison is strict.
    ''' </summary>
    Public Function inBetweenWithTolerance(ByRef value As Double, ByRef v1 As Double, ByRef v2 As Double, ByRef tolerance As Double) As Boolean
        If value + tolerance > v1 And value - tolerance < v2 Then Return True Else Return False
    End Function
    ''' <summary>
    ''' Returns NEWNAME only when CURRENTNAME matches OLDNAME, ignoring case and surrounding spaces.
    ''' Otherwise CURRENTNAME comes back untouched, so it can be applied to every name in a list.
    ''' </summary>
    Public Function RENAMEyUK(ByVal CURRENTNAME As String, ByVal OLDNAME As String, ByVal NEWNAME As String) As String
        If Trim(UCase(CURRENTNAME)) = Trim(UCase(OLDNAME)) Then
            RENAMEyUK = NEWNAME
        Else
            RENAMEyUK = CURRENTNAME
        End If
    End Function
    ''' <summary>
    ''' The profile type comes first: type "FSL" with alignment "Road1" gives "FSL-Road1".
    ''' </summary>
    Public Function makeProfileName(ByRef alignment As String, ByRef profileType As String) As String
        makeProfileName = profileType & "-" & alignment
    End Function
    ''' <summary>
    ''' dist and offset are the DotProd and CrossProd values for the points (x1,y1), (x2,y2) and
    ''' (x3,y3), each divided by OneLen. OneLen is ByRef, so a zero passed in is replaced by the
    ''' length from point 1 to point 2 and written back to the caller. When points 1 and 2 coincide,
    ''' the length stays 0 and the routine instead returns offset 0 and the straight distance from
    ''' point 1 to point 3.
    ''' </summary>
    Public Sub qDistAlong(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x3 As Double, ByRef y3 As Double, ByRef OneLen As Double, ByRef dist As Double, ByRef offset As Double)
        ' gives coordinates distance along line and offset
        Dim a As BelneNia, b As BelneNia, c As BelneNia, Prod1 As Double, Prod2 As Double
        b.X = x1
        b.Y = y1
        a.X = x2
        a.Y = y2
        c.X = x3
        c.Y = y3
        Prod1 = DotProd(b, a, c)
        Prod2 = CrossProd(b, a, c)

        ' default OneLen
        If OneLen = 0# Then OneLen = myUtility.distance(x1, y1, x2, y2)

        ' default values
        If OneLen = 0.0# Then
            offset = 0
            dist = myUtility.distance(x1, y1, x3, y3)
        Else
            offset = Prod2 / OneLen
            dist = Prod1 / OneLen
        End If

    End Sub
    ''' <summary>
    ''' Runs qDistAlong with point 3 on the extension of the line from (0,0) to (10,10). OneLen
    ''' starts at 0, so the line length, about 14.142, is computed inside the call. The results are
    ''' not checked.
    ''' </summary>
    Public Sub TestqDistAlong()
        Dim x1 As Double, y1 As Double, x2 As Double, y2 As Double, x3 As Double, y3 As Double, OneLen As Double, dist As Double, offset As Double
        x1 = 0
        y1 = 0
        x2 = 10
        y2 = 10
        x3 = 11
        y3 = 11
        qDistAlong(x1, y1, x2, y2, x3, y3, OneLen, dist, offset)
    End Sub
    ''' <summary>
    ''' Replaces each of these characters with "-", including the double quote given by Chr(34).
    ''' Example: "A/B:C" becomes "A-B-C". All other characters are kept.
    ''' </summary>
    Public Function removeInvalidCharFUN(ByVal name As String) As String
        name = Replace(name, "<", "-")
        name = Replace(name, ">", "-")
        name = Replace(name, "/", "-")
        name = Replace(name, "\", "-")
        name = Replace(name, ":", "-")
        name = Replace(name, ";", "-")
        name = Replace(name, "*", "-")
        name = Replace(name, "|", "-")
        name = Replace(name, ",", "-")
        name = Replace(name, "=", "-")
        name = Replace(name, "?", "-")
        name = Replace(name, Chr(34), "-")
        removeInvalidCharFUN = name
    End Function
    ''' <summary>
    ''' Turns each comma into a space and trims the result, so "1,2," gives "1 2". Because value is
    ''' ByRef, the Mid statement also changes the caller's string, which keeps the spaces but is not
    ''' trimmed. A string with no comma is returned as it is, untrimmed.
    ''' </summary>
    Public Function noComma(ByRef value As String) As String
        Dim i As Integer, us As Integer, uaa As String
        If InStr(value, ",") = 0 Then Return value
        For i = 1 To Len(value)
            If Mid(value, i, 1) = "," Then Mid(value, i, 1) = " "
        Next i
        noComma = Trim(value)
    End Function
    ''' <summary>
    ''' Used by VdToACText, so underscores in plotted text appear as spaces.
    ''' </summary>
    Public Function removeUnder(ByRef aText As String) As String
        removeUnder = Replace(aText, "_", " ")
    End Function
    ''' <summary>
    ''' Replaces each pipe with a lowercase letter l, e.g. "A|B" becomes "AlB", so the text can sit
    ''' inside pipe-delimited lists such as those split by colComboList.
    ''' </summary>
    Public Function removePipe(ByRef aText As String) As String
        removePipe = Replace(aText, "|", "l")
        Dim us As Integer
    End Function
    Public Sub setcombo(ByRef combo As ComboBox, ByRef value As String)
        ' Any error while setting Text is ignored, and the combo keeps whatever it showed before.
        On Error Resume Next
        combo.Text = value
    End Sub
    ''' <summary>
    ''' Checks the first character after trimming, so "yes", " y", "1" and "10" all give "1".
    ''' Anything else, including an empty string, gives "0"; Mid on an empty string returns ""
    ''' rather than raising.
    ''' </summary>
    Public Function yesToZeroOne(ByVal inputstr As String) As String

        ' convert Y/N to 1/0

        Dim temp As String
        temp = Trim(UCase(inputstr))

        ' return "1" if first letter is y or 1
        Try
            If Mid(temp, 1, 1) = "Y" Or Mid(temp, 1, 1) = "1" Then
                yesToZeroOne = "1"
                Exit Function
            Else
                yesToZeroOne = "0"
            End If
        Catch Err As Exception
            yesToZeroOne = "0"
        End Try
    End Function

    ''' <summary>
    ''' True only when the first non-space character is Y or y. Empty or blank input gives False.
    ''' </summary>
    Public Function stringIsYes(ByRef aString As String) As Boolean

        ' convert Y/N to True/False

        Dim temp As String
        temp = Trim(UCase(aString))
        ' return True if first letter is y
        Try
            If Mid(temp, 1, 1) = "Y" Then
                stringIsYes = True
            Else
                stringIsYes = False
            End If
        Catch Err As Exception
            stringIsYes = False
        End Try
    End Function
    ''' <summary>
    ''' Not the inverse of stringIsYes: input such as "1" or "" makes both functions return False.
    ''' </summary>
    Public Function stringIsNo(ByRef aString As String) As Boolean

        ' convert N/Y to True/False

        Dim temp As String
        temp = Trim(UCase(aString))
        ' return True if first letter is n
        If Mid(temp, 1, 1) = "N" Then
            stringIsNo = True
        Else
            stringIsNo = False
        End If
    End Function
    ''' <summary>
    ''' Only the first character of the trimmed string is compared, so matchTo must be a single
    ''' character to ever match. An empty aString with an empty matchTo returns True.
    ''' </summary>
    Public Function stringIsCharacter(ByRef aString As String, ByRef matchTo As String) As Boolean

        ' return True if first letter matches the given character

        Dim temp As String
        temp = Trim(UCase(aString))
        If Mid(temp, 1, 1) = UCase(matchTo) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The box is checked for "True" (in any case, under Option Compare Text) or for any string
    ''' whose Val is 1, such as "1", "1.0" or "1abc". Strings such as "2", "" or "False" leave it
    ''' unchecked.
    ''' </summary>
    Public Sub SetCheckBoxSTR(ByRef number As String, ByRef checkBox As CheckBox)
        If number = "True" Then
            checkBox.Checked = True
        Else
            If Val(number) = 1 Then
                checkBox.Checked = True
            Else
                checkBox.Checked = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stricter than SetCheckBoxSTR: only "1" after trimming checks the box, so "1.0" leaves it
    ''' unchecked. Pairs with readCheckBox01.
    ''' </summary>
    Public Sub SetCheckBox01(ByRef number As String, ByRef checkBox As CheckBox)
        If Trim(number) = "1" Then
            checkBox.Checked = True
        Else
            checkBox.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Any nonzero value checks the box. Pairs with readCheckBox, which writes back 1 or 0.
    ''' </summary>
    Public Sub SetCheckBox(ByRef number As Integer, ByRef checkBox As CheckBox)
        If number = 0 Then
            checkBox.Checked = False
        Else
            checkBox.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Replaces the caller's list with a new one holding the name of every record in the active
    ''' drawing's layer table, sorted with the default string comparer. The records are opened
    ''' inside the transaction started here, which is committed once the table has been read.
    ''' </summary>
    Public Sub getLayerList(ByRef list As List(Of String))
        list = New List(Of String)
        Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim db As Teigha.DatabaseServices.Database = doc.Database
        Dim tm As Teigha.DatabaseServices.TransactionManager = doc.TransactionManager
        Dim myT As Teigha.DatabaseServices.Transaction = tm.StartTransaction()
        Dim layerTable As Teigha.DatabaseServices.LayerTable = _
           DirectCast(db.LayerTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead), _
                                      Teigha.DatabaseServices.LayerTable)
        Dim ltr As Teigha.DatabaseServices.LayerTableRecord
        For Each tblId As Teigha.DatabaseServices.ObjectId In layerTable
            ltr = tblId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
            list.Add(ltr.Name)
            ltr.Dispose()
        Next
        layerTable.Dispose()
        myT.Commit()
        myT.Dispose()
        tm.Dispose()
        list.Sort()
    End Sub
    Public Sub fillUnitsComboProf(ByRef cbo As ComboBox)
        stringConstants.cboTsPlotUnits.combo(cbo)
        cbo.Text = ts(163).t
    End Sub
    Public Sub fillunitscombo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        cbo.Items.Add("mm")
        cbo.Items.Add("cm")
        cbo.Items.Add("Metres")
    End Sub
    Public Sub filldecimalsCombo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        cbo.Items.Add("0")
        cbo.Items.Add("1")
        cbo.Items.Add("2")
        cbo.Items.Add("3")
        cbo.Items.Add("4")
    End Sub
    ''' <summary>
    ''' Keys are the names in upper case and values keep the original spelling, so a caller can look
    ''' up a layer in any case by uppercasing its query. When two names differ only in case, the
    ''' first one read is kept. Unlike the List overload, the result is not sorted.
    ''' </summary>
    Public Sub getLayerList(ByRef list As Dictionary(Of String, String))
        list = New Dictionary(Of String, String)
        Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim db As Teigha.DatabaseServices.Database = doc.Database
        Dim tm As Teigha.DatabaseServices.TransactionManager = doc.TransactionManager
        Dim myT As Teigha.DatabaseServices.Transaction = tm.StartTransaction()
        Dim upperlayername As String
        Dim layerTable As Teigha.DatabaseServices.LayerTable = _
           DirectCast(db.LayerTableId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead), _
                                      Teigha.DatabaseServices.LayerTable)
        Dim ltr As Teigha.DatabaseServices.LayerTableRecord
        For Each tblId As Teigha.DatabaseServices.ObjectId In layerTable
            ltr = tblId.GetObject(Teigha.DatabaseServices.OpenMode.ForRead)
            upperlayername = UCase(ltr.Name)
            If list.ContainsKey(upperlayername) = False Then
                list.Add(upperlayername, ltr.Name)
            End If
            ltr.Dispose()
        Next
        layerTable.Dispose()
        myT.Commit()
        myT.Dispose()
        tm.Dispose()
    End Sub
    ''' <summary>
    ''' A fresh clsListChecker is cleared, given the layer names, sorted and then asked to fill cbo,
    ''' in that order.
    ''' </summary>
    Public Sub fillComboWithLayers(ByRef cbo As ComboBox)

        Dim tempList As List(Of String)
        Dim listChecker As clsListChecker
        tempList = New List(Of String)
        listChecker = New clsListChecker
        listChecker.clear()
        ' timecheck
        Dim startTime As Integer
        startTime = GetTickCount()
        getLayerList(tempList)
        startTime = GetTickCount() - startTime
        ' timecheck
        listChecker.addEntry(tempList)
        listChecker.sortList()
        listChecker.fillComboBox(cbo)
    End Sub
    ''' <summary>
    ''' Returns 1 or 0 for checked or unchecked, the same values SetCheckBox reads.
    ''' </summary>
    Public Function readCheckBox(ByRef checkBox As CheckBox) As Integer
        If checkBox.Checked Then
            Return 1
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' SCREENSIZE holds the current viewport size in pixels. The pixel corners (0,0) and
    ''' (width,height) are converted to world points, and their absolute coordinate differences give
    ''' the visible width and height in drawing units. The X and Y differences are returned
    ''' separately, so the order of the two corners does not matter.
    ''' </summary>
    Public Sub screenSize(ByRef xrange As Double, ByRef yrange As Double)
        Dim editor As Bricscad.EditorInput.Editor
        Dim start As System.Drawing.Point
        Dim ending As System.Drawing.Point
        Dim Sstart As Teigha.Geometry.Point3d
        Dim SEnd As Teigha.Geometry.Point3d
        Dim screenSizeH As Object
        editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        screenSizeH = Bricscad.ApplicationServices.Application.GetSystemVariable("SCREENSIZE")
        start = New System.Drawing.Point(0, 0)
        ending = New System.Drawing.Point(screenSizeH(0), screenSizeH(1))
        Sstart = editor.PointToWorld(start)
        SEnd = editor.PointToWorld(ending)
        xrange = Math.Abs(Sstart.X - SEnd.X)
        yrange = Math.Abs(Sstart.Y - SEnd.Y)
    End Sub
    ''' <summary>
    ''' Returns "1" or "0", the strings SetCheckBox01 accepts.
    ''' </summary>
    Public Function readCheckBox01(ByRef checkBox As CheckBox) As String
        If checkBox.Checked Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
    Public Sub okMessage(ByVal message As String)
        MsgBox(message, , "Civil Site Design")
    End Sub
    ''' <summary>
    ''' Returns MsgBoxResult.Yes or MsgBoxResult.No according to the button the user presses.
    ''' </summary>
    Public Function yesNoMessage(ByVal message As String) As MsgBoxResult
        yesNoMessage = MsgBox(message, MsgBoxStyle.YesNo, "Civil Site Design")
    End Function
    ''' <summary>
    ''' Returns "Yes" or "No", the same two items FillYesNo adds, and stringIsYes reads them back.
    ''' </summary>
    Public Function readCheckBoxAsString(ByRef checkBox As CheckBox) As String
        If checkBox.Checked Then
            Return "Yes"
        Else
            Return "No"
        End If
    End Function
    Public Sub FillYesNo(ByRef cboBox As DataGridViewComboBoxColumn)
        cboBox.Items.Clear()
        cboBox.Items.Add("Yes")
        cboBox.Items.Add("No")
    End Sub
    Public Sub FillYesNo(ByRef cboBox As ComboBox)
        cboBox.Items.Clear()
        cboBox.Items.Add("Yes")
        cboBox.Items.Add("No")
    End Sub

    ''' <summary>
    ''' Blank or space-only text gives defaultDub; otherwise Val takes the leading number, so
    ''' "12abc" gives 12 and "abc" gives 0. The result, including the default, is then raised to
    ''' minVal, so "-5" with minVal 0 gives 0.
    ''' </summary>
    Public Sub makeDouble(ByRef tempStr As String, ByRef value As Double, ByRef defaultDub As Double, ByRef minVal As Double)
        If Trim(tempStr) = "" Then
            value = defaultDub
        Else
            value = Val(tempStr)
        End If
        If value < minVal Then value = minVal
    End Sub
    ''' <summary>
    ''' Works from the end of the string, blanking zeros until it meets the decimal point or another
    ''' digit, then trims. "12.500" becomes "12.5" and "3.000" becomes "3.", leaving the point for
    ''' sRemoveTrailingDecimal. The scan does not look for a decimal point first, so "1200" becomes
    ''' "12".
    ''' </summary>
    Public Sub sRemoveTrailingZeroes(ByRef sText As String)
        Dim i As Integer
        If Trim(sText) = "" Then Exit Sub

        For i = Len(sText) To 1 Step -1
            If Mid(sText, i, 1) = "." Then
                Exit For
            ElseIf Mid(sText, i, 1) = "0" Then
                Mid(sText, i, 1) = " "
            Else
                Exit For
            End If
        Next i
        sText = Trim(sText)
    End Sub
    ''' <summary>
    ''' Drops one final decimal point, e.g. "3." becomes "3". Strings that do not end in "." are
    ''' only trimmed.
    ''' </summary>
    Public Sub sRemoveTrailingDecimal(ByRef sText As String)
        Dim i As Integer
        If Trim(sText) = "" Then Exit Sub
        i = Len(sText)
        If i = 0 Then Exit Sub
        If Mid(sText, i, 1) = "." Then Mid(sText, i, 1) = " "
        sText = Trim(sText)
    End Sub
    ''' <summary>
    ''' Queues a block insert at angle 0 with the given position, scales and layer. Setting
    ''' updateBlock marks the cache as holding new blocks.
    ''' </summary>
    Public Sub vdToACSymbol(ByVal paperCache As clsMyObjectCollection, ByRef symbolName As String, ByRef x As Double, ByRef y As Double, ByRef xScale As Double, ByRef yScale As Double, ByRef layer As String)
        Dim symbolP As clsAutocadBlock
        symbolP = New clsAutocadBlock

        With symbolP
            .x = x
            .y = y
            .name = symbolName
            .xScale = xScale
            .yScale = yScale
            .angle = 0
            .blockLayer = layer
        End With

        paperCache.blocks.Add(symbolP)
        paperCache.updateBlock = True
    End Sub

    ''' <summary>
    ''' Queues a text object with underscores shown as spaces through removeUnder. Setting
    ''' updateText marks the cache as holding new text.
    ''' </summary>
    Public Sub VdToACText(ByVal paperCache As clsMyObjectCollection, ByRef fontName As String, ByRef sText As String, ByRef x1 As Double, ByRef y1 As Double, ByRef tHeight As Single, ByRef Hor As Integer, ByRef Vert As Integer, ByRef colour As Integer, ByRef angle As Double, ByRef layer As String)

        Dim textP As clsAutocadText
        textP = New clsAutocadText
        With textP
            .x = x1
            .y = y1
            .textAngle = angle
            .textLayer = layer
            .textSize = tHeight
            .textStyle = fontName
            .text = removeUnder(sText)
            .horizontalMode = Hor
            .verticalMode = Vert
        End With

        paperCache.text.Add(textP)


        paperCache.updateText = True

    End Sub

    ''' <summary>
    ''' Returns True when atext is empty or only spaces, and shows the message only when that
    ''' message is not blank. Non-blank text returns False and shows nothing.
    ''' </summary>
    Public Function textBoxBlankShowMessage(ByVal atext As String, ByVal message As String) As Boolean


        textBoxBlankShowMessage = False
        If Trim(atext) = "" Then
            textBoxBlankShowMessage = True
            If Trim(message) <> "" Then MsgBox(message, , "Civil Site Design")
        End If
    End Function

    ''' <summary>
    ''' Adds num empty rows; a num of zero or less adds none.
    ''' </summary>
    Public Sub addRows(ByRef grid As DataGridView, ByRef num As Integer)
        Dim i As Integer
        For i = 1 To num
            grid.Rows.Add()
        Next
    End Sub

    ''' <summary>
    ''' When a cell of the grid is being edited, the current cell is moved to row 0 of this column
    ''' and the edit is ended before the items are cleared, so no cell is still editing while its
    ''' item list is emptied. This needs at least one row in the grid. On Error Resume Next lets a
    ''' failed Add be skipped while the remaining strings are still added.
    ''' </summary>
    Public Sub colComboList(ByRef column As DataGridViewComboBoxColumn, ByVal tstr As List(Of String))
        If column.DataGridView?.EditingControl IsNot Nothing Then column.DataGridView.CurrentCell = column.DataGridView(column.Index, 0) : column.DataGridView.EndEdit()
        column.Items.Clear()
        Dim temp As String
        On Error Resume Next
        For Each temp In tstr
            column.Items.Add(temp)
        Next
    End Sub
    ''' <summary>
    ''' Splits a pipe-delimited list into items, turning pieces made only of spaces into "". "A|
    ''' |B|" gives "A", "", "B" and "", so the trailing pipe that makePipeListH writes produces a
    ''' final empty item.
    ''' </summary>
    Public Sub colComboList(ByRef column As DataGridViewComboBoxColumn, ByVal tstr As String)
        Dim t() As String
        Dim i As Integer
        t = Split(tstr, "|")
        If column.DataGridView?.EditingControl IsNot Nothing Then column.DataGridView.CurrentCell = column.DataGridView(column.Index, 0) : column.DataGridView.EndEdit()
        column.Items.Clear()
        For i = 0 To UBound(t)
            If Trim(t(i)) = "" Then t(i) = ""
            On Error Resume Next
            column.Items.Add(t(i))
        Next i

    End Sub

    ''' <summary>
    ''' Preloads the input form with the prompt and defaultVal and shows it modally. The form's
    ''' enteredText is then returned trimmed, and the form is closed.
    ''' </summary>
    Public Function myInputBox(ByVal prompt As String, ByVal defaultVal As String, ByVal ownerForm As Form) As String
        Dim frm As frmInputBox
        frm = New frmInputBox
        frm.prompt = prompt
        frm.enteredText = defaultVal
        Bricscad.ApplicationServices.Application.ShowModalDialog(frm)
        myInputBox = Trim(frm.enteredText)
        frm.Close()
    End Function

    Public Sub compareStrings(ByVal str1 As String, ByVal str2 As String)

        Dim i As Integer
        For i = 1 To Len(str1)
            If Mid(str1, i, 1) <> Mid(str2, i, 1) Then

            End If
        Next
    End Sub

    ''' <summary>
    ''' temp is a Double, which holds every Integer exactly, so the swap loses no value.
    ''' </summary>
    Public Sub swapInteger(ByRef str1 As Integer, ByRef str2 As Integer)
        Dim temp As Double
        temp = str1
        str1 = str2
        str2 = temp
    End Sub

    Public Sub swapDouble(ByRef str1 As Double, ByRef str2 As Double)
        Dim temp As Double
        temp = str1
        str1 = str2
        str2 = temp
    End Sub

    Public Sub swapBoolean(ByRef str1 As Boolean, ByRef str2 As Boolean)
        Dim temp As Boolean
        temp = str1
        str1 = str2
        str2 = temp
    End Sub

    Public Sub swapString(ByRef str1 As String, ByRef str2 As String)
        Dim temp As String
        temp = str1
        str1 = str2
        str2 = temp
    End Sub
    ''' <summary>
    ''' Unlike sRemoveTrailingZeroes, this returns a new string, leaves aText alone and returns
    ''' numbers with no point unchanged. It cuts the string after the last character that is not
    ''' "0": "12.500" gives "12.5" and "12.000" gives "12.", since the point itself stops the scan.
    ''' </summary>
    Public Function removeTrailingZero(ByRef aText As String) As String
        Dim i As Integer
        ' from is a string containing a number
        ' the numbet must have a decimal place in it

        ' remove trailing zeroes in numbers with decimal places
        ' works for numbers without decimal places too

        ' numbers with no decimal point are returned unchanged
        If InStr(aText, ".") = 0 Then
            removeTrailingZero = aText
            Exit Function
        End If

        ' now testing when a decimal point is present
        ' because we come to the decimal point first before we get to the 
        ' numbers so i is never less than 1 
        For i = Len(aText) To 1 Step -1
            If Mid(aText, i, 1) <> "0" Then
                ' return the string up to the last non zero character
                removeTrailingZero = Mid(aText, 1, i)
                Exit Function
            End If
        Next i

        ' if all the characaters are 0's then I must equal 0 and 
        ' we should return the original string
        removeTrailingZero = aText
    End Function

    ''' <summary>
    ''' Only one final point is removed, so removeTrailingDecimal(removeTrailingZero("3.00")) gives
    ''' "3". A one-character string such as "." comes back unchanged.
    ''' </summary>
    Public Function removeTrailingDecimal(ByRef aText As String) As String
        ' from is a string containing a number
        ' the number must have a decimal place in it
        Dim length As Integer
        length = Len(aText)

        If length <= 1 Then
            removeTrailingDecimal = aText
            Exit Function
        End If
        If Mid(aText, length, 1) = "." Then
            removeTrailingDecimal = Mid(aText, 1, length - 1)
            Exit Function
        End If
        removeTrailingDecimal = aText
    End Function

    ''' <summary>
    ''' Moves distance from (x,y), with sinsq used as the multiplier on x and cossq on y, both taken
    ''' as given. Example: sinsq 1, cossq 0 and distance 5 from (0,0) give (5,0).
    ''' </summary>
    Public Sub computePointByCos(ByVal x As Double, ByVal y As Double, ByVal cossq As Double, ByVal sinsq As Double, ByVal distance As Double, ByRef x2 As Double, ByRef y2 As Double)
        x2 = x + distance * sinsq
        y2 = y + distance * cossq
    End Sub
    ''' <summary>
    ''' For a circular arc of the given radius from (x1,y1) to (x2,y2), this finds the intersection
    ''' point of the tangents at the two ends and the arc centre. angleCentre is half the arc's
    ''' central angle, which is also the angle between the chord and the tangent at the start. The
    ''' intersection point lies triLength, equal to radius times tan(angleCentre), along the
    ''' tangent, and the centre lies one radius along the perpendicular to that tangent. ccwFlag
    ''' picks the side. Example: chord 10 and radius 10 give a half-chord of 5, adjacent 8.660,
    ''' angleCentre 30 degrees and triLength 5.774. A radius below half the chord makes Sqrt return
    ''' NaN, so all outputs are NaN.
    ''' </summary>
    Public Sub computeIP(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal radius As Double, ByVal ccwFlag As Boolean, ByRef ipx As Double, ByRef ipy As Double, ByRef cx As Double, ByRef cy As Double)
        Dim sideLength As Double
        Dim adjacent As Double
        Dim oppSide As Double
        Dim angle As Double
        Dim angleCentre As Double
        Dim triLength As Double

        sideLength = myUtility.distance(x1, y1, x2, y2) / 2
        adjacent = Math.Sqrt(radius * radius - sideLength * sideLength)
        oppSide = adjacent / radius

        angle = myUtility.fGetBearRad(x1, y1, x2, y2)

        angleCentre = Math.Acos(oppSide)
        triLength = sideLength / Math.Cos(angleCentre)
        If ccwFlag Then
            myUtility.sPBBandD(x1, y1, angle + angleCentre, triLength, ipx, ipy)
            myUtility.sPBBandD(x1, y1, angle + angleCentre - Math.PI / 2, radius, cx, cy)
        Else
            myUtility.sPBBandD(x1, y1, angle - angleCentre, triLength, ipx, ipy)
            myUtility.sPBBandD(x1, y1, angle - angleCentre + Math.PI / 2, radius, cx, cy)
        End If
    End Sub
    ''' <summary>
    ''' Sorts the caller's checker, then copies returnList entries from index 1 onward, skipping
    ''' index 0. An entry whose Add throws is skipped and the rest are still added.
    ''' </summary>
    Public Sub fillCombo(ByRef cbo As ComboBox, ByRef aList As clsListChecker)

        Dim this() As String
        Dim i As Integer
        cbo.Items.Clear()
        aList.sortList()
        aList.returnList(this)
        For i = 1 To UBound(this)
            Try
                cbo.Items.Add(this(i))
            Catch ex As Exception
            End Try
        Next i
    End Sub
    ''' <summary>
    ''' Sorts the caller's list in place before filling cbo, so the caller also sees the sorted
    ''' order. An entry whose Add throws is skipped.
    ''' </summary>
    Public Sub fillCombo(ByRef cbo As ComboBox, ByRef aList As List(Of String))

        cbo.Items.Clear()
        aList.Sort()
        For Each entry As String In aList
            Try
                cbo.Items.Add(entry)
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Adds at most one row, and only when the grid has fewer than testRow + 2 rows. Example:
    ''' testRow 3 with 4 rows adds one, leaving 5.
    ''' </summary>
    Public Sub addrowtoflexIfNeeded(ByVal testRow As Integer, ByVal flex As DataGridView)

        If testRow + 2 > flex.Rows.Count Then
            flex.Rows.Add()
        End If
    End Sub
    ''' <summary>
    ''' Erases every entity on the named layer; the layer record itself is left in place. Layer "0"
    ''' is skipped.
    ''' </summary>
    Public Sub deleteLayerBySelSet(ByRef name As String)

        ' use the select set method to see if we can find any 
        ' entities on this layer.
        ' if we find an entity then erase that entity
        Dim acad As BricscadApp.AcadDocument
        Dim ss As BricscadApp.AcadSelectionSet
        Dim dCodes() As Short
        Dim dValues() As Object

        acad = clsACW.acadDWG()
        If Trim(name) = "0" Then
            Exit Sub
        End If

        ' Uses a COM selection set with a fixed name, which Delete below removes so the same name
        ' can be used on the next call.
        ss = acad.SelectionSets.Add("ardInter")

        ReDim dCodes(0)
        ReDim dValues(0)
        '8 is the group code for layer name
        dCodes(0) = 8
        dValues(0) = name

        ' acSelectionSetAll with the group code 8 filter selects entities on that layer throughout
        ' the drawing, not only those on screen.
        ss.Select(BricscadDb.AcSelect.acSelectionSetAll, , , dCodes, dValues)
        ' Errors from Erase are ignored, and the selection set is still deleted afterwards.
        On Error Resume Next
        ss.Erase()
        ss.Delete()

    End Sub

End Module
