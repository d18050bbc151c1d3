Option Compare Text
#Region "Imports"
#End Region
Public Class clsDrainStructures1
#Region "Variables"
    Public cboFamilyName As clsDataStorage
    Public formVar As List(Of clsDataStorage)
    Public list As New List(Of clsDrainStructures0)
#End Region
#Region "Methods"
    ''' <summary>
    ''' Removes only the first item whose name matches after both names pass through fixtext; if
    ''' nothing matches, the list is left unchanged.
    ''' </summary>
    Public Sub delete(name As String)
        name = fixtext(name)
        Dim ditem As clsDrainStructures0 = Nothing
        For Each item As clsDrainStructures0 In list
            If fixtext(item.cboItemName.text) = name Then
                ditem = item
                Exit For
            End If
        Next
        If ditem IsNot Nothing Then list.Remove(ditem)
    End Sub
    Public Sub New()
        ' cboFamilyName is registered in formVar, so its text is the first "|" field that
        ' breakString reads and makeString writes.
        cboFamilyName = New clsDataStorage("cbofamilyname", "", controltype.nonformItem)
        formVar = New List(Of clsDataStorage)
        formVar.Add(cboFamilyName)
    End Sub
    ''' <summary>
    ''' Fields are assigned by position to formVar, and positions with no data keep their old text.
    ''' For example, "Storm" fills cboFamilyName, and any extra fields are ignored.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim theData() As String = Split(data, "|", -1, CompareMethod.Text)
        For counter As Integer = 0 To formVar.Count - 1
            If counter <= UBound(theData) Then
                formVar.Item(counter).text = theData(counter)
                formVar.Item(counter).computeValue(0)
            End If
        Next
    End Sub
    Public Function makeString() As String
        Dim outstring As New Text.StringBuilder()
        outstring.Append(2)
        outstring.Append("/*\")
        For Each var As clsDataStorage In formVar
            appendItem(outstring, var.text)
        Next
        Return outstring.ToString
    End Function
    ''' <summary>
    ''' The family line is added before its items because the reader attaches item lines to the last
    ''' family it read.
    ''' </summary>
    Public Sub saveData(output As List(Of String))
        output.Add(makeString())
        For Each item As clsDrainStructures0 In list
            output.Add(item.makeString())
        Next
    End Sub
    Public Sub fillcombo(cbo As ComboBox)
        cbo.Items.Clear()
        For Each item As clsDrainStructures0 In list
            cbo.Items.Add(item.cboItemName.text)
        Next
    End Sub
    ''' <summary>
    ''' Returns the first match after trimming, or Nothing. findName matches in the same way.
    ''' </summary>
    Public Function findItem(name As String) As clsDrainStructures0
        name = Trim(UCase(name))
        For Each item As clsDrainStructures0 In list
            If Trim(UCase(item.cboItemName.text)) = name Then Return item
        Next
        Return Nothing
    End Function
    Public Function findName(name As String) As clsDrainStructures0
        name = Trim(UCase(name))
        For Each item As clsDrainStructures0 In list
            If Trim(UCase(item.cboItemName.text)) = name Then Return item
        Next
        Return Nothing
    End Function
#End Region
End Class
Public Class clsDrainStructures2
#Region "Variables"
    Public fullList As New List(Of clsDrainStructures1)
    Public isGlobal As Boolean = False
#End Region
#Region "methods"
    Public Sub delete(name As String)
        name = fixtext(name)
        Dim ditem As clsDrainStructures1 = Nothing
        For Each item As clsDrainStructures1 In fullList
            If fixtext(item.cboFamilyName.text) = name Then
                ditem = item
                Exit For
            End If
        Next
        ' Only the first family with a matching name is removed.
        If ditem IsNot Nothing Then fullList.Remove(ditem)
    End Sub

    ''' <summary>
    ''' Creates an empty collection without reading any file, and isGlobal stays False.
    ''' </summary>
    Public Sub New(istemp As Boolean, moretwmp As Boolean)
    End Sub
    ''' <summary>
    ''' Loads the default file straight away, so the file location depends on dglobal.
    ''' </summary>
    Public Sub New(dglobal As Boolean)
        isGlobal = dglobal
        readStructureData("")
    End Sub
    Public Function finditem(name As String) As clsDrainStructures1
        name = Trim(UCase(name))
        For Each item As clsDrainStructures1 In fullList
            If Trim(UCase(item.cboFamilyName.text)) = name Then Return item
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Creates the target folder on every call, so the returned path can be written to even the
    ''' first time.
    ''' </summary>
    Public Function fileName() As String
        If isGlobal Then
            Dim iniFileFolder As String = pbFixed(zdat.filePaths.commonFolder) & "PIPEDATA\"
            My.Computer.FileSystem.CreateDirectory(iniFileFolder)
            iniFileFolder &= "drainage.structures"
            Return iniFileFolder
        Else
            Dim iniFileFolder As String = pbFixed(zdat.filePaths.datafolder) & "PIPES\"
            My.Computer.FileSystem.CreateDirectory(iniFileFolder)
            iniFileFolder &= "drainage.structures"
            Return iniFileFolder
        End If
    End Function
    Public Sub readStructureData(specFileName As String)
        ' A blank name falls back to the default file for the current isGlobal setting.
        If Trim(specFileName) = "" Then specFileName = fileName()
        ' The list is cleared before the file check, so a missing file leaves it empty.
        fullList.Clear()
        If PBFileExists(specFileName) = False Then Exit Sub
        Dim settingsList() As String = System.IO.File.ReadAllLines(specFileName)
        Dim ctr As Integer
        Dim famList As clsDrainStructures1 = Nothing
        Dim dItem As clsDrainStructures0
        For Each itemstr As String In settingsList
            ' Blank lines are skipped, and lines whose number matches neither case are ignored.
            If Trim(itemstr) <> "" Then
                Dim theData() As String = Split(itemstr, "/*\", -1, CompareMethod.Text)
                ctr = CInt(Val(theData(0)))
                Select Case ctr
                    Case FileItems.item2
                        famList = New clsDrainStructures1()
                        fullList.Add(famList)
                        famList.breakString(theData(1))
                    Case FileItems.item1
                        dItem = New clsDrainStructures0()
                        famList.list.Add(dItem)
                        dItem.breakString(theData(1))
                End Select
            End If
        Next

    End Sub
    Public Sub writeStructureData(specFileName As String)
        If Trim(specFileName) = "" Then specFileName = fileName()
        Dim outstuff As New List(Of String)
        For Each item As clsDrainStructures1 In fullList
            item.saveData(outstuff)
        Next
        ' Replaces the whole file with the current families.
        System.IO.File.WriteAllLines(specFileName, outstuff.ToArray)
    End Sub
    Public Sub fillCombo(cbo As ComboBox)
        cbo.Items.Clear()
        For Each item As clsDrainStructures1 In fullList
            cbo.Items.Add(item.cboFamilyName.text)
        Next
    End Sub
#End Region
End Class
