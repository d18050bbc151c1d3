' Represents one row of a 3D point collection. A row is either a reference point that sets a base
' height, or a dependent point whose height follows from its plan distance and slope from the
' reference above it. Every field is a clsDataStorage kept in variabledata. breakString,
' makeString, clone and the grid code in cls3DPointCollectData2 all index that list by position,
' so the constructor's Add order is the layout of both the stored text and the grid fill.
Option Compare Text
Public Class cls3DPointCollectData1
    Implements IFlexWriter
    Public sequenceNo As clsDataStorage
    Public ID As clsDataStorage
    Public txtdxValue As clsDataStorage
    Public txtdyValue As clsDataStorage
    Public distanceVALUE As clsDataStorage
    Public slopeSettingDISPLAY As clsDataStorage
    Public slopeVALUE As clsDataStorage
    Public source As clsDataStorage
    Public sourceData As clsDataStorage
    Public cboRoadName As clsDataStorage
    Public txtDHtAdjust As clsDataStorage
    Public txtdzVALUE As clsDataStorage
    Public chkIsReference As clsDataStorage

    Public variabledata As New List(Of IDataSource)
    ''' <summary>
    ''' Values 1 and 2 both mark a reference. cls3DPointCollectData2.draw draws start markers only
    ''' for 1, so a 2 still anchors later rows but shows no start symbol.
    ''' </summary>
    Public Function isReference() As Boolean
        If Val(chkIsReference.text) = 1 Then Return True
        If Val(chkIsReference.text) = 2 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Copies by index into a freshly constructed instance, which works because both share the
    ''' constructor order. Numeric items copy Value directly, and the others rebuild their value
    ''' from the copied text.
    ''' </summary>
    Public Function clone() As cls3DPointCollectData1
        Dim result As New cls3DPointCollectData1
        For i As Integer = 0 To variabledata.Count - 1
            result.variabledata(i).textProp = variabledata(i).textProp
            Dim srcItem As clsDataStorage = variabledata(i)
            Dim dstItem As clsDataStorage = result.variabledata(i)
            If srcItem.useValue = True Then
                dstItem.Value = srcItem.Value
            Else
                result.variabledata(i).computeVal()
            End If
        Next
        Return result
    End Function
    ''' <summary>
    ''' Only plan position is copied. Distance and height are not touched here;
    ''' cls3DPointCollectData2.computeRLs recalculates them.
    ''' </summary>
    Public Sub setXY(ByVal pt As cls3dpointcollectionASK)
        txtdxValue.Value = pt.txtdx.Value
        txtdyValue.Value = pt.txtdy.Value
    End Sub
    Public Sub setXY(ByVal pt As cls3DPointCollectData1)
        txtdxValue.Value = pt.txtdxValue.Value
        txtdyValue.Value = pt.txtdyValue.Value
    End Sub
    Public Sub New()

        'colno  source              sub-column
        '1      ID
        '2      txtdxValue
        '3      txtdyValue

        '4      distanceValue
        '5      slopeSetting     slopeVALUE
        '6      source type      sourceDATA       txtdzValue
        'sourcedata is the ID of the point along the boundary, or can be the surface name 

        sequenceNo = New clsDataStorage("z", "", controltype.nonformItem)
        ID = New clsDataStorage("col1a", "", controltype.textbox)
        txtdxValue = New clsDataStorage("col2a", "", controltype.textbox)
        txtdxValue.setValueOpt(12, 3)
        txtdyValue = New clsDataStorage("col3a", "", controltype.textbox)
        txtdyValue.setValueOpt(12, 3)
        distanceVALUE = New clsDataStorage("col4a", "", controltype.textbox)
        distanceVALUE.setValueOpt(12, 3)
        slopeSettingDISPLAY = New clsDataStorage("col5a", "", controltype.textbox)
        ' slopeVALUE, like sequenceNo, chkIsReference and cboRoadName, is named "z".
        ' genericWriteToFlex writes only items whose control name gives a non-negative column
        ' index. slopeSettingDISPLAY in col5a carries the shown slope.
        slopeVALUE = New clsDataStorage("z", "", controltype.nonformItem)
        slopeVALUE.setValueOpt(12, 4)
        source = New clsDataStorage("col6a", "", controltype.textbox)
        sourceData = New clsDataStorage("col7a", "", controltype.textbox)
        txtDHtAdjust = New clsDataStorage("col8a", "", controltype.textbox)
        txtdzVALUE = New clsDataStorage("col9a", "", controltype.textbox)
        txtdzVALUE.setValueOpt(12, 3)
        chkIsReference = New clsDataStorage("z", "", controltype.nonformItem)
        cboRoadName = New clsDataStorage("z", "", controltype.nonformItem)

        ' The grid and clone rely on these positions. For example, sequenceNo is added tenth, so
        ' it sits at index 9 of a stored row.
        variabledata.Add(ID)
        variabledata.Add(txtdxValue)
        variabledata.Add(txtdyValue)
        variabledata.Add(distanceVALUE)
        variabledata.Add(slopeVALUE)
        variabledata.Add(source)
        variabledata.Add(sourceData)
        variabledata.Add(txtDHtAdjust)
        variabledata.Add(txtdzVALUE)
        variabledata.Add(sequenceNo)
        variabledata.Add(chkIsReference)
        variabledata.Add(slopeSettingDISPLAY)
        variabledata.Add(cboRoadName)

    End Sub
    Public Sub breakString(ByVal data As String)
        Dim strArray() As String
        Dim aitem As clsDataStorage
        strArray = Split(data, "|")
        For i As Integer = 0 To variabledata.Count - 1
            aitem = variabledata(i)
            ' When data has fewer fields than items, the remaining items keep their current
            ' values. Numeric items take the number myUval returns, and the others derive their
            ' value from the text.
            If i > UBound(strArray) Then
            Else
                variabledata(i).textProp = strArray(i)

                If aitem.useValue = True Then
                    aitem.Value = myUval(strArray(i))
                Else
                    variabledata(i).computeVal()
                End If
            End If
        Next
    End Sub
    Public Function makeString() As String Implements IFlexWriter.makeString
        Dim output As New Text.StringBuilder
        output.Append(3)
        output.Append("/*\")
        For Each item As clsDataStorage In variabledata
            If item.useValue = True Then
                ' "G17" writes 17 significant digits, so the full Double is stored rather than the
                ' display precision.
                appendItem(output, item.Value.ToString("G17"))
            Else
                appendItem(output, item.text)
            End If
        Next
        Return output.ToString
    End Function

    Public Property Flexwriter As Object Implements IFlexWriter.Flexwriter

    ''' <summary>
    ''' Returns the live variabledata list rather than a copy, so the grid code reads current items
    ''' in constructor order.
    ''' </summary>
    Public Property list As List(Of IDataSource) Implements IFlexWriter.list
        Get
            Return variabledata
        End Get
        Set
        End Set
    End Property
End Class
