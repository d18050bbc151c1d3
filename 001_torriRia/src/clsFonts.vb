' Keeps a list of font names, reads it from and writes it to fonts.txt in the common folder, and
' turns it into text styles in the active drawing. FontList is used from index 1 upward, and slot
' 0 is left empty. ReadFontDetails runs once per instance, guarded by dataRead, and makes sure
' ISOCP.shx is in the list before CreateFOnts adds any missing styles. The combo and pipe-list
' methods refill FontList from the drawing's text styles through getTextStyleList, so
' fontsReadFromGrid has to run straight before fontsWriteToFile for the file to receive what the
' grid shows.
Option Compare Text
Imports torriRia.clsACW
Imports rendaRo.modFileWriting
Public Class clsFonts

    ''' <summary>
    ''' One-based list of font or style names; index 0 is never filled.
    ''' </summary>
    Dim FontList() As String
    Dim dataRead As Boolean


#Region " Properties "
    ''' <summary>
    ''' Needs FontList to hold at least one entry. A freshly constructed instance has only slot 0,
    ''' so this throws until a fill method has run.
    ''' </summary>
    Function defaultFont() As String
        Return FontList(1)
    End Function
#End Region

    Private Sub ReadFontDetails()

        If dataRead Then Exit Sub

        Dim rf As clsMyFileRead
        Dim CurLineData As String
        Dim tfile As String
        Dim i As Integer
        Dim standardFont As Boolean
        standardFont = False

        '  Must have the font name in the order required by the autocad font popup menu
        '  on the text style dialog box.
        i = 0

        tfile = zdat.filePaths.commonFolder & "fonts.txt"

        ' When fonts.txt is missing, the list becomes just ISOCP.shx and the read loop is skipped.
        ' standardFont is set so the block after the label does not append it a second time.
        If Not PBFileExists(tfile) Then
            ReDim FontList(0)
            getMess1 = GETTEXT(3360, "Error. Unable to read the file Fonts.txt. Text set to ISOCP.shx")
            MsgBox(getMess1, , "Civil Site Design")
            i = i + 1
            ReDim Preserve FontList(i)
            FontList(i) = "ISOCP.shx"
            standardFont = True
            GoTo AfterReadingFonts
        End If

        rf = New clsMyFileRead
        rf.open(tfile)
        rf.setEof = True

        ' Each non-blank line is trimmed and appended. For example, the lines "romans.shx", blank,
        ' "Arial" give FontList(1) = "romans.shx" and FontList(2) = "Arial", and because ISOCP.SHX
        ' is not among them the block below appends it as FontList(3).
        i = 0
        Do While Not rf.eof
            CurLineData = rf.lineInput
            If Trim(CurLineData) <> "" Then
                i = i + 1
                ReDim Preserve FontList(i)
                CurLineData = Trim(CurLineData)
                FontList(i) = CurLineData
                If UCase(CurLineData) = "ISOCP.SHX" Then standardFont = True
            End If
        Loop

AfterReadingFonts:

        If Not standardFont Then
            i = i + 1
            ReDim Preserve FontList(i)
            FontList(i) = "ISOCP.shx"
        End If

        If i < 1 Then
            getMess1 = GETTEXT(3361, "Error. There are not fonts in the file Fonts.txt. Plotting will not work")
            MsgBox(getMess1, , "Civil Site Design")
        End If

        CreateFOnts()

        dataRead = True

    End Sub

    ''' <summary>
    ''' For each name that is not yet a text style in the active drawing, adds a style of that name
    ''' and gives it the font; a style that already exists is left untouched. A failed lookup is
    ''' detected through Err under On Error Resume Next.
    ''' </summary>
    Private Sub CreateFOnts()

        Dim thash As BricscadDb.AcadTextStyle
        Dim i As Integer

        Dim actDoc As BricscadApp.AcadDocument
        actDoc = acadDWG()

        For i = 1 To UBound(FontList)

            If Trim(FontList(i)) = "" Then GoTo nextentity

            ' create a text style with the font your user wants

            On Error Resume Next
            thash = actDoc.TextStyles.Item(FontList(i))

            If Err.Number <> 0 Then
                Err.Clear()
                On Error GoTo 0
                thash = actDoc.TextStyles.Add(FontList(i))


                ' A name containing a dot is treated as a font file and assigned through fontFile;
                ' any other name goes through SetFont.
                If InStr(FontList(i), ".") > 0 Then

                    On Error Resume Next
                    thash.fontFile = FontList(i)
                    If Err.Number <> 0 Then
                        getMess1 = GETTEXT(3362, "Unable to locate font file")
                        getMess2 = GETTEXT(3363, "  Please place file on Autocad path")
                        MsgBox(getMess1 & " " & FontList(i) & " " & getMess2)
                        ' The entry is replaced by spaces, so the Trim test above skips it on any
                        ' later pass.
                        FontList(i) = "    "
                    End If
                    Err.Clear()
                    On Error GoTo 0


                Else
                    On Error Resume Next
                    Call thash.SetFont(FontList(i), 0, 0, 0, 4)

                    If Err.Number <> 0 Then
                        getMess1 = GETTEXT(3362, "Unable to locate font file")
                        getMess2 = GETTEXT(3364, "  Please check font name")
                        MsgBox(getMess1 & " " & FontList(i) & " " & getMess2)
                        FontList(i) = "    "
                    End If
                    Err.Clear()
                    On Error GoTo 0
                End If
            End If
