' Keeps a list of named colour and style records in memory, loads them from an XML file when the
' object is built, and writes them back to that same file on request. Each record is stored as one
' ItemData text. clsColourDefinitionOneItem.makeString builds that text and breakString reads it
' back, so the two must keep the same field order. After loading, a fixed set of keys is appended
' with default values if absent, so callers can rely on those entries existing. Lookups by
' identifier ignore case throughout.
Option Compare Text
Imports System.Xml

''' <summary>
''' One colour record. displayText is the only field that makeString leaves out, so it is not kept
''' across a save and load.
''' </summary>
Public Class clsColourDefinitionOneItem
    Public identifier As String
    Public displayText As String
    ''' <summary>
    ''' All four channels start at 255. A new record keeps that value, and so does any field missing
    ''' from a string given to breakString.
    ''' </summary>
    Public red As Integer = 255
    Public green As Integer = 255
    Public blue As Integer = 255
    Public transparent As Integer = 255
    Public font As String
    Public lineType As String
    Public textHeight As Double
    Public layer As String

    ''' <summary>
    ''' Joins nine fields in the order identifier, red, green, blue, transparent, font, lineType,
    ''' textHeight, layer. Each is followed by zdat.cSep, including the last, so splitting the
    ''' result yields ten parts with an empty tenth.
    ''' </summary>
    Public Function makeString() As String
        Dim sb As New Text.StringBuilder

        sb.Append(identifier)
        sb.Append(zdat.cSep)
        sb.Append(red.ToString)
        sb.Append(zdat.cSep)
        sb.Append(green.ToString)
        sb.Append(zdat.cSep)
        sb.Append(blue.ToString)
        sb.Append(zdat.cSep)
        sb.Append(transparent.ToString)
        sb.Append(zdat.cSep)
        sb.Append(font)
        sb.Append(zdat.cSep)
        sb.Append(lineType)
        sb.Append(zdat.cSep)
        ' Invariant culture writes a period as the decimal mark, so 2.5 becomes "2.5", which Val
        ' in breakString reads back the same on any machine locale.
        sb.Append(textHeight.ToString(System.Globalization.CultureInfo.InvariantCulture))
        sb.Append(zdat.cSep)
        sb.Append(layer)
        sb.Append(zdat.cSep)

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Reads the fields back by position in makeString's order. Val takes the leading number of
    ''' each numeric part, so text or blank parts give 0, and a value such as 12.6 is rounded to fit
    ''' the Integer channel.
    ''' </summary>
    Public Sub breakString(param As String)
        Dim mvals() As String
        mvals = Split(param, zdat.cSep)

        ' A string with too few parts throws at the first missing index and is caught here. Fields
        ' before that index are set and the rest keep their previous values; for example, a
        ' three-part string sets identifier, red and green and leaves blue at 255.
        Try
            identifier = mvals(0)
            red = Val(mvals(1))
            green = Val(mvals(2))
            blue = Val(mvals(3))
            transparent = Val(mvals(4))
            font = mvals(5)
            lineType = mvals(6)
            textHeight = Val(mvals(7))
            layer = mvals(8)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Copies every field, identifier included, from oldVals into this record. oldVals is the
    ''' source, and this instance is the one overwritten.
    ''' </summary>
    Public Sub deepCopy(oldVals As clsColourDefinitionOneItem)
        identifier = oldVals.identifier
        displayText = oldVals.displayText
        red = oldVals.red
        green = oldVals.green
        blue = oldVals.blue
        transparent = oldVals.transparent
        font = oldVals.font
        lineType = oldVals.lineType
        textHeight = oldVals.textHeight
        layer = oldVals.layer
    End Sub

End Class

