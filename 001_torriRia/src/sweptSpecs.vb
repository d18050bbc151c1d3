' Keeps a catalogue of vehicle swept-shape data in three levels: a collection of families, each
' family holding named items, and each item holding form fields plus a list of two-column table
' rows. The collection loads and saves one text file, writing a family line followed by the lines
' of that family's items. On reading, each item line is attached to the most recently read family
' line, so file order matters. Option Compare Text makes the string comparisons with = below
' case-insensitive.
Option Compare Text
Imports System.Windows.Forms

''' <summary>
''' One item, such as a single vehicle: six form fields plus any number of table rows, serialised to
''' and from a single line.
''' </summary>
Public Class clsVehicleSweptSHape0
    Public cboItemName, cboRoadSYmbol, cboSymbol, txtdLength, txtdWidth, txtsDesc As clsDataStorage
    ''' <summary>
    ''' The order of formVar is the field order in the file, so reordering or inserting entries
    ''' changes which stored value lands in which field on reload.
    ''' </summary>
    Public formVar As List(Of clsDataStorage)
    ''' <summary>
    ''' Filled only with clsSweptTable0 rows, since maketablestring casts each entry to that type.
    ''' </summary>
    Public table As List(Of IFlexWriter)

    Public Sub New()
        table = New List(Of IFlexWriter)
        formVar = New List(Of clsDataStorage)

        cboItemName = New clsDataStorage("cboItemName", "", modEnums.controltype.nonformItem)
        cboRoadSYmbol = New clsDataStorage("cboRoadSYmbol", "", modEnums.controltype.combo)
        cboSymbol = New clsDataStorage("cboSymbol", "", modEnums.controltype.combo)
        txtdLength = New clsDataStorage("txtdLength", "", modEnums.controltype.textbox)
        txtdWidth = New clsDataStorage("txtdWidth", "", modEnums.controltype.textbox)
        txtsDesc = New clsDataStorage("txtsDesc", "", modEnums.controltype.textbox)

        formVar.Add(cboItemName)
        formVar.Add(cboRoadSYmbol)
        formVar.Add(cboSymbol)
        formVar.Add(txtdLength)
        formVar.Add(txtdWidth)
        formVar.Add(txtsDesc)
    End Sub

    Public Sub breakString(data As String)
        Dim temp() As String = Split(data, "\G#@")
        Dim mainitems() As String = Split(temp(0), "|", , CompareMethod.Text)
        Dim df As Integer
        For df = 0 To formVar.Count - 1
            ' Fields are assigned by position. Extra stored values are ignored, and fields with no
            ' stored value keep their current text.
            If df > UBound(mainitems) Then Exit For
            formVar(df).text = mainitems(df)
            formVar(df).computeValue(0)
        Next
        ' The old rows are cleared before parsing, so whatever happens below, rows are never
        ' appended to stale ones.
        table.Clear()
        Dim collectedTables() As String
        ' From here on, runtime errors are skipped instead of thrown, which matters when the line
        ' has no "\G#@" section and temp(1) does not exist.
        On Error Resume Next
        collectedTables = Split(temp(1), "\#@", )
        Dim vardata As String

        For Each vardata In collectedTables
            ' Each row is written with a trailing "\#@", which leaves an empty last segment; blank
            ' segments are skipped here so they do not create empty rows.
            If Trim(vardata) = "" Then GoTo nextINcollectedTables
            Dim socTable As New clsSweptTable0
            table.Add(socTable)
            socTable.breakString(vardata)
nextINcollectedTables:
        Next


    End Sub
    Public Function makeString() As String

        Dim sb As New Text.StringBuilder
        ' The leading 1 marks an item line; a family line uses 2 and is dispatched through
        ' modEnums.FileItems in readStructureData.
        sb.Append(1)
        sb.Append("/*\")
        For Each var In formVar

            appendItem(sb, var.text)
        Next
        sb.Append("\G#@")
        sb.Append(maketablestring)
        ' The trailing "\G#@" closes the table section, so a reload finds the rows in temp(1) and
        ' an empty temp(2).
        sb.Append("\G#@")
        Return sb.ToString

    End Function
    Public Function maketablestring() As String
        Dim sb As New Text.StringBuilder
        For Each soc As clsSweptTable0 In table
            sb.Append(soc.makeString)
            sb.Append("\#@")
        Next
        Return sb.ToString
    End Function
End Class
''' <summary>
''' A table row with two text columns, colA and colB, exposed to grid code through IFlexWriter.
''' </summary>
Public Class clsSweptTable0
    Implements IFlexWriter
    Public x, Y As clsDataStorage
    Public tablevar As List(Of IDataSource)
    Public Sub New()
        x = New clsDataStorage("colA", "", modEnums.controltype.flexText)

        Y = New clsDataStorage("colB", "", modEnums.controltype.flexText)

        tablevar = New List(Of IDataSource)

        tablevar.Add(x)
        tablevar.Add(Y)

    End Sub
    Public Function makeString() As String Implements IFlexWriter.makeString
        Dim sb As New Text.StringBuilder
        For Each var As clsDataStorage In tablevar
            appendItem(sb, var.text)
        Next

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Values are taken by position from a pipe-split string, so text that contains "|" would shift
    ''' the columns on reload.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim t() As String
        t = Split(data, "|", )

        Dim pp As Integer
        For pp = 0 To tablevar.Count - 1
            Dim var As clsDataStorage = tablevar(pp)
            If pp > UBound(t) Then Exit For
            var.text = t(pp)
            var.computeValue(0)
        Next

    End Sub
    Property Flexwriter As Object Implements IFlexWriter.Flexwriter
    ''' <summary>
    ''' Always returns the row's own two columns; the setter discards any assigned list.
    ''' </summary>
    Property list As List(Of IDataSource) Implements IFlexWriter.list
        Get
            Return tablevar
        End Get
        Set(value As List(Of IDataSource))

        End Set
    End Property
