' Keeps one set of layer and display settings per road code in roadLayList and resolves which
' drawing layer an automatically stored road item goes on. The dictionary is filled from one of
' three sources: a legacy layer array (readOldStuff), the settings grid (readFromFlex) or a text
' file (readInData). Each of these replaces the dictionary rather than merging into it.
' writeToFlex and writeToFile send the same entries back out, and isGlobal decides whether the
' shared common file or the job's data file is used. Load the settings before calling
' returnLayerNameForAuto, because an empty dictionary makes it return an empty string.
Option Compare Text

Public Class clsRoadLayerDisplay1
    ''' <summary>
    ''' Keys are upper-cased codes in readOldStuff and come from each item's Key method in the other
    ''' loaders; returnLayerNameForAuto and fillcombobox look entries up by upper-cased code.
    ''' </summary>
    Public roadLayList As Dictionary(Of String, clsRoadLayerDisplay0)


    Private writeFileName As String
    ''' <summary>
    ''' Chooses the common file over the job file in saveData and readInData(Boolean).
    ''' </summary>
    Public isGlobal As Boolean

#Region "getLayerName"

    ''' <summary>
    ''' Looks up the code's entry and falls back to [DEFAULT], then takes the first non-blank of:
    ''' the style-expanded name, the override layer, the colour layer, and finally "0". For example,
    ''' if "kerb" has no entry and the default entry has a blank style and override with colour
    ''' layer "RD", the result is "RD".
    ''' </summary>
    Public Function returnLayerNameForAuto(code As String, roadname As String, ByRef theitem As clsRoadLayerDisplay0) As String
        'this will look in the list to find the data for the layer - if not found will put in default... always should be possible to return something even a 0 layer
        Dim myitem As clsRoadLayerDisplay0
        Dim myScode As String, myvalue As String
        myScode = UCase(code)
        ' An empty list returns before theitem is assigned, so the caller's variable keeps its
        ' previous value.
        If roadLayList.Count = 0 Then Return ""
        If roadLayList.ContainsKey(myScode) = False Then myScode = "[DEFAULT]"
        If roadLayList.ContainsKey(myScode) = True Then
            myitem = roadLayList(myScode)
        Else
            ' The code has no entry and there is no default entry, so an empty name is returned
            ' and theitem is left unassigned.
            myitem = New clsRoadLayerDisplay0
            Return ""
        End If

        ' theitem receives the entry actually used, which may be the default one rather than the
        ' one for code.
        theitem = myitem
        'check the style
        If Trim(myitem.cboAutoStoreStyleOverR) <> "" Then
            ' The style is expanded with this road's name and code; a blank expansion falls
            ' through to the override layer.
            myvalue = Trim(modPublics.zdat.layerNameMaker.returnFullLayerName(myitem.cboAutoStoreStyleOverR, roadname, code, True))
            If myvalue <> "" Then Return myvalue
        End If

        myvalue = Trim(myitem.cboAutoStoreLayerOverR)
        If myvalue <> "" Then
            Return myvalue
        Else
            If Trim(myitem.cboLayerForColour) <> "" Then
                Return myitem.cboLayerForColour
            Else
                ' A blank colour layer is set to "0" on the entry itself, so later calls return
                ' "0" straight away.
                myitem.cboLayerForColour = "0"
                Return "0"
            End If
        End If
    End Function
    ''' <summary>
    ''' Builds fresh entries from a legacy array, with every draw flag on and the colour layer named
    ''' prefix &amp; code, and creates each layer in the drawing with that colour and a Continuous
    ''' linetype. For example, prefix "RD-" and layer "kerb" give key "KERB" and layer "RD-kerb".
    ''' </summary>
    Public Sub readOldStuff(localData() As LayerListType, prefix As String)
        roadLayList = New Dictionary(Of String, clsRoadLayerDisplay0)
        Dim item As clsRoadLayerDisplay0
        Dim scode As String
        Dim mycolour As myColourRec
        Dim i As Integer
        ' Starts at index 1, so element 0 is never read and an array with upper bound 0 adds
        ' nothing.
        For i = 1 To UBound(localData)
            item = New clsRoadLayerDisplay0
            item.code = localData(i).Layer
            scode = UCase(item.code)
            ' When a later element repeats an upper-cased code, it is skipped entirely, and no
            ' layer is created for it.
            If roadLayList.ContainsKey(scode) = False Then
                item.chkDraw2D = "1"
                item.chkDraw3D = "1"
                item.chkAutoDraw = "1"
                item.currentBlue = localData(i).Blue
                item.currentRed = localData(i).Red
                item.currentgreen = localData(i).green
                item.currentTransp = localData(i).transparent


                item.cboLayerForColour = prefix & item.code

                roadLayList.Add(scode, item)
                mycolour.blue = item.currentBlue
                mycolour.red = item.currentRed
                mycolour.green = item.currentgreen
                mycolour.transparent = item.currentTransp

                zdat.myLayers.createLayer(item.cboLayerForColour, mycolour, "Continuous", 0, False)
            End If
        Next

        ' Makes sure the [DEFAULT] fallback that returnLayerNameForAuto relies on is present.
        scode = "[DEFAULT]"
        If roadLayList.ContainsKey(scode) = False Then
            makesureThereIsAnEntry()
        End If


    End Sub


