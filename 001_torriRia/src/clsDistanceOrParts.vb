' Holds a table of rows, each a curve-length threshold with a setting text and a numeric value,
' and looks up the row for a given curve length. Rows move between a grid, a pipe-separated text
' form and a tagged block of output lines. Sorting by curve length through CompareTo must happen
' before lookup, which save and readFlex do. Option Compare Text makes the string comparisons here
' case-insensitive.
Option Compare Text
Imports torriRia.modStandardRoutines
Imports System.Globalization
Public Class clsDistanceOrParts0
    Implements IComparable

    Public curvelength As Double
    Public setting As String
    Public value As Double

    Public Function makestring() As String
        Dim sb As New System.Text.StringBuilder()

        appendItem(sb, curvelength.ToString("G17"))
        appendItem(sb, setting)
        appendItem(sb, value.ToString("G17"))

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Expects at least three pipe-separated fields; Val reads a leading number and gives 0 for
    ''' text that does not start with one.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        'F|V|<DISTANCE ORDER>
        'FRACT|V|4.000|
        'SVTSO|V|4.000|
        'LVTCTRDOI|V|4.000|
        Dim items() As String = Split(data, "|")
        curvelength = Val(items(0))
        setting = Trim(items(1))
        value = Val(items(2))
    End Sub

    ''' <summary>
    ''' Orders by curve length ascending; equal lengths return 1 rather than 0, and Nothing sorts
    ''' before this row.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then
            Return -1
        Else
            Dim comparedparams As clsDistanceOrParts0 = DirectCast(obj, clsDistanceOrParts0)
            If curvelength < comparedparams.curvelength Then
                Return -1
            Else
                Return 1
            End If
        End If
    End Function
End Class


Public Class clsDistanceOrParts1
    Public lookuplist As New List(Of clsDistanceOrParts0)

    ''' <summary>
    ''' Sorts the table before writing, so the saved rows come out in curve-length order between the
    ''' opening and closing tags.
    ''' </summary>
    Public Sub save(ByVal output As List(Of String), ByVal header As String)
        '<FRACTALDISTANCE>
        lookuplist.Sort()

        output.Add("<" & header & ">")
        For Each thejr As clsDistanceOrParts0 In lookuplist
            output.Add(thejr.makestring())
        Next

        '</FRACTALDISTANCE>
        output.Add("</" & header & ">")
    End Sub

    ''' <summary>
    ''' Returns the first row whose curve length is strictly greater than curvelen, otherwise the
    ''' last row. Example: with rows 100 and 300, 150 and 300 and 500 all return the 300 row. Value
    ''' is made positive in place on the stored row.
    ''' </summary>
    Public Function lookup(ByVal curvelen As Double) As clsDistanceOrParts0
        For Each thcd As clsDistanceOrParts0 In lookuplist
            If curvelen < thcd.curvelength Then
                thcd.value = Math.Abs(thcd.value)
                Return thcd
            End If
        Next

        Dim count As Integer = lookuplist.Count - 1
        ' For an empty table, a default row is returned but not added to the list.
        If count < 0 Then
            Dim newclass As New clsDistanceOrParts0
            newclass.curvelength = 10000
            newclass.setting = "FRACT"
            newclass.value = 4
            Return newclass
        Else
            lookuplist(count).value = Math.Abs(lookuplist(count).value)
            Return lookuplist(count)
        End If
    End Function

    ''' <summary>
    ''' Appends without sorting; lookup relies on a later sort.
    ''' </summary>
    Public Sub addclass(ByVal anitem As clsDistanceOrParts0)
        lookuplist.Add(anitem)
    End Sub

    Public Sub addclass(ByVal data As String)
        Dim newc As New clsDistanceOrParts0
        newc.breakstring(data)
        lookuplist.Add(newc)
    End Sub

    ''' <summary>
    ''' Replaces the table with grid rows: column 0 length, 1 setting read through options, 2 value.
    ''' Rows with a blank length are skipped.
    ''' </summary>
    Public Sub readFlex(flex As DataGridView, options As clsComboOptions)
        lookuplist = New List(Of clsDistanceOrParts0)

        For i = 0 To flex.Rows.Count - 1
            If Trim(flex.Rows(i).Cells(0).Value) <> "" Then
                Dim newcurve As New clsDistanceOrParts0
                newcurve.curvelength = parseCell(flex.Rows(i).Cells(0).Value)
                newcurve.value = parseCell(flex.Rows(i).Cells(2).Value)
                newcurve.setting = options.readText(flex.Rows(i).Cells(1).Value)
                addclass(newcurve)
            End If
        Next

        lookuplist.Sort()
    End Sub

    ''' <summary>
    ''' Tries the current culture's number format first, then Val, which reads only a leading
    ''' number.
    ''' </summary>
    Private Function parseCell(ByVal cellValue As Object) As Double
        Dim d As Double
        If Double.TryParse(CStr(cellValue), NumberStyles.Float, CultureInfo.CurrentCulture, d) Then
            Return d
        End If
        Return Val(cellValue)
    End Function
    ''' <summary>
    ''' Writes lengths as whole numbers and values to three decimals, translating each setting
    ''' through options for display.
    ''' </summary>
    Public Sub writetoflex(flex As DataGridView, options As clsComboOptions)
        flex.Rows.Clear()
        Dim count As Integer = -1
        For i = 0 To lookuplist.Count - 1
            count = count + 1
            addrowtoflexIfNeeded(count, flex)
            flex.Rows(i).Cells(0).Value = Format(lookuplist(i).curvelength, "#####0")
            flex.Rows(i).Cells(2).Value = Format(lookuplist(i).value, "#####0.000")
            flex.Rows(i).Cells(1).Value = options.translatedText(lookuplist(i).setting)
        Next
    End Sub

End Class
