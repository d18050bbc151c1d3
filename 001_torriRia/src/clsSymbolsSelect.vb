' Lists the .dwg files in the common folder once per instance and hands their names to WinForms
' combo boxes, grid combo columns and cells, or a pipe-separated string. Every fill method calls
' readData first, so callers need no set-up order. Names sit in symbolList from index 1 upward,
' and every loop starts at 1, so slot 0 is never shown. The arrow variants keep only names that
' contain "ARROW" in any letter case.
Option Compare Text
Public Class clsSymbolsSelect
    Private symbolList() As String
    Private dataRead As Boolean

    ''' <summary>
    ''' A single-element array gives UBound 0, so every loop adds nothing until readData has filled
    ''' the list.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ReDim symbolList(0)
        dataRead = False
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Function makeSymbolPipeList() As String
        If dataRead = False Then
            Call readData()
        End If
        'create a pipe list of acceptable symbols that can be used with the dataGrid CBO
        Dim i As Integer
        Dim asString As String = ""
        ' Names that invalidCharacterInName rejects are left out, and each kept name gets a
        ' trailing "|". Symbols A and B give "A|B|", and an empty folder gives "".
        For i = 1 To UBound(symbolList)
            If invalidCharacterInName(symbolList(i)) = False Then
                asString = asString & symbolList(i) & "|"
            End If
        Next
        Return asString
    End Function
    Public Sub readData()
        ' This guard makes the directory scan happen once per instance. Later calls reuse the
        ' cached names even if files on disk change.
        If dataRead = True Then
            Exit Sub
        End If
        Call loadDirectory(zdat.filePaths.commonFolder & "*.dwg", symbolList)
        dataRead = True
    End Sub
    Public Sub fillCombo(ByRef cbo As ComboBox)
        Call readData()
        cbo.Items.Clear()
        ' The empty first entry lets the user choose no symbol.
        cbo.Items.Add("")
        Dim i As Integer
        For i = 1 To UBound(symbolList)
            Call cbo.Items.Add(symbolList(i))
        Next
    End Sub
    Public Sub fillCombo(ByRef cbo As DataGridViewComboBoxColumn)
        Call readData()
        cbo.Items.Clear()
        Dim i As Integer
        For i = 1 To UBound(symbolList)
            Call cbo.Items.Add(symbolList(i))
        Next
    End Sub
    Public Sub fillCombo(ByRef cbo As DataGridViewComboBoxColumn, ByVal addblank As Boolean)
        'fills a combobox but initially adding a blank at the start of the list
        Call readData()
        cbo.Items.Clear()
        Call cbo.Items.Add("")
        Dim i As Integer
        For i = 1 To UBound(symbolList)
            Call cbo.Items.Add(symbolList(i))
        Next
    End Sub
    Public Sub fillCombo(ByRef cbo As DataGridViewComboBoxCell)
        Call readData()
        cbo.Items.Clear()
        Dim i As Integer
        For i = 1 To UBound(symbolList)
            Call cbo.Items.Add(symbolList(i))
        Next
    End Sub
    Public Sub fillComboArrow(ByRef cbo As DataGridViewComboBoxCell)
        ' only adds those containing "arrow"
        Call readData()
        cbo.Items.Clear()
        Dim i As Integer
        For i = 1 To UBound(symbolList)
            ' Upper-casing before the search makes "NorthArrow" and "northarrow" both match, since
            ' each becomes "NORTHARROW".
            If InStr(UCase(symbolList(i)), "ARROW") > 0 Then
                Call cbo.Items.Add(symbolList(i))
            End If
        Next
    End Sub
    Public Sub fillComboArrow(ByRef cbo As ComboBox)
        Call readData()
        cbo.Items.Clear()
        ' This ComboBox overload starts with a single space rather than an empty string, unlike
        ' the plain ComboBox fillCombo.
        Call cbo.Items.Add(" ")
        Dim i As Integer
        For i = 1 To UBound(symbolList)
            If InStr(UCase(symbolList(i)), "ARROW") > 0 Then
                Call cbo.Items.Add(symbolList(i))
            End If
        Next
    End Sub
End Class
