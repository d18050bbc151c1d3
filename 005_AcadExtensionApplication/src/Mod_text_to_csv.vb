' Lets the user pick TEXT entities on screen and writes them as a CSV table next to the drawing.
' Insertion points are rounded to 0.1, then grouped into rows by y and cells by x in nested
' dictionaries keyed by Single. Rows are written from the highest y down, with each row's cells in
' ascending x order, joined by commas.
Option Compare Text

Friend Module Mod_text_to_csv
    Structure textpoint
        Dim x As Double
        Dim y As Double
        Dim t As String
    End Structure


    Friend Sub tableoftexttocsv()
        ' takes all text on screen and puts the rough position into a csv file
        ' used to read position of text on a screen and translate it into a table
        Dim temp_dic As Dictionary(Of Single, String)
        Dim i As Object
        Dim xdic As New Dictionary(Of Single, Dictionary(Of Single, String))
        Dim textarray() As textpoint

        Dim SSet_text As BricscadApp.AcadSelectionSet
        Dim nfiltertype(0) As Short
        Dim vfiltervalue(0) As Object


        Dim ct As Object
        ' ******************************************************
        ' *   Part 1 : Setup - assign filter and selectionset
        ' ******************************************************
        nfiltertype(0) = 0          ' (0) DXF filter type for object name
        vfiltervalue(0) = "TEXT"   ' object type
        ' Deletes any earlier selection set named SSET so that the Add below starts from a new
        ' set; the error raised when none exists is swallowed.
        Try : SSet_text = App.ActiveDocument.SelectionSets.Item("SSET") : App.ActiveDocument.SelectionSets.Item("SSET").Delete() : Catch : End Try
        SSet_text = App.ActiveDocument.SelectionSets.Add("SSET")
        SSet_text.SelectOnScreen(nfiltertype, vfiltervalue)

        ' When nothing is picked, Count - 1 is -1, so the array is empty, both loops are skipped
        ' and an empty file is still written.
        ReDim textarray(SSet_text.Count - 1)
        ct = -1
        Dim eastcnt As Double = -11111
        Dim easting As Double = 100000000
        Dim element As BricscadDb.AcadText

        For Each element In SSet_text
            ct += 1
            textarray(ct).x = element.InsertionPoint(0)
            textarray(ct).y = element.InsertionPoint(1)
            textarray(ct).t = element.TextString

        Next

        For i = 0 To ct
            ' Rounding decides which texts share a row or cell: y values of 12.34 and 12.26 both
            ' become 12.3 and land in one row.
            textarray(i).y = Val(Format(textarray(i).y, "0.0"))
            textarray(i).x = Val(Format(textarray(i).x, "0.0"))
            If xdic.ContainsKey(textarray(i).y) Then
                temp_dic = xdic(textarray(i).y)
                ' Two texts that round to the same x and y share one cell, joined by a space.
                If temp_dic.ContainsKey(textarray(i).x) Then
                    temp_dic(textarray(i).x) = temp_dic(textarray(i).x) & " " & textarray(i).t
                Else
                    temp_dic.Add(textarray(i).x, textarray(i).t)
                End If
                xdic(textarray(i).y) = temp_dic
            Else
                temp_dic = New Dictionary(Of Single, String)
                temp_dic.Add(textarray(i).x, textarray(i).t)
                xdic(textarray(i).y) = temp_dic
            End If
        Next
        Dim temp_string, currentstring As String
        Dim tl, ln As Long
        Dim item As Single

        tl = 0
        Dim xoz As New List(Of Single)
        For Each item In xdic.Keys
            xoz.Add(item)
        Next
        Dim mylist As New List(Of String)

        xoz.Sort()
        ln = xoz.Count - 1

        ' Walking the sorted y keys from the largest down puts the top of the drawing on the first
        ' line of the file.
        For tl = ln To 0 Step -1

            temp_dic = (xdic.Item(xoz(tl)))


            Dim keyss As New List(Of Single)

            For Each item In temp_dic.Keys
                keyss.Add(item)
            Next
            ' Cells are joined in ascending x order. Positions are not padded, so a row missing a
            ' column shifts its later cells one place left.
            keyss.Sort()
            currentstring = ""
            For Each item In keyss
                temp_string = temp_dic(item)
                If currentstring = "" Then
                    currentstring = temp_string
                Else
                    currentstring = currentstring & "," & temp_string
                End If
            Next item
            mylist.Add(currentstring)
        Next

        Dim path, filenumber As String
        path = App.ActiveDocument.FullName
        ' ChangeExtension with Nothing drops the extension, so a drawing named site.dwg gives
        ' site_table.csv in the same folder.
        path = System.IO.Path.ChangeExtension(path, Nothing) & "_table.csv"

        ' OpenMode.Output replaces any existing file at that path, and file number 1 is closed
        ' again after the rows are written.
        FileOpen(1, path, OpenMode.Output)
        For Each currentstring In mylist
            PrintLine(1, currentstring)
        Next

        FileClose(1)
        MsgBox("Table saves as comma delimited file to " & path)


    End Sub

End Module
