Public Class clsVGESurface0
    Public surface1 As clsDataStorage
    Public surface2 As clsDataStorage
    Public red As clsDataStorage
    Public blue As clsDataStorage
    Public green As clsDataStorage
    Public depth1 As clsDataStorage
    Public depth2 As clsDataStorage
    Public depth3 As clsDataStorage
    Public active As clsDataStorage
    Public COLOUR As System.Drawing.Color
    ''' <summary>
    ''' Field order comes from formvar, not from the order of the declarations above.
    ''' </summary>
    Public formvar As List(Of clsDataStorage)
    Public Sub New()
        MyBase.New()
        surface1 = New clsDataStorage
        surface2 = New clsDataStorage
        depth1 = New clsDataStorage
        depth2 = New clsDataStorage
        depth3 = New clsDataStorage
        active = New clsDataStorage
        red = New clsDataStorage
        blue = New clsDataStorage
        green = New clsDataStorage
        formvar = New List(Of clsDataStorage)

        ' Stored order is surface1, surface2, depth1-3, active, red, blue, green. Changing it
        ' breaks records already saved.
        formvar.Add(surface1)
        formvar.Add(surface2)
        formvar.Add(depth1)
        formvar.Add(depth2)
        formvar.Add(depth3)
        formvar.Add(active)
        formvar.Add(red)
        formvar.Add(blue)
        formvar.Add(green)

    End Sub
    Public Sub breakString(ByVal data As String)
        Dim holder() As String

        holder = Split(data, "|", , CompareMethod.Text)
        For i As Integer = 0 To formvar.Count - 1
            ' Missing trailing fields keep their previous text, and extra fields are ignored.
            If i <= UBound(holder) Then
                Me.formvar(i).text = holder(i)
                Me.formvar(i).computeValue(0)
            End If
        Next i

    End Sub

    Public Function makeString() As String
        Dim builder As System.Text.StringBuilder
        builder = New System.Text.StringBuilder

        ' The record starts with type 22, which tells it apart from the type 21 depth record.
        builder.Append(22)
        builder.Append("/*\")

        For Each storageItem In Me.formvar
            appendItem(builder, storageItem.text)
        Next

        makeString = builder.ToString
    End Function
End Class
