Public Class clsVGEDpeths0
    Public depth As clsDataStorage
    Public active As clsDataStorage
    Public red As clsDataStorage
    Public blue As clsDataStorage
    Public green As clsDataStorage
    ''' <summary>
    ''' COLOUR is not in formvar, so it is neither read nor written by the string methods.
    ''' </summary>
    Public COLOUR As System.Drawing.Color
    Public formvar As List(Of clsDataStorage)
    Public Sub New()
        MyBase.New()
        depth = New clsDataStorage
        active = New clsDataStorage
        red = New clsDataStorage
        blue = New clsDataStorage
        green = New clsDataStorage
        formvar = New List(Of clsDataStorage)

        ' The order in formvar sets the field order for both breakString and makeString.
        formvar.Add(depth)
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

        builder.Append(21)
        builder.Append("/*\")

        For Each storageItem In Me.formvar
            appendItem(builder, storageItem.text)
        Next

        makeString = builder.ToString
    End Function
End Class
