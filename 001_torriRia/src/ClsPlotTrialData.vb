' Stores and formats tabular water-network data, with each list read from and written to its own
' per-network text file, one record per line. Each record class turns itself into a string and
' back with makeString and breakString. clsEpaCurve0 holds a name, a type and XY points.
' clsEpaCurve1 owns the curve list, finds, adds and deletes curves by trimmed, case-insensitive
' name, fills combo boxes, and writes "Time" curves as a [PATTERNS] section and "Pump" curves as
' flow/head lines of input text. Loading always clears the list first, so a missing file leaves it
' empty.
Option Compare Text
Public Class clsepanetJobTable1
    Public items As List(Of clsepanetJobTable0)
    Public parentNetwork As clsDrainNetwork1
    Sub New(ByVal pNet As clsDrainNetwork1)
        items = New List(Of clsepanetJobTable0)
        parentNetwork = pNet
        ' readData needs parentNetwork to build the file path, so it must run after the assignment
        ' above, and pNet must not be Nothing.
        readData()
    End Sub
    Public Sub readData()
        ' Clearing first makes a reload replace the records rather than append to them.
        items.Clear()
        If Not PBFileExists(clsWaterNetworkFiles.waterepaTablesToPlot(parentNetwork.networkGUID.text)) Then Exit Sub

        Dim file() As String = IO.File.ReadAllLines(clsWaterNetworkFiles.waterepaTablesToPlot(parentNetwork.networkGUID.text))
        ' Each file line becomes one record parsed by its own breakString, and blank lines are not
        ' skipped here.
        For Each line As String In file
            Dim newCurve As New clsepanetJobTable0
            newCurve.breakString(line)
            items.Add(newCurve)
        Next
    End Sub
    Public Sub saveData()
        Dim out As New List(Of String)
        For Each citem In items
            out.Add(citem.makestring)
        Next
        ' Overwrites the whole file with one line per record in list order, the layout readData
        ' reads back.
        IO.File.WriteAllLines(clsWaterNetworkFiles.waterepaTablesToPlot(parentNetwork.networkGUID.text), out.ToArray)
    End Sub
End Class
Public Class clsDataToPlot
    Public data As List(Of stringHolder)
    Sub New()
        data = New List(Of stringHolder)
    End Sub
End Class
Public Class clsPressureLookup0
    Public fromPressure As Double
    Public toPressure As Double
    Public pClass As String

    Public Function makeString() As String
        Dim astr As New System.Text.StringBuilder
        ' G17 keeps enough digits for the double to round-trip, and breakString reads the three
        ' fields back by position after splitting on |.
        appendItem(astr, fromPressure.ToString("G17"))
        appendItem(astr, toPressure.ToString("G17"))
        appendItem(astr, pClass)
        Return astr.ToString
    End Function
    Public Sub breakString(ByVal data As String)
        ' The line must hold at least three |-separated fields: from, to and class.
        Dim sVals() As String = Split(data, "|")
        fromPressure = myUVal(sVals(0))
        toPressure = myUVal(sVals(1))
        pClass = sVals(2)
    End Sub
End Class

Public Class clsEpaCurve0
    Public txtsName As String
    Public dataXY As List(Of clsXYPoint)
    Public curveType As String

    Public Function makestring() As String
        Dim stBuilder As New System.Text.StringBuilder
        appendItem(stBuilder, txtsName)
        appendItem(stBuilder, curveType)
        ' The layout is the header fields, then the "\G#@" marker, then each point's string
        ' followed by "\#@". Two points give header, marker, p1, "\#@", p2, "\#@".
        stBuilder.Append("\G#@")

        Dim alist As New List(Of String)
        For Each avertex In dataXY
            alist.Add(avertex.makestring)
        Next

        For Each Stri In alist
            stBuilder.Append(Stri)
            stBuilder.Append("\#@")
        Next
        Return stBuilder.ToString
    End Function
    Public Sub breakString(ByVal data As String)
        ' The part before "\G#@" holds name and type as its first two |-separated fields, and
        ' everything after it is the point list.
        Dim sVals() As String = Split(data, "\G#@") 'just 2
        Dim eVals() As String = Split(sVals(0), "|") 'just 2

        txtsName = eVals(0)
        curveType = eVals(1)

        ' Existing points are replaced, not appended to.
        dataXY.Clear()
        sVals = Split(sVals(1), "\#@")
        For Each aPoint In sVals
            ' A trailing "\#@" leaves an empty last piece, which this check skips. A curve with no
            ' points adds nothing.
            If Trim(aPoint) <> "" Then
                Dim newvertex As New clsXYPoint
                newvertex.breakString(aPoint)
                dataXY.Add(newvertex)
            End If
        Next
    End Sub
    Sub New()
        dataXY = New List(Of clsXYPoint)
    End Sub

End Class