nextentity:
        Next

        On Error GoTo 0

    End Sub

    ''' <summary>
    ''' Writes the drawing's text style names, sorted, into the first column of rows that already
    ''' exist. No rows are added, so the grid must already hold at least as many rows as there are
    ''' styles. FontList is not changed.
    ''' </summary>
    Sub FontsWriteToGrid(ByRef acFontList As System.Windows.Forms.DataGridView)
        Dim i As Integer
        Dim ML As Integer
        Dim sList As List(Of String)

        Call createTextStyleList(sList)
        sList.Sort()
        ML = sList.Count
        For i = 1 To ML
            acFontList.Rows(i - 1).Cells(0).Value = sList(i - 1)
        Next

    End Sub


    ''' <summary>
    ''' Rebuilds FontList in grid order from the non-blank first-column cells, starting at index 1.
    ''' For example, rows "A", "", "B" give FontList(1) = "A" and FontList(2) = "B".
    ''' </summary>
    Sub fontsReadFromGrid(ByRef acFontList As System.Windows.Forms.DataGridView)
        Dim i As Integer
        Dim ML As Integer
        ML = 0
        ReDim FontList(0)

        For i = 0 To acFontList.Rows.Count - 1
            If Trim(acFontList.Rows(i).Cells(0).Value) <> "" Then
                ML = ML + 1
                ReDim Preserve FontList(ML)
                FontList(ML) = acFontList.Rows(i).Cells(0).Value
            End If
        Next

    End Sub

    ''' <summary>
    ''' Overwrites fonts.txt with FontList(1) onward, one entry per line, through filePutASC; slot 0
    ''' is skipped.
    ''' </summary>
    Sub fontsWriteToFile()

        Dim i As Integer
        Dim tFile As String = zdat.filePaths.commonFolder & "fonts.txt"
        Dim strList As New List(Of String)

        For i = 1 To UBound(FontList)
            modFileWriting.filePutASC(strList, FontList(i))
        Next

        System.IO.File.WriteAllLines(tFile, strList.ToArray)

    End Sub


    ''' <summary>
    ''' Leaves FontList with only the empty slot 0 and marks the file as unread.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        ReDim FontList(0)
        dataRead = False

    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Refills FontList from the drawing's text styles, then fills a fresh array, add1, from the
    ''' same source. Both sets go into clsListChecker, which is sorted, and the method returns
    ''' whatever string returnPipeList produces.
    ''' </summary>
    Function fontsPipeList() As String
        Dim i As Integer


        Call getTextStyleList(FontList)

        Dim zclass As New clsListChecker
        Dim acTextStyle As BricscadDb.AcadTextStyle
        Dim acTextstyles As BricscadDb.AcadTextStyles

        Dim add1() As String

        For i = 1 To UBound(FontList)
            zclass.addEntry(FontList(i))
        Next


        '  must be something from database
        Call getTextStyleList(add1)
        For i = 1 To UBound(add1)
            zclass.addEntry(add1(i))
        Next

        zclass.sortList()

        Return zclass.returnPipeList

    End Function

    ''' <summary>
    ''' Works like fontsPipeList, except that the text style names are added to clsListChecker only
    ''' once.
    ''' </summary>
    Public Function fontsActivePipeList() As String
        Dim i As Integer


        Call getTextStyleList(FontList)

        Dim zclass As New clsListChecker
        Dim acTextStyle As BricscadDb.AcadTextStyle
        Dim acTextstyles As BricscadDb.AcadTextStyles


        For i = 1 To UBound(FontList)
            zclass.addEntry(FontList(i))
        Next


        zclass.sortList()

        Return zclass.returnPipeList

    End Function

    ''' <summary>
    ''' Refills FontList from the drawing, sorts it with PBSortStringArray and replaces the column's
    ''' items with entries 1 onward. The two overloads below do the same for a single cell and for a
    ''' plain ComboBox.
    ''' </summary>
    Sub fontsAddToCombo(ByRef cbo As System.Windows.Forms.DataGridViewComboBoxColumn)
        Dim i As Integer

        Call getTextStyleList(FontList)

        Call PBSortStringArray(FontList, UBound(FontList, 1), 1)

        cbo.Items.Clear()
        For i = 1 To UBound(FontList)
            cbo.Items.Add(FontList(i))
        Next

    End Sub
    Sub fontsAddToCombo(ByRef cbo As System.Windows.Forms.DataGridViewComboBoxCell)
        Dim i As Integer

        Call getTextStyleList(FontList)

        Call PBSortStringArray(FontList, UBound(FontList, 1), 1)

        cbo.Items.Clear()
        For i = 1 To UBound(FontList)
            cbo.Items.Add(FontList(i))
        Next

    End Sub

    Sub fontsAddToCombo(ByRef cbo As System.Windows.Forms.ComboBox)
        Dim i As Integer

        Call getTextStyleList(FontList)

        Call PBSortStringArray(FontList, UBound(FontList, 1), 1)

        cbo.Items.Clear()
        For i = 1 To UBound(FontList)
            cbo.Items.Add(FontList(i))
        Next

    End Sub

    ''' <summary>
    ''' Copies the style names into tStyle from index 1 and resizes it to Count, so slot 0 stays
    ''' unused and Preserve keeps whatever was in it. With no styles the array holds only slot 0,
    ''' and the callers' loops from 1 to UBound do nothing.
    ''' </summary>
    Private Sub getTextStyleList(ByRef tStyle() As String)

        Dim textList As New List(Of String)
        Call createTextStyleList(textList)

        ReDim Preserve tStyle(textList.Count)

        For i = 1 To textList.Count
            tStyle(i) = textList(i - 1)
        Next


    End Sub
    ''' <summary>
    ''' Replaces the caller's list with a new list of the style names, so a list passed in is
    ''' discarded, not appended to.
    ''' </summary>
    Sub getTextStyleList(ByRef tStyle As List(Of String))

        Dim textList As New List(Of String)
        Call createTextStyleList(textList)
        tStyle = New List(Of String)

        For i = 1 To textList.Count
            tStyle.Add(textList(i - 1))
        Next


    End Sub


End Class
