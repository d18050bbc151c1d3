Option Compare Text
Imports System.Windows.Forms

Public Class clsDrainReportLists1
    Public cboReportName As clsDataStorage
    Public formVar As List(Of clsDataStorage)

    Public list As List(Of IDataStore)

    Public Function returnActualItems() As List(Of IDataStore)
        Dim used As New List(Of IDataStore)
        For Each thing In Me.list
            ' Only items whose fID is 5 are returned, in stored order; an empty list gives an
            ' empty result.
            If thing.fID = 5 Then used.Add(thing)
        Next
        Return used
    End Function

    Public Function itemat(ByVal rownum As Integer) As IDataStore
        ' A row number past the end yields Nothing rather than an exception.
        If rownum > list.Count - 1 Then Return Nothing
        Return list(rownum)
    End Function

    Public Function tabletitlestuff() As clsTableHeightsCode2
        ' Returns the first item with fID 2 as a clsTableHeightsCode2, or Nothing when the report
        ' has none.
        Return findClass(2)
    End Function

    Public Function createTitle(ByVal network As clsDrainNetwork1) As String
        Dim hasit As clsTableHeightsCode2 = findClass(2)
        ' Without such an item the title falls back to the network's name text.
        If hasit Is Nothing Then Return network.txtsNetworkName.text
        Return hasit.createTitle(network)
    End Function


    Public Function findClass(ByVal fid As Integer) As IDataStore
        ' Only the first match is returned, so later items with the same fID are never reached.
        For Each thing In list
            If thing.fID = fid Then
                Return thing
            End If
        Next
        Return Nothing
    End Function


    Public Sub delete(ByVal name As String)

        ' Both names go through fixtext before comparing, and only the first matching item is
        ' removed. An unknown name leaves the list unchanged.
        name = fixtext(name)
        Dim foundit As clsDrainStructures0
        foundit = Nothing
        For Each item As clsDrainStructures0 In list
            If fixtext(item.cboItemName.text) = name Then
                foundit = item
                Exit For
            End If
        Next

        If foundit Is Nothing Then Exit Sub

        list.Remove(foundit)

    End Sub

    Public Sub New()
        list = New List(Of IDataStore)
        cboReportName = New clsDataStorage("cboReportName", "", controltype.nonformItem)
        formVar = New List(Of clsDataStorage)
        formVar.Add(cboReportName)
    End Sub


    Public Sub breakString(ByVal data As String)
        Dim bits() As String = Split(data, "|", , vbTextCompare)
        For i = 0 To formVar.Count - 1
            If i > UBound(bits) Then Exit For
            formVar(i).text = bits(i)
            formVar(i).computeValue(0)
        Next
    End Sub

    Public Function makeString() As String
        Dim stb As New Text.StringBuilder()
        stb.Append(6)
        stb.Append("/*\")
        For Each thing In formVar
            appendItem(stb, thing.text)
        Next
        Return stb.ToString
    End Function


    ''' <summary>
    ''' Writes the header line first and then one line per item. readStructureData needs this order
    ''' to attach the items to this report.
    ''' </summary>
    Public Sub saveData(ByVal output As List(Of String))
        output.Add(makeString())
        For Each item In list
            output.Add(item.makeARDString())
        Next
    End Sub

    Public Sub fillcombo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        For Each item As clsDrainStructures0 In list
            cbo.Items.Add(item.cboItemName.text)
        Next
    End Sub

    ''' <summary>
    ''' Both sides are trimmed and upper-cased, so " drain a " finds an item named "DRAIN A".
    ''' </summary>
    Public Function findItem(ByVal name As String) As clsDrainStructures0
        name = Trim(UCase(name))
        For Each thing As clsDrainStructures0 In list
            If Trim(UCase(thing.cboItemName.text)) = name Then Return thing
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Uses the same comparison as findItem.
    ''' </summary>
    Public Function findName(ByVal name As String) As clsDrainStructures0
        name = Trim(UCase(name))

        For Each thing As clsDrainStructures0 In list
            If Trim(UCase(thing.cboItemName.text)) = name Then Return thing
        Next
        Return Nothing
    End Function

End Class
Public Class clsDrainReportLists2
    Public fullList As List(Of clsDrainReportLists1)
    ''' <summary>
    ''' isGlobal makes fileName use the common PIPEDATA folder instead of the data PIPES folder.
    ''' </summary>
    Public isGlobal As Boolean
    Public Sub delete(ByVal name As String)
        name = fixtext(name)
        Dim foundit As clsDrainReportLists1
        foundit = Nothing
        For Each item As clsDrainReportLists1 In fullList
            If fixtext(item.cboReportName.text) = name Then
                foundit = item
                Exit For
            End If
        Next
        If foundit Is Nothing Then Exit Sub
        fullList.Remove(foundit)
    End Sub

    ''' <summary>
    ''' Keeps asking for a name until it is blank, which returns False, or unused. A clashing name
    ''' shows an error and asks again.
    ''' </summary>
    Public Function copyreport(ByRef newname As String, ByVal current As clsDrainReportLists1) As Boolean
        Dim temp As clsDrainReportLists1
        Dim tempHOlder As clsDrainReportLists2, lists As clsDrainReportLists1
        Do
            Dim status As Integer = -9999, tex As String = "Enter new report name", title As String = "Report"
            status = -9999 : tex = "Enter new report name" : title = "Report"
            tex = GETTEXT(status, tex)
            status = -9999 : title = "Report"
            title = GETTEXT(status, title)
            newname = Trim(myInputBox(tex, title, Nothing))
            If newname = "" Then Return False
            lists = finditem(newname)
            If lists Is Nothing Then Exit Do
            status = -9999 : tex = "Error. Name in use"
            tex = GETTEXT(status, tex)
            tex += " " & newname
            okMessage(tex)
        Loop
        ' Saves the current set, then copies the report by writing it alone to struct.struct in
        ' the temp folder and reading it back. The result is a new report object whose items are
        ' freshly built rather than shared with current.
        writeStructureData("")
        tempHOlder = New clsDrainReportLists2(False, False)
        tempHOlder.fullList.Add(current)
        tempHOlder.writeStructureData(pbFixed(zdat.filePaths.tempDirectory) & "struct.struct")
        tempHOlder = New clsDrainReportLists2(False, False)
        tempHOlder.readStructureData(pbFixed(zdat.filePaths.tempDirectory) & "struct.struct")
        temp = tempHOlder.fullList.Item(0)
        ' Only the copy is renamed; the source report keeps its name.
        temp.cboReportName.text = newname
        Me.fullList.Add(temp)
        writeStructureData("")
        Return True


    End Function

    ''' <summary>
    ''' Lets the user pick an .Xstructures file and adds only the first report in it, under a new
    ''' unique name. Returns False on a cancelled dialog, an empty file or a blank name.
    ''' </summary>
    Public Function IMPORT(ByRef NEWNAME As String) As Boolean

        Dim SFile As String, status As Integer, title As String = ""
        Dim temp As clsDrainReportLists1
        Dim tempHOlder As clsDrainReportLists2, lists As clsDrainReportLists1
        title = zdat.filePaths.pipesfolder

        Dim giveLetterTitle As String
        Dim typ As String
        Dim guts As String
        Dim defaultName As String

        status = -9999 : giveLetterTitle = "Import Structures File"
        giveLetterTitle = GETTEXT(status, giveLetterTitle)

        typ = "Xstructures"
        status = -9999 : guts = "Structures Import"
        guts = GETTEXT(status, guts)

        defaultName = "Save." & typ
        SFile = oFD(title, typ, guts & "|*." & typ, giveLetterTitle)
        If Trim(SFile) = "" Then Return False
        tempHOlder = New clsDrainReportLists2(False, False)
        tempHOlder.readStructureData(SFile)
        If tempHOlder.fullList.Count = 0 Then Return False
        Do
            status = -9999 : title = "Enter new structure name"
            title = GETTEXT(status, title)
            ' The imported report's own name is passed to the prompt along with the question text.
            giveLetterTitle = tempHOlder.fullList.Item(0).cboReportName.text
            NEWNAME = Trim(myInputBox(title, giveLetterTitle, Nothing))
            If NEWNAME = "" Then Return False
            lists = finditem(NEWNAME)
            If lists Is Nothing Then Exit Do
            status = -9999 : title = "Error. Name in use"
            title = GETTEXT(status, title)
            title += " " & NEWNAME
            okMessage(title)
        Loop
        tempHOlder.fullList.Item(0).cboReportName.text = NEWNAME
        Me.fullList.Add(tempHOlder.fullList.Item(0))
        writeStructureData("")
        Return True
    End Function

    ''' <summary>
    ''' Writes the named report alone to the chosen .Xstructures file, in the same line format as
    ''' the main store, so IMPORT can read it back.
    ''' </summary>
    Public Sub export(ByVal name As String)

        Dim SFile As String, status As Integer, title As String = ""

        Dim temp As clsDrainReportLists1
        Dim tempHOlder As clsDrainReportLists2, lists As clsDrainReportLists1
        title = zdat.filePaths.pipesfolder

        Dim giveLetterTitle As String
        Dim typ As String
        Dim guts As String
        Dim defaultName As String
        status = -9999 : giveLetterTitle = "Output Structures File"
        giveLetterTitle = GETTEXT(status, giveLetterTitle)

        typ = "Xstructures"
        status = -9999 : guts = "Structures save"
        guts = GETTEXT(status, guts)

        defaultName = "Save." & typ
        SFile = sFD(title, typ, guts & "|*." & typ, defaultName, giveLetterTitle)
        If Trim(SFile) = "" Then Exit Sub
        temp = finditem(name)

        tempHOlder = New clsDrainReportLists2(False, False)
        tempHOlder.fullList.Add(temp)
        tempHOlder.writeStructureData(SFile)

    End Sub

    Public Function deleteInClass(ByVal name As String) As Boolean
        ' At least one report must remain, so when one or none is left the delete is refused with
        ' a message.
        If Me.fullList.Count <= 1 Then
            Dim status As Integer = -9999 : Dim title As String
            status = -9999 : title = "Error.  Cannot delete last report"
            title = GETTEXT(status, title)
            okMessage(title)
            Return False
        End If
        Me.delete(name)
        ' The file is rewritten and True returned even when no report matched the name.
        writeStructureData("")
        Return True
    End Function


    Public Function addnewreport(ByRef newname As String) As Boolean
        Dim tex As String, title As String
        Dim lists As clsDrainReportLists1
        Do
            Dim status As Integer
            status = -9999 : tex = "Enter new report name"
            tex = GETTEXT(status, tex)
            status = -9999 : title = "Report"
            title = GETTEXT(status, title)
            newname = Trim(myInputBox(tex, title, Nothing))
            If newname = "" Then Return False
            lists = finditem(newname)
            If lists Is Nothing Then Exit Do
            status = -9999 : tex = "Error. Name in use"
            tex = GETTEXT(status, tex)
            tex += " " & newname
            okMessage(tex)
        Loop
        ' A new report starts with its name and no items.
        lists = New clsDrainReportLists1
        lists.cboReportName.text = newname
        Me.fullList.Add(lists)
        writeStructureData("")
        Return True
    End Function

    ''' <summary>
    ''' Builds an empty, non-global holder without touching the file; both arguments are ignored.
    ''' copyreport, IMPORT and export use it as a scratch container.
    ''' </summary>
    Public Sub New(ByVal istemp As Boolean, ByVal moretwmp As Boolean)
        isGlobal = False
        fullList = New List(Of clsDrainReportLists1)

    End Sub
    Public Sub New(ByVal dglobal As Boolean)
        isGlobal = dglobal
        fullList = New List(Of clsDrainReportLists1)
        ' Loads straight away from the folder that dglobal selects.
        readStructureData("")
    End Sub

    Public Function finditem(ByVal name As String) As clsDrainReportLists1
        ' Unlike delete, which compares through fixtext, this trims and upper-cases both names.
        name = Trim(UCase(name))
        For Each thing As clsDrainReportLists1 In fullList
            If Trim(UCase(thing.cboReportName.text)) = name Then Return thing
        Next
        Return Nothing
    End Function

    Function fileName() As String
        Dim fil As String
        If isGlobal = True Then
            fil = pbFixed(zdat.filePaths.commonFolder) & "PIPEDATA\"

            ' CreateDirectory does nothing if the folder already exists, so calling fileName also
            ' ensures the folder is present before a read or write.
            My.Computer.FileSystem.CreateDirectory(fil)
            fil += "reports.rep"
            Return fil
        Else
            fil = pbFixed(zdat.filePaths.datafolder) & "PIPES\"

            My.Computer.FileSystem.CreateDirectory(fil)
            fil += "reports.rep"
            Return fil

        End If
    End Function

    Public Sub readStructureData(ByVal specFileName As String)
        If Trim(specFileName) = "" Then specFileName = fileName()
        ' The list is cleared before the existence check, so a missing file leaves an empty set
        ' rather than the old reports.
        fullList.Clear()
        If PBFileExists(specFileName) = False Then Exit Sub
        Dim alllines() As String = IO.File.ReadAllLines(specFileName)
        Dim temp As clsDrainReportLists1
        For Each line As String In alllines
            If Trim(line) = "" Then Continue For
            ' bits(0) holds the record number and bits(1) its payload. Val reads the leading
            ' number, and a number with no matching case is ignored.
            Dim bits() As String = Split(line, "/*\")
            Select Case CType(Val(bits(0)), DrainageReports)
                Case DrainageReports.REPORThEADER6
                    ' A header line opens a new report, and every item line below it joins that
                    ' report until the next header. A header must therefore come before its items.
                    temp = New clsDrainReportLists1
                    fullList.Add(temp)
                    temp.breakString(bits(1))
                Case DrainageReports.autocadtablestyle1
                    Dim temp2 As New clsTableStyleCode1
                    temp.list.Add(temp2)
                    temp2.breakString(bits(1))
                Case DrainageReports.titleSetUp2
                    Dim temp2 As New clsTableHeightsCode2
                    temp.list.Add(temp2)
                    temp2.breakString(bits(1))
                Case DrainageReports.sortMethod3
                    Dim temp2 As New clsReportSortingCode3
                    temp.list.Add(temp2)
                    temp2.breakString(bits(1))
                Case DrainageReports.comment4
                    Dim temp2 As New clsAddCommentCode4
                    temp.list.Add(temp2)
                    temp2.breakString(bits(1))
                Case DrainageReports.REPORTiTEM5
                    Dim temp2 As New clsDrainReportCode5
                    temp.list.Add(temp2)
                    temp2.breakString(bits(1))
            End Select
        Next
    End Sub

    Public Sub writeStructureData(ByVal specFileName As String)
        If Trim(specFileName) = "" Then specFileName = fileName()
        Dim output As New List(Of String)
        For Each thing In fullList
            thing.saveData(output)
        Next
        ' WriteAllLines replaces the whole file with the current reports.
        IO.File.WriteAllLines(specFileName, output.ToArray)
    End Sub

    Public Sub fillCombo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        For Each items As clsDrainReportLists1 In fullList
            cbo.Items.Add(items.cboReportName.text)
        Next
    End Sub

End Class
Public Class clsReturnPeriodReport
    Public chkMinor, chkMajor, chkOtherA, chkOtherB, chkOtherC, chkOtherD, chkOtherE, ChkLowFlow As String
    ''' <summary>
    ''' Produces "reportPeriods," followed by the eight flags in fixed order, each with a trailing
    ''' comma. With minor "1" and the rest "0" this gives reportPeriods,1,0,0,0,0,0,0,0,.
    ''' </summary>
    Public Function makeString() As String
        Dim stb As String = "reportPeriods,"
        stb &= chkMinor & ","
        stb &= chkMajor & ","
        stb &= chkOtherA & ","
        stb &= chkOtherB & ","
        stb &= chkOtherC & ","
        stb &= chkOtherD & ","
        stb &= chkOtherE & ","
        stb &= ChkLowFlow & ","
        Return stb
    End Function

    Public Sub breakString(ByRef param As String)
        Dim firstbits() As String = Split(param, ",")
        ' Piece 0 is the reportPeriods tag, so flags start at index 1. If the string has fewer
        ' pieces, the failing assignments are skipped and those fields keep their earlier values.
        On Error Resume Next
        chkMinor = Trim(firstbits(1))
        chkMajor = Trim(firstbits(2))
        chkOtherA = Trim(firstbits(3))
        chkOtherB = Trim(firstbits(4))
        chkOtherC = Trim(firstbits(5))
        chkOtherD = Trim(firstbits(6))
        chkOtherE = Trim(firstbits(7))
        ChkLowFlow = Trim(firstbits(8))
    End Sub


    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        If chkBox.Checked = True Then
            Return "1"
        Else
            Return "0"
        End If
    End Function

    Public Function SetCheckBox(ByRef chkBox As CheckBox, ByRef value As String) As Object
        ' Only exactly "1" ticks the box; "0", blank or Nothing clear it.
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If

    End Function
End Class
