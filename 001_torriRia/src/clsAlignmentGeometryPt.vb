Option Compare Text
''' <summary>
''' A chainage at which an alignment is labelled: why it is there (source), the element starting
''' there (geomID) and the ones before (previous) and after (nextSeg), its plan point with the
''' alignment bearing (straightBear) and the square to it (squareBear), and the label style.
''' </summary>
Public Class clsAlignmentGeometryPt
    Public chainage As Double
    Public Property source As alignmentLabellingPts
    Public geomID As alignmentLabellingPts
    Public previous As alignmentLabellingPts
    Public nextSeg As alignmentLabellingPts
    Public geometrypoint As alignmentLabellingPts
    Public alignID As Integer
    Public x As Double
    Public y As Double
    Public radius As Double
    Public hand As Integer
    Public straightBear As Double
    Public squareBear As Double
    Public dStyle As clsAlignElementStyle__aa

    ''' <summary>
    ''' Sets geometrypoint from the elements either side: the start or end of the alignment, else
    ''' the pair (previous, geomID), so a tangent followed by an arc gives tangentArc. Spirals
    ''' in or out count alike.
    ''' </summary>
    Public Sub geometryPointAndLabel()
        If geomID = alignmentLabellingPts.startChainage Or geomID = alignmentLabellingPts.endChainage Then
            geometrypoint = geomID
            Exit Sub
        End If
        Dim before As Integer = kind(previous), after As Integer = kind(geomID)
        geometrypoint = alignmentLabellingPts.tangentTangent + before * 3 + after
    End Sub

    ' 0 tangent, 1 arc, 2 spiral: the order of the pair names in alignmentLabellingPts.
    Private Shared Function kind(ByVal id As alignmentLabellingPts) As Integer
        Select Case id
            Case alignmentLabellingPts.arc : Return 1
            Case alignmentLabellingPts.inspiral, alignmentLabellingPts.outspiral : Return 2
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' Draws the label in dStyle (nothing when there is no style): the tick line, circle and
    ''' symbol at the point, and the text txtdTextOffset out on the style's side, square to the
    ''' alignment.
    ''' </summary>
    Public Sub draw(ByVal coll As clsMyObjectCollection)
        If dStyle Is Nothing Then Exit Sub
        With dStyle
            Dim outBear As Double = squareBear
            If .cboPosition = "Left" Then outBear = squareBear + Math.PI
            Dim ex, ey As Double
            If .chkDrawLine = "1" Then
                myUtility.sPBBandD(x, y, outBear, .txtDLineLength, ex, ey)
                coll.lines.Add(New clsAutocadLine With {.x1 = x, .y1 = y, .x2 = ex, .y2 = ey, .lineLayer = dStyle.cboLineLayer})
            End If
            If .chkDrawCircle = "1" Then
                coll.arcs.Add(New clsAutocadArc With {.xc = x, .yc = y, .radius = dStyle.txtDCircleRadius, .startAngle = 0, .endAngle = 2 * Math.PI, .arcLayer = dStyle.cboCircleLayer})
            End If
            If .chkDrawSymbol = "1" AndAlso Trim(.cboSymbolName) <> "" Then
                coll.blocks.Add(New clsAutocadBlock With {.x = x, .y = y, .name = dStyle.cboSymbolName, .blockLayer = dStyle.cboSymbolLayer, .angle = Math.PI / 2 - straightBear})
            End If
            Dim txt As String = .txtSOverRideText
            If Trim(txt) = "" Then
                txt = .txtSPrefix & Trim(makeChString(chainage, zdat.myDefaults.txtSCHFAnnoP, zdat.myDefaults.txtSCHFAnnoS, zdat.myDefaults.txtSCHFAnnoSym,
                                                  Val(.cboNumDecimals), .chkRemoveTrailingZero, .chkRemoveTrailingDecimal)) & .txtsSuffix
            End If
            myUtility.sPBBandD(x, y, outBear, .txtdTextOffset, ex, ey)
            Dim t As New clsAutocadText
            t.x = ex
            t.y = ey
            t.text = txt
            t.textLayer = .cboTextLayer
            t.textStyle = .cboTextStyle
            t.textSize = .txtdTextSize
            t.textAngle = Math.PI / 2 - outBear
            coll.text.Add(t)
        End With
    End Sub
End Class
