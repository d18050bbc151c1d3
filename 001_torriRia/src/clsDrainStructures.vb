Option Compare Text
Imports System.Windows.Forms

Public Class clsDrainStructures0

    Public cboItemName As clsDataStorage
    Public cboRoadSYmbol As clsDataStorage

    Public cboSymbol As clsDataStorage

    Public txtdLength As clsDataStorage

    Public txtdWidth As clsDataStorage

    Public txtsDesc As clsDataStorage
    ''' <summary>
    ''' formVar fixes the order of header fields for both makeString and breakString, so adding or
    ''' reordering a field changes the stored text layout.
    ''' </summary>
    Public formVar As List(Of clsDataStorage)
    Public table As List(Of IFlexWriter)
    Public Sub New()
        table = New List(Of IFlexWriter)
        formVar = New List(Of clsDataStorage)
        cboItemName = New clsDataStorage("cboItemName", "", controltype.nonformItem)

        cboRoadSYmbol = New clsDataStorage("cboRoadSYmbol", "", controltype.combo)
        cboSymbol = New clsDataStorage("cboSymbol", "", controltype.combo)
        txtdLength = New clsDataStorage("txtdLength", "", controltype.textbox)
        txtdWidth = New clsDataStorage("txtdWidth", "", controltype.textbox)
        txtsDesc = New clsDataStorage("txtsDesc", "", controltype.textbox)
        formVar.Add(cboItemName)
        formVar.Add(cboRoadSYmbol)
        formVar.Add(cboSymbol)
        formVar.Add(txtdLength)
        formVar.Add(txtdWidth)
        formVar.Add(txtsDesc)
    End Sub


    Public Sub breakString(ByVal data As String)

        Dim bigbits() As String = Split(data, "\G#@")
        Dim bits() As String = Split(bigbits(0), "|")
        For i = 0 To formVar.Count - 1
            ' Fields beyond the supplied data keep their earlier text: three values fill only
            ' cboItemName, cboRoadSYmbol and cboSymbol.
            If i > UBound(bits) Then Exit For
            formVar(i).text = bits(i)
            formVar(i).computeValue(0)
        Next
        ' Rows are rebuilt from scratch on each read. Errors from a missing or malformed table
        ' section are passed over by the On Error Resume Next that follows.
        table.Clear()
        On Error Resume Next
        Dim rows() As String = Split(bigbits(1), "\#@")
        For Each oneRow In rows
            ' The \#@ written after every row leaves an empty last piece, which is skipped here.
            If Trim(oneRow) = "" Then Continue For
            Dim rrow As New clsDrainStructuresTable0
            table.Add(rrow)
            rrow.breakString(oneRow)
        Next


    End Sub

    Public Function makeString() As String

        Dim stb As New Text.StringBuilder()
        stb.Append(1)
        stb.Append("/*\")
        For Each thing In formVar
            appendItem(stb, thing.text)
        Next
        stb.Append("\G#@")
        stb.Append(maketablestring())

        stb.Append("\G#@")
        Return stb.ToString
    End Function

    Public Function maketablestring() As String
        Dim stb As New Text.StringBuilder()

        For Each row As clsDrainStructuresTable0 In table
            stb.Append(row.makeString)
            stb.Append("\#@")
        Next

        Return stb.ToString
    End Function

End Class
''' <summary>
''' One table row with two text cells, colA and colB. tablevar sets the order in which makeString
''' writes them and breakString reads them back from a pipe-split string.
''' </summary>
Public Class clsDrainStructuresTable0
    Implements IFlexWriter
    Public totalFlow As clsDataStorage
    Public flowIn As clsDataStorage
    Public tablevar As List(Of IDataSource)
    Public Sub New()

        totalFlow = New clsDataStorage("colA", "", controltype.flexText)
        flowIn = New clsDataStorage("colB", "", controltype.flexText)

        tablevar = New List(Of IDataSource)
        tablevar.Add(totalFlow)
        tablevar.Add(flowIn)
    End Sub
    Public Function makeString() As String Implements IFlexWriter.makeString
        Dim stb As New Text.StringBuilder
        For Each thing As clsDataStorage In tablevar
            appendItem(stb, thing.text)
        Next
        Return stb.ToString
    End Function

    Public Sub breakString(ByVal data As String)
        Dim bits() As String = Split(data, "|")
        For i = 0 To tablevar.Count - 1
            If i > UBound(bits) Then Exit For
            Dim tempf As clsDataStorage = tablevar(i)
            tempf.text = bits(i)
            tempf.computeValue(0)
        Next
    End Sub

    Public Property Flexwriter As Object Implements IFlexWriter.Flexwriter
    Public Property list As List(Of IDataSource) Implements IFlexWriter.list
        Get
            Return tablevar
        End Get
        Set(value As List(Of IDataSource))
        End Set
    End Property

End Class
