' Keeps a registry of named plot-item styles, each a clsPlotDrawAllItems, indexed both by a
' trimmed upper-cased name and by an integer internal ID. The styles are read from and written to
' ".plotitems" files, either in a common folder or in the site's Labelling\PlotItems folder,
' depending on the global flag. Adding, deleting, loading and resetting IDs all update both
' dictionaries so they stay in step. getstyle can copy a common style into the local folder on
' demand. The second class is one hideable surface-point label row: it serializes to a
' pipe-delimited record and routes redraw and undelete work to the points or offsets object that
' owns it.
Option Compare Text
Imports System.Drawing
Imports System.Windows.Forms

Public Class clsPlotTextItem3


    ''' <summary>
    ''' Keys are Trim(UCase(name)), so lookups ignore case and outer spaces, while each value's
    ''' comboName keeps the display spelling.
    ''' </summary>
    Public plotlist As Dictionary(Of String, clsPlotDrawAllItems)
    ''' <summary>
    ''' Secondary index by internalID. loadfiles leaves out ID 0 and any repeated ID, so styleByID
    ''' can miss a style that plotlist still holds.
    ''' </summary>
    Dim plotlistbyInteger As Dictionary(Of Integer, clsPlotDrawAllItems)

    ''' <summary>
    ''' Picks the folder used by returnFIleName and is copied onto each style on load and save.
    ''' </summary>
    Public isglobal As Boolean          'is this global
    ''' <summary>
    ''' Created lazily by gettext on first use and reused afterwards.
    ''' </summary>
    Dim bigTrans As clsTranslate1 = Nothing

    Sub New(ByVal globalsetting As Boolean)
        plotlist = New Dictionary(Of String, clsPlotDrawAllItems)
        plotlistbyInteger = New Dictionary(Of Integer, clsPlotDrawAllItems)
        isglobal = globalsetting

    End Sub


    ''' <summary>
    ''' Removes the style from both indexes. An unknown name does nothing, and removing an ID that
    ''' was never indexed is harmless.
    ''' </summary>
    Public Sub deleteentry(ByVal name As String)
        Dim thestyle As clsPlotDrawAllItems = Nothing
        name = Trim(UCase(name))
        If plotlist.ContainsKey(name) Then
            thestyle = plotlist(name)
            plotlist.Remove(name)
            plotlistbyInteger.Remove(thestyle.internalID)
        End If
    End Sub

    ''' <summary>
    ''' Returns the display name for an indexed ID, or an empty string.
    ''' </summary>
    Public Function styleByID(ByVal styleID As Integer) As String
        Dim thestyle As clsPlotDrawAllItems = Nothing

        If plotlistbyInteger.ContainsKey(styleID) Then
            thestyle = plotlistbyInteger(styleID)
            Return thestyle.comboName
        Else
            Return ""
        End If
    End Function


    ''' <summary>
    ''' Same lookup as styleByID but returns the style object, or Nothing.
    ''' </summary>
    Public Function styleByIDFUN(ByVal styleID As Integer) As clsPlotDrawAllItems
        Dim thestyle As clsPlotDrawAllItems = Nothing

        If plotlistbyInteger.ContainsKey(styleID) Then
            thestyle = plotlistbyInteger(styleID)
            Return thestyle
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Passing "*" yields a wildcard path, which loadfiles uses to list the folder. The local
    ''' branch creates the folder first so later listings and writes find it.
    ''' </summary>
    Public Function returnFIleName(ByVal plotitemName As String) As String
        Dim fileName As String

        If isglobal Then
            fileName = pbFixed(zdat.filePaths.commonFolder) & plotitemName & ".plotitems"
        Else
            fileName = pbFixed(zdat.filePaths.baseFolder) & "Labelling\PlotItems\"
            My.Computer.FileSystem.CreateDirectory(fileName)
            fileName = pbFixed(zdat.filePaths.baseFolder) & "Labelling\PlotItems\" & plotitemName & ".plotitems"
        End If
        Return fileName
    End Function


    ''' <summary>
    ''' Gives every registered style a new number and rebuilds the ID index from scratch, so styles
    ''' left out at load time for a zero or repeated ID become reachable by ID.
    ''' </summary>
    Public Sub resetIDs()
        plotlistbyInteger.Clear()
        For Each kvp As KeyValuePair(Of String, clsPlotDrawAllItems) In plotlist
            kvp.Value.internalID = clsACW.plottingGroupNumber()

            plotlistbyInteger.Add(kvp.Value.internalID, kvp.Value)
        Next
    End Sub


    ''' <summary>
    ''' Lists the matching files and strips their extensions, then clears both indexes and reads
    ''' each non-empty file back in.
    ''' </summary>
    Sub loadfiles()
        Dim allfiles() As String = Nothing
        Dim nameofStyle As String
        Dim filename As String
        Dim thefile As clsPlotDrawAllItems
        Dim allStyles As List(Of String)

        ' Here nameofStyle briefly holds the wildcard path, not a style name.
        nameofStyle = returnFIleName("*")
        allStyles = New List(Of String)
        loadDirectory(nameofStyle, allfiles)
        For Each onefile As String In allfiles
            If Trim(onefile) = "" Then Continue For
            nameofStyle = ""
            ' Everything before the last dot is the style name, e.g. "Trees.plotitems" gives
            ' "Trees".
            Dim anindex As Integer = InStrRev(onefile, ".")
            nameofStyle = Mid(onefile, 1, anindex - 1)
            allStyles.Add(nameofStyle)
        Next

        ' Both indexes are cleared so styles whose files are gone do not survive the reload.
        plotlist.Clear()
        plotlistbyInteger.Clear()

        For Each nameofStyle In allStyles
            filename = returnFIleName(nameofStyle)
            thefile = New clsPlotDrawAllItems
            thefile.comboName = Trim(nameofStyle)
            thefile.isGlobal = isglobal
            Dim fileLength As Long = My.Computer.FileSystem.GetFileInfo(filename).Length
            ' Zero-length files are skipped and enter neither index.
            If My.Computer.FileSystem.GetFileInfo(filename).Length > 0 Then
                thefile.readFromFile(filename)

                Dim astyle As String = Trim(UCase(nameofStyle))
                plotlist.Add(astyle, thefile)


                ' A zero ID stays out of the ID index, and for a repeated ID the first file loaded
                ' keeps the slot.
                If thefile.internalID <> 0 Then
                    If Not plotlistbyInteger.ContainsKey(thefile.internalID) Then       'i think if item is 0 then continue i.e. ignore
                        plotlistbyInteger.Add(thefile.internalID, thefile)
                    Else
                    End If
                End If


            End If
        Next

    End Sub


    ''' <summary>
    ''' Each style is written to the path derived from its comboName and the current folder mode,
    ''' with fileNameUsed and isGlobal stamped before writeToFile.
    ''' </summary>
    Sub savefiles()
        Dim filename As String
        For Each kvp As KeyValuePair(Of String, clsPlotDrawAllItems) In plotlist
            filename = returnFIleName(kvp.Value.comboName)
            kvp.Value.fileNameUsed = filename
            kvp.Value.isGlobal = isglobal
            kvp.Value.writeToFile()

        Next

    End Sub


    Sub addToCombo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        ' The leading blank entry lets the user choose no style.
        cbo.Items.Add("")
        For Each kvp As KeyValuePair(Of String, clsPlotDrawAllItems) In plotlist
            cbo.Items.Add(kvp.Value.comboName)
        Next
    End Sub

    ''' <summary>
    ''' Under Option Compare Text the sourceType match ignores case.
    ''' </summary>
    Sub addToCombo(ByVal cbo As ComboBox, ByVal currentsetting As String)
        cbo.Items.Clear()
        cbo.Items.Add("")
        For Each kvp As KeyValuePair(Of String, clsPlotDrawAllItems) In plotlist
            If kvp.Value.sourceType = currentsetting Then cbo.Items.Add(kvp.Value.comboName)
        Next
    End Sub
    ''' <summary>
    ''' Same filtering as the ComboBox overload, for a grid column.
    ''' </summary>
    Sub addToCombo(ByVal cbo As DataGridViewComboBoxColumn, ByVal currentsetting As String)
        cbo.Items.Clear()
        cbo.Items.Add("")
        For Each kvp As KeyValuePair(Of String, clsPlotDrawAllItems) In plotlist
            If kvp.Value.sourceType = currentsetting Then cbo.Items.Add(kvp.Value.comboName)
        Next

    End Sub


    ''' <summary>
    ''' Blank first, then the names whose sourceType matches; the explicit UCase gives the same
    ''' case-insensitive match.
    ''' </summary>
    Function returnstylelist(ByVal currentsetting As String) As List(Of String)
        Dim alist As New List(Of String)

        alist.Add("")
        For Each kvp As KeyValuePair(Of String, clsPlotDrawAllItems) In plotlist
            If Not UCase(kvp.Value.sourceType) = UCase(currentsetting) Then Continue For
            alist.Add(kvp.Value.comboName)
        Next
        Return alist
    End Function


    ''' <summary>
    ''' A name already registered returns unchanged. Otherwise a local style gets a fresh ID, is
    ''' renumbered and written to disk, and is then added to both indexes.
    ''' </summary>
    Sub addStyle(ByVal theItem As clsGenericLabelStyleItem)
        Dim nom As String = Trim(UCase(theItem.name))
        If plotlist.ContainsKey(nom) Then Return

        Dim thescale As New clsPlotDrawAllItems
        thescale.comboName = theItem.name
        thescale.sourceType = theItem.source
        thescale.isGlobal = False                           'if we are creating a new scale, we cannot expect it to be used by other sites.
        thescale.internalID = clsACW.plottingGroupNumber()
        thescale.renumber()
        ' The path is always the local folder, whatever isglobal is.
        Dim filen As String = pbFixed(zdat.filePaths.baseFolder) & "Labelling\PlotItems\" & theItem.name & ".plotitems"
        thescale.fileNameUsed = filen

        thescale.writeToFile()
        nom = Trim(UCase(thescale.comboName))

        plotlist.Add(nom, thescale)
        plotlistbyInteger.Add(thescale.internalID, thescale)

    End Sub


    ''' <summary>
    ''' Checks the dictionary first. A non-global registry then looks for a same-named common file
    ''' and copies it locally with a new ID. Otherwise an error is queued and Nothing returned. A
    ''' blank name returns Nothing with no error.
    ''' </summary>
    Function getstyle(ByVal name As String) As clsPlotDrawAllItems

        If Trim(name) = "" Then Return Nothing


        Dim astyle As String = Trim(UCase(name))
        If plotlist.ContainsKey(astyle) Then

            Return plotlist(astyle)

        End If

        If Not Trim(name) = "" Then
            If Not isglobal Then
                'see if there is a common scale and upload it.
                Dim filen As String = pbFixed(zdat.filePaths.commonFolder) & name & ".plotitems"
                If PBFileExists(filen) Then
                    Dim thestyle As New clsPlotDrawAllItems
                    thestyle.readFromFile(filen)
                    thestyle.comboName = name
                    thestyle.isGlobal = True
                    ' The last assignment wins, so the copy is stored as a local style.
                    thestyle.isGlobal = False
                    ' A fresh ID keeps the copy from clashing with IDs already in
                    ' plotlistbyInteger.
                    thestyle.internalID = clsACW.plottingGroupNumber()
                    thestyle.renumber()
                    filen = pbFixed(zdat.filePaths.baseFolder) & "Labelling\PlotItems\" & name & ".plotitems"
                    thestyle.fileNameUsed = filen

                    thestyle.writeToFile()
                    astyle = Trim(UCase(thestyle.comboName))
                    plotlist.Add(astyle, thestyle)
                    plotlistbyInteger.Add(thestyle.internalID, thestyle)
                    Return thestyle
                End If
            End If
        End If

        If Not Trim(name) = "" Then
            ' The message goes through gettext so it can be translated; the name is appended after
            ' it.
            Dim emsgx As String = gettext(-9999, "Error. Style has not been created. Please review and add entries if necessary:-")
            emsgx = emsgx & " " & name
            Dim e2020 As New clsErrorReport(emsgx, errorlevel.iserror)
            addglobalerror(e2020)
        End If


        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the upper-cased sourceType, or an empty string for an unknown style.
    ''' </summary>
    Function getSource(ByVal stylename As String) As String
        Dim name As String = Trim(UCase(stylename))
        If Me.plotlist.ContainsKey(name) Then
            Dim plotItem As clsPlotDrawAllItems
            plotItem = Me.plotlist(name)
            Return UCase(plotItem.sourceType)
        Else
            Return ""
        End If

    End Function

    Function checkNameinList(ByVal currentSetting As String, ByVal testname As String) As Boolean

        testname = Trim(UCase(testname))

        ' True when the trimmed upper-cased name is a key.
        Return plotlist.ContainsKey(testname)
    End Function

    ''' <summary>
    ''' The translator is built once; if setUpTranslation gives Nothing, one is made from the data
    ''' folder. An empty lookup defers to the module-level GETTEXT, and any exception returns the
    ''' default text.
    ''' </summary>
    Private Function gettext(number As Integer, deftext As String) As String
        Try

            If bigTrans Is Nothing Then
                bigTrans = setUpTranslation(Me.ToString)
                If bigTrans Is Nothing Then
                    bigTrans = New clsTranslate1(zdat.filePaths.datafolder)
                End If
            End If

            If bigTrans.lookup.Count = 0 Then
                Return moduleGetTxt.GETTEXT(number, deftext)
            End If
            Return gettextTRANS(number, deftext, bigTrans)

        Catch ex As Exception
            Return deftext
        End Try
    End Function

End Class



''' <summary>
''' One surface-point label. It can be hidden in a grid and restored, and its redraw goes to the
''' points or offsets object selected by dataType.
''' </summary>
Public Class clsPlotItemRandomSurface5 : Implements IlabelsUndelete
    Public number As Integer
    Public x As Double
    Public y As Double
    Public plotstyle As String
    Public scale As Double
    Public text1 As String
    Public text2 As String

    Public parentPts1 As clsObjectPoints1
    Public parentOffsets4 As clsObjectOffsets4


    Public flexrow As DataGridViewRow
    ''' <summary>
    ''' Exposed through labelKey.
    ''' </summary>
    Public deletekey As String

    ''' <summary>
    ''' Selects which parent (parentPts1 or parentOffsets4) redraws, supplies fallback styles and
    ''' builds delete keys.
    ''' </summary>
    Public dataType As objectPlanLabels

    ''' <summary>
    ''' Layout number|x|y|plotstyle|scale|text1|text2| with invariant-culture numbers, e.g.
    ''' 3|10.5|2|S|1|a|b|. Pipes inside the texts become "!", which also changes the fields
    ''' themselves, so the record splits into the expected fields.
    ''' </summary>
    Public Function makeardstring() As String
        Dim astring As New System.Text.StringBuilder

        astring.Append(number)
        astring.Append("|")
        astring.Append(x.ToString(System.Globalization.CultureInfo.InvariantCulture))
        astring.Append("|")
        astring.Append(y.ToString(System.Globalization.CultureInfo.InvariantCulture))
        astring.Append("|")
        astring.Append(plotstyle)
        astring.Append("|")
        astring.Append(scale.ToString(System.Globalization.CultureInfo.InvariantCulture))
        astring.Append("|")
        text1 = Replace(text1, "|", "!")
        astring.Append(text1)
        astring.Append("|")
        text2 = Replace(text2, "|", "!")
        astring.Append(text2)
        astring.Append("|")


        Return astring.ToString
    End Function

    ''' <summary>
    ''' Reverses makeardstring; Val reads "." decimals, matching the invariant output. On Error
    ''' Resume Next leaves fields unchanged when a short record runs out of parts.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        Dim bits() As String = Split(data, "|")
        On Error Resume Next
        number = Val(bits(0))
        x = Val(bits(1))
        y = Val(bits(2))
        plotstyle = Trim(bits(3))
        readscale(bits(4))
        text1 = bits(5)
        text2 = bits(6)
    End Sub
    Public Sub readscale(ByVal scaleStr As String)
        scale = Val(scaleStr)
        ' Zero, negative, tiny or non-numeric scales become 1.
        If scale < 0.0001 Then
            scale = 1
        End If

    End Sub


    ''' <summary>
    ''' Fills a read-only blank first cell and a "Point n" caption, then hides the row until
    ''' setvisibility shows it.
    ''' </summary>
    Sub writetoflex(ByVal row As DataGridViewRow) Implements IlabelsUndelete.writetoflex
        Dim t As String = GETTEXT(-9999, "Point")

        row.Cells(0).Value = ""
        row.Cells(0).ReadOnly = True

        row.Cells(1).Value = t & " " & number


        row.Visible = False
        ' The stored row is what setvisibility, undelete, getxy, hasRow and rownum read.
        flexrow = row

    End Sub
    Public Sub zoomto() Implements IlabelsUndelete.zoomto

    End Sub

    Public Sub setvisibility(ByVal flag As Boolean) Implements IlabelsUndelete.setvisibility
        flexrow.Visible = flag
    End Sub

    Public Function undelete(ByVal rownum As Integer) As Boolean Implements IlabelsUndelete.undelete
        ' True only for this label's own row; otherwise the default False is returned.
        If flexrow.Index = rownum Then Return True
    End Function

    ''' <summary>
    ''' Points labels redraw through their parent. Offsets labels redraw a one-item list in this
    ''' viewport at the parent's current scale.
    ''' </summary>
    Public Sub tempRedraw(ByVal thecache As clsAutocadEntities, ByVal vp As clsARDViewport, ByVal update As Boolean) Implements IlabelsUndelete.tempRedraw
        Select Case dataType
            Case objectPlanLabels.objPoints1
                parentPts1.redraw(Me, thecache, vp, update)
            Case objectPlanLabels.objOffsets4
                Dim oneList As List(Of IlabelsPlot) = parentOffsets4.createOneOffList(Me)
                Dim vpList As New List(Of clsARDViewport)
                vpList.Add(vp)
                parentOffsets4.redrawIOBJ(vpList, parentOffsets4.scaling.returnScale(), update, False, oneList, True)
        End Select
    End Sub


    Public Property rowColour As Color Implements IlabelsUndelete.rowColour
        Get
            ' White until a grid row has been bound.
            If flexrow Is Nothing Then Return Color.White
            Return flexrow.DefaultCellStyle.BackColor
        End Get
        Set(ByVal value As Color)
            If flexrow Is Nothing Then Return

            flexrow.DefaultCellStyle.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' On a row match, pt receives a new point with this label's coordinates; otherwise pt is left
    ''' as given.
    ''' </summary>
    Public Function getxy(ByVal rownum As Integer, ByRef pt As clsXYPoint) As Boolean Implements IlabelsUndelete.getxy

        If flexrow.Index = rownum Then

            Dim apt As New clsXYPoint
            apt.x = x
            apt.y = y
            pt = apt
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Builds the lookup key the parent would make for this style, number and viewport, and drops
    ''' it from the global deleted-label store.
    ''' </summary>
    Public Sub removefromDeletedList(ByVal thecache As clsAutocadEntities, ByVal vp As clsARDViewport) Implements IlabelsUndelete.removefromDeletedList
        Dim plotstylex As clsPlotDrawAllItems = getplotstyle(plotstyle)

        Dim daditem As clsDictionaryDraw = Nothing
        'an item which serves to create the lookup key

        Select Case dataType
            Case objectPlanLabels.objPoints1

                daditem = parentPts1.createLabelPlanObjectKey(plotstylex, number, vp)
            Case objectPlanLabels.objOffsets4

                daditem = parentOffsets4.createLabelPlanObjectKey(plotstylex, number, vp)


        End Select

        Dim deletkey As String = daditem.makeLookUpKeyNoitemUniqueID


        If zdat.labelsdelete.hasKey(deletkey) Then
            zdat.labelsdelete.removeKey(deletkey)
        End If

    End Sub

    ''' <summary>
    ''' Tries the label's own style, then the parent's combo selection. A non-blank unknown name
    ''' queues an error inside getstyle before the fallback.
    ''' </summary>
    Public Function getplotstyle(ByVal specstyle As String) As clsPlotDrawAllItems
        Dim thestyle As clsPlotDrawAllItems
        thestyle = zdat.localPlotItems.getstyle(specstyle)
        If Not thestyle Is Nothing Then Return thestyle


        If dataType = objectPlanLabels.objPoints1 Then
            Return zdat.localPlotItems.getstyle(parentPts1.cboStyle.text)
        Else
            Return zdat.localPlotItems.getstyle(parentOffsets4.cboStyle.text)
        End If
    End Function

    Public Function hasRow(ByVal rownum As Integer) As Boolean Implements IlabelsUndelete.hasRow
        If flexrow.Index = rownum Then Return True
    End Function

    ''' <summary>
    ''' Reads flexrow, so writetoflex must have run first.
    ''' </summary>
    ReadOnly Property rownum As Integer Implements IlabelsUndelete.rownum
        Get
            Return flexrow.Index
        End Get
    End Property

    ReadOnly Property labelKey As String Implements IlabelsUndelete.labelKey
        Get
            Return deletekey
        End Get
    End Property

End Class
