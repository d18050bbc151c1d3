' Stores road-alignment annotation settings and moves them between memory, files and grid
' controls. clsAlignAnnoChainageLabelStyle0 is one chainage range with its label style, chainage
' file and ID, packed into one pipe-split text line. clsAlignAnnoChainageLabelStyle1 holds a list
' of these ranges for one alignment and moves it between a per-alignment file and a DataGridView.
' clsAlignAnnotateCompleteContainer groups a station label list with element styles and annotation
' styles, and its isLocal flag picks the data folder or the common folder.
' clsAlignAnnotationCollection_cc keeps annotation styles keyed by upper-case name and creates a
' Standard style when no default can be found.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Xml
Imports System.Collections.Generic
Public Class clsAlignAnnoChainageLabelStyle0
    Public startCh As Double
    Public endCh As Double
    Public annoAlignLabelStyle As String
    Public chainageFile As String
    Public rangeinternalID As Integer
    ''' <summary>
    ''' Fields are appended in the order style, start, end, file, ID, which is the order breakString
    ''' reads them back by position; the two chainages use "G17" so a double keeps all 17
    ''' significant digits in the text.
    ''' </summary>
    Public Function makeString() As String
        Dim sString As New System.Text.StringBuilder
        appendItem(sString, annoAlignLabelStyle)
        appendItem(sString, startCh.ToString("G17"))
        appendItem(sString, endCh.ToString("G17"))
        appendItem(sString, chainageFile)
        appendItem(sString, rangeinternalID)
        makeString = sString.ToString
    End Function
    ''' <summary>
    ''' On Error Resume Next makes a short line fill only the fields it has, so "Kerb|10|20" sets
    ''' the style and both chainages and leaves chainageFile and rangeinternalID at their old
    ''' values. A non-numeric ID field gives 0 through Val.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim myData
        myData = Split(data, "|")
        On Error Resume Next
        annoAlignLabelStyle = myData(0)
        startCh = myUVal(myData(1))
        endCh = myUVal(myData(2))
        chainageFile = myData(3)
        rangeinternalID = Val(myData(4))
    End Sub
    ''' <summary>
    ''' Picks the first non-blank of the three sources, in the order grid, label style, form. If all
    ''' three are blank or only spaces, annoAlignLabelStyle keeps its current value.
    ''' </summary>
    Public Sub setlabelStyle(ByVal fromflex As String, ByVal fromLabelStyle As String, ByVal fromForm As String)
        If Trim(fromflex) <> "" Then
            annoAlignLabelStyle = fromflex
        Else
            If Trim(fromLabelStyle) <> "" Then
                annoAlignLabelStyle = fromLabelStyle
            Else
                If Trim(fromForm) <> "" Then
                    annoAlignLabelStyle = fromForm
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same precedence as setlabelStyle (grid, then label style, then form), but writes to
    ''' chainageFile.
    ''' </summary>
    Public Sub setCHList(ByVal fromflex As String, ByVal fromLabelStyle As String, ByVal fromForm As String)
        If Trim(fromflex) <> "" Then
            chainageFile = fromflex
        Else
            If Trim(fromLabelStyle) <> "" Then
                chainageFile = fromLabelStyle
            Else
                If Trim(fromForm) <> "" Then
                    chainageFile = fromForm
                End If
            End If
        End If
    End Sub
End Class
Public Class clsAlignAnnoChainageLabelStyle1
    Public annoList As New List(Of clsAlignAnnoChainageLabelStyle0)
    Public alignmentName As String
    ''' <summary>
    ''' Builds &lt;datafolder&gt;Roads\&lt;alignmentName&gt;\AlignAnno.CHRanges and creates both
    ''' folders as a side effect, so read creates folders too. alignmentName must be set first
    ''' because the path depends on it.
    ''' </summary>
    Public Function getFileName() As String
        Dim fName As String = pbFixed(zdat.filePaths.datafolder)
        fName = fName & "Roads\"
        My.Computer.FileSystem.CreateDirectory(fName)
        fName = fName & alignmentName & "\"
        My.Computer.FileSystem.CreateDirectory(fName)
        fName = fName & "AlignAnno.CHRanges"
        getFileName = fName
    End Function
    ''' <summary>
    ''' The first line of the file is the alignment name and each later line is one range; the file
    ''' is overwritten each time.
    ''' </summary>
    Public Sub write()
        Dim aL As New List(Of String)
        aL.Add(alignmentName)
        For Each item In annoList
            aL.Add(item.makeString)
        Next

        Dim outFile As String
        outFile = getFileName()
        System.IO.File.WriteAllLines(outFile, aL.ToArray)

    End Sub
    ''' <summary>
    ''' The list is cleared before the existence check, so a missing file leaves annoList empty.
    ''' alignmentName is then replaced by the first line of the file.
    ''' </summary>
    Public Sub read()
        Dim inFile As String
        Dim aT() As String
        annoList.Clear()
        Dim tItem As clsAlignAnnoChainageLabelStyle0


        inFile = getFileName()
        If PBFileExists(inFile) = False Then Exit Sub
        aT = System.IO.File.ReadAllLines(getFileName())
        alignmentName = aT(0)

        For i As Integer = 1 To UBound(aT)
            ' Blank lines are skipped, so they do not produce empty ranges.
            If Trim(aT(i)) <> "" Then
                tItem = New clsAlignAnnoChainageLabelStyle0
                annoList.Add(tItem)
                tItem.breakString(aT(i))
            End If
        Next
    End Sub
    ''' <summary>
    ''' The grid columns are start, end, style, file, ID, which differs from the field order in the
    ''' file line. Chainages are formatted through fPbFormat with arguments 10 and 3 and then
    ''' trimmed.
    ''' </summary>
    Public Sub writeToFlex(flex As DataGridView)

        flex.Rows.Clear()

        ' Starts at -1 so that the first increment addresses row 0.
        Dim inc As Integer = -1
        For Each item In annoList
            inc = inc + 1
            addrowtoflexIfNeeded(inc, flex)
            flex.Rows(inc).Cells(0).Value = Trim(myUtility.fPbFormat(item.startCh, 10, 3))
            flex.Rows(inc).Cells(1).Value = Trim(myUtility.fPbFormat(item.endCh, 10, 3))
            flex.Rows(inc).Cells(2).Value = (item.annoAlignLabelStyle)
            flex.Rows(inc).Cells(3).Value = (item.chainageFile)
            flex.Rows(inc).Cells(4).Value = (item.rangeinternalID)
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds annoList from the grid and drops the previous contents.
    ''' </summary>
    Public Sub readFromFlex(flex As DataGridView)

        annoList.Clear()
        Dim tItem As clsAlignAnnoChainageLabelStyle0

        For i As Integer = 0 To flex.Rows.Count - 1
            ' A row counts only when its style cell (column 2) is filled, so rows with chainages
            ' but no style are discarded.
            If Trim(flex.Rows(i).Cells(2).Value) <> "" Then
                tItem = New clsAlignAnnoChainageLabelStyle0
                annoList.Add(tItem)
                tItem.startCh = myUVal(flex.Rows(i).Cells(0).Value)
                tItem.endCh = myUVal(flex.Rows(i).Cells(1).Value)
                tItem.annoAlignLabelStyle = (flex.Rows(i).Cells(2).Value)
                tItem.chainageFile = (flex.Rows(i).Cells(3).Value)
                tItem.rangeinternalID = Val(flex.Rows(i).Cells(4).Value)
                ' A blank or non-numeric ID cell gives 0 through Val, and the range then gets a
                ' new ID. Rows that already have an ID keep it across edits.
                If tItem.rangeinternalID = 0 Then tItem.rangeinternalID = getNextPlotItemID()
            End If
        Next

    End Sub

