' Stores the chainage annotation settings of one alignment: header fields in formVar plus range
' rows in gridVar. makestring(output) writes the header line followed by one line per row. Loading
' must call breakstring with the header first, because it clears the grid, and then breakGrid once
' for each row line in file order. lookupguid reports in readable text where a label set GUID is
' used, in the header or in any row.
Option Compare Text
Imports ardAssemblyOne
Imports ardAssemblyOne.clsEnums
Imports ardAssemblyOne.modUtilStandard
Public Class DATfrmAlignAnnoChainagesRange

    Public formVar As List(Of clsDataStorage)
    Public itemGUID As clsDataStorage
    Public dataType As clsDataStorage
    ''' <summary>
    ''' Rows keep their load order and are written back in that order after the header line.
    ''' </summary>
    Public gridVar As List(Of DATfrmAlignAnnoChainagesFLEXRange)

    Public cboStationList As clsDataStorage
    Public cboLabelSet As clsDataStorage
    Public chkRanges As clsDataStorage
    Public chkSelect As clsDataStorage

    Public alignName As clsDataStorage
    Public alignGUID As clsDataStorage
    Public alignType As clsDataStorage
    ''' <summary>
    ''' Not in formVar, so it is neither saved, loaded nor compared.
    ''' </summary>
    Public donotplotme As Boolean

    Public Sub lookupguid(gather As List(Of String), testGUID As String)
        ' Tests the header label set and then every row, so one GUID can add several lines. Under
        ' Option Compare Text the match ignores case. Each matching row adds its start and end
        ' values after the translated prefix.
        If cboLabelSet.text = testGUID Then
            Dim ltext As String = GETTEXT(-9999, "Align Annotation Label Set Default")
            gather.Add(ltext)
        End If


        For Each itm In gridVar
            If itm.cboFlexLabelSet.text = testGUID Then
                Dim ltext = GETTEXT(-9999, "Align Annotation Label Set Ranges")
                ltext &= " " & Trim(myutilities.fPbFormat(itm.txtFlexStart.Value, 12, 3)) & " - " & Trim(myutilities.fPbFormat(itm.txtFlexEnd.Value, 12, 3))
                gather.Add(ltext)
            End If
        Next

    End Sub
    Sub New()
        formVar = New List(Of clsDataStorage)
        gridVar = New List(Of DATfrmAlignAnnoChainagesFLEXRange)
        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        dataType.text = fid()
        formVar.Add(dataType)

        itemGUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        formVar.Add(itemGUID)


        ' The label set and station list start as 'Standard' and chkSelect starts as '0'.
        ' breakstring overwrites any of these that the loaded string covers.
        cboLabelSet = New clsDataStorage("cboLabelSet", "", controltype.combo, modUtilStandard.comboSpecial.alignmentAnnoLabelSet25)
        cboLabelSet.text = "Standard"
        formVar.Add(cboLabelSet)

        cboStationList = New clsDataStorage("cboStationList", "", controltype.combo, modUtilStandard.comboSpecial.chainageList11)
        cboStationList.text = "Standard"
        formVar.Add(cboStationList)


        chkRanges = New clsDataStorage("chkRanges", "", controltype.check)
        formVar.Add(chkRanges)

        chkSelect = New clsDataStorage("chkSelect", "", controltype.nonformItem)
        chkSelect.text = "0"
        formVar.Add(chkSelect)

        ' The stored control name is roadName, and that is the name compare records for this
        ' field.
        alignName = New clsDataStorage("roadName", "", controltype.nonformItem)
        formVar.Add(alignName)

        alignGUID = New clsDataStorage("alignGUID", "", controltype.nonformItem)
        formVar.Add(alignGUID)

        alignType = New clsDataStorage("roadType", "", controltype.nonformItem)
        formVar.Add(alignType)

    End Sub
    ''' <summary>
    ''' Returns only the header line; the overload that takes an output list writes the rows as
    ''' well.
    ''' </summary>
    Public Function makestring() As String
        If Trim(itemGUID.text) = "" Then
            itemGUID.text = System.Guid.NewGuid.ToString
        End If
        Dim t As New System.Text.StringBuilder
        For Each item As clsDataStorage In formVar
            modStandardRoutines.appendItem(t, item.text)
        Next
        Return t.ToString
    End Function
    Public Sub breakstring(ByVal data As String)
        Dim avar() As String = Split(data, "|")
        breakstring(avar)
    End Sub
    Public Sub breakstring(ByVal avar() As String)
        For i = 0 To formVar.Count - 1
            If i <= UBound(avar) Then
                formVar(i).text = avar(i)
                formVar(i).computeValue(0)
            End If
        Next
        ' Clearing here keeps a reload from appending to the old rows. Any row added by breakGrid
        ' before this call is lost.
        gridVar.Clear()
    End Sub
    ''' <summary>
    ''' Compares only header fields, by position, trimmed and ignoring case. Changes in gridVar rows
    ''' are not reported here.
    ''' </summary>
    Public Sub compare(ByVal lastClass As DATfrmAlignAnnoChainagesRange, ByVal changeList As List(Of clsDataChecker), drawingName As String, roadname As String)
        Dim c As clsDataChecker
        For x = 0 To formVar.Count - 1
            If Trim(formVar(x).text) <> Trim(lastClass.formVar(x).text) Then
                c = New clsDataChecker
                c.controlName = formVar(x).controlName
                c.currentValue = formVar(x).text
                c.lastValue = lastClass.formVar(x).text
                c.roadName = roadname
                c.drawingName = drawingName
                c.combo = formVar(x).combo
                changeList.Add(c)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Each call parses one row line into a new row and appends it, so rows keep the order of their
    ''' lines.
    ''' </summary>
    Public Sub breakGrid(ByVal avar() As String)
        Dim asub As New DATfrmAlignAnnoChainagesFLEXRange
        asub.breakstring(avar)
        gridVar.Add(asub)
    End Sub

    Public Sub makestring(ByVal output As List(Of String))
        ' Assigns the header GUID on the first save. Each row's makestring does the same for its
        ' own GUID, so saving fixes every identity at once.
        If Trim(itemGUID.text) = "" Then
            itemGUID.text = System.Guid.NewGuid.ToString
        End If
        Dim t As New System.Text.StringBuilder
        For Each item In formVar
            modStandardRoutines.appendItem(t, item.text)
        Next
        output.Add(t.ToString)


        For Each itm In gridVar
            output.Add(itm.makestring)
        Next

    End Sub
    Public Function fid() As Integer
        Return 3032
    End Function


End Class
