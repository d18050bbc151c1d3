' Holds the display settings shared by one point collection: text height, angle and style, layer,
' whether point numbers and slopes are labelled, the point and start symbols, and a snap value.
' Each setting is a clsDataStorage registered in variableData. breakString and makeString walk
' that list by position, so it defines the layout of the stored text.
Option Compare Text
Public Class cls3DPointCollectData0
    Public txtdTextHeight As clsDataStorage
    Public cboTextangle As clsDataStorage
    Public cboTextStyle As clsDataStorage
    Public cboLayerName As clsDataStorage
    Public chkSHowPN As clsDataStorage
    Public cboPointSymbol As clsDataStorage
    Public cboStartSymbol As clsDataStorage
    Public chkShowSlope As clsDataStorage
    Public txtdSnap As clsDataStorage
    Public variableData As New List(Of clsDataStorage)
    Public Sub New()
        txtdTextHeight = New clsDataStorage("txtdTextHeight", "", controltype.textbox)
        cboTextangle = New clsDataStorage("cboTextangle", "", controltype.combo)
        cboTextStyle = New clsDataStorage("cboTextStyle", "", controltype.combo)
        cboLayerName = New clsDataStorage("cboLayerName", "", controltype.combo)
        chkSHowPN = New clsDataStorage("chkSHowPN", "", controltype.check)
        cboPointSymbol = New clsDataStorage("cboPointSymbol", "", controltype.combo)
        cboStartSymbol = New clsDataStorage("cboStartSymbol", "", controltype.combo)
        chkShowSlope = New clsDataStorage("chkShowSlope", "", controltype.check)
        txtdSnap = New clsDataStorage("txtdSnap", "", controltype.textbox)

        ' This Add order is the stored field order, and it differs from the declarations:
        ' chkShowSlope comes before cboPointSymbol. Reordering would misread existing strings.
        variableData.Add(txtdTextHeight)
        variableData.Add(cboTextangle)
        variableData.Add(cboTextStyle)
        variableData.Add(cboLayerName)
        variableData.Add(chkSHowPN)
        variableData.Add(chkShowSlope)
        variableData.Add(cboPointSymbol)
        variableData.Add(cboStartSymbol)
        variableData.Add(txtdSnap)
    End Sub
    Public Sub breakString(ByVal data As String)
        Dim strArray() As String
        strArray = Split(data, "|")

        ' Fields are matched to settings by position. With "1.5|0" only the first two settings
        ' change and the rest keep their current text. Fields past the ninth are ignored.
        For i As Integer = 0 To variableData.Count - 1
            If i > UBound(strArray) Then
            Else
                variableData(i).text = strArray(i)
                variableData(i).computeValue(0)
            End If
        Next
    End Sub
    Public Function makeString() As String
        Dim output As New Text.StringBuilder
        ' The leading 2 tags this as the heading record. cls3DPointCollectData2.addToOutput writes
        ' it between the collection-name record (1) and the point records (3).
        output.Append(2)
        output.Append("/*\")
        For Each item As clsDataStorage In variableData
            appendItem(output, item.text)
        Next
        Return output.ToString
    End Function
End Class
