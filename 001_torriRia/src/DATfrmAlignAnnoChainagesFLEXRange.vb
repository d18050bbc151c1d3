' Holds one range row of alignment chainage annotation: a start and end chainage, a label set, a
' chainage list and an internal ID, each kept as a clsDataStorage in formVar. The order in which
' the constructor adds fields to formVar is the order makestring writes them and breakstring reads
' them back. A new field must therefore go at the end, or older saved strings would fill the wrong
' fields. makestring gives the row a GUID on its first save, compare reports field differences
' against an earlier copy, and CompareTo orders rows by start chainage.
Option Compare Text
Imports ardAssemblyOne
Imports ardAssemblyOne.clsEnums
Public Class DATfrmAlignAnnoChainagesFLEXRange
    Implements IFlexWriter, IComparable, IGetGUID

    Public formVar As List(Of clsDataStorage)
    Public GUID As clsDataStorage
    Public txtInternalID As clsDataStorage
    Public dataType As clsDataStorage

    Public txtFlexStart As clsDataStorage
    Public txtFlexEnd As clsDataStorage
    Public cboFlexLabelSet As clsDataStorage
    Public cboFlexChainageFile As clsDataStorage

    Public Property Flexwriter As Object Implements IFlexWriter.Flexwriter
        Get
            Return Nothing
        End Get
        Set(ByVal value As Object)

        End Set
    End Property

    ''' <summary>
    ''' Builds a fresh list on each read and skips Nothing entries, so adding to the returned list
    ''' does not change formVar. An assigned value is discarded.
    ''' </summary>
    Public Property list As List(Of IDataSource) Implements IFlexWriter.list
        Get
            Dim newlist As New List(Of IDataSource)
            For Each dp In formVar
                If dp IsNot Nothing Then
                    newlist.Add(dp)
                End If
            Next
            Return newlist
        End Get
        Set(ByVal value As List(Of IDataSource))

        End Set
    End Property
    Sub New()
        formVar = New List(Of clsDataStorage)

        ' TYPE is added first, so the first value of every written string is the number from fid.
        dataType = New clsDataStorage("TYPE", "", modEnums.controltype.nonformItem)
        dataType.text = fid()
        formVar.Add(dataType)

        GUID = New clsDataStorage("GUID", "", modEnums.controltype.nonformItem)
        formVar.Add(GUID)

        txtFlexStart = New clsDataStorage("txtFlexStart", "", controltype.flexText)
        txtFlexStart.setValueOpt(12, 3)
        formVar.Add(txtFlexStart)
        txtFlexEnd = New clsDataStorage("txtFlexEnd", "", controltype.flexText)
        txtFlexEnd.setValueOpt(12, 3)
        formVar.Add(txtFlexEnd)

        cboFlexLabelSet = New clsDataStorage("cboFlexLabelSet", "", controltype.flexCombo, modUtilStandard.comboSpecial.alignmentAnnoLabelSet25)
        formVar.Add(cboFlexLabelSet)

        cboFlexChainageFile = New clsDataStorage("cboFlexChainageFile", "", controltype.flexCombo, modUtilStandard.comboSpecial.chainageList11)
        formVar.Add(cboFlexChainageFile)
        txtInternalID = New clsDataStorage("txtInternalID", "", controltype.flexText)
        formVar.Add(txtInternalID)

    End Sub
    Public Function makestring() As String Implements IFlexWriter.makestring
        ' A new row has a blank GUID. The first save fixes one and later saves keep it, so
        ' returnGUID is blank until then.
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If
        Dim t As New System.Text.StringBuilder
        For Each item As clsDataStorage In formVar
            modStandardRoutines.appendItem(t, item.text)
        Next
        Return t.ToString
    End Function
    Public Sub breakstring(ByVal data As String)
        Dim avar() As String = Split(data, "|")
        breakstring(avar)
    End Sub
    Public Sub breakstring(ByVal avar() As String)
        For i = 0 To formVar.Count - 1
            ' The copy is positional. A shorter array leaves the trailing fields at their
            ' constructor values, and extra array entries are ignored. For example, a 5-part
            ' string fills TYPE through cboFlexLabelSet and leaves cboFlexChainageFile and
            ' txtInternalID untouched.
            If i <= UBound(avar) Then
                formVar(i).text = avar(i)
                formVar(i).computeValue(0)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Pairs fields by index with lastClass. Texts are trimmed and, under Option Compare Text,
    ''' compared ignoring case, so ' abc' against 'ABC' adds nothing. Each difference adds one entry
    ''' with both untrimmed texts, the field's control name and combo, and the given drawing and
    ''' road names.
    ''' </summary>
    Public Sub compare(ByVal lastClass As DATfrmAlignAnnoChainagesFLEXRange, ByVal changeList As List(Of clsDataChecker), drawingName As String, roadname As String)
        Dim c As clsDataChecker
        For x = 0 To formVar.Count - 1
            If Trim(formVar(x).text) <> Trim(lastClass.formVar(x).text) Then
                c = New clsDataChecker
                c.controlName = formVar(x).controlName
                c.currentValue = formVar(x).text
                c.lastValue = lastClass.formVar(x).text
                c.roadName = roadname
                c.drawingName = drawingName
                c.combo = formVar(x).combo
                changeList.Add(c)
            End If
        Next

    End Sub

    Public Function fid() As Integer
        Return 3033
    End Function

    Public Function returnGUID() As String Implements IGetGUID.returnGUID
        Return GUID.text
    End Function

    ''' <summary>
    ''' Orders rows by start chainage, ascending. A Nothing argument sorts after this row. Equal
    ''' starts return 0. An argument of another type fails the conversion.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then
            Return -1
        End If
        Dim item As DATfrmAlignAnnoChainagesFLEXRange = obj
        ' Compares the stored Value of the start fields, not their text. Starts of 100 and 250
        ' give -1 for the 100 row. Two rows both starting at 100 give 0, so a sort using this may
        ' leave them in either order.
        If Me.txtFlexStart.Value < item.txtFlexStart.Value Then
            Return -1
        ElseIf Me.txtFlexStart.Value = item.txtFlexStart.Value Then
            Return 0
        Else
            Return 1
        End If
    End Function

    Public Sub guidMatches(testGUID As String, gather As System.Collections.Generic.List(Of String)) Implements IGetGUID.guidMatches

    End Sub
End Class
