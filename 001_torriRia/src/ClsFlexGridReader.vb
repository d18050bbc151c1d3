' Converts DataGridView contents to one string and back, joining cells with commas and ending each
' row with the marker "\#@".
Option Compare Text
Imports System.Windows.Forms
Public Class clsFlexGridReader
    ''' <summary>
    ''' Rows whose startcol cell is blank are skipped; a kept row with cells "a" and "b" from
    ''' startcol gives "a,b,\#@".
    ''' </summary>
    Public Function readFlexGrid(ByRef flex As DataGridView, Optional ByRef startrow As Integer = 0, Optional ByRef startcol As Integer = 1) As String
        'read out the flexGrid passed in:
        Dim i As Integer, j As Integer
        Dim s As String = ""
        With flex
            For i = startrow To flex.Rows.Count - 1
                If Trim(.Rows(i).Cells(startcol).Value) <> "" Then
                    For j = startcol To flex.Rows(i).Cells.Count - 1
                        s = s & .Rows(i).Cells(j).Value & ","
                    Next j
                    s = s & "\#@"
                End If
            Next i
        End With
        readFlexGrid = s
    End Function
    Public Sub writeInToGrid(ByRef flex As DataGridView, ByRef param As String, ByRef minrows As Integer, Optional ByRef startrow As Integer = 1, Optional ByRef startcol As Integer = 1)
        'read in the flexGrid passed:
        Dim i As Integer, j As Integer
        Dim cmds() As String = Split(param, "\#@")
        Dim itms() As String
        With flex
            ' Grows the grid to fit the data plus five spare rows: three rows of data at startrow
            ' 1 in a two-row grid add 2 + 1 - 2 + 5 = 6 rows.
            If UBound(cmds) + startrow >= .Rows.Count Then modStandardRoutines.addRows(flex, UBound(cmds) + startrow - .Rows.Count + 5)
            modStandardRoutines.clearFlex(flex, False)
            For i = 0 To UBound(cmds)
                itms = Split(cmds(i), ",")
                For j = 0 To UBound(itms)
                    ' Cells beyond the grid's columns raise errors that are skipped, so extra
                    ' fields are dropped.
                    On Error Resume Next
                    .Rows(i + startrow).Cells(j + startcol).Value = Trim(itms(j))
                Next j
            Next i
        End With
    End Sub
End Class
