' Keeps a set of alignment element styles keyed by their trimmed, uppercased names, and loads or
' saves them as an XML file in one of two folders chosen by isLocal. readStyles rebuilds the
' dictionary from each element named by groupingID. writeStyles writes every style back under a
' root element and a group element carrying attributeID. Lookups, deletes and adds all normalize
' the name the same way, while the list helpers show each style's own name.
Option Explicit On
Imports System
Imports System.Collections.Generic
Imports System.Xml
Imports System.Text
Imports System.Windows.Forms
Public Class clsAlignElementStyleCollection_aa
    ''' <summary>
    ''' Keys are Trim(UCase(name)), so " center" and "CENTER" both map to the entry "CENTER".
    ''' </summary>
    Dim alignStyles As Dictionary(Of String, clsAlignElementStyle__aa)
    Public isLocal As Boolean

    Const dataID As String = "alignElementStyles"
    Dim groupingID As String = "A1"
    Public attributeID As String

    ''' <summary>
    ''' Returns the dictionary itself, not a copy, so a caller's additions or removals change this
    ''' collection directly.
    ''' </summary>
    Public Function returnStyleList() As Dictionary(Of String, clsAlignElementStyle__aa)

        returnStyleList = alignStyles

    End Function
    Public Function xmlFileName() As String
        xmlFileName = "alignElementStyles.xml"
    End Function

    Public Sub readStyles()

        Dim xmlDoc As New XmlDocument
        Dim xmlPath As String

        If isLocal Then
            xmlPath = zdat.filePaths.datafolder & "alignElementStyles.xml"
        Else
            xmlPath = zdat.filePaths.commonFolder & "alignElementStyles.xml"
        End If

        ' The dictionary is replaced before loading. A missing or unreadable file, whose exception
        ' is swallowed below, therefore leaves the collection empty instead of keeping earlier
        ' styles.
        alignStyles = New Dictionary(Of String, clsAlignElementStyle__aa)

        Try
            xmlDoc.Load(xmlPath)
            ' GetElementsByTagName matches at any depth, so elements nested inside the group
            ' element are found without walking the tree.
            Dim xmlNodes As XmlNodeList = xmlDoc.GetElementsByTagName(groupingID)
            For Each xmlNode As XmlNode In xmlNodes
                Dim cStyle As New clsAlignElementStyle__aa
                cStyle.breakString(xmlNode.InnerText)
                ' A name repeated in the file keeps only its last occurrence, because addStyle
                ' replaces an existing key.
                addStyle(cStyle)
            Next
        Catch ex As Exception
        End Try
    End Sub


    Public Sub writeStyles()

        Dim strOutputFile As String

        If isLocal Then
            strOutputFile = zdat.filePaths.datafolder & "alignElementStyles.xml"
        Else
            strOutputFile = zdat.filePaths.commonFolder & "alignElementStyles.xml"
        End If

        Dim xmlTW As New XmlTextWriter(strOutputFile, Encoding.UTF8)
        xmlTW.Formatting = Formatting.Indented
        xmlTW.Indentation = 4
        xmlTW.WriteStartDocument(True)
        xmlTW.WriteStartElement(dataID)

        xmlTW.WriteStartElement("Group-" & groupingID)
        xmlTW.WriteAttributeString("ID", attributeID)

        For Each kvp As KeyValuePair(Of String, clsAlignElementStyle__aa) In alignStyles

            addTag(xmlTW, groupingID, kvp.Value.makeARDString())
        Next

        ' This closes only the group element; WriteEndDocument then closes the root element that
        ' is still open.
        xmlTW.WriteEndElement()
        xmlTW.WriteEndDocument()

        xmlTW.Flush()
        xmlTW.Close()

    End Sub

    Public Function returnStyle(styleName As String) As clsAlignElementStyle__aa

        Dim sTrimmed As String = Trim(UCase(styleName))

        If alignStyles.ContainsKey(sTrimmed) Then
            returnStyle = alignStyles(sTrimmed)
        Else
            returnStyle = Nothing
        End If

    End Function

    Public Function styleNameExists(styleName As String) As Boolean

        Dim sTrimmed As String = Trim(UCase(styleName))

        If alignStyles.ContainsKey(sTrimmed) Then
            styleNameExists = True
        Else
            styleNameExists = False
        End If

    End Function

    Public Sub deleteStyle(name As String)

        If alignStyles.ContainsKey(Trim(UCase(name))) Then
            alignStyles.Remove(Trim(UCase(name)))
        End If

    End Sub

    Public Sub addStyle(alignStyle As clsAlignElementStyle__aa)

        Dim sTrimmed As String = Trim(UCase(alignStyle.txtsName))

        ' Removing first avoids the ArgumentException that Dictionary.Add throws on a duplicate
        ' key, so the newer style wins.
        If alignStyles.ContainsKey(sTrimmed) Then
            alignStyles.Remove(sTrimmed)
            alignStyles.Add(sTrimmed, alignStyle)
        Else
            alignStyles.Add(sTrimmed, alignStyle)
        End If

    End Sub

    ''' <summary>
    ''' Starts with an empty dictionary so lookups and writes work before readStyles has run, and
    ''' attributeID defaults to "1".
    ''' </summary>
    Sub New()
        alignStyles = New Dictionary(Of String, clsAlignElementStyle__aa)
        attributeID = "1"
    End Sub

    Public Sub addToListBox(listBox As ListBox)
        listBox.Items.Clear()
        For Each kvp As KeyValuePair(Of String, clsAlignElementStyle__aa) In alignStyles
            ' Shows the style's own txtsName rather than the normalized key, so the original
            ' casing is kept.
            listBox.Items.Add(kvp.Value.txtsName)
        Next
        listBox.Sorted = True
    End Sub

    Public Sub addToComboBox(cbo As DataGridViewComboBoxColumn)
        cbo.Items.Clear()
        For Each kvp As KeyValuePair(Of String, clsAlignElementStyle__aa) In alignStyles
            cbo.Items.Add(kvp.Value.txtsName)
        Next
        cbo.Sorted = True
    End Sub

    Public Sub addToComboBox(cbo As ComboBox)
        cbo.Items.Clear()
        For Each kvp As KeyValuePair(Of String, clsAlignElementStyle__aa) In alignStyles
            cbo.Items.Add(kvp.Value.txtsName)
        Next
        cbo.Sorted = True
    End Sub

    Public Sub addToComboBox(cbo As DataGridViewComboBoxCell)
        cbo.Items.Clear()
        ' Grid cells also get a blank choice and an "(Omit)" choice. With Sorted set, these are
        ' ordered together with the style names.
        cbo.Items.Add("  ")
        cbo.Items.Add("(Omit)")
        For Each kvp As KeyValuePair(Of String, clsAlignElementStyle__aa) In alignStyles
            cbo.Items.Add(kvp.Value.txtsName)
        Next
        cbo.Sorted = True
    End Sub

End Class