Public Class clsColourDefinitionXML

    Private _FileName As String

    ''' <summary>
    ''' Must exist before readColourDefinitionFromFile runs, because reading adds to it.
    ''' </summary>
    Private colourlist As List(Of clsColourDefinitionOneItem)

    Private Sub readColourDefinitionFromFile()
        ' reads the data stored in the itemised XML file and places it in the list

        Dim myParamsDoc As New XmlDocument()
        ' With no resolver set, Load does not fetch external DTDs or entities referenced by the
        ' file.
        myParamsDoc.XmlResolver = Nothing
        ' Load throws if the file is missing or not well-formed XML, and the constructor lets that
        ' exception out.
        myParamsDoc.Load(_FileName)
        Dim OneItem As XmlNodeList
        Dim Item As XmlNode
        Dim corec As clsColourDefinitionOneItem

        ' Only ItemData elements are read. The identifier comes from the first field of the data
        ' string, so the ItemName element written beside it is ignored on load.
        OneItem = myParamsDoc.GetElementsByTagName("ItemData")

        For Each Item In OneItem
            corec = New clsColourDefinitionOneItem

            ' The value of the element's first child node is the whole separator-joined record.
            corec.breakString(Item.ChildNodes(0).Value)
            colourlist.Add(corec)
        Next

        ' Each key below is appended with default values if no record has that identifier, so
        ' files written before these keys existed still produce them. The added records reach the
        ' file only on the next writeColourDefinitionToFile.
        checkForNewItems("vgeProtected")
        checkForNewItems("vgeCarFwdClashMarkers")
        checkForNewItems("vgeCarRevClashMarkers")
        checkForNewItems("vgeCarClashVehicleFwd")
        checkForNewItems("vgeCarClashVehicleRev")
        checkForNewItems("vgeCarEnvFwd")
        checkForNewItems("vgeCarEnvRev")
        checkForNewItems("vgeCarMouseVehicleFwd")
        checkForNewItems("vgeCarMouseVehicleRev")
        checkForNewItems("vgeCarChainageVehicleFwd")
        checkForNewItems("vgeCarChainageVehicleRev")
        checkForNewItems("vgeCarTargetSUrface")
        checkForNewItems("vgeCarSurface1")
        checkForNewItems("vgeCarSurface2")
        checkForNewItems("vgeCarSurface3")
        checkForNewItems("vgeCarSurface4")
        checkForNewItems("vgeCarSurface5")
        checkForNewItems("vgeCarSurface6")


    End Sub

    Public Sub checkForNewItems(itemName As String)
        If checkItemName(itemName) = False Then
            add(itemName)
        End If
    End Sub

    Public Sub writeColourDefinitionToFile()
        ' write out the data to a single file for all the variable params definitions

        Dim xml_text_writer As XmlTextWriter
        Dim col As clsColourDefinitionOneItem

        ' Creating the writer replaces any existing content at _FileName, so the whole list is
        ' rewritten each time.
        xml_text_writer = New XmlTextWriter(_FileName, System.Text.Encoding.UTF8)

        xml_text_writer.Formatting = Formatting.Indented
        xml_text_writer.Indentation = 4

        ' Passing True writes standalone="yes" in the XML declaration.
        xml_text_writer.WriteStartDocument(True)

        xml_text_writer.WriteStartElement("Colours")

        ' now write for each coloour definition  'on item per node
        For Each col In colourlist
            MakeItem(xml_text_writer, col.identifier, col.makeString)
        Next

        xml_text_writer.WriteEndElement()
        xml_text_writer.WriteEndDocument()

        xml_text_writer.Flush()
        xml_text_writer.Close()
    End Sub

    ''' <summary>
    ''' Writes one Item element holding an ItemName and an ItemData child, the shape
    ''' readColourDefinitionFromFile expects.
    ''' </summary>
    Private Sub MakeItem(ByVal xml_text_writer As XmlTextWriter, _
        ByVal ItemName_name As String, ByVal itemData As String)

        xml_text_writer.WriteStartElement("Item")

        xml_text_writer.WriteStartElement("ItemName")
        xml_text_writer.WriteString(ItemName_name)
        xml_text_writer.WriteEndElement()

        xml_text_writer.WriteStartElement("ItemData")
        xml_text_writer.WriteString(itemData)
        xml_text_writer.WriteEndElement()

        xml_text_writer.WriteEndElement()

    End Sub

    Public Sub amendColourDefinition(newItem As clsColourDefinitionOneItem)
        'newItem is the new one
        Dim old As clsColourDefinitionOneItem = findColourDefinition(newItem.identifier)
        ' findColourDefinition does not return Nothing, so checkItemName decides. An unknown
        ' identifier adds newItem itself to the list; a known one copies newItem's fields into the
        ' stored record. For example, with "vgeLowPoint" stored, amending with "VGELOWPOINT"
        ' matches and the stored identifier becomes "VGELOWPOINT".
        If old Is Nothing OrElse Not checkItemName(newItem.identifier) Then
            colourlist.Add(newItem)
        Else
            old.deepCopy(newItem)
        End If
    End Sub

    Public Property fileName As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            ' Changing the name does not reload the list; it only redirects later writes.
            _FileName = value
        End Set
    End Property

    Public Sub New(fileName As String)
        _FileName = fileName
        colourlist = New List(Of clsColourDefinitionOneItem)
        readColourDefinitionFromFile()
    End Sub

    ''' <summary>
    ''' Appends without checking for an existing identifier, so callers that want one record per
    ''' name test checkItemName first, as checkForNewItems does.
    ''' </summary>
    Public Sub add(name As String)
        Dim col As clsColourDefinitionOneItem = New clsColourDefinitionOneItem
        col.blue = 255
        col.red = 255
        col.green = 255
        col.transparent = 255
        col.identifier = name
        colourlist.Add(col)
    End Sub

    ''' <summary>
    ''' Same effect as checkForNewItems: adds a default record with all channels at 255 when no
    ''' record matches the name, ignoring case.
    ''' </summary>
    Public Sub checkAllDefinitions(testDefinition As String)
        ' test whether the itemname is in the list, if not, add it
        Dim col As clsColourDefinitionOneItem = findColourDefinition(testDefinition)
        If col Is Nothing OrElse Not checkItemName(testDefinition) Then
            col = New clsColourDefinitionOneItem
            col.identifier = testDefinition
            col.red = 255
            col.blue = 255
            col.green = 255
            col.transparent = 255

            colourlist.Add(col)
        End If

    End Sub

    ''' <summary>
    ''' Returns the first record whose identifier matches ignoring case. With no match it returns a
    ''' new default record that is not in the list, so changes to it are not kept and a test for
    ''' Nothing cannot detect the miss.
    ''' </summary>
    Public Function findColourDefinition(name As String) As clsColourDefinitionOneItem
        name = UCase(name)
        For Each c In colourlist
            If UCase(c.identifier) = name Then
                Return c
            End If
        Next

        Return New clsColourDefinitionOneItem

    End Function

    Public Function checkItemName(name As String) As Boolean
        ' test whether the itemname is in the list
        name = UCase(name)
        For Each c In colourlist
            If UCase(c.identifier) = name Then
                Return True
            End If
        Next

        Return False

    End Function

End Class
