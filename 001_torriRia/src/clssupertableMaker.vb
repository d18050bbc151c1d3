' Edits, saves and reloads sets of lookup tables, each mapping a radius to a length and an e
' value, with one table per lanes/emax/speed combination. clsSuperTableMaker5 owns the lists of
' offered emax, speed and lane values and a clsSupeTableMaker2 dictionary of clssupertableMaker1
' tables keyed by makeKey. Each table and each list is copied to and from DataGridView rows.
' saveData writes a pipe-delimited text file: the cbolengthis text, then the emax, speed and lanes
' lists, then a "<Table>" header per table followed by one line per row. loadData reads the same
' layout back.
Option Compare Text
Public Class clssupertableMaker1
    Public lanes As Integer
    Public emaxVal As Integer
    Public speed As Integer
    Public setting As String
    ' each table holds the allowable length of the outer lane criteria for each radius
    Public storedkey As String
    Public table As List(Of clsSuperTableMaker0)

    Public inuse As Boolean

    ''' <summary>
    ''' Replaces the whole table from the grid and skips rows whose first cell is blank. Val turns
    ''' non-numeric radius or length text into 0, and column 2 is copied as it stands.
    ''' </summary>
    Public Sub readflex(ByVal flex As DataGridView)
        table = New List(Of clsSuperTableMaker0)

        Dim cell As clsSuperTableMaker0
        For i = 0 To flex.Rows.Count - 1
            If Trim(flex.Rows(i).Cells(0).Value) <> "" Then
                cell = New clsSuperTableMaker0
                table.Add(cell)
                cell.radius = Val(flex.Rows(i).Cells(0).Value)
                cell.length = Val(flex.Rows(i).Cells(1).Value)
                cell.eVal = flex.Rows(i).Cells(2).Value
            End If
        Next
    End Sub
    Public Sub writeflex(ByVal flex As DataGridView)
        ' tx starts at -1 so the first row written is row 0. addrowtoflexIfNeeded grows the grid
        ' as rows are needed.
        Dim tx As Integer = -1
        Call clearFlex(flex, False)
        For Each cell In table
            tx = tx + 1
            Call addrowtoflexIfNeeded(tx, flex)
            ' "#####" rounds to a whole number, so 250.6 shows as "251". A zero shows as an empty
            ' cell, which readflex then skips.
            flex.Rows(tx).Cells(0).Value = Trim(Format(cell.radius, "#####"))
            flex.Rows(tx).Cells(1).Value = Trim(Format(cell.length, "#####"))
            flex.Rows(tx).Cells(2).Value = cell.eVal
        Next
    End Sub

    Public Sub saveData(ByVal output As List(Of String))
        ' The header field order is emax, lanes, speed, setting, and loadData reads fields 1 to 4
        ' in that same order.
        output.Add("<Table>|" & emaxVal & "|" & lanes & "|" & speed & "|" & setting)
        For Each cell In table
            output.Add(cell.makestring)
        Next
    End Sub

    Public Sub adupdateE(ByVal radius As Double, ByVal newE As String)
        For Each row In table
            ' Radii match within 0.01, and only the first matching row is changed. If no row
            ' matches, nothing changes.
            If Math.Abs(row.radius - radius) < 0.01 Then
                row.eVal = newE
                Exit For
            End If
        Next
    End Sub

    Public Function hasRadius(ByVal value As Double) As Boolean
        For Each row In table
            If Math.Abs(row.radius - value) < 0.01 Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Function findLength(ByVal radius As Double) As Double
        For Each row In table
            If Math.Abs(row.radius - radius) < 0.01 Then
                Return row.length
            End If
        Next
        ' A missing radius gives 0, which looks the same as a stored length of 0.
        Return 0
    End Function

    Public Function makeKey() As String
        Dim key As String
        ' Each part is padded to three digits, so 2 lanes, emax 8 and speed 60 give "002008060".
        key = Format(lanes, "000") & Format(emaxVal, "000") & Format(speed, "000")
        Return key
    End Function
    Public Function makeText() As String
        Dim asString As String
        ' The same 2, 8, 60 gives "2 Lane.  eMax= 8 S= 60". storedkey gets this display text, not
        ' the makeKey value.
        asString = Format(lanes, "###") & " Lane.  eMax= " & Format(emaxVal, "###") & " S= " & Format(speed, "###")
        storedkey = asString
        Return asString
    End Function
    Public Sub New()
        table = New List(Of clsSuperTableMaker0)
    End Sub
End Class

Public Class clsSupeTableMaker2
    'this stores a series of tables mainly based on the emax and the type of cross road
    Public tables As Dictionary(Of String, clssupertableMaker1)
    Public Sub New()
        tables = New Dictionary(Of String, clssupertableMaker1)
    End Sub
