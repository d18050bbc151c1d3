' Holds one row of a road's sight-distance settings: colChain, maxSuper, and up to four forward
' and four reverse sight-distance table names, each in a clsDataStorage. The constructor's Add
' order on formVar is the record layout. makestring first makes sure a GUID exists, then writes
' every field in that order, and breakstring reads a split record back by position. TableList
' keeps the eight table fields in a fixed order that returnSpeedTables relies on, and CompareTo
' orders rows by colChain.
Option Compare Text

Imports System.Text

Public Class DATfrmRoadSightDist7Flex
    Implements IFlexWriter, IComparable, IGetGUID

    'TABLE OF ROAD NAME
    'ROADDIRECTION(SPEED LIMIT TABLE)

    'variables for flexwriter variables
    Public formVar As List(Of clsDataStorage) = New List(Of clsDataStorage)

    Public GUID, dataType, colChain, maxSuper As clsDataStorage
    Public Table1, Table2, Table3, Table4, RevTable1, RevTable2, RevTable3, RevTable4 As clsDataStorage

    ''' <summary>
    ''' Index 0 to 3 are Table1 to Table4 and 4 to 7 are RevTable1 to RevTable4; returnSpeedTables
    ''' depends on this split.
    ''' </summary>
    Private TableList As List(Of clsDataStorage)


    ''' <summary>
    ''' Collects the forward names, then adds the reverse names only when includeReverse is exactly
    ''' "1". Entries that are blank after trimming are skipped, but the names that are kept are
    ''' returned untrimmed. Example: Table1 "A", Table2 blank and RevTable1 "B" give {"A"} for "0"
    ''' and {"A","B"} for "1".
    ''' </summary>
    Public Function returnSpeedTables(includeReverse As String) As List(Of String)
        Dim returnResult As New List(Of String)
        For I = 0 To 3
            If Trim(TableList(I).text) <> "" Then
                returnResult.Add(TableList(I).text)
            End If
        Next
        If includeReverse = "1" Then
            For I = 4 To 7
                If Trim(TableList(I).text) <> "" Then
                    returnResult.Add(TableList(I).text)
                End If
            Next
        End If
        Return returnResult
    End Function

    Sub New()

        ' TYPE is always the first field of the record and holds fid() as text.
        dataType = New clsDataStorage("TYPE", "*", controltype.nonformItem)
        dataType.text = fid()
        formVar.Add(dataType)
        colChain = New clsDataStorage("colChain", "*", controltype.flexText)
        formVar.Add(colChain)

        maxSuper = New clsDataStorage("maxSuper", "*", controltype.flexText)
        formVar.Add(maxSuper)

        Table1 = New clsDataStorage("Table1", "*", controltype.flexCombo,
                                    comboSpecial.sightDistances18)
        formVar.Add(Table1)
        Table2 = New clsDataStorage("Table2", "*", controltype.flexCombo,
                                    comboSpecial.sightDistances18)
        formVar.Add(Table2)
        Table3 = New clsDataStorage("Table3", "*", controltype.flexCombo,
                                    comboSpecial.sightDistances18)
        formVar.Add(Table3)
        Table4 = New clsDataStorage("Table4", "*", controltype.flexCombo,
                                    comboSpecial.sightDistances18)
        formVar.Add(Table4)
        RevTable1 = New clsDataStorage("RevTable1", "*", controltype.flexCombo,
                                    comboSpecial.sightDistances18)
        formVar.Add(RevTable1)
        RevTable2 = New clsDataStorage("RevTable2", "*", controltype.flexCombo,
                                    comboSpecial.sightDistances18)
        formVar.Add(RevTable2)
        RevTable3 = New clsDataStorage("RevTable3", "*", controltype.flexCombo,
                                    comboSpecial.sightDistances18)
        formVar.Add(RevTable3)
        RevTable4 = New clsDataStorage("RevTable4", "*", controltype.flexCombo,
                                    comboSpecial.sightDistances18)
        formVar.Add(RevTable4)

        ' GUID is added last, so it is the twelfth field; breakstring fills it only when the split
        ' record has at least twelve parts.
        GUID = New clsDataStorage("GUID", "*", controltype.nonformItem)
        formVar.Add(GUID)

        TableList = New List(Of clsDataStorage)
        TableList.Add(Table1)
        TableList.Add(Table2)
        TableList.Add(Table3)
        TableList.Add(Table4)
        TableList.Add(RevTable1)
        TableList.Add(RevTable2)
        TableList.Add(RevTable3)
        TableList.Add(RevTable4)
    End Sub

    ''' <summary>
    ''' The getter returns Nothing and the setter discards the value.
    ''' </summary>
    Public Property Flexwriter As Object Implements IFlexWriter.Flexwriter
        Get
        End Get
        Set(value As Object)
        End Set
    End Property

    ''' <summary>
    ''' Builds a fresh list on every read, with each non-null field in record order; assignments are
    ''' ignored.
    ''' </summary>
    Property list As List(Of torriRia.IDataSource) Implements IFlexWriter.list
        Get
            Dim returnList As New List(Of IDataSource)
            For Each var As clsDataStorage In formVar
                If var IsNot Nothing Then returnList.Add(var)
            Next
            Return returnList
        End Get
        Set(value As List(Of IDataSource))
        End Set
    End Property
    Public Function returnGUID() As String Implements IGetGUID.returnGUID
        Return GUID.text
    End Function

    ''' <summary>
    ''' Only a blank GUID is replaced, so an existing one survives repeated saves.
    ''' </summary>
    Sub createGUID()
        'create pseudo guid to use if guid does not exist
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If
    End Sub

    Public Shadows Function fid() As Integer
        Return 2011
    End Function

    Public Overloads Function makestring() As String Implements IFlexWriter.makeString
        createGUID()

        Dim lstring As New System.Text.StringBuilder()
        For Each var As clsDataStorage In formVar
            appendItem(lstring, var.text)
        Next

        Return lstring.ToString

    End Function

    ''' <summary>
    ''' Splits on "|" and hands the parts to the array overload, so the input must follow
    ''' makestring's field order.
    ''' </summary>
    Public Overloads Sub breakstring(data As String)
        Dim astr() As String
        astr = Split(data, "|")
        breakstring(astr)
    End Sub

    ''' <summary>
    ''' A short record leaves the remaining fields as they were, and extra parts are ignored.
    ''' Example: three parts change only TYPE, colChain and maxSuper.
    ''' </summary>
    Public Overloads Sub breakstring(avar() As String)

        For i = 0 To formVar.Count - 1
            If i <= UBound(avar) Then
                formVar(i).text = avar(i)
                formVar(i).computeValue(0)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Orders by chainage, ascending. Equal chainages give 0.
    ''' Any object that is not this type throws InvalidCastException at the DirectCast.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then
            Return -1 'meaning this is earlier
        End If
        Dim otherTransaction As DATfrmRoadSightDist7Flex = DirectCast(obj, DATfrmRoadSightDist7Flex)


        If Me.colChain.Value < otherTransaction.colChain.Value Then Return (-1)
        If Me.colChain.Value = otherTransaction.colChain.Value Then Return 0

        Return 1
    End Function

    ''' <summary>
    ''' The body is empty, so gather is left unchanged.
    ''' </summary>
    Public Sub guidMatches(testGUID As String, gather As List(Of String)) Implements IGetGUID.guidMatches
    End Sub

End Class
