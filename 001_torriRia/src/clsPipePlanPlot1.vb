Option Compare Text
''' <summary>
''' The plan labels of the old drainage pipes and structures; each label is drawn through a
''' clsPipePlanPlot0 and keyed by line, pipe, structure, network and label type.
''' </summary>
Public Class clsPipePlanPlot1
    Public Property itemIDIOBJ As Integer

    Public Function createLabelPlanObjectKey(plotstyle As clsPlotDrawAllItems, itemID As Integer, lineID As Integer, pipeNo As Integer,
                                             pitNo As Integer, networkNo As Integer, plotType As pipePlanPlot, vp As clsARDViewport) As clsDictionaryDraw
        Dim dict As New clsDictionaryDraw(DictionaryDraw.planLabels16)
        dict._planObjectType4.text = CStr(objectPlanLabels.objPipes7)
        dict._ObjectPlanListID8.text = CStr(itemID)
        If plotstyle IsNot Nothing Then dict.labelStyleID12 = plotstyle.internalID
        clsACW.addvpentries(vp, dict)
        dict._networkID5.text = CStr(networkNo)
        dict._pipeNumber19.text = CStr(pipeNo)
        dict._structureNumber20.text = CStr(pitNo)
        dict._drawingElement9.text = CStr(CInt(plotType))
        dict._randomLabelItemNumber21.text = CStr(lineID)
        Return dict
    End Function

    ''' <summary>
    ''' Draws one pipe label (types 1 to 3) or structure label (4 and 5) into thecache in each
    ''' viewport, and gives back its insertion point. A missing style, pipe or structure draws
    ''' nothing.
    ''' </summary>
    Public Sub drawOnePipe(pipeNo As Integer, vps As List(Of clsARDViewport), lineID As Integer, pitNo As Integer, plotType As pipePlanPlot,
                           labelStyle As String, thecache As clsAutocadEntities, ByRef newX As Double, ByRef newY As Double)
        Dim item As New clsPipePlanPlot0 With {.plotType = plotType, .LineID = lineID, .undeleting = True}
        item.plotStyleClass = zdat.localPlotItems.styleByIDFUN(CInt(Val(labelStyle)))
        If item.plotStyleClass Is Nothing Then Exit Sub
        Dim networkNo As Integer
        If plotType >= pipePlanPlot.plotUSPit4 Then
            zdat.oldDrainage.oldPit.findPitByNumber(pitNo, item.pitToPlot)
            If item.pitToPlot Is Nothing Then Exit Sub
            networkNo = item.pitToPlot.networkNo
        Else
            If Not zdat.oldDrainage.oldPipe.pipeDict.TryGetValue(pipeNo, item.pipeToPlot) Then Exit Sub
            networkNo = item.pipeToPlot.networkNo
        End If
        Dim chainage, bearing As Double
        Dim style As clsPlotDrawAllItems = Nothing
        item.returnXYetc(newX, newY, chainage, bearing, style)

        Dim sf As New clsScaffoldforObjects
        sf.initialise(vps)
        sf.thecache = thecache
        Dim scale As Double = New clsLabelsCanoScale().returnScale()
        For Each vp In sf.vp
            sf.SINv = Math.Sin(vp.TwistAngle)
            sf.COSv = Math.Cos(vp.TwistAngle)
            Dim key = createLabelPlanObjectKey(item.plotStyleClass, itemIDIOBJ, lineID, pipeNo, pitNo, networkNo, plotType, vp)
            sf.draw(item, vp, scale, False, New clsPlotSettings99, Nothing, key, False)
        Next
        thecache.drawWithDictionary(sf.plotting)
    End Sub
End Class
