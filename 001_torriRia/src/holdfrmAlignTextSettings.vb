' Keeps every alignment text settings record in memory, keyed by its GUID, and converts them to
' and from saved lines. Loading feeds lines in file order to breakString: a header record creates
' a new current item, and each flex record after it becomes a grid row of that item. save and
' makeString write the same output. returnItem finds a record by name or GUID and can create a
' default, and guidMatches passes a GUID search to every record.
Option Compare Text
Imports ardAssemblyOne
Imports ardAssemblyOne.DataObjects
Public Class holdfrmAlignTextSettings
    Implements IGetGUID
    Private parent As clsALLData
    Public frmAlignSetDict As Dictionary(Of String, DATfrmAlignTextSettings)
    Private currentItem As DATfrmAlignTextSettings = Nothing
    Public Sub New(ByVal dparent As clsALLData)
        frmAlignSetDict = New Dictionary(Of String, DATfrmAlignTextSettings)
        parent = dparent

    End Sub



    Public Sub save(ByVal output As List(Of String))
        For Each itm In frmAlignSetDict
            itm.Value.makestring(output)
        Next
    End Sub

    Public Sub breakString(ByVal avar() As String)
        ' The numeric first field selects the record kind; lines of any other kind are ignored.
        Select Case CInt(Val(avar(0)))
            Case modUtilStandard.DataID.DATfrmAlignTextSettings3028
                currentItem = New DATfrmAlignTextSettings
                currentItem.breakstring(avar)
                ' A header whose GUID is already held is not stored. It still becomes currentItem,
                ' so the rows that follow it attach to that unstored object.
                If frmAlignSetDict.ContainsKey(currentItem.GUID.text) = False Then
                    frmAlignSetDict.Add(currentItem.GUID.text, currentItem)
                End If
            Case modUtilStandard.DataID.DATfrmAlignTextSettingsFLEX3029
                ' Rows that arrive before any header are dropped.
                If currentItem IsNot Nothing Then
                    currentItem.breakGrid(avar)
                End If
        End Select
    End Sub
    Public Function fillcomboOpt() As clsComboOptions
        ' Starts with an empty entry, then adds one GUID and name pair per record in dictionary
        ' order.
        fillcomboOpt = New clsComboOptions
        fillcomboOpt.addTRX2("", "")
        For Each itm In frmAlignSetDict
            fillcomboOpt.addTRX2(itm.Value.GUID.text, itm.Value.cboCurrentItem.text)
        Next

    End Function
    Public Function returnItem(ByVal name As String) As DATfrmAlignTextSettings
        name = Trim(UCase((name)))

        ' Each record is tested by name first and then by GUID, trimmed and ignoring case. The
        ' first match in dictionary order wins.
        For Each it In frmAlignSetDict
            If Trim(UCase(it.Value.cboCurrentItem.text)) = name Then
                Return it.Value
            End If
            If Trim(UCase(it.Value.GUID.text)) = name Then
                Return it.Value
            End If
        Next

        ' name is upper case here, but Option Compare Text makes this test ignore case. Any
        ' spelling of 'Standard' with no stored match therefore creates a default record with one
        ' grid row of point 'T' and geometry text 'T', adds it, and calls parent.writeCommon
        ' before returning it.
        If name = "Standard" Then
            Dim dt1 = New DATfrmAlignTextSettings
            dt1.cboCurrentItem.text = "Standard"
            Dim dt2 As New DATfrmAlignTextSettingsFlex
            dt2.cboPoint.text = "T"
            dt2.txtGeomText.text = "T"
            dt1.gridVar.Add(dt2)
            frmAlignSetDict.Add(dt1.GUID.text, dt1)
            parent.writeCommon("")
            Return dt1
        End If
        Return Nothing
    End Function
    Function returnNamelist() As List(Of String)
        Dim lst As New List(Of String)
        For Each kvp As KeyValuePair(Of String, DATfrmAlignTextSettings) In Me.frmAlignSetDict
            lst.Add(kvp.Value.cboCurrentItem.text)
        Next
        Return lst
    End Function

    Public Sub makeString(output As List(Of String))
        For Each itm In frmAlignSetDict
            itm.Value.makestring(output)
        Next
    End Sub

    ''' <summary>
    ''' The holder has no GUID of its own; searches go through guidMatches, which asks each record
    ''' in turn.
    ''' </summary>
    Public Function returnGUID() As String Implements IGetGUID.returnGUID
        Return ""
    End Function

    Public Sub guidMatches(GUID As String, gather As List(Of String)) Implements IGetGUID.guidMatches
        For Each pair As KeyValuePair(Of String, DATfrmAlignTextSettings) In frmAlignSetDict
            pair.Value.guidMatches(GUID, gather)
        Next
    End Sub
End Class
