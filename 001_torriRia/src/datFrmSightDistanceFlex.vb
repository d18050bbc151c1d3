' Holds one row of a sight-distance grid: colSpeed and three further columns, plus TYPE and GUID.
' makestring ensures a GUID, then writes the six fields in formVar order. breakstring reads a
' split record back by the same positions, so the constructor's Add order is the record layout.
Option Compare Text

Public Class datFrmSightDistanceFlex
    Implements IFlexWriter, IGetGUID

    Public formVar As List(Of clsDataStorage) = New List(Of clsDataStorage)
    Public GUID, dataType, colSpeed, colStop, colMan, colOver As clsDataStorage

    Public Property Flexwriter As Object Implements IFlexWriter.Flexwriter
        Get
        End Get
        Set(value As Object)
        End Set
    End Property

    ''' <summary>
    ''' Builds a fresh list per read, holding each non-null field; assignments are ignored.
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

    Public Sub guidMatches(testGUID As String, gather As List(Of String)) Implements IGetGUID.guidMatches
    End Sub

    Public Sub New()
        ' Layout is TYPE, GUID, colSpeed, colStop, colMan, colOver. TYPE and GUID lead here,
        ' unlike the road row class, where GUID comes last.
        dataType = New clsDataStorage("TYPE", "*", controltype.nonformItem)
        dataType.text = fid()
        formVar.Add(dataType)
        GUID = New clsDataStorage("GUID", "*", controltype.nonformItem)
        formVar.Add(GUID)

        colSpeed = New clsDataStorage("colSpeed", "", controltype.flexText)
        formVar.Add(colSpeed)
        colStop = New clsDataStorage("colStop", "", controltype.flexText)
        formVar.Add(colStop)
        colMan = New clsDataStorage("colMan", "", controltype.flexText)
        formVar.Add(colMan)
        colOver = New clsDataStorage("colOver", "", controltype.flexText)
        formVar.Add(colOver)

    End Sub

    Public Function returnGUID() As String Implements IGetGUID.returnGUID
        Return GUID.text
    End Function

    ''' <summary>
    ''' Replaces only a blank GUID, so the row keeps its identity across saves.
    ''' </summary>
    Sub createGUID()
        'create pseudo guid to use if guid does not exist
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If
    End Sub

    Public Shadows Function fid() As Integer
        Return 2009
    End Function

    Public Overloads Function makestring() As String Implements IFlexWriter.makeString
        createGUID()

        Dim lstring As New System.Text.StringBuilder()
        For Each var As clsDataStorage In formVar
            appendItem(lstring, var.text)
        Next

        Return lstring.ToString

    End Function

    Public Overloads Sub breakstring(data As String)
        Dim astr() As String
        astr = Split(data, "|")
        breakstring(astr)
    End Sub

    ''' <summary>
    ''' A record with fewer than six parts leaves the later columns unchanged. Example: four parts
    ''' set only TYPE, GUID, colSpeed and colStop.
    ''' </summary>
    Public Overloads Sub breakstring(avar() As String)

        For i = 0 To formVar.Count - 1
            If i <= UBound(avar) Then
                formVar(i).text = avar(i)
                formVar(i).computeValue(0)
            End If
        Next

    End Sub

End Class
