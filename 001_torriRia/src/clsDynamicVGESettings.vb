Option Compare Text

Public Class clsDynamicVGESettings
    ''' <summary>
    ''' Field initializers run before this body, so the three storages already exist when they are
    ''' added. Their order here is the serialised order.
    ''' </summary>
    Sub New()
        formVar.Add(cboFOntSize)
        formVar.Add(txtdOffsetPercen)
        formVar.Add(chkShowPipeInverts)

    End Sub
    Public chkShpwPipeInverts As clsDataStorage
    Public cboFOntSize As New clsDataStorage("cboFOntSize", "", controltype.combo) With {.text = "8"}
    Public txtdOffsetPercen As New clsDataStorage("txtdOffsetPercen", "%", controltype.textbox) With {.text = "0.5"}
    Public chkShowPipeInverts As New clsDataStorage("chkShowPipeInverts", "", controltype.check) With {.text = "1"}
    Public formVar As New List(Of clsDataStorage)
    Sub breakString(ByVal data As String)
        Dim breakdata() As String = Split(data, "|")
        For item = 0 To formVar.Count - 1
            ' Input with fewer fields than formVar leaves the remaining settings at their
            ' defaults, so "10" changes only the font size.
            If item > UBound(breakdata) Then Continue For
            formVar(item).text = breakdata(item)
            formVar(item).computeValue(0)

        Next
    End Sub


    Function makeString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append(20)
        sb.Append("/*\")
        For Each item In formVar
            appendItem(sb, item.text)
        Next
        Return sb.ToString
    End Function

End Class
