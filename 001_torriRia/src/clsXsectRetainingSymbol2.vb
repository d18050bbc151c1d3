' Loads plotting symbols from retainSymbols.txt in the common folder when clsXsectRetainingSymbol2
' is constructed. Each non-blank line goes through clsXsectRetainingSymbol1.breakstring and
' becomes a name, a height and offset/layer pairs, and findsymbol then looks a symbol up by name.
Option Compare Text

Public Class clsXsectRetainingSymbol1
    Public offsetList As List(Of clsXsectRetainingSymbol0)
    Public symbol As String
    Public height As Double

    Public Sub breakstring(ByVal data As String)
        offsetList = New List(Of clsXsectRetainingSymbol0)
        '0 = Symbol
        '1 = height
        '2... = offset,layer - can be repeated

        data = Replace(data, ",", "|")
        Dim bits() As String = Split(data, "|")
        Try
            symbol = Trim(bits(0))
            height = myUVal(bits(1))
        Catch ex As Exception

        End Try

        Dim ubnd As Integer = UBound(bits)
        For a = 2 To ubnd Step 2
            Try
                Dim mysym As New clsXsectRetainingSymbol0
                mysym.offset = myUVal(bits(a))
                ' A trailing offset with no layer field raises an index error, which is caught, so
                ' that entry is dropped.
                mysym.layer = Trim(bits(a + 1))
                offsetList.Add(mysym)
            Catch ex As Exception

            End Try
        Next

    End Sub
End Class
Public Class clsXsectRetainingSymbol2

    Public symbols As List(Of clsXsectRetainingSymbol1) =
        New List(Of clsXsectRetainingSymbol1)

    Private Sub readData()
        Dim myFile As String = filename()
        ' With no file the list stays empty and findsymbol returns Nothing for every name.
        If PBFileExists(myFile) = False Then Exit Sub
        Dim lines() As String = IO.File.ReadAllLines(myFile)
        Dim mysym As clsXsectRetainingSymbol1

        For Each line As String In lines
            If Trim(line) <> "" Then
                mysym = New clsXsectRetainingSymbol1
                mysym.breakstring(line)
                symbols.Add(mysym)
            End If
        Next
    End Sub
    Public Sub New()
        readData()
    End Sub

    Public Function filename() As String
        Return pbFixed(zdat.filePaths.commonFolder) & "retainSymbols.txt"
    End Function

    Public Function findsymbol(ByVal plotSym As String) As clsXsectRetainingSymbol1
        plotSym = Trim(UCase(plotSym))
        ' The name is uppercased before the extension is stripped, so "wall.dwg" matches a stored
        ' symbol WALL.
        plotSym = Replace(plotSym, ".DWG", "")
        For Each sym As clsXsectRetainingSymbol1 In symbols
            Dim symName As String = Trim(UCase(sym.symbol))
            If symName = plotSym Then Return sym
        Next
        Return Nothing
    End Function

End Class
