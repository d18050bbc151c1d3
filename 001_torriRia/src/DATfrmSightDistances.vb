' Holds one named sight-distance table: a header (TYPE, GUID, description, combo name) in formVar
' and its grid rows in gridVar. makestring writes the header line and then one line per row. On
' reading, breakstring fills the header and breakGrid appends each row, so rows must come after
' their header. compare reports header fields that differ from an earlier copy.
Option Compare Text

Imports System.Text
Public Class DATfrmSightDistances
    Implements IGetGUID

    'COMBOBOX OF SIGHT DISTANCE SYLES (needed for listing)
    Public formVar As List(Of clsDataStorage) = New List(Of clsDataStorage)
    Public GUID, dataType As clsDataStorage
    Public txtsDescription As clsDataStorage
    Public cboCurrentItem As clsDataStorage
    Public gridVar As New List(Of datFrmSightDistanceFlex)

    Sub createGUID()
        'create pseudo guid to use if guid does not exist
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If
    End Sub

    ''' <summary>
    ''' Writes the header first, then each row's own record, giving 1 + gridVar.Count lines.
    ''' </summary>
    Public Overloads Sub makestring(output As List(Of String))
        'create pseudo guid to use if guid does not exist
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If
        Dim lstring As New System.Text.StringBuilder()
        For Each var As clsDataStorage In formVar
            appendItem(lstring, var.text)
        Next
        output.Add(lstring.ToString)

        'under this stage...each sight distance object owns a
        For Each var As datFrmSightDistanceFlex In gridVar
            output.Add(var.makestring)
        Next

    End Sub

    Public Sub New()
        ' Header layout is TYPE, GUID, txtsDescription, cboCurrentItem, in that order.
        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        dataType.text = fid()
        formVar.Add(dataType)

        GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        formVar.Add(GUID)

        txtsDescription = New clsDataStorage("txtsDescription", "", controltype.textbox)
        formVar.Add(txtsDescription)

        'the comboname is actually the name of the line style to use.
        cboCurrentItem = New clsDataStorage("cboCurrentItem",
            "", controltype.combo, comboSpecial.sightDistances18, True)

        formVar.Add(cboCurrentItem)

    End Sub

    ''' <summary>
    ''' Each call parses one row record and appends it, so the grid keeps input order.
    ''' </summary>
    Sub breakGrid(avar() As String)
        Dim newGrid As New datFrmSightDistanceFlex
        Call newGrid.breakstring(avar)

        gridVar.Add(newGrid)

    End Sub

    Public Overloads Sub breakstring(data As String)
        Dim astr() As String
        astr = Split(data, "|")
        breakstring(astr)
    End Sub

    ''' <summary>
    ''' Missing parts leave fields unchanged, and extra parts are ignored.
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
    ''' Compares the header fields by index and adds a clsDataChecker for each field whose trimmed
    ''' text differs. Option Compare Text makes the test case-insensitive, so a change of letter
    ''' case alone is not reported. Grid rows are not compared.
    ''' </summary>
    Sub compare(lastClass As DATfrmSightDistances,
        changeList As List(Of clsDataChecker), drawingName As String, roadname As String)

        For i = 0 To formVar.Count - 1
            If Trim(formVar(i).text) <> Trim(lastClass.formVar(i).text) Then
                Dim newDataChecker As New clsDataChecker
                newDataChecker.controlName = formVar(i).controlName
                newDataChecker.currentValue = formVar(i).text
                newDataChecker.lastValue = lastClass.formVar(i).text
                newDataChecker.roadName = roadname
                newDataChecker.drawingName = drawingName
                newDataChecker.combo = formVar(i).combo
                changeList.Add(newDataChecker)
            End If
        Next

    End Sub

    ''' <summary>
    ''' The body is empty, so gather is left unchanged.
    ''' </summary>
    Public Sub guidMatches(testGUID As String, gather As List(Of String)) Implements IGetGUID.guidMatches
    End Sub

    Public Function fid() As Integer
        Return 2008
    End Function

    Public Function returnGUID() As String Implements IGetGUID.returnGUID
        Return GUID.text
    End Function
End Class
