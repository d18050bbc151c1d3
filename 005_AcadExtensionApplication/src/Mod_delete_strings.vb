Option Compare Text
Imports BricscadDb

''' <summary>
''' Removes the strings the join commands draw. Each string, and each template offset made from
''' it, carries STRINGER-PTS extended data whose first value is its code: the code alone, the
''' code and " DTMHIDE", or the code and "_TEMn". Manual breaklines carry "Manual" and a number.
''' </summary>
Module Mod_delete_strings

    Private Function stringer_entities(ByVal appname As String) As BricscadApp.AcadSelectionSet
        Dim ftype(0) As Short
        Dim fdata(0) As Object
        ' Code 1001 selects by extended-data application name.
        ftype(0) = 1001
        fdata(0) = appname
        Try
            App.ActiveDocument.SelectionSets.Item("SSETXD").Delete()
        Catch
        End Try
        Dim selset As BricscadApp.AcadSelectionSet = App.ActiveDocument.SelectionSets.Add("SSETXD")
        selset.Select(AcSelect.acSelectionSetAll, , , ftype, fdata)
        Return selset
    End Function

    Private Function string_code(ByVal entity As Object) As String
        Dim xdatatype As Object = Nothing
        Dim xdatavalue As Object = Nothing
        entity.GetXData("STRINGER-PTS", xdatatype, xdatavalue)
        If IsArray(xdatavalue) Then
            If UBound(xdatavalue) > 0 Then Return CStr(xdatavalue(1))
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Erases the strings of one code, so they can be drawn again.
    ''' </summary>
    Public Sub DELETESTRINGS(ByVal code As String)
        For Each entity As Object In stringer_entities("STRINGER-PTS")
            Dim stringcode As String = string_code(entity)
            If stringcode = code Or Left(stringcode, Len(code) + 1) = code & " " Or Left(stringcode, Len(code) + 4) = code & "_TEM" Then entity.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Erases every string drawn from points before join all draws them again; manual breaklines,
    ''' which no point makes, stay.
    ''' </summary>
    Public Sub deleteallstringer()
        For Each entity As Object In stringer_entities("STRINGER-PTS")
            If Left(string_code(entity), 6) <> "Manual" Then entity.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Takes the program's extended data off every object (strings, manual strings, symbols, trees
    ''' and label associations), leaving the objects as plain drawing objects.
    ''' </summary>
    Public Sub removestringerxdata()
        Dim removed As Long = 0
        For Each appname As String In New String() {"STRINGER-PTS", "STRINGER-MANUAL", "STR-SYMBOL", "STR-TREES", "str-brd-association"}
            Dim xdatatype(0) As Short
            Dim xdatavalue(0) As Object
            xdatatype(0) = 1001
            xdatavalue(0) = appname
            For Each entity As Object In stringer_entities(appname)
                ' The application name alone, with no values, removes that application's data.
                entity.SetXData(xdatatype, xdatavalue)
                removed += 1
            Next
        Next
        App.ActiveDocument.Utility.Prompt(vbCrLf & "Extended data removed from " & removed & " objects" & vbCrLf)
    End Sub

End Module