End Class
''' <summary>
''' Every lookup and write of the station labels needs alignStationLabels, which is only created in
''' readLabels, so readData must run first.
''' </summary>
Public Class clsAlignAnnotateCompleteContainer
    Private alignStationLabels As clsListAlignPointLabels_bb
    Public isLocal As Boolean
    Private elementStyleCollection_aa As New clsAlignElementStyleCollection_aa
    Private annotationStyleCollection_cc As New clsAlignAnnotationCollection_cc
    Public Function elementStyleName() As String
        elementStyleName = elementStyleCollection_aa.xmlFileName
    End Function
    Public Function returnGeometryLabel(ByVal alType As String) As String
        returnGeometryLabel = alignStationLabels.lookUp(alType)
    End Function
    Public Function annotationStyleName() As String
        annotationStyleName = annotationStyleCollection_cc.xmlFileName
    End Function
    ''' <summary>
    ''' isLocal is copied into both collections only here. Changing isLocal afterwards redirects
    ''' writeLabels straight away, but the two collections keep the folder they had until readData
    ''' runs again.
    ''' </summary>
    Public Sub readData()

        readLabels()

        elementStyleCollection_aa.isLocal = isLocal
        elementStyleCollection_aa.readStyles()

        annotationStyleCollection_cc.isLocal = isLocal
        annotationStyleCollection_cc.readStyles()
    End Sub
    Public Function returnDefaultAnnotation(ByVal roadType As String) As clsAlignAnnotation_cc
        returnDefaultAnnotation = annotationStyleCollection_cc.returnDefaultStyle(roadType)
    End Function
    Public Function returnAnnotation(ByVal name As String) As clsAlignAnnotation_cc
        returnAnnotation = annotationStyleCollection_cc.returnStyle(name)
    End Function
    Public Function returnChainageStyle(ByVal name As String) As clsAlignElementStyle__aa
        returnChainageStyle = elementStyleCollection_aa.returnStyle(name)
    End Function
    Public Sub deleteElementStyle(ByVal name As String)
        elementStyleCollection_aa.deleteStyle(name)
    End Sub
    Public Sub addNewElementStyle(ByVal elStyle As clsAlignElementStyle__aa)
        elementStyleCollection_aa.addStyle(elStyle)
    End Sub
    Public Sub deleteAnnotationStyle(ByVal name As String)
        annotationStyleCollection_cc.deleteStyle(name)
    End Sub
    Public Sub addNewAnnotationStyle(ByVal annoStyle As clsAlignAnnotation_cc)
        annotationStyleCollection_cc.addStyle(annoStyle)
    End Sub
    Public Function stationLabels() As clsListAlignPointLabels_bb
        stationLabels = alignStationLabels
    End Function
    Public Sub writeData()
        writeLabels()
        writeStyles()
        writeAnnotate()
    End Sub
    ''' <summary>
    ''' The label list is created before the file check, so a missing file gives an empty list
    ''' rather than Nothing.
    ''' </summary>
    Private Sub readLabels()

        alignStationLabels = New clsListAlignPointLabels_bb
        Dim fName As String
        If isLocal = True Then
            fName = zdat.filePaths.datafolder & "alignAnnotateLabels.xml"
        Else
            fName = zdat.filePaths.commonFolder & "alignAnnotateLabels.xml"
        End If
        If PBFileExists(fName) = False Then Exit Sub

        Dim doc As New Xml.XmlDocument
        Dim nodeList As Xml.XmlNodeList
        Try
            doc.Load(fName)

            nodeList = doc.GetElementsByTagName("Labels")
            ' InnerText of each Labels element joins the text of its children, which matches the
            ' single Label child that writeLabels writes.
            For Each node As Xml.XmlNode In nodeList
                alignStationLabels.breakString(node.InnerText)
            Next
        Catch ex As Exception
            'do nothing
        End Try
    End Sub
    Public Sub writeAnnotate()
        annotationStyleCollection_cc.writeStyles()
    End Sub
    Public Sub writeStyles()
        elementStyleCollection_aa.writeStyles()
    End Sub
    ''' <summary>
    ''' The XmlTextWriter overwrites the file. WriteEndDocument closes the still-open
    ''' alignAnnotateLabels root element.
    ''' </summary>
    Public Sub writeLabels()
        Dim fName As String
        If isLocal = True Then
            fName = zdat.filePaths.datafolder & "alignAnnotateLabels.xml"
        Else
            fName = zdat.filePaths.commonFolder & "alignAnnotateLabels.xml"
        End If

        Dim xmlText As New XmlTextWriter(fName, System.Text.Encoding.UTF8)
        With xmlText
            .Formatting = Formatting.Indented
            .Indentation = 4

            .WriteStartDocument(True)
            .WriteStartElement("alignAnnotateLabels")
            .WriteStartElement("Labels")
            addTag(xmlText, "Label", alignStationLabels.makeARDString)
            .WriteEndElement()
            .WriteEndDocument()
            .Flush()
            .Close()
        End With
    End Sub
    ''' <summary>
    ''' Creating the FileInfo throws on an empty or malformed path; that exception is caught and
    ''' reported as a missing file.
    ''' </summary>
    Public Function PBFileExists(ByRef sFileName As String) As Boolean

        'Boolean to store our returned value
        Dim lExists As Boolean

        Try

            'Instantiate a FileInfo class to hold our file's info
            Dim fiExists As New System.IO.FileInfo(sFileName)

            'Check if it exists and put the value into our boolean (True or False)
            lExists = fiExists.Exists
        Catch

            'If an exception occurs, we'll assume it doesn't exist.
            lExists = False

        End Try

        PBFileExists = lExists
    End Function
    Public Sub New()
        MyBase.New()

    End Sub
    Public Sub addElementToListBox(listbox As System.Windows.Forms.ListBox)
        elementStyleCollection_aa.addToListBox(listbox)
    End Sub
    Public Sub addElementToCombo(cbo As System.Windows.Forms.ComboBox)
        elementStyleCollection_aa.addToComboBox(cbo)
    End Sub
    Public Sub addElementToCombo(cbo As System.Windows.Forms.DataGridViewComboBoxCell)
        elementStyleCollection_aa.addToComboBox(cbo)
    End Sub
    Public Sub addElementToCombo(cbo As System.Windows.Forms.DataGridViewComboBoxColumn)
        elementStyleCollection_aa.addToComboBox(cbo)
    End Sub
    Public Sub addAnnotationToListBox(listbox As System.Windows.Forms.ListBox)
        annotationStyleCollection_cc.addToListBox(listbox)
    End Sub
    Public Sub addAnnotationToCombo(cbo As System.Windows.Forms.DataGridViewComboBoxColumn)
        annotationStyleCollection_cc.addToComboBox(cbo)
    End Sub
    Public Sub addAnnotationToCombo(cbo As System.Windows.Forms.ComboBox)
        annotationStyleCollection_cc.addToComboBox(cbo)
    End Sub
    Public Sub addAnnotationToCombo(cbo As System.Windows.Forms.DataGridViewComboBoxCell)
        annotationStyleCollection_cc.addToComboBox(cbo)
    End Sub
    Public Sub addAnnotationListCheck(listCheck As clsListChecker)
        annotationStyleCollection_cc.addToListCheck(listCheck)
    End Sub
    ''' <summary>
    ''' Copies this container's element and annotation styles into commAnno, which can reach the
    ''' private collections because it is the same class. Nothing is written to disk here, so the
    ''' caller must save commAnno afterwards.
    ''' </summary>
    Public Sub addSettingsToCommon(commAnno As clsAlignAnnotateCompleteContainer, checkExisting As Boolean)
        Dim includeFlag As Boolean

        Dim dictionary As Dictionary(Of String, clsAlignElementStyle__aa) = elementStyleCollection_aa.returnStyleList()

        For Each item As KeyValuePair(Of String, clsAlignElementStyle__aa) In dictionary
            includeFlag = False
            ' With checkExisting, a name already in the target is skipped; the check ignores case
            ' because the keys are upper case. Without it, addStyle replaces any same-named target
            ' style.
            If checkExisting = True Then
                If commAnno.elementStyleCollection_aa.styleNameExists(item.Value.txtsName) Then includeFlag = True
            End If
            If includeFlag = False Then
                ' A new object gets the name and is then passed to the source style's deepcopy, so
                ' the target never holds the source instance itself.
                Dim newStyle As New clsAlignElementStyle__aa
                newStyle.txtsName = item.Value.txtsName
                item.Value.deepcopy(newStyle)
                commAnno.addNewElementStyle(newStyle)
            End If
        Next
        Dim annoData As Dictionary(Of String, torriRia.clsAlignAnnotation_cc) = annotationStyleCollection_cc.returnStyleList()

        For Each item As KeyValuePair(Of String, clsAlignAnnotation_cc) In annoData
            includeFlag = False
            If checkExisting = True Then
                If commAnno.annotationStyleCollection_cc.styleNameExists(item.Value.txtsName) Then includeFlag = True
            End If
            If includeFlag = False Then
                Dim newAnno As New clsAlignAnnotation_cc
                newAnno.txtsName = item.Value.txtsName
                item.Value.deepcopy(newAnno)
                commAnno.addNewAnnotationStyle(newAnno)
            End If
        Next
    End Sub