End Class
''' <summary>
''' A family, such as a make: one name field plus its items, written as one family line followed by
''' one line per item.
''' </summary>
Public Class clsVehicleSweptSHape1

    Public list As List(Of clsVehicleSweptSHape0)
    Public formVar As List(Of clsDataStorage)
    Public cboFamilyName As clsDataStorage

    ''' <summary>
    ''' Compares names after passing both through fixtext and removes only the first match; an
    ''' unknown name leaves the list unchanged.
    ''' </summary>
    Public Sub delete(name As String)
        name = fixtext(name)
        Dim found As clsVehicleSweptSHape0 = Nothing
        For Each row As clsVehicleSweptSHape0 In list
            If fixtext(row.cboItemName.text) = name Then
                found = row
                Exit For
            End If
        Next
        If found IsNot Nothing Then list.Remove(found)
    End Sub

    Public Sub New()
        list = New List(Of clsVehicleSweptSHape0)
        cboFamilyName = New clsDataStorage("cbofamilyname", "", modEnums.controltype.nonformItem)

        formVar = New List(Of clsDataStorage)
        formVar.Add(cboFamilyName)
    End Sub
    Public Sub breakString(data As String)
        Dim mainitems() As String = Split(data, "|", )
        Dim df As Integer
        For df = 0 To formVar.Count - 1
            If df > UBound(mainitems) Then Exit For
            formVar(df).text = mainitems(df)
            formVar(df).computeValue(0)
        Next
    End Sub

    Public Function makeString() As String

        Dim sb As New Text.StringBuilder
        sb.Append(2)
        sb.Append("/*\")
        For Each var In formVar

            appendItem(sb, var.text)
        Next

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Writes the family line before its items, the order that readStructureData needs in order to
    ''' attach each item line to this family.
    ''' </summary>
    Public Sub saveData(output As List(Of String))
        output.Add(makeString)
        For Each row As clsVehicleSweptSHape0 In list
            output.Add(row.makeString)
        Next


    End Sub

    Public Sub fillcombo(cbo As ComboBox)
        cbo.Items.Clear()
        For Each row As clsVehicleSweptSHape0 In list
            cbo.Items.Add(row.cboItemName.text)
        Next
    End Sub

    ''' <summary>
    ''' Ignores case and surrounding spaces and returns the first match or Nothing. findName below
    ''' uses the same matching.
    ''' </summary>
    Public Function findItem(name As String) As clsVehicleSweptSHape0
        name = Trim(UCase(name))
        For Each row As clsVehicleSweptSHape0 In list
            If Trim(UCase(row.cboItemName.text)) = name Then
                Return row
            End If
        Next


        Return Nothing
    End Function

    Public Function findName(name As String) As clsVehicleSweptSHape0
        name = Trim(UCase(name))
        For Each row As clsVehicleSweptSHape0 In list
            If Trim(UCase(row.cboItemName.text)) = name Then
                Return row
            End If
        Next
        Return Nothing
    End Function

End Class
''' <summary>
''' The whole catalogue, tied to either the common folder or the data folder depending on isGlobal.
''' </summary>
Public Class clsVehicleSweptSHape2
    Public fullList As List(Of clsVehicleSweptSHape1)
    Public isGlobal As Boolean

    Public Sub delete(name As String)
        name = fixtext(name)
        Dim found As clsVehicleSweptSHape1 = Nothing
        For Each ditem As clsVehicleSweptSHape1 In fullList
            If fixtext(ditem.cboFamilyName.text) = name Then
                found = ditem
                Exit For
            End If
        Next
        If found IsNot Nothing Then fullList.Remove(found)
    End Sub

    ''' <summary>
    ''' Both arguments are ignored; this builds an empty, non-global catalogue without reading any
    ''' file.
    ''' </summary>
    Public Sub New(istemp As Boolean, moretwmp As Boolean)
        isGlobal = False
        fullList = New List(Of clsVehicleSweptSHape1)
    End Sub
    ''' <summary>
    ''' Loads the default file for the chosen folder immediately, so a new instance reflects what is
    ''' on disk.
    ''' </summary>
    Public Sub New(dglobal As Boolean)
        isGlobal = dglobal
        fullList = New List(Of clsVehicleSweptSHape1)

        readStructureData("")

    End Sub
    Public Function finditem(name As String) As clsVehicleSweptSHape1
        name = Trim(UCase(name))
        For Each ditem As clsVehicleSweptSHape1 In fullList
            If Trim(UCase(ditem.cboFamilyName.text)) = name Then
                Return ditem
            End If
        Next

        Return Nothing
    End Function
    ''' <summary>
    ''' Creates the SWEPT folder if needed before returning its vehicles.swept path, so a following
    ''' write has a folder to go into.
    ''' </summary>
    Public Function fileName() As String
        If isGlobal Then
            fileName = pbFixed(zdat.filePaths.commonFolder) & "SWEPT\"
            My.Computer.FileSystem.CreateDirectory(fileName)
            fileName = fileName & "vehicles.swept"
            Return fileName
        Else
            fileName = pbFixed(zdat.filePaths.datafolder) & "SWEPT\"
            My.Computer.FileSystem.CreateDirectory(fileName)
            fileName = fileName & "vehicles.swept"
            Return fileName
        End If
    End Function
    ''' <summary>
    ''' An empty or blank argument means the default file. The list is cleared first, so a missing
    ''' file leaves the catalogue empty rather than unchanged.
    ''' </summary>
    Public Sub readStructureData(specFileName As String)
        If Trim(specFileName) = "" Then specFileName = fileName()
        fullList.Clear()
        If PBFileExists(specFileName) = False Then Exit Sub

        Dim fsData() As String
        Dim foundItem As clsVehicleSweptSHape1
        Dim gdata As clsVehicleSweptSHape0

        fsData = System.IO.File.ReadAllLines(specFileName)
        For Each lineItem As String In fsData
            If Trim(lineItem) = "" Then GoTo nextItem
            Dim gh() As String
            gh = Split(lineItem, "/*\", )

            Select Case CType(Val(gh(0)), modEnums.FileItems)
                Case modEnums.FileItems.item2
                    foundItem = New clsVehicleSweptSHape1
                    fullList.Add(foundItem)
                    foundItem.breakString(gh(1))

                ' An item line joins whatever family was read last, so it has to come after a
                ' family line in the file.
                Case modEnums.FileItems.item1
                    gdata = New clsVehicleSweptSHape0
                    foundItem.list.Add(gdata)
                    gdata.breakString(gh(1))
            End Select

nextItem:
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the whole file from memory and replaces the existing content.
    ''' </summary>
    Public Sub writeStructureData(specFileName As String)
        If Trim(specFileName) = "" Then specFileName = fileName()
        Dim myInput As New List(Of String)

        For Each item As clsVehicleSweptSHape1 In fullList
            item.saveData(myInput)
        Next
        System.IO.File.WriteAllLines(specFileName, myInput.ToArray)
    End Sub

    ''' <summary>
    ''' Each entry reads "family - item", the format that findvehicle splits apart again.
    ''' </summary>
    Public Sub fillCombomAKEaNDmODEL(cbo As ComboBox)

        cbo.Items.Clear()
        For Each ditem As clsVehicleSweptSHape1 In fullList
            For Each var As clsVehicleSweptSHape0 In ditem.list
                cbo.Items.Add(ditem.cboFamilyName.text & " - " & var.cboItemName.text)
            Next
        Next

    End Sub
    Public Sub fillCombo(cbo As ComboBox)

        cbo.Items.Clear()
        For Each ditem As clsVehicleSweptSHape1 In fullList
            cbo.Items.Add(ditem.cboFamilyName.text)
        Next

    End Sub

    ''' <summary>
    ''' Reverses the combo text: "Truck - Long" gives finditem("Truck") and then findName("Long"). A
    ''' name that itself contains " - " splits into more parts, so only the first two parts are
    ''' used.
    ''' </summary>
    Public Function findvehicle(makeandmodel As String) As clsVehicleSweptSHape0
        Dim tmp() As String = Split(makeandmodel, " - ")
        ' Text without " - " cannot name an item, so the method returns Nothing.
        If UBound(tmp) < 1 Then Return Nothing
        Dim foundhh As clsVehicleSweptSHape1 = finditem(tmp(0))
        If foundhh Is Nothing Then Return Nothing
        Dim foundtt As clsVehicleSweptSHape0 = foundhh.findName(tmp(1))
        Return foundtt
    End Function

End Class
