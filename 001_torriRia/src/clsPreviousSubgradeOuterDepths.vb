''' <summary>
''' Collects depths starting at index 1 and uses them to rewrite selected layer depths in a copy of
''' a road record. For each adjustment whose layer exists, returnNewLayerDepths takes the difference
''' between the first stored depth and the one just after the previous layer number. It then
''' subtracts depthToTop, the sum of the layers above that layer.
''' </summary>
Public Class clsPreviousSubgradeOuterDepths

    Private depths() As Double

    Private Sub Class_Initialize_Renamed()
        ReDim depths(0)
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub


    Public Sub addDepth(ByRef depthValue As Double)
        Dim n As Integer = UBound(depths) + 1
        ReDim Preserve depths(n)
        depths(n) = depthValue
    End Sub

    Public Function returnNewLayerDepths(ByRef adjustDepths() As subgradeDatumVaryDepthTYPE_Roads, ByRef original As parallel_Road,
                                         ByRef newdata As parallel_Road)

        Dim i As Integer
        Dim d As Double
        Dim layer As Integer
        Dim newpos As Integer
        Dim diff As Double

        newdata = original
        If newdata.depths IsNot Nothing Then ReDim Preserve newdata.depths(UBound(newdata.depths))

        For i = 1 To UBound(adjustDepths)
            layer = adjustDepths(i).thisLayerNumberMatches

            If layer <= UBound(newdata.depths) Then
                'alternative taken from subgrade depth
                d = depthToTop(newdata, layer)
                newpos = adjustDepths(i).previousLayerNumber + 1
                'original change
                If newpos <= UBound(Me.depths) Then
                    ' For example, stored depths of 10 at index 1 and 4 at newpos, with 2 above
                    ' the layer, give a layer value of 10 - 4 - 2 = 4.
                    diff = Me.depths(1) - Me.depths(newpos)
                    newdata.depths(layer) = diff - d
                End If
            End If
        Next i

    End Function

    Private Function depthToTop(ByRef newdata As parallel_Road, ByRef position As Integer) As Double
        'returns the depth from the top to the start of the specified layer

        Dim i As Integer
        Dim d As Double

        depthToTop = 0

        ' Any failing element access is skipped and the loop carries on, so the sum may cover
        ' fewer layers. A position of 1 or less returns 0.
        On Error Resume Next

        d = 0
        For i = 1 To position - 1
            d = d + newdata.depths(i)
        Next i
        depthToTop = d
    End Function
End Class
