Option Compare Text

Namespace str_extract_attributes_command

    ''' <summary>
    ''' Explodes selected blocks while keeping what their attributes say: each visible attribute
    ''' becomes a text with its value, where it stood, and the attribute definitions that a plain
    ''' explode would leave (showing tags, not values) are erased.
    ''' </summary>
    Public Class extract_attributes_command

        Public Shared Sub str_Explode()
            For Each blockref As Object In getselection("INSERT")
                Dim attributes As Object = blockref.GetAttributes
                For J As Integer = 0 To UBound(attributes)
                    If Not attributes(J).Invisible And attributes(J).TextString <> "" Then
                        Dim newtext As BricscadDb.AcadText = App.ActiveDocument.ModelSpace.AddText(attributes(J).TextString, attributes(J).InsertionPoint, attributes(J).Height)
                        newtext.Rotation = attributes(J).Rotation
                        newtext.Layer = attributes(J).Layer
                    End If
                Next
                For Each part As Object In blockref.Explode
                    If part.ObjectName = "AcDbAttributeDefinition" Then part.Delete()
                Next
                blockref.Delete()
            Next
        End Sub

    End Class

End Namespace