End Class
Public Class clsSuperTableMaker5

    'what is stored

    Public emax As List(Of Integer)   'allowable emax allowed in the rule (100%, 90%)
    Public speed As List(Of Integer)  ' design speeds used
    Public lanes As List(Of Integer)  'how many lanes
    Public cbolengthis As String
    Public tableName As String
    Public theTables As clsSupeTableMaker2
    'each table is stored as one dictionary entry
    Public Function filename()
        Return zdat.filePaths.commonFolder & tableName & ".STab"
    End Function
    Public Sub saveData()
        'save this file
        Dim output As List(Of String)
        output = New List(Of String)
        output.Add(cbolengthis)
        output.Add(listtoString(emax))
        output.Add(listtoString(speed))
        output.Add(listtoString(lanes))
        ' Tables are written in the dictionary's enumeration order. Each one adds its header line
        ' and then its rows.
        For Each entry In theTables.tables
            entry.Value.saveData(output)
        Next
        ' WriteAllLines overwrites any existing file of that name.
        System.IO.File.WriteAllLines(filename, output.ToArray)
    End Sub

    Function listtoString(ByVal data As List(Of Integer)) As String
        Dim asString As String = ""
        For Each item In data
            ' A list of 80, 90, 100 gives "80|90|100|". stringToList drops the empty piece after
            ' the last pipe.
            asString = asString & item.ToString & "|"
        Next
        Return asString
    End Function
    Function stringToList(ByVal data As String) As List(Of Integer)
        Dim substrings As String()
        substrings = Split(data, "|")
        Dim output As List(Of Integer)
        output = New List(Of Integer)
        For Each substring In substrings
            If Trim(substring) <> "" Then
                output.Add(Val(substring))
            End If
        Next
        Return output
    End Function
    Public Sub loadData()
        ' Everything is reset before the existence check, so a missing file leaves empty lists and
        ' no tables rather than stale ones.
        emax = New List(Of Integer)
        speed = New List(Of Integer)
        lanes = New List(Of Integer)
        theTables = New clsSupeTableMaker2
        If PBFileExists(filename) = False Then
            Exit Sub
        End If
        Dim lines As String()
        lines = System.IO.File.ReadAllLines(filename)
        ' The first four lines are read without a length check, so the file needs at least four
        ' lines.
        cbolengthis = lines(0)
        emax = stringToList(lines(1))
        speed = stringToList(lines(2))
        lanes = stringToList(lines(3))
        Dim table As clssupertableMaker1
        For i = 4 To UBound(lines)
            ' Any line containing "<Table>" starts a new table. When the key already exists, the
            ' first table read is kept and the later one is built but not stored.
            If InStr(lines(i), "<Table>") > 0 Then
                'this is the start of another table
                table = New clssupertableMaker1
                Dim substrings As String() = Split(lines(i), "|")
                table.emaxVal = Val(substrings(1))
                table.lanes = Val(substrings(2))
                table.speed = Val(substrings(3))
                table.setting = Trim(substrings(4))
                Dim key As String
                key = table.makeKey
                If theTables.tables.ContainsKey(key) = False Then
                    theTables.tables.Add(key, table)
                End If
            Else
                Dim cell As clsSuperTableMaker0
                cell = New clsSuperTableMaker0
                ' Each row line is appended to the table started by the most recent header line.
                cell.breakString(lines(i))
                table.table.Add(cell)
            End If
        Next

    End Sub
    ''' <summary>
    ''' The constructor does not create theTables; only loadData does, so loadData must run before
    ''' saveData or any table access.
    ''' </summary>
    Sub New(ByVal supername As String)

        tableName = supername
        emax = New List(Of Integer)
        speed = New List(Of Integer)
        lanes = New List(Of Integer)
    End Sub

    Public Sub writetoemax(ByVal flex As DataGridView)
        ' Clears the grid, then writes one value per row from row 0 down; writetospeed and
        ' writetolanes do the same.
        Call clearFlex(flex, False)
        Dim tx As Integer = -1
        For Each number In emax
            tx = tx + 1
            Call addrowtoflexIfNeeded(tx, flex)
            flex.Rows(tx).Cells(0).Value = number
        Next

    End Sub
    Public Sub writetospeed(ByVal flex As DataGridView)
        Call clearFlex(flex, False)
        Dim tx As Integer = -1
        For Each number In speed
            tx = tx + 1
            Call addrowtoflexIfNeeded(tx, flex)
            flex.Rows(tx).Cells(0).Value = number
        Next

    End Sub
    Public Sub writetolanes(ByVal flex As DataGridView)
        Call clearFlex(flex, False)
        Dim tx As Integer = -1
        For Each number In lanes
            tx = tx + 1
            Call addrowtoflexIfNeeded(tx, flex)
            flex.Rows(tx).Cells(0).Value = number
        Next

    End Sub

    Public Sub reademax(ByVal flex As DataGridView)
        emax = New List(Of Integer)
        For i = 0 To flex.Rows.Count - 1
            If Trim(flex.Rows(i).Cells(0).Value) <> "" Then
                emax.Add(Val(flex.Rows(i).Cells(0).Value))
            End If
        Next
        ' Sorting ascending means the list and the saved file are in numeric order whatever order
        ' the grid rows were in.
        emax.Sort()
    End Sub
    Public Sub readspeed(ByVal flex As DataGridView)
        speed = New List(Of Integer)
        For i = 0 To flex.Rows.Count - 1
            If Trim(flex.Rows(i).Cells(0).Value) <> "" Then
                speed.Add(Val(flex.Rows(i).Cells(0).Value))
            End If
        Next
        speed.Sort()
    End Sub
    Public Sub readlanes(ByVal flex As DataGridView)
        lanes = New List(Of Integer)
        For i = 0 To flex.Rows.Count - 1
            If Trim(flex.Rows(i).Cells(0).Value) <> "" Then
                lanes.Add(Val(flex.Rows(i).Cells(0).Value))
            End If
        Next
        lanes.Sort()
    End Sub
End Class