End Class
''' <summary>
''' Styles are keyed by upper-cased txtsName, so "Standard" and "STANDARD" are the same entry. Each
''' style is stored as one element named after groupingID.
''' </summary>
Public Class clsAlignAnnotationCollection_cc
    Private alignAnnotate As Dictionary(Of String, clsAlignAnnotation_cc)
    Public isLocal As Boolean
    Private Const dataID As String = "alignAnnotation"
    Private stylesLoadFailed As Boolean
    Private groupingID As String = "A2"
    Public attributeID As String
    Public Function xmlFileName() As String

        xmlFileName = "alignAnnotation.xml"

    End Function
    Public Sub readStyles()
        Dim doc As New XmlDocument
        Dim nodeList As XmlNodeList
        Dim fName As String
        If isLocal = True Then
            fName = zdat.filePaths.datafolder & xmlFileName()
        Else
            fName = zdat.filePaths.commonFolder & xmlFileName()
        End If
        ' The dictionary is reset before loading, so a failed load leaves no styles rather than
        ' the old ones. A missing file makes doc.Load throw, but File.Exists then returns False,
        ' so stylesLoadFailed stays False.
        alignAnnotate = New Dictionary(Of String, clsAlignAnnotation_cc)
        stylesLoadFailed = False
        Try
            doc.Load(fName)

            ' GetElementsByTagName finds the A2 entries at any depth, which matches the entries
            ' that addCollectionToXML nests inside the group element.
            nodeList = doc.GetElementsByTagName(groupingID)
            readFromNode(nodeList)

        Catch ex As Exception
            ' a file that exists but did not load must not be replaced by the default style
            stylesLoadFailed = System.IO.File.Exists(fName)
        End Try
    End Sub
    ''' <summary>
    ''' Adds to the current dictionary without clearing it first; a repeated name replaces the
    ''' earlier entry through addStyle.
    ''' </summary>
    Public Sub readFromNode(nodeList As XmlNodeList)

        For Each node As XmlNode In nodeList
            Dim newItem As New clsAlignAnnotation_cc
            newItem.breakString(node.InnerText)
            addStyle(newItem)
        Next
    End Sub
    Public Sub writeStyles()
        Dim fName As String
        If isLocal = True Then
            fName = zdat.filePaths.datafolder & xmlFileName()
        Else
            fName = zdat.filePaths.commonFolder & xmlFileName()
        End If
        Dim xmlText As New XmlTextWriter(fName, System.Text.Encoding.UTF8)
        With xmlText
            .Formatting = Formatting.Indented
            .Indentation = 4

            .WriteStartDocument(True)
            addCollectionToXML(xmlText)
            .WriteEndDocument()
            .Flush()
            .Close()
        End With
    End Sub
    ''' <summary>
    ''' Only the Group element is closed here, and the dataID element is left open. writeStyles
    ''' closes it with WriteEndDocument, so any other caller must close it itself.
    ''' </summary>
    Public Sub addCollectionToXML(xmlText As XmlTextWriter)

        With xmlText
            .WriteStartElement(dataID)

            .WriteStartElement("Group-" & groupingID)
            ' attributeID is "1" unless it is changed after construction.
            .WriteAttributeString("ID", attributeID)

            For Each entry In alignAnnotate
                addTag(xmlText, groupingID, entry.Value.makeARDString)
            Next

            .WriteEndElement()

        End With
    End Sub
    Public Function returnDefaultStyle(ByVal roadType As String) As clsAlignAnnotation_cc
        With zdat.myDefaults
            Dim styleName As String
            ' The road type must match one of the listed codes exactly apart from case. For
            ' example "r-" becomes "R-" and selects mAlignStylesRoadAUTOCAD, while "R" falls
            ' through to cboAlignStyleOther.
            Select Case UCase(roadType)
                Case "K-"
                    styleName = (.mAlignStylesKerbAUTOCAD)
                Case "CDS-", "N-"
                    styleName = (.mAlignStylesCDSAUTOCAD)
                Case "R-"
                    styleName = (.mAlignStylesRoadAUTOCAD)
                Case Else
                    styleName = (.cboAlignStyleOther)
            End Select

            'and if we don't have it take the default 
            styleName = UCase(styleName)
            ' If the default named in the settings is missing, the code falls back to STANDARD. If
            ' STANDARD is also missing, a new Standard style is created, so a non-Nothing style is
            ' returned in every case.
            If alignAnnotate.ContainsKey(styleName) Then
                Return alignAnnotate(styleName)
            Else
                styleName = UCase("STANDARD")
                If alignAnnotate.ContainsKey(styleName) Then
                    Return alignAnnotate(styleName)
                Else
                    ' This adds a "Standard" style and writes the whole collection to disk at
                    ' once, to the folder chosen by isLocal, unless the saved file failed to load.
                    Dim anno As New clsAlignAnnotation_cc
                    anno.txtsName = "Standard"
                    ' "(Omit)" is the same entry that the grid-cell combo adds in front of the
                    ' style names.
                    anno.cboDefaultStyle = "(Omit)"
                    addStyle(anno)
                    If Not stylesLoadFailed Then writeStyles()
                    Return anno
                End If
            End If
        End With

    End Function
    Public Function returnStyleList() As Dictionary(Of String, clsAlignAnnotation_cc)
        returnStyleList = alignAnnotate
    End Function
    ''' <summary>
    ''' Returns Nothing when the name is not found, so callers must check the result. The name is
    ''' upper-cased to match the keys.
    ''' </summary>
    Public Function returnStyle(styleName As String) As clsAlignAnnotation_cc

        Dim workNam As String
        workNam = styleName.ToUpper
        If alignAnnotate.ContainsKey(workNam) Then
            Return alignAnnotate(workNam)
        Else
            Return Nothing
        End If

    End Function
    Public Function styleNameExists(styleName As String) As Boolean
        Dim workNam As String
        workNam = styleName.ToUpper
        If alignAnnotate.ContainsKey(workNam) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' A name that is not present is ignored.
    ''' </summary>
    Public Sub deleteStyle(name As String)
        If alignAnnotate.ContainsKey(name.ToUpper) Then alignAnnotate.Remove(name.ToUpper)
    End Sub
    ''' <summary>
    ''' A style whose name is already present, in any case, replaces the old one. For example,
    ''' adding "standard" after "Standard" leaves one entry under STANDARD that holds the later
    ''' object.
    ''' </summary>
    Public Sub addStyle(alignStyle As clsAlignAnnotation_cc)
        Dim lName As String
        lName = alignStyle.txtsName.ToUpper
        If alignAnnotate.ContainsKey(lName) Then
            alignAnnotate.Remove(lName)
            alignAnnotate.Add(lName, alignStyle)
        Else
            alignAnnotate.Add(lName, alignStyle)
        End If
    End Sub
    Public Sub New()
        MyBase.New()
        alignAnnotate = New Dictionary(Of String, clsAlignAnnotation_cc)
        attributeID = "1"
    End Sub
    ''' <summary>
    ''' Shows the name in the case it was stored in, not the upper-case key. The list is then
    ''' sorted.
    ''' </summary>
    Public Sub addToListBox(listBox As System.Windows.Forms.ListBox)

        listBox.Items.Clear()
        For Each item As KeyValuePair(Of String, clsAlignAnnotation_cc) In alignAnnotate
            listBox.Items.Add(item.Value.txtsName)
        Next
        listBox.Sorted = True

    End Sub
    Public Sub addToComboBox(cbo As System.Windows.Forms.DataGridViewComboBoxColumn)
        cbo.Items.Clear()
        For Each item As KeyValuePair(Of String, clsAlignAnnotation_cc) In alignAnnotate
            cbo.Items.Add(item.Value.txtsName)
        Next
        cbo.Sorted = True

    End Sub
    Public Sub addToComboBox(cbo As System.Windows.Forms.ComboBox)
        cbo.Items.Clear()
        For Each item As KeyValuePair(Of String, clsAlignAnnotation_cc) In alignAnnotate
            cbo.Items.Add(item.Value.txtsName)
        Next
        cbo.Sorted = True

    End Sub
    ''' <summary>
    ''' Unlike the other fills, a grid cell also gets "(Omit)", so a row can choose no annotation
    ''' style. The entry is sorted in with the style names.
    ''' </summary>
    Public Sub addToComboBox(cbo As System.Windows.Forms.DataGridViewComboBoxCell)
        cbo.Items.Clear()
        cbo.Items.Add("(Omit)")
        For Each item As KeyValuePair(Of String, clsAlignAnnotation_cc) In alignAnnotate
            cbo.Items.Add(item.Value.txtsName)
        Next
        cbo.Sorted = True

    End Sub
    ''' <summary>
    ''' The checker is cleared first, so it ends up holding exactly the current style names, sorted.
    ''' </summary>
    Public Sub addToListCheck(listCheck As clsListChecker)
        listCheck.clear()

        For Each item As KeyValuePair(Of String, clsAlignAnnotation_cc) In alignAnnotate
            listCheck.addEntry(item.Value.txtsName)
        Next
        listCheck.sortList()

    End Sub
End Class