#End Region

#Region "ComboColumn"
    ''' <summary>
    ''' Adds a blank choice, every stored code, any template labels that are not already keys, and
    ''' [Default] if no default was seen. Nothing is cleared first, so each call appends to the
    ''' column's existing items.
    ''' </summary>
    Public Sub fillcombobox(ByRef cbo As DataGridViewComboBoxColumn)
        'first fill the combo box with all the layers.
        cbo.Items.Add(" ")

        Dim foundDefault As Boolean = False
        For Each kvp As KeyValuePair(Of String, clsRoadLayerDisplay0) In roadLayList
            cbo.Items.Add(kvp.Value.code)
            ' Option Compare Text makes this comparison case-insensitive.
            If UCase(kvp.Value.code) = "[DEFAULT]" Then foundDefault = True

        Next
        Dim templateidstrings As New List(Of String)

        templateidstrings = modPublics.zdat.templateIDS.returnLabelsInList
        For Each s In templateidstrings
            If roadLayList.ContainsKey(UCase(s)) = False Then
                cbo.Items.Add(s)
                If UCase(s) = "[DEFAULT]" Then foundDefault = True
            End If
        Next

        If foundDefault = False Then cbo.Items.Add("[Default]")


        cbo.Sorted = True
    End Sub
#End Region
    ''' <summary>
    ''' Gathers every non-blank colour layer and override layer in dictionary order; a layer used by
    ''' several codes appears more than once.
    ''' </summary>
    Public Function returnlayers() As List(Of String)
        Dim theList As New List(Of String)

        For Each kvp As KeyValuePair(Of String, clsRoadLayerDisplay0) In roadLayList
            If Trim(kvp.Value.cboLayerForColour) <> "" Then theList.Add(kvp.Value.cboLayerForColour)
            If Trim(kvp.Value.cboAutoStoreLayerOverR) <> "" Then theList.Add(kvp.Value.cboAutoStoreLayerOverR)

        Next
        Return theList
    End Function
    ''' <summary>
    ''' Gathers the non-blank 2D and 3D polyline style overrides in the same way, keeping
    ''' duplicates.
    ''' </summary>
    Public Function returnStyles2and3d() As List(Of String)
        Dim theList As New List(Of String)

        For Each kvp As KeyValuePair(Of String, clsRoadLayerDisplay0) In roadLayList
            If Trim(kvp.Value.cbo2DPolyStyleOverR) <> "" Then theList.Add(kvp.Value.cbo2DPolyStyleOverR)
            If Trim(kvp.Value.cbo3DPolyStyleOverR) <> "" Then theList.Add(kvp.Value.cbo3DPolyStyleOverR)

        Next
        Return theList
    End Function

#Region "datagridoperations"
    ''' <summary>
    ''' Columns: 0 code, 1 auto draw, 2 colour layer, 3 colour swatch, 4 override layer, 5 draw 2D,
    ''' 6 2D style, 7 draw 3D, 8 3D style; readFromFlex expects the same layout.
    ''' </summary>
    Public Sub writeToFlex(flex As DataGridView)
        clearFlex(flex, False)
        Dim i As Integer = -1
        Dim item As clsRoadLayerDisplay0
        Dim colourCell As DataGridViewTextBoxCell
        Dim list As New List(Of clsRoadLayerDisplay0)
        For Each kvp As KeyValuePair(Of String, clsRoadLayerDisplay0) In roadLayList
            list.Add(kvp.Value)
        Next
        ' Sorting uses the default comparison of the item type, so rows do not follow dictionary
        ' order.
        list.Sort()
        For Each item In list
            i = i + 1
            addrowtoflexIfNeeded(i, flex)
            With item
                flex.Rows(i).Cells(0).Value = .code 'code
                flex.Rows(i).Cells(2).Value = .cboLayerForColour
                colourCell = flex.Rows(i).Cells(3)
                ' Runs before the swatch is coloured, so the cell shows whatever colour values the
                ' item holds after this call.
                clsACW.layerColours(.cboLayerForColour, .currentRed, .currentBlue, .currentgreen)
                ' Back and fore colours match, giving a solid swatch, and readFromFlex reads the
                ' colour back from BackColor.
                colourCell.Style.BackColor = Color.FromArgb(.currentRed, .currentgreen, .currentBlue)
                colourCell.Style.ForeColor = Color.FromArgb(.currentRed, .currentgreen, .currentBlue)
                flex.Rows(i).Cells(4).Value = .cboAutoStoreLayerOverR

                ' Only the string "1" shows as ticked; any other value shows as unticked.
                If .chkAutoDraw = "1" Then
                    flex.Rows(i).Cells(1).Value = True
                Else
                    flex.Rows(i).Cells(1).Value = False
                End If
                If .chkDraw2D = "1" Then
                    flex.Rows(i).Cells(5).Value = True
                Else
                    flex.Rows(i).Cells(5).Value = False
                End If
                If .chkDraw3D = "1" Then
                    flex.Rows(i).Cells(7).Value = True
                Else
                    flex.Rows(i).Cells(7).Value = False
                End If


                flex.Rows(i).Cells(6).Value = .cbo2DPolyStyleOverR
                flex.Rows(i).Cells(8).Value = .cbo3DPolyStyleOverR
            End With

        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the dictionary from the grid. The first row for each Key wins, and rows with a
    ''' blank code, including an unfilled new row, are skipped.
    ''' </summary>
    Public Sub readFromFlex(flex As DataGridView)
        roadLayList = New Dictionary(Of String, clsRoadLayerDisplay0)
        Dim newitem As clsRoadLayerDisplay0
        Dim newCode As String
        Dim colourCell As DataGridViewTextBoxCell
        For i = 0 To flex.Rows.Count - 1
            ' Trim of a Nothing cell value gives "", so empty cells count as blank codes.
            If Trim(flex.Rows(i).Cells(0).Value) <> "" Then
                newitem = New clsRoadLayerDisplay0
                With newitem
                    .code = Trim(flex.Rows(i).Cells(0).Value)
                    .cboLayerForColour = Trim(flex.Rows(i).Cells(2).Value)
                    colourCell = flex.Rows(i).Cells(3)

                    .currentRed = colourCell.Style.BackColor.R
                    .currentBlue = colourCell.Style.BackColor.B
                    .currentgreen = colourCell.Style.BackColor.G
                    ' writeToFlex colours swatches with alpha 255, so entries that pass through
                    ' the grid come back with currentTransp 255.
                    .currentTransp = colourCell.Style.BackColor.A

                    .cboAutoStoreLayerOverR = Trim(flex.Rows(i).Cells(4).Value)
                    '13/09
                    .chkAutoDraw = "0"
                    .chkDraw2D = "0"
                    .chkDraw3D = "0"
                    Try
                        ' A Nothing value converts to False; a non-Boolean string throws, and the
                        ' empty Catch keeps the "0".
                        If flex.Rows(i).Cells(1).Value Then
                            .chkAutoDraw = "1"
                        Else
                            .chkAutoDraw = "0"
                        End If
                    Catch ex As Exception
                    End Try

                    Try
                        If flex.Rows(i).Cells(5).Value Then
                            .chkDraw2D = "1"
                        Else
                            .chkDraw2D = "0"
                        End If
                    Catch ex As Exception
                    End Try

                    Try
                        If flex.Rows(i).Cells(7).Value Then
                            .chkDraw3D = "1"
                        Else
                            .chkDraw3D = "0"
                        End If
                    Catch ex As Exception
                    End Try

                    .cbo2DPolyStyleOverR = Trim(flex.Rows(i).Cells(6).Value)
                    .cbo3DPolyStyleOverR = Trim(flex.Rows(i).Cells(8).Value)


                End With
                newCode = newitem.Key()
                If roadLayList.ContainsKey(newCode) = False Then roadLayList.Add(newCode, newitem)
            End If
        Next
    End Sub
#End Region

#Region "filenames"
    ''' <summary>
    ''' Starts with an empty dictionary so the loops over it work before anything is loaded.
    ''' </summary>
    Public Sub New()
        roadLayList = New Dictionary(Of String, clsRoadLayerDisplay0)
    End Sub
    ''' <summary>
    ''' The shared and job files have the same name and differ only by folder.
    ''' </summary>
    Public Function commonfileName() As String


        Return zdat.filePaths.commonFolder & "RoadLayerDisplay.Disp"
    End Function

    Public Function fileName() As String


        Return zdat.filePaths.datafolder & "RoadLayerDisplay.Disp"
    End Function
    ''' <summary>
    ''' Writes to the given path whatever isGlobal says.
    ''' </summary>
    Public Sub saveAsStyle(newFileName As String)
        writeToFile(newFileName)
    End Sub
    ''' <summary>
    ''' The String argument selects the private file overload, so a missing file leaves the current
    ''' settings unchanged.
    ''' </summary>
    Public Sub loadNewStyle(newFileName As String)
        readInData(newFileName)

    End Sub
    Public Sub saveData()


        If isGlobal = True Then
            writeToFile(commonfileName)
        Else
            writeToFile(fileName)
        End If

    End Sub
