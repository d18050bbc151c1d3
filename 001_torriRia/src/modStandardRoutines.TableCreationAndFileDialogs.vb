' Builds or refreshes drawing tables from row and column settings, and provides the helpers that
' work relies on: table-style lookup, alignment and rotation code mapping, a file-comparison
' report, open and save file dialogs, and angle normalization. createTable is the hub. It reads
' the table settings, then reuses a stored table found by key or creates one at a picked or given
' point. It applies the style through setStyle and findtableStyleID, and fills each cell using
' returnAlignment and returnRotationAngle. Finally it records the table handle in the store and
' writes the store to disk. Row and column arrays are read from index 1 while the drawing table is
' zero-based, so cell indexes are shifted by one throughout. Option Compare Text makes every
' string comparison here case-insensitive, including the Select Case matches on row codes, names
' and style identifiers.
Option Compare Text
Option Explicit On
Imports System.IO
Imports System.Math

Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.BoundaryRepresentation

Imports BricscadApp
Imports BricscadDb

Imports utility = torriRia.modStandardRoutines

Partial Public Module modStandardRoutines

    ''' <summary>
    ''' Fills tableObj with one drawing row for each output entry from index 1 and one column for
    ''' each columnList entry from index 1. text(0) of an output row is its row code ("" for data,
    ''' H1 for title, H2 or H3 for heading lines), and text(1) onward are the cell values. xins and
    ''' yins return the table's insertion point, and tableObj returns the table itself.
    ''' </summary>
    Public Sub createTable(ByVal trans As Teigha.DatabaseServices.Transaction, ByVal btr As Teigha.DatabaseServices.BlockTableRecord,
                           ByVal TableSetting() As String, ByVal output() As modStructures.stringHolder, ByVal columnList() As zclsTableColumnSettings,
                           ByVal tableStore As zclsAutocadTableCollectionCLASS, ByVal tableTypeInfo As IMakeBreak,
                           ByVal prompt As String, ByVal layerName As String, ByRef xins As Double, ByRef yins As Double,
                           ByVal noTitle As Boolean, ByVal noHeading As Boolean, ByVal myform As System.Windows.Forms.Form, ByRef tableObj As Teigha.DatabaseServices.Table)

        Dim i As Integer
        Dim j As Integer
        Dim r As Integer

        Dim Origin(2) As Double

        Dim StartAg As Double

        Dim titleHt As Double
        Dim titleRowHt As Double
        Dim headerHt As Double
        Dim dataHt As Double
        Dim anHT As Double

        Dim mtAlignNo As Integer
        Dim mtAngleNo As Integer
        Dim jta As Integer
        Dim tta As Integer

        Dim newtableStyle As String
        Dim tableSettingsX As zclsTableHeights

        Dim svDelay As Integer

        Dim headingHeight1 As Double
        Dim headingHeight2 As Double
        Dim headingHeight3 As Double
        Dim dataHeight As Double
        Dim cellText() As String

        Dim tu As Integer

        Dim M_DOC As BricscadApp.AcadDocument
        M_DOC = clsACW.acadDWG()

        Dim getTable As Boolean
        Dim existingTtableTypeInfo As IMakeBreak
        Dim handleX As Teigha.DatabaseServices.Handle
        Dim idX As Teigha.DatabaseServices.ObjectId
        Dim docX As Bricscad.ApplicationServices.Document
        Dim gX As Integer

        svDelay = GetTickCount()

        ' Converts the raw TableSetting lines into tableSettingsX; its dataSet flag decides below
        ' whether row heights, title font and title height come from those settings.
        getAutocadTableSettings(TableSetting, tableSettingsX)

        '  tableSettingsX.dataSet is set from getTableSettings

        svDelay = GetTickCount() - svDelay

        Dim totalDelay As Integer = GetTickCount()

        ' A zero height means leave the row alone, because every later SetRowHeight is guarded by
        ' a greater-than-zero test.
        headingHeight3 = 0
        dataHeight = 0
        headingHeight1 = 0
        headingHeight2 = 0
        titleRowHt = 0

        svDelay = GetTickCount()
        svDelay = GetTickCount() - svDelay

        ' gets heights of rows and text
        If tableSettingsX.dataSet Then
            dataHeight = tableSettingsX.txtDTableDataRowHeight
            ' A data row height of 0 in loaded settings becomes 0.5, so data rows always get an
            ' explicit height when settings exist.
            If dataHeight = 0 Then dataHeight = 0.5
            headingHeight1 = tableSettingsX.txtDHeadingLine1RowHeight
            headingHeight2 = tableSettingsX.txtDHeadingLine2RowHeight
            titleRowHt = tableSettingsX.txtDTitleRowHeight
        End If

        svDelay = GetTickCount()
        getTable = False

        ' A table already recorded under this key is updated in place instead of asking for a new
        ' position; returnTableID fills existingTtableTypeInfo with the stored entry.
        If tableStore.returnTableID(existingTtableTypeInfo, tableTypeInfo.makeKey) Then
            getTable = True
            Try
                ' The stored handle is text, so Val turns it into a number for Handle, and the
                ' active document resolves it to an ObjectId. If the entity is gone or the handle
                ' is bad, the exception sets getTable to False and a new table is drawn instead.
                handleX = New Handle(Val(existingTtableTypeInfo.ObjectHandle))
                docX = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
                idX = docX.Database.GetObjectId(False, handleX, gX)
                tableObj = trans.GetObject(idX, Teigha.DatabaseServices.OpenMode.ForWrite)
                tableObj.Visible = True
                xins = tableObj.Position.X
                yins = tableObj.Position.Y

                ' output and columnList are used from index 1, so UBound equals the row and column
                ' count; for output(0 to 5) the table gets 5 rows.
                tableObj.NumRows = UBound(output)
                tableObj.NumColumns = UBound(columnList)
                tableObj.GenerateLayout()
                tableObj.RecomputeTableBlock(True)

            Catch ex As Exception
                getTable = False

            End Try
        End If
        svDelay = GetTickCount() - svDelay

        If Not getTable Then '    Need to draw table
            Try

                ' 161229 changed as not much point  in requesting the table position if the table option has been rerun
                Dim scanPrompt As String
                scanPrompt = prompt

                Dim headerPoint As Point3d
                ' A prompt starting with # carries the position itself as #,x,y, so the table is
                ' placed without user input. Val returns 0 for a non-numeric field, which puts
                ' that coordinate at 0.
                If Mid(prompt, 1, 1) = "#"c Then
                    Dim fields() As String
                    fields = Split(prompt, ",")
                    Origin(0) = Val(fields(1))
                    Origin(1) = Val(fields(2))
                    headerPoint = New Point3d(Origin(0), Origin(1), 0)
                Else
                    Try
                        ' GetPoint is tried with the calling form first; if that throws, it is
                        ' retried with no form.
                        headerPoint = clsACW.GetPoint(scanPrompt, myform)
                    Catch ex As Exception
                        headerPoint = clsACW.GetPoint(scanPrompt, Nothing)

                    End Try
                    Origin(0) = headerPoint.X
                    Origin(1) = headerPoint.Y
                End If

                ' dump this table

                tableObj = New Teigha.DatabaseServices.Table
                Dim mydocument As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument

                ' Database defaults are set before the table is appended and registered with the
                ' transaction, so the new entity starts from the drawing's current defaults.
                tableObj.SetDatabaseDefaults(mydocument.Database)
                btr.AppendEntity(tableObj)

                trans.AddNewlyCreatedDBObject(tableObj, True)

                tableObj.NumRows = UBound(output)
                tableObj.NumColumns = UBound(columnList)
                tableObj.GenerateLayout()
                tableObj.RecomputeTableBlock(True)
                ' Position is set after the layout is generated; xins and yins then pass the
                ' chosen point back to the caller.
                tableObj.Position = headerPoint

                xins = tableObj.Position.X
                yins = tableObj.Position.Y

            Catch ex As Exception
                ' Any failure while getting the point or creating the table leaves the sub at
                ' once, so nothing is filled, stored or written to disk.
                Return
            End Try
        End If

        svDelay = GetTickCount()
        ' not available in BricsCad.
        Try
            ' Header and title suppression may throw on this platform, so each is set in its own
            ' Try, and a failure keeps the default.
            tableObj.IsHeaderSuppressed = noHeading
        Catch ex As Exception

        End Try
        Try
            tableObj.IsTitleSuppressed = noTitle
        Catch ex As Exception

        End Try

        ' 5 is the fallback text height for title, header and data rows; setStyle overwrites all
        ' three with the matched style's heights when a style is found.
        titleHt = 5
        headerHt = 5
        dataHt = 5

        setStyle(tableObj, TableSetting, titleHt, headerHt, dataHt)
        For i = 1 To UBound(columnList)
            ' columnList(i) maps to table column i - 1; a width of 0.001 or less keeps the style's
            ' width.
            If columnList(i).txtDColumnWidth > 0.001 Then tableObj.SetColumnWidth(i - 1, columnList(i).txtDColumnWidth)
        Next i

        svDelay = GetTickCount() - svDelay
        totalDelay = GetTickCount() - totalDelay

        ' get timing  on normal table

        totalDelay = GetTickCount()

        ' tu is the zero-based table row for output(i), so it is always i - 1.
        tu = -1
        For i = 1 To UBound(output)

            tu = tu + 1
            ' add a row 

            If tableObj.NumRows < tu + 1 Then
                ' When a reused table has fewer rows than needed, one row of height 1 is inserted
                ' at the current end.
                r = tableObj.NumRows
                tableObj.InsertRows(r, 1, 1)
            End If

            For r = 1 To UBound(columnList)

                ' set text heights T1, T2 , T3 . A, T1 refers to heading line 1 etc .. The function sets the text and the row height
                Dim headerTextHeight As Double

                ' Text height comes from the style: H1 rows use the title height, H2 rows the
                ' header height, and every other code, H3 included, the data height.
                Select Case Trim(output(i).text(0)) ' Header Text and Row Heights are set here

                    Case "H1"
                        headerTextHeight = titleHt
                    Case "H2"
                        headerTextHeight = headerHt
                    Case Else
                        headerTextHeight = dataHt

                End Select

                ' probably still want this. No effect until I add something to the row

                tableObj.SetRowHeight(tu, 0.01)
                ' Row height and cell text height are first reduced to 0.01 so the row can shrink
                ' to its content. The style height is then applied when above 0.01, and any
                ' per-column size set further down overrides it.
                Try
                    ' somewhere texthight to 0.01
                    tableObj.SetTextHeight(tu, r - 1, 0, 0.01)
                Catch ex As Exception

                End Try

                If headerTextHeight > 0.01 Then
                    Try
                        ' if header text is not specified then revert to default size when row deleted
                        tableObj.SetTextHeight(tu, r - 1, 0, headerTextHeight)
                    Catch ex As Exception

                    End Try
                End If
            Next


            ' j runs over this row's cell values; cell j goes to table column j - 1 and takes its
            ' formatting from columnList(j).
            For j = 1 To UBound(output(i).text)

                ' sets only the row height
                Select Case Trim(output(i).text(0))

                    Case ""
                        If dataHeight > 0 Then tableObj.SetRowHeight(tu, dataHeight)

                    Case "H1"
                        If titleRowHt > 0 Then tableObj.SetRowHeight(tu, titleRowHt)

                    Case "H2"
                        If headingHeight1 > 0 Then tableObj.SetRowHeight(tu, headingHeight1)

                    Case "H3"
                        If headingHeight2 > 0 Then tableObj.SetRowHeight(tu, headingHeight2)

                End Select

                ' c_MV    background colour  m_v|r_g_b|transparency

                If InStr(output(i).text(j), "r_g_b") > 0 Then
                    ' A value containing r_g_b is a colour instruction, not text. After splitting
                    ' on the pipe, fields 1 to 3 are red, green and blue; the cell background is
                    ' set and its text cleared. For r_g_b|200|100|50 the background becomes RGB
                    ' 200,100,50. A component above 255 makes CByte throw, and that exception is
                    ' not caught here.
                    cellText = Split(output(i).text(j), "|")

                    Dim red As Integer = CInt(Val(cellText(1)))
                    Dim green As Integer = CInt(Val(cellText(2)))
                    Dim blue As Integer = CInt(Val(cellText(3)))

                    tableObj.SetBackgroundColor(tu, j - 1, Teigha.Colors.Color.FromRgb(CByte(red), CByte(green), CByte(blue)))
                    tableObj.SetTextString(tu, j - 1, "")
                Else
                    tableObj.SetTextString(tu, j - 1, Trim(output(i).text(j)))
                End If

                ' text orientation {in acad in acad table but not bricscad

                ' my text alignment
                returnAlignment(columnList(j).cboTextJustify, mtAlignNo)
                ' 999 is returnAlignment's no-match code, so an unrecognised justification leaves
                ' the style's alignment.
                If mtAlignNo <> 999 Then
                    tableObj.SetAlignment(tu, j - 1, mtAlignNo)
                End If

                ' rely on the fact that if heights are left blank then it defaults to upper level setting. Saves doing this check against arrays
                ' see if textstyle set here

                Select Case Trim(output(i).text(0))
                    Case ""  ' Data Row

                        ' The font name is checked with testStyleID; any exception from the check
                        ' is ignored and the fill continues.
                        If Not Trim(columnList(j).cboDataFont) = "" Then
                            ' test whether textstyle is available.
                            Try
                                Dim valueInteger As Teigha.DatabaseServices.ObjectId
                                Dim done As Boolean
                                clsACW.testStyleID(columnList(j).cboDataFont, valueInteger, done)
                                If done Then
                                End If
                            Catch ex As Exception

                            End Try
                        End If

                        ' Per-column sizes apply only when positive, so a blank setting keeps the
                        ' height already set for the row.
                        If columnList(j).txtDDataTextSize > 0 Then
                            ' set text hight      data text hight 
                            tableObj.SetTextHeight(tu, j - 1, columnList(j).txtDDataTextSize)
                        End If

                        If Trim(output(i).text(0)) <> "H1" Then  ' do not change rotation for heading line/ title row 
                            ' The column's text angle is mapped to a quarter-turn code from 0 to
                            ' 3; 999 skips the call.
                            returnRotationAngle(columnList(j).cboTextAngle, mtAngleNo)
                            If mtAngleNo <> 999 Then
                                tableObj.SetTextRotation(tu, j - 1, mtAngleNo)
                            End If

                        End If

                    Case "H1"
                        ' Title font and height come from the table settings rather than the
                        ' column, and only when those settings were loaded.
                        If tableSettingsX.dataSet Then

                            '  table title row
                            If Not Trim(tableSettingsX.cboTitleFont) = "" Then
                                ' test whether textstyle is available.
                                Try
                                    Dim valueInteger As Teigha.DatabaseServices.ObjectId
                                    Dim done As Boolean
                                    clsACW.testStyleID(tableSettingsX.cboTitleFont, valueInteger, done)
                                    If done Then
                                    End If
                                Catch ex As Exception

                                End Try
                            End If

                            If tableSettingsX.txtDTitleTextHeight > 0 Then
                                ' set text hight      data text hight 
                                tableObj.SetTextHeight(tu, j - 1, tableSettingsX.txtDTitleTextHeight)
                            End If

                        End If

                    Case "H2"
                        If Not Trim(columnList(j).cboHeadingFont2) = "" Then
                            ' test whether textstyle is available.
                            Try
                                Dim valueInteger As Teigha.DatabaseServices.ObjectId
                                Dim done As Boolean
                                clsACW.testStyleID(columnList(j).cboHeadingFont2, valueInteger, done)
                                If done Then
                                End If
                            Catch ex As Exception

                            End Try
                        End If

                        If columnList(j).txtDHeadingTextSize2 > 0 Then
                            ' set text hight      data text hight 
                            tableObj.SetTextHeight(tu, j - 1, columnList(j).txtDHeadingTextSize2)
                        End If

                        ' H2 rows use the column's heading-1 rotation, and H3 rows below use the
                        ' heading-3 rotation.
                        returnRotationAngle(columnList(j).cboHeading1Rotation, mtAngleNo)
                        If mtAngleNo <> 999 Then
                            tableObj.SetTextRotation(tu, j - 1, mtAngleNo)
                        End If

                    Case "H3"
                        If Not Trim(columnList(j).cboHeadingFont3) = "" Then
                            ' test whether textstyle is available.
                            Try
                                Dim valueInteger As Teigha.DatabaseServices.ObjectId
                                Dim done As Boolean
                                clsACW.testStyleID(columnList(j).cboHeadingFont3, valueInteger, done)
                                If done Then
                                End If
                            Catch ex As Exception

                            End Try
                        End If

                        If columnList(j).txtDHeadingTextSize3 > 0 Then
                            ' set text hight      data text hight
                            tableObj.SetTextHeight(tu, j - 1, columnList(j).txtDHeadingTextSize3)
                        End If

                        ' StartAg is passed by value, so this call receives only mtAngleNo from
                        ' the three-argument overload.
                        returnRotationAngle(columnList(j).cboHeading3Rotation, mtAngleNo, StartAg)
                        If mtAngleNo <> 999 Then
                            tableObj.SetTextRotation(tu, j - 1, mtAngleNo)
                        End If

                End Select

            Next j

        Next i
        ' Layout is regenerated once, after all cells are set, so the block reflects the new
        ' content and sizes.
        tableObj.GenerateLayout()
        tableObj.RecomputeTableBlock(True)

        If Not Trim(layerName) = "" Then
            ' addLayer is called before the assignment so that the named layer exists when the
            ' table is moved onto it.
            clsACW.addLayer(layerName)
            tableObj.Layer = layerName
        End If

        ' Saving the handle under the table's key and writing the store to disk is what lets the
        ' lookup above find and reuse this table on the next run.
        tableTypeInfo.ObjectHandle = tableObj.Handle.Value.ToString
        tableStore.addTable(tableTypeInfo)

        tableStore.writeToDisk()
        totalDelay = GetTickCount() - totalDelay

    End Sub
    ''' <summary>
    ''' Reports the differences between two text files in a temporary file shown by displayFile. A
    ''' missing file produces a short report naming both paths. Otherwise lines are compared by
    ''' index, trimmed and case-insensitively, and the report is shown only when the lengths or some
    ''' lines differ.
    ''' </summary>
    Public Sub compareFiles(ByVal checkfile As String, file2 As String)
        Dim stringData As List(Of String) = New List(Of String)

        If Not PBFileExists(checkfile) Then
            stringData.Add("Check file NOT FOUND " & checkfile)
            stringData.Add("Data file is  " & file2)
            Dim tst As String
            tst = My.Computer.FileSystem.GetTempFileName
            System.IO.File.WriteAllLines(tst, stringData)
            displayFile(tst)
        Else
            '           examine this edata file
            If Not PBFileExists(file2) Then
                stringData.Add("Check file " & checkfile)
                stringData.Add("Data file NOT FOUND  " & file2)
                Dim tst As String
                tst = My.Computer.FileSystem.GetTempFileName
                System.IO.File.WriteAllLines(tst, stringData)
                displayFile(tst)
            Else
                Dim text1() As String = IO.File.ReadAllLines(checkfile)
                Dim text2() As String = IO.File.ReadAllLines(file2)

                Dim i As Integer
                Dim first As Integer
                Dim max As Integer
                Dim shortlength As Boolean = False

                ' I am not sure off the effect of a last blank line in this case

                If Not UBound(text1) = UBound(text2) Then
                    shortlength = True
                    stringData.Add("Check file is " & checkfile & "  Length " & UBound(text1))
                    stringData.Add("Data file is  " & file2 & "  Length " & UBound(text2))
                    stringData.Add("")
                End If
                first = Min(UBound(text1), UBound(text2))

                For i = 0 To first
                    ' Each differing pair is written as two lines prefixed with the index, then a
                    ' blank line.
                    If Trim(UCase(text1(i))) <> Trim(UCase(text2(i))) Then
                        stringData.Add(i & "  " & text1(i))
                        stringData.Add(i & "  " & text2(i))
                        stringData.Add("")
                        shortlength = True
                    End If
                Next i
                max = Math.Max(UBound(text1), UBound(text2))
                If Not max = first Then
                    If UBound(text1) = max Then
                        For i = first + 1 To max
                            stringData.Add(i & "  " & text1(i))
                        Next i
                    End If

                    If UBound(text2) = max Then
                        For i = first + 1 To max
                            stringData.Add(i & "  " & text2(i))
                        Next i
                    End If
                End If
                If shortlength Then
                    Dim tst As String
                    tst = My.Computer.FileSystem.GetTempFileName
                    System.IO.File.WriteAllLines(tst, stringData)
                    displayFile(tst)
                End If


            End If

        End If

    End Sub
    ''' <summary>
    ''' Uses the same text-to-code mapping as the two-argument overload. rotationAngle is ByVal, so
    ''' the radians set here (0, PI/2, PI, 3PI/2, or 1.0E+30 for no match) stay local, and callers
    ''' get only number.
    ''' </summary>
    Public Sub returnRotationAngle(ByRef rotation As String, ByRef number As Integer, ByVal rotationAngle As Double)

        Select Case rotation

            Case "0"
                number = 0
                rotationAngle = 0
            Case "90"
                number = 1
                rotationAngle = PI / 2
            Case "180"
                number = 2
                rotationAngle = PI
            Case "270"
                number = 3
                rotationAngle = (3 / 2) * PI
            Case Else
                number = 999
                rotationAngle = 1.0E+30
        End Select

    End Sub
    ''' <summary>
    ''' Maps a rotation in degrees, given as text, to the table's quarter-turn code: 90 gives 1 and
    ''' 270 gives 3. Any other text, such as 45 or blank, gives 999, which callers treat as leave
    ''' unchanged.
    ''' </summary>
    Public Sub returnRotationAngle(ByRef rotation As String, ByRef number As Integer)
        ' input in text output as number for autocad table

        Select Case rotation

            Case "0"
                number = 0
            Case "90"
                number = 1
            Case "180"
                number = 2
            Case "270"
                number = 3
            Case Else
                number = 999
        End Select

    End Sub
    ''' <summary>
    ''' Scans the settings lines from index 1 for identifiers TABLESTYLE or TABLE STYLE, parses the
    ''' style name from each, and applies the matching drawing table style; when none matches,
    ''' Standard is tried. titleHt, headerHt and dataHt take the text heights of the matched style
    ''' and keep the caller's values when no style matches.
    ''' </summary>
    Public Sub setStyle(ByRef table As Teigha.DatabaseServices.Table, data() As String, ByRef titleHt As Double, ByRef headerHt As Double, ByRef dataHt As Double)

        ' looks for table style set by user.
        '  view table settings does not keep a record of table data

        Dim i As Integer
        Dim j As Integer

        Dim holdme As New zclsTableStyle
        Dim preferencesSet As Boolean = False
        Dim tu As clsStringIdentifier

        Dim acTableStyleId As Teigha.DatabaseServices.ObjectId

        For i = 1 To UBound(data)


            tu = New clsStringIdentifier()

            tu.splitString(data(i))

            If tu.stringID = "TABLESTYLE" Or tu.stringID = "TABLE STYLE" Then

                '  there is a tablestyle, 
                holdme.breakString(data(i))

                Try
                    ' Every style line is tried, so when several match, the last one applied wins.
                    If findtableStyleID(holdme.cboTableStyle, acTableStyleId, titleHt, headerHt, dataHt) Then
                        table.TableStyle = acTableStyleId
                        preferencesSet = True '  meaning I have tried with table settings. Whether I was successful is irrelevantt
                    End If
                Catch ex As Exception

                End Try

            End If
        Next i

        ' Lookup failures are ignored, so a table with no matching style keeps its default style.
        Try
            If Not preferencesSet Then

                If findtableStyleID("Standard", acTableStyleId, titleHt, headerHt, dataHt) Then
                    table.TableStyle = acTableStyleId
                    preferencesSet = True
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Searches the drawing's acad_tablestyle dictionary through the COM document, matching names
    ''' case-insensitively. On a match it copies the data, title and header text heights and builds
    ''' the ObjectId from the style's COM object id. It returns True even if building the id threw,
    ''' in which case objectID keeps its prior value. False means no match, with every ByRef
    ''' argument left unchanged.
    ''' </summary>
    Public Function findtableStyleID(ByVal styleName As String, ByRef objectID As Teigha.DatabaseServices.ObjectId, ByRef titleHt As Double, ByRef headerHt As Double, ByRef dataHt As Double) As Boolean

        Dim M_DOC As BricscadApp.AcadDocument
        M_DOC = clsACW.acadDWG()

        Dim AcadDescriptionsDict As BricscadDb.AcadDictionary
        AcadDescriptionsDict = M_DOC.Dictionaries.Item("acad_tablestyle")

        Dim holddict As BricscadDb.AcadTableStyle

        For Each holddict In AcadDescriptionsDict

            If UCase(holddict.Name) = UCase(styleName) Then

                dataHt = holddict.GetTextHeight(BricscadDb.AcRowType.acDataRow)
                titleHt = holddict.GetTextHeight(BricscadDb.AcRowType.acTitleRow)
                headerHt = holddict.GetTextHeight(BricscadDb.AcRowType.acHeaderRow)


                Try
                    objectID = New Teigha.DatabaseServices.ObjectId(holddict.ObjectID)
                Catch ex As Exception
                End Try
                Return True
            End If

        Next

        Return False

    End Function
    ''' <summary>
    ''' Codes follow a 3 by 3 grid read row by row: Top is 1 to 3, Middle 4 to 6 and Bottom 7 to 9,
    ''' each ordered Left, Center, Right. For example, MiddleRight gives 6 and BottomLeft gives 7.
    ''' Any other text gives 999, and Option Compare Text lets middleleft match as well.
    ''' </summary>
    Public Sub returnAlignment(ByRef alignment As String, ByRef number As Integer)
        ' input set by forms get number for conversion to autocad tavle
        Select Case alignment
            Case "BottomCenter"
                number = 8
            Case "BottomLeft"
                number = 7
            Case "BottomRight"
                number = 9
            Case "MiddleCenter"
                number = 5
            Case "MiddleLeft"
                number = 4
            Case "MiddleRight"
                number = 6
            Case "TopCenter"
                number = 2
            Case "TopLeft"
                number = 1
            Case "TopRight"
                number = 3
            Case Else
                number = 999
        End Select
    End Sub
    ''' <summary>
    ''' Shows an open-file dialog and returns the chosen full path, or an empty string when the user
    ''' cancels or the dialog throws. A blank Title keeps the dialog's default caption.
    ''' </summary>
    Public Function oFD(initialDir As String, defaultExt As String, filter As String, Title As String) As String
        ' send initial directory (next 3 fields can effectively be ""

        Dim ofdi As New System.Windows.Forms.OpenFileDialog()

        Try
            If Not Trim(Title) = "" Then
                ofdi.Title = Title
            End If

            ofdi.InitialDirectory = initialDir
            ofdi.DefaultExt = defaultExt
            ofdi.Filter = filter
            Dim answ As System.Windows.Forms.DialogResult = ofdi.ShowDialog()
            If answ = Windows.Forms.DialogResult.OK Then
                Return ofdi.FileName ' this is usually dirname + "\" + filename
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Save counterpart of oFD: it pre-fills suggestedName when that is not blank and asks before
    ''' overwriting an existing file. It returns an empty string on cancel or on any exception, so
    ''' callers must test for that.
    ''' </summary>
    Public Function sFD(initialDir As String, defaultExt As String, filter As String, suggestedName As String, Title As String) As String
        ' send initial directory (next 3 fields can effectively be ""

        Dim ofdi As New System.Windows.Forms.SaveFileDialog()

        Try

            If Not Trim(Title) = "" Then
                ofdi.Title = Title
            End If

            ofdi.InitialDirectory = initialDir
            If Not Trim(suggestedName) = "" Then
                ofdi.FileName = suggestedName
            End If

            ofdi.DefaultExt = defaultExt
            ofdi.Filter = filter
            ofdi.OverwritePrompt = True
            Dim answ As System.Windows.Forms.DialogResult = ofdi.ShowDialog()
            If answ = Windows.Forms.DialogResult.OK Then
                Return ofdi.FileName ' this is usually dirname + "\" + filename
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Normalizes an angle in radians and, when it lies strictly between PI/2 and 1.505*PI, turns
    ''' it back by PI and returns True. For example, 3.5 becomes about 0.358, and 3PI/2 becomes PI/2
    ''' because 1.5PI is under the bound. PI/2 itself is left unchanged and returns False.
    ''' </summary>
    Public Function planReadableSoAngleChanged(ByRef angle As Double) As Boolean

        FixBearing(angle)
        If angle > PI / 2 And angle < 1.505 * PI Then
            angle = angle - PI
            Return True

        End If
        Return False

    End Function
    ''' <summary>
    ''' Brings an angle in radians into range by whole turns. A negative value is raised by 2PI
    ''' until it is non-negative, so -PI/2 becomes 3PI/2. Any other value is lowered until it is at
    ''' most 2PI, so 5PI becomes PI while exactly 2PI stays 2PI.
    ''' </summary>
    Public Sub FixBearing(ByRef Bear As Double)

        Dim flag As Boolean = False

        flag = False

        Do Until Bear >= 0
            Bear = Bear + (2 * PI)
            flag = True
        Loop

        If flag Then
            ' After whole turns are added, the value already lies in [0, 2PI), so the downward
            ' loop is skipped.
            Exit Sub
        End If

        Do Until Bear <= (2 * PI)
            Bear = Bear - (2 * PI)
        Loop

    End Sub

End Module
