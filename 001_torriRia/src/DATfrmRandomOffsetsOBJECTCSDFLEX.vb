' Holds one point row of an object-offsets label set: item number, XY, two text lines, a style, a
' scale and a deletion flag, each a clsDataStorage in formVar. The owning set creates rows through
' addEntry or breakGrid, writes them with makestring and reads them back positionally with
' breakstring, so the Add order in New is the stored field order.
Option Compare Text
Imports torriRia.modStandardRoutines
Imports torriRia.modEnums
Imports torriRia.modUtilStandard
Public Class DATfrmRandomOffsetsOBJECTCSDFLEX
    Implements IGetGUID
    Implements IFlexWriter

    Public formVar As New List(Of clsDataStorage)
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage
    Public _objectPlanItemID As clsDataStorage
    Public txtItemNo As clsDataStorage
    Public txtX1 As clsDataStorage
    Public txtY1 As clsDataStorage
    Public txtstext1 As clsDataStorage
    Public txtsText2 As clsDataStorage
    Public cboFlexStyle As clsDataStorage
    Public txtdScale As clsDataStorage
    ''' <summary>
    ''' "1" marks the row soft-deleted; addEntry sets "0", and a blank value also counts as live
    ''' because only "1" is tested.
    ''' </summary>
    Public ideleted As clsDataStorage
    ''' <summary>
    ''' No writer object is kept; the getter always returns Nothing and assignments are discarded.
    ''' </summary>
    Property Flexwriter As Object Implements IFlexWriter.Flexwriter
        Get
            Return Nothing
        End Get
        Set(value As Object)
        End Set
    End Property

    ''' <summary>
    ''' Each read builds a fresh list of the non-Nothing fields in formVar order; setting the
    ''' property has no effect.
    ''' </summary>
    Property list As List(Of IDataSource) Implements IFlexWriter.list
        Get
            Dim retlist As New List(Of IDataSource)
            For Each tmp In formVar
                If tmp IsNot Nothing Then retlist.Add(tmp)
            Next
            Return retlist
        End Get
        Set(value As List(Of IDataSource))

        End Set
    End Property

    Public Sub New()
        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        ' The TYPE field carries 3059, telling row lines apart from the set's header line, which
        ' carries 3058.
        dataType.text = fid()
        formVar.Add(dataType)


        GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        formVar.Add(GUID)

        _objectPlanItemID = New clsDataStorage("objectPlanItemID", "", controltype.nonformItem)
        formVar.Add(_objectPlanItemID)

        txtItemNo = New clsDataStorage("txtItemNo", "", controltype.flexText)
        formVar.Add(txtItemNo)

        txtX1 = New clsDataStorage("txtX1", "", controltype.flexText)
        txtX1.setValueOpt(12, 3)
        formVar.Add(txtX1)

        txtY1 = New clsDataStorage("txtY1", "", controltype.flexText)
        txtY1.setValueOpt(12, 3)
        formVar.Add(txtY1)

        txtstext1 = New clsDataStorage("txtstext1", "", controltype.flexText, comboSpecial.nothing0)
        formVar.Add(txtstext1)

        txtsText2 = New clsDataStorage("txtsText2", "", controltype.flexText, comboSpecial.nothing0)
        formVar.Add(txtsText2)

        cboFlexStyle = New clsDataStorage("cboFlexStyle", "", controltype.flexCombo, comboSpecial.labelStyleSurfaces29)
        formVar.Add(cboFlexStyle)

        txtdScale = New clsDataStorage("txtdScale", "", controltype.flexText)
        formVar.Add(txtdScale)

        ideleted = New clsDataStorage("ideleted", "", controltype.nonformItem)
        formVar.Add(ideleted)

    End Sub
    ''' <summary>
    ''' Assigns a GUID on first save so each row keeps the same identity on later saves.
    ''' </summary>
    Function makestring() As String Implements IFlexWriter.makeString
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If
        Dim storevar As New Text.StringBuilder
        For Each avar In formVar
            appendItem(storevar, avar.text)
        Next
        Return storevar.ToString
    End Function
    Sub breakstring(data As String)
        Dim avar As String() = Split(data, "|")
        breakstring(avar)
    End Sub
    ''' <summary>
    ''' Fields are filled by position; a shorter array leaves the remaining fields untouched and
    ''' extra entries are ignored.
    ''' </summary>
    Sub breakstring(avar As String())
        For i = 0 To formVar.Count - 1
            If i <= UBound(avar) Then
                formVar.Item(i).text = avar(i)
                formVar.Item(i).computeValue()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reports each field whose trimmed text differs from the earlier row's, adding one
    ''' clsDataChecker per change.
    ''' </summary>
    Sub compare(lastClass As DATfrmRandomOffsetsOBJECTCSDFLEX, changeList As List(Of clsDataChecker),
                drawingName As String, roadname As String)
        For i = 0 To formVar.Count - 1
            If Trim(formVar.Item(i).text) <> Trim(lastClass.formVar.Item(i).text) Then
                Dim tmp As New clsDataChecker
                tmp.controlName = formVar.Item(i).controlName
                tmp.currentValue = formVar.Item(i).text
                tmp.lastValue = lastClass.formVar.Item(i).text
                tmp.roadName = roadname
                tmp.drawingName = drawingName
                tmp.combo = formVar.Item(i).combo
                changeList.Add(tmp)
            End If
        Next
    End Sub

    Function fid() As Integer
        Return 3059
    End Function

    ''' <summary>
    ''' Blank until the row has been saved once or loaded from a line that held a GUID.
    ''' </summary>
    Public Function returnGUID() As String Implements IGetGUID.returnGUID
        Return GUID.text
    End Function

    ''' <summary>
    ''' Does nothing, so the gather list is left unchanged.
    ''' </summary>
    Public Sub guidMatches(testGUID As String, gather As List(Of String)) Implements IGetGUID.guidMatches
    End Sub
End Class