#End Region

#Region "readandwrite"
    ''' <summary>
    ''' Overwrites the file with one makeString line per entry in dictionary order; readInData
    ''' parses each line with breakString.
    ''' </summary>
    Private Sub writeToFile(outputFileName As String)

        Dim theStrings As New List(Of String)
        For Each kvp As KeyValuePair(Of String, clsRoadLayerDisplay0) In roadLayList
            theStrings.Add(kvp.Value.makeString)
        Next


        System.IO.File.WriteAllLines(outputFileName, theStrings.ToArray)

    End Sub

    ''' <summary>
    ''' For a job, if newJobReadLayerStuff is set and nothing was loaded, the common settings are
    ''' read and copied into the job file. A job file that exists always yields at least the default
    ''' entry, so the copy happens only when the job file is missing and the list was already empty.
    ''' </summary>
    Public Sub readInData(newJobReadLayerStuff As Boolean)
        If isGlobal = True Then
            readInData(commonfileName)
        Else
            readInData(fileName)
            If newJobReadLayerStuff = True Then
                If roadLayList.Count = 0 Then
                    readInData(commonfileName)
                    ' isGlobal is False in this branch, so saveData writes the job file.
                    If roadLayList.Count > 0 Then saveData()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The fallback entry uses layer "0" with auto draw on; it is added only if its Key is not
    ''' already present.
    ''' </summary>
    Public Sub makesureThereIsAnEntry()
        Dim newItem As New clsRoadLayerDisplay0
        newItem.code = "[Default]"
        newItem.cboLayerForColour = "0"
        newItem.chkAutoDraw = "1"
        Dim myKey As String = newItem.Key
        If roadLayList.ContainsKey(myKey) = False Then roadLayList.Add(myKey, newItem)

    End Sub
    ''' <summary>
    ''' A missing file returns before anything changes; otherwise the whole list is replaced by the
    ''' file's records, and the first record with each Key wins.
    ''' </summary>
    Private Sub readInData(theFilename As String)
        'always read the 2 datafiles with settings
        If PBFileExists(theFilename) = False Then Exit Sub
        ' The file is read completely before the old list is discarded, so a read failure leaves
        ' the previous settings in place.
        Dim strs() As String = System.IO.File.ReadAllLines(theFilename)
        roadLayList = New Dictionary(Of String, clsRoadLayerDisplay0)
        Dim therecord As clsRoadLayerDisplay0
        Dim myKey As String

        For Each s In strs
            therecord = New clsRoadLayerDisplay0
            therecord.breakString(s)
            myKey = therecord.Key
            If roadLayList.ContainsKey(myKey) = False Then roadLayList.Add(myKey, therecord)

        Next
        'this means there will always be an entry
        therecord = New clsRoadLayerDisplay0
        therecord.code = "[Default]"

        myKey = therecord.Key
        If roadLayList.ContainsKey(myKey) = False Then roadLayList.Add(myKey, therecord)

    End Sub
#End Region

End Class