Public Class clsEpaCurve1
    Public curves As List(Of clsEpaCurve0)
    Public Sub fillpatternscombo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        ' The single-space entry comes first, so the combo offers an empty choice ahead of the
        ' Time curves.
        cbo.Items.Add(" ")
        For Each citem In curves
            If citem.curveType = "Time" Then
                cbo.Items.Add(citem.txtsName)

            End If
        Next

    End Sub
    Public Sub writepatterns(ByVal output As List(Of String))
        ' At least one integer digit and up to three decimals, so 1.23456 prints "1.235" and 0.5
        ' prints "0.5".
        Dim formatString As String = "######0.###"
        output.Add("[PATTERNS]")
        Dim realCurve As Boolean
        For Each curve In curves
            Select Case curve.curveType
                Case "Time"
                    output.Add(";Pattern " & curve.txtsName)
                    Dim line As New System.Text.StringBuilder
                    line.Append(curve.txtsName)
                    line.Append("  ")
                    realCurve = False
                    For Each plustime In curve.dataXY
                        line.Append(Format(plustime.y, formatString))
                        line.Append("  ")
                        realCurve = True
                        ' Past 50 characters the line is emitted and a new one is started with the
                        ' curve name, so long patterns span several lines. realCurve stops a line
                        ' that holds only the name from being written.
                        If line.Length > 50 Then
                            output.Add(line.ToString)
                            line = New System.Text.StringBuilder
                            line.Append(curve.txtsName)
                            line.Append("  ")
                            realCurve = False
                        End If
                    Next
                    If realCurve Then
                        output.Add(line.ToString)
                    End If
            End Select
        Next
        output.Add("  ")
        output.Add("  ")
    End Sub
    Public Sub writeToEpaNet(ByVal output As List(Of String))
        Dim formatString As String = "######0.###"
        For Each curve In curves
            Select Case curve.curveType
                ' Only Pump curves are written, one line per point, using x as flow and y as head.
                Case "Pump"
                    output.Add(";ID    Flow   Head")
                    output.Add(";PUMP:  Curve for " & curve.txtsName)

                    For Each plusFlow In curve.dataXY
                        output.Add(curve.txtsName & "   " & Format(plusFlow.x, formatString) & " " & Format(plusFlow.y, formatString))
                    Next
            End Select
        Next
        output.Add("  ")
        output.Add("  ")
    End Sub
    Public Sub readData(ByVal guid As String)
        curves.Clear()
        ' Curves are cleared before the existence check, so a missing file gives an empty list.
        If Not PBFileExists(clsWaterNetworkFiles.curveTablesLookUp(guid)) Then Exit Sub

        Dim file() As String = IO.File.ReadAllLines(clsWaterNetworkFiles.curveTablesLookUp(guid))
        For Each line As String In file
            Dim newCurve As New clsEpaCurve0
            newCurve.breakString(line)
            curves.Add(newCurve)
        Next
    End Sub
    Public Sub writeData(ByVal GUID As String)
        Dim out As New List(Of String)
        For Each citem In curves
            out.Add(citem.makestring)
        Next

        IO.File.WriteAllLines(clsWaterNetworkFiles.curveTablesLookUp(GUID), out.ToArray)
    End Sub
    Sub New()
        curves = New List(Of clsEpaCurve0)
    End Sub
    Sub fillCombo(ByVal cbo As ComboBox)
        cbo.Items.Clear()
        For Each citem In curves
            cbo.Items.Add(citem.txtsName)
        Next
    End Sub
    Public Function returnCurve(ByVal name As String) As clsEpaCurve0
        ' Matching ignores case and surrounding spaces. The first match is returned, or Nothing.
        name = Trim(UCase(name))
        For Each citem In curves
            If name = Trim(UCase(citem.txtsName)) Then
                Return citem
            End If
        Next
        Return Nothing
    End Function

    Public Function addCurve(ByVal name As String) As clsEpaCurve0
        'adds a curve unless one with the requested name already exists
        Dim theCurve As clsEpaCurve0 = returnCurve(name)
        ' Returns Nothing when the name already exists, so callers must test the result. A new
        ' curve keeps the name as given and has no type and no points.
        If theCurve IsNot Nothing Then Return Nothing
        theCurve = New clsEpaCurve0
        theCurve.txtsName = name
        curves.Add(theCurve)
        Return theCurve
    End Function
    Public Sub delete(ByVal name As String)
        Dim theCurve As clsEpaCurve0 = Nothing
        Dim forDelete As String
        'find the curve
        forDelete = Trim(UCase(name))
        ' Uses the same trimmed, upper-case match as returnCurve. Only the first match is removed,
        ' and an unknown name does nothing.
        For Each citem In curves
            If forDelete = Trim(UCase(citem.txtsName)) Then
                theCurve = citem
                Exit For
            End If
        Next
        If theCurve IsNot Nothing Then
            curves.Remove(theCurve)
        End If
    End Sub

End Class
