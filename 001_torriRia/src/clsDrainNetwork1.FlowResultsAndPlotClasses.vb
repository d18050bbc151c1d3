' Part of a drainage network class plus helper classes for profile labelling and for named pipe
' plot groups along a road. writeoutPipecalcs builds a text table from catchment flows keyed by
' upstream pit and return period, then shows it in a dialog. clsPipeForRoadProfile fills a label
' holder with named pipe, pit and surface values. clsPipeForPlotting2 owns the groups
' (clsPipeForPlotting1), each holding pipe references (clsPipeForPlotting0), and saves them to one
' file per road as tagged lines. On reading, a group line must come before the header and pipe
' lines that fill that group.
Option Compare Text

Imports System.Collections.Generic
Imports Bricscad.ApplicationServices
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Public Class clsDrainNetwork1 : Implements IGenericDraw


#Region "Class to keep list of pipes attached to a node"
    ''' <summary>
    ''' Holds the pipes that meet at one pit, so a walk through the network can take each of them
    ''' once.
    ''' </summary>
    Private Class keeplist
        Public pitno As Integer
        Public pipesWithNode As List(Of clsDrainPipes)
        Public Sub New()
            pipesWithNode = New List(Of clsDrainPipes)
        End Sub


        ''' <summary>
        ''' Gives back the first pipe not yet flagged usedInNetwork and flags it, so later calls
        ''' move on to the next pipe; returns Nothing once every pipe in the list is flagged. When
        ''' the pipe's ds1Pit is not the requested pit, pitSwap is called on it first.
        ''' </summary>
        Public Function returnPipe(ByVal pitNo As Integer) As clsDrainPipes
            For Each lpipe In pipesWithNode
                If lpipe.usedInNetwork = False Then
                    lpipe.usedInNetwork = True
                    'ignore datastructure upstream v downstream
                    If lpipe.ds1Pit.globalPitID <> pitNo Then
                        lpipe.pitSwap()
                    End If
                    Return lpipe
                End If
            Next
            Return Nothing
        End Function
    End Class
#End Region

    Public Delegate Sub networkModifiedEventHandler(ByVal GUID As String)


    ''' <summary>
    ''' Builds a 12-column table, with one heading row and then one row per pipe whose upstream pit
    ''' has a catchment flow stored for this return period. Pipes with no stored flow are left out
    ''' rather than shown as blank rows.
    ''' </summary>
    Public Sub writeoutPipecalcs(ByVal returnperiod As String)

        Dim myListArray As New List(Of clsTextList)
        Dim aListHeading As New clsTextList
        myListArray.Add(aListHeading)
        aListHeading.append(gettext(-9999, "Node"))
        aListHeading.append(gettext(-9999, "Area"))
        aListHeading.append(gettext(-9999, "Equiv Area"))
        aListHeading.append(gettext(-9999, "Sum Area"))
        aListHeading.append(gettext(-9999, "Sum Equiv"))
        aListHeading.append(gettext(-9999, "C"))
        aListHeading.append(gettext(-9999, "Tc"))
        aListHeading.append(gettext(-9999, "RF"))
        aListHeading.append(gettext(-9999, "Flow"))
        aListHeading.append(gettext(-9999, "Spec Flow"))
        aListHeading.append(gettext(-9999, "Sum Spec"))
        aListHeading.append(gettext(-9999, "Total"))

        ' Rows are keyed on us2Pit, the upstream pit, so a pipe's row shows the flows gathered at
        ' its upper end.
        For Each pipeItem In pipes
            Dim pits = pipeItem.us2Pit
            ' For pit 12 and return period "100" the key is "12-100", matching the keys
            ' catchmentFlows is expected to hold.
            Dim aVeryNewCatchment = createCatchmentPitKey(pits.globalPitID, returnperiod)
            If catchmentFlows.ContainsKey(aVeryNewCatchment) Then
                Dim aflow As clsDrainRational1 = catchmentFlows.Item(aVeryNewCatchment)
                Dim aListItem As New clsTextList
                myListArray.Add(aListItem)
                ' The node number is padded to 8 characters, and the numeric columns below to 12,
                ' so the dialog's columns line up.
                aListItem.append(Format((pits.globalPitID.ToString.PadLeft(8)), ""))
                ' Area, equivalent area, their sums and the three flow totals print blank when
                ' within 0.0001 of zero, whereas C, Tc, RF and Flow are always printed, even when
                ' they are 0.00.
                If Not iszero(aflow.totalOfUSPitsForPipe.Area) Then aListItem.append(Format((aflow.totalOfUSPitsForPipe.Area), "#####0.0000").PadLeft(12)) Else aListItem.append("")
                If Not iszero(aflow.totalOfUSPitsForPipe.equivArea) Then aListItem.append(Format(aflow.totalOfUSPitsForPipe.equivArea, "#####0.0000").PadLeft(12)) Else aListItem.append("")
                If Not iszero(aflow.totalOfUSPitsForPipe.totalArea) Then aListItem.append(Format((aflow.totalOfUSPitsForPipe.totalArea), "#####0.0000").PadLeft(12)) Else aListItem.append("")
                If Not iszero(aflow.totalOfUSPitsForPipe.totalEquivArea) Then aListItem.append(Format(aflow.totalOfUSPitsForPipe.totalEquivArea, "#####0.0000").PadLeft(12)) Else aListItem.append("")
                aListItem.append(Format(aflow.totalOfUSPitsForPipe.C, "#####0.00").PadLeft(12))
                aListItem.append(Format(aflow.totalOfUSPitsForPipe.tcFinal99, "#####0.00").PadLeft(12))
                aListItem.append(Format(aflow.totalOfUSPitsForPipe.RF, "#####0.00").PadLeft(12))
                aListItem.append(Format(aflow.totalOfUSPitsForPipe.flow1_Q, "#####0.00").PadLeft(12))
                If Not iszero(aflow.totalOfUSPitsForPipe.flow3_SpecifiedForPipe) Then aListItem.append(Format(aflow.totalOfUSPitsForPipe.flow3_SpecifiedForPipe, "#####0.00").PadLeft(12)) Else aListItem.append("")
                If Not iszero(aflow.totalOfUSPitsForPipe.flow9_SumAtPitForPipes) Then aListItem.append(Format(aflow.totalOfUSPitsForPipe.flow9_SumAtPitForPipes, "#####0.00").PadLeft(12)) Else aListItem.append("")
                If Not iszero(aflow.totalOfUSPitsForPipe.flow99_Total) Then aListItem.append(Format(aflow.totalOfUSPitsForPipe.flow99_Total, "#####0.00").PadLeft(12)) Else aListItem.append("")

            End If
        Next
        'now show results
        Dim resultsForm As New frmshowResults
        ' The window title joins the translated caption, the network name and the return period
        ' with single spaces.
        Dim aframeText As String = gettext(-9999, "Pipe Flow Results")
        aframeText = aframeText & " " & txtsNetworkName.text & " " & returnperiod
        resultsForm.Text = aframeText
        resultsForm.data = myListArray
        ' The dialog is modeless, so the user can keep working in the drawing while the results
        ' stay open.
        Bricscad.ApplicationServices.Application.ShowModelessDialog(resultsForm)
    End Sub

    ''' <summary>
    ''' Treats any value whose magnitude is below 0.0001 as zero: 0.00005 gives True, while -0.0002
    ''' and 0.0001 give False.
    ''' </summary>
    Public Function iszero(ByVal val As Double) As Boolean
        If Math.Abs(val) < 0.0001 Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Joins the pit number and return period with a hyphen; pit 7 and "10" give "7-10".
    ''' </summary>
    Public Function createCatchmentPitKey(ByVal pitNo As Integer, ByVal returnPeriod As String) As String
        Return pitNo.ToString & "-" & returnPeriod
    End Function

    Public Sub draw(ByVal eyeShWR As clsEyeShotWrapper, ByVal fromChainage As Double, ByVal toChainage As Double, ByVal selectedPipeNo As Integer) Implements IGenericDraw.draw

    End Sub

    Public Sub maxminProfile(ByVal fromchainage As Double, ByVal tochainage As Double, ByVal maxMin As clsMaxMinXY) Implements IGenericDraw.maxminProfile

    End Sub

    ''' <summary>
    ''' Builds bigTrans on first use, falling back to a clsTranslate1 built on the data folder when
    ''' setUpTranslation returns Nothing. An empty lookup sends the request to moduleGetTxt.GETTEXT,
    ''' otherwise gettextTRANS answers from bigTrans. Callers here pass -9999 with the default text.
    ''' </summary>
    Public Function gettext(ByVal number As Integer, ByVal deftext As String) As String
        If bigTrans Is Nothing Then
            bigTrans = setUpTranslation("torriria.clsdrainnetwork2,")
            If bigTrans Is Nothing Then
                bigTrans = New clsTranslate1(zdat.filePaths.datafolder)
            End If
        End If
        If bigTrans.lookup.Count = 0 Then
            Return moduleGetTxt.GETTEXT(number, deftext)
        Else
            Return gettextTRANS(number, deftext, bigTrans)
        End If
    End Function
End Class

''' <summary>
''' Ties one pipe of a network to a road, with chainage, offset and clipping state kept separately
''' for its downstream and upstream ends.
''' </summary>
Public Class clsPipeForRoadProfile

    Public pipeID As Integer
    Public networkID As Integer
    Public roadname As String
    Public thepipe As clsDrainPipes
    Public thenetwork As clsDrainNetwork1

    Public dschain As Double
    Public dsOffset As Double
    Public dsClipped As Boolean
    Public dsplotChain As Double

    Public uschain As Double
    Public usOffset As Double
    Public usClipped As Boolean
    Public usPlotChain As Double

    ''' <summary>
    ''' Clears the holder, then stores every label value under a fixed variable name, so a label
    ''' template can refer to any of them by name.
    ''' </summary>
    Public Sub setUpLabels(ByVal labelsHolder As clsPlotDrawAllItems, ByVal existSUrfNo As Integer, ByVal designSurfNo As Integer)
        Dim coveralong As Double
        Dim depthatpit As Double


        labelsHolder.clearData()
        labelsHolder.addToPlotVarString("plDiam1", thepipe.pipeSize)
        labelsHolder.addToPlotVarString("plClass2", thepipe.pipeFamily)
        labelsHolder.addToPlotVarDouble("plLength", thepipe.ch.length)
        labelsHolder.addToPlotVarDouble("plFlow3", thepipe.flows.flow)
        ' Only metric drawings get the extra flow value times 1000; a flow of 0.25 gives 250.
        If zdat.myDefaults.isMetric Then labelsHolder.addToPlotVarDouble("plFlow3L", thepipe.flows.flow * 1000)
        labelsHolder.addToPlotVarString("plBlank", "")
        Dim pipeSlope As Double
        pipeSlope = thepipe.getMathSlope
        ' The 1-in-N slope is the reciprocal of the fall per unit length, so a slope of 0.02 gives
        ' 50 and, on the next line, 2 percent. A flat pipe stores 0 instead of dividing by zero.
        If pipeSlope <> 0 Then labelsHolder.addToPlotVarDouble("plSlope1In5", 1 / pipeSlope) Else labelsHolder.addToPlotVarDouble("plSlope1In5", 0)
        labelsHolder.addToPlotVarDouble("plSlope4", pipeSlope * 100)
        labelsHolder.addToPlotVarDouble("plUSInvt9", thepipe.us2PipeLevels.InvertLevel)
        labelsHolder.addToPlotVarDouble("plDSInvt10", thepipe.ds1PipeLevels.InvertLevel)
        labelsHolder.addToPlotVarDouble("plUSObvt11", thepipe.us2PipeLevels.ObvertLevel)
        labelsHolder.addToPlotVarDouble("plDSObvt12", thepipe.ds1PipeLevels.ObvertLevel)
        labelsHolder.addToPlotVarString("plExtra", "")
        ' computecover returns both cover along the pipe and depth at the pit through its last two
        ' arguments; only the cover is used as a label.
        thepipe.computecover(thepipe.ds1PipeLevels.TopLevel, thepipe.us2PipeLevels.TopLevel, coveralong, depthatpit)
        labelsHolder.addToPlotVarDouble("plCover13", coveralong)
        labelsHolder.addToPlotVarDouble("plVelocity6", thepipe.flows.velocity)
        Dim pipecount As Integer = thepipe.numberOfPipes
        labelsHolder.addToPlotVarInteger("plNumber7", pipecount)
        labelsHolder.addToPlotVarString("plLabel8", thepipe.pipeNameLABEL)

        Dim usDESIGNsurface As Double
        Dim dsDESIGNsurface As Double
        Dim usexistingsurface As Double
        Dim dsexistingsurface As Double
        ' A surface height that cannot be read becomes -1.0E+30. The depth labels below then come
        ' out as huge negative numbers rather than stopping the whole label set.
        Try
            usDESIGNsurface = zdat.mysurface.getHeight(designSurfNo, thepipe.us2Pit.x, thepipe.us2Pit.y)
        Catch ex As Exception
            usDESIGNsurface = -1.0E+30
        End Try
        Try
            dsDESIGNsurface = zdat.mysurface.getHeight(designSurfNo, thepipe.ds1Pit.x, thepipe.ds1Pit.y)
        Catch ex As Exception
            dsDESIGNsurface = -1.0E+30
        End Try
        Try
            usexistingsurface = zdat.mysurface.getHeight(existSUrfNo, thepipe.us2Pit.x, thepipe.us2Pit.y)
        Catch ex As Exception
            usexistingsurface = -1.0E+30
        End Try
        Try
            dsexistingsurface = zdat.mysurface.getHeight(existSUrfNo, thepipe.ds1Pit.x, thepipe.ds1Pit.y)
        Catch ex As Exception
            dsexistingsurface = -1.0E+30
        End Try
        labelsHolder.addToPlotVarDouble("plDesDepthToObvt22US", usDESIGNsurface - thepipe.us2PipeLevels.TopLevel) 'depth to design surface
        labelsHolder.addToPlotVarDouble("plDesDepthToObvt23US", usDESIGNsurface - thepipe.us2PipeLevels.ObvertLevel) 'depth to design surface
        labelsHolder.addToPlotVarDouble("plDesDepthToInvt24US", usDESIGNsurface - thepipe.us2PipeLevels.InvertLevel) 'depth to design surface
        labelsHolder.addToPlotVarDouble("plDesDepthToObvt25US", usDESIGNsurface - thepipe.us2PipeLevels.BottomLevel) 'depth to design surface
        labelsHolder.addToPlotVarDouble("pExDepthToObvt26US", usexistingsurface - thepipe.us2PipeLevels.TopLevel) 'depth to existing surface
        labelsHolder.addToPlotVarDouble("plExDepthToObvt27US", usexistingsurface - thepipe.us2PipeLevels.ObvertLevel) 'depth to existing surface
        labelsHolder.addToPlotVarDouble("plExDepthToInvtUS", usexistingsurface - thepipe.us2PipeLevels.InvertLevel) 'depth to existing surface
        labelsHolder.addToPlotVarDouble("plExDepthToObvtUS", usexistingsurface - thepipe.us2PipeLevels.BottomLevel) 'depth to existing surface
        labelsHolder.addToPlotVarDouble("plDesDepthToObvt22DS", dsDESIGNsurface - thepipe.ds1PipeLevels.TopLevel) 'depth to design surface
        labelsHolder.addToPlotVarDouble("plDesDepthToObvt23DS", dsDESIGNsurface - thepipe.ds1PipeLevels.ObvertLevel) 'depth to design surface
        labelsHolder.addToPlotVarDouble("plDesDepthToInvt24DS", dsDESIGNsurface - thepipe.ds1PipeLevels.InvertLevel) 'depth to design surface
        labelsHolder.addToPlotVarDouble("plDesDepthToObvt25DS", dsDESIGNsurface - thepipe.ds1PipeLevels.BottomLevel) 'depth to design surface
        labelsHolder.addToPlotVarDouble("pExDepthToObvt26DS", dsexistingsurface - thepipe.ds1PipeLevels.TopLevel) 'depth to existing surface
        labelsHolder.addToPlotVarDouble("plExDepthToObvt27DS", dsexistingsurface - thepipe.ds1PipeLevels.ObvertLevel) 'depth to existing surface
        labelsHolder.addToPlotVarDouble("plExDepthToInvtDS", dsexistingsurface - thepipe.ds1PipeLevels.InvertLevel) 'depth to existing surface
        labelsHolder.addToPlotVarDouble("plExDepthToObvtDS", dsexistingsurface - thepipe.ds1PipeLevels.BottomLevel) 'depth to existing surface
        ' Pit labels measure from the rim elevation, so they do not depend on either surface
        ' lookup.
        labelsHolder.addToPlotVarDouble("plPitDepthToInvertDS30", thepipe.ds1Pit.rimElevation - thepipe.ds1PipeLevels.InvertLevel)
        labelsHolder.addToPlotVarDouble("plPitDepthToObvertDS31", thepipe.ds1Pit.rimElevation - thepipe.ds1PipeLevels.ObvertLevel)
        labelsHolder.addToPlotVarDouble("plPitHeightDS32", thepipe.ds1Pit.rimElevation - thepipe.ds1Pit.sumpeLEVATION)
        labelsHolder.addToPlotVarDouble("plPitDepthToInvertUS33", thepipe.us2Pit.rimElevation - thepipe.us2PipeLevels.InvertLevel)
        labelsHolder.addToPlotVarDouble("plPitDepthToObvertUS34", thepipe.us2Pit.rimElevation - thepipe.us2PipeLevels.ObvertLevel)
        labelsHolder.addToPlotVarDouble("plPitHeightUS35", thepipe.us2Pit.rimElevation - thepipe.us2Pit.sumpeLEVATION)

    End Sub

End Class
''' <summary>
''' References one pipe by pipe and network ID; networkName is neither written nor read by these
''' methods.
''' </summary>
Public Class clsPipeForPlotting0

    Public pipeID As Integer
    Public networkID As Integer
    Public networkName As String
    Public Function makestring() As String
        Dim retnstr As New System.Text.StringBuilder
        retnstr.Append(8)
        retnstr.Append("/*\")
        appendItem(retnstr, pipeID)
        appendItem(retnstr, networkID)
        Return retnstr.ToString
    End Function

    ''' <summary>
    ''' Reads the first two "|" separated fields with Val, so a non-numeric field becomes 0; the
    ''' text must hold at least two fields.
    ''' </summary>
    Public Sub breakString(ByVal data As String)

        Dim bits() As String = Split(data, "|", , vbTextCompare)
        pipeID = Val(bits(0))
        networkID = Val(bits(1))

    End Sub

End Class

''' <summary>
''' A named group of pipes to plot, together with the form settings saved alongside it.
''' </summary>
Public Class clsPipeForPlotting1

    Public list As New List(Of clsPipeForPlotting0)
    Public listName As String
    Public parent As clsPipeForPlotting2


    Public txtDWindowSize As clsDataStorage
    Public chkAutoZoom As clsDataStorage
    Public txtmaxoffset As clsDataStorage
    Public cboPipeHighlightLayer As clsDataStorage
    Public cboOffsetLayer As clsDataStorage
    Public txtpipewidth As clsDataStorage
    Public txtoffsetwidth As clsDataStorage

    ''' <summary>
    ''' The order in which the constructor adds items here sets the field order for makeStringHeader
    ''' and breakStringHeader, so new settings must be added at the end to keep older files
    ''' readable.
    ''' </summary>
    Public formvar As New List(Of clsDataStorage)
    ''' <summary>
    ''' Removes only the first entry matching both IDs; it does nothing when no entry matches.
    ''' </summary>
    Public Sub delete(ByVal pipenum As Integer, ByVal netnum As Integer)
        Dim tobedeleted As clsPipeForPlotting0 = Nothing
        For Each pipeitem In list
            If pipeitem.pipeID = pipenum And pipeitem.networkID = netnum Then
                tobedeleted = pipeitem
                Exit For
            End If
        Next
        If tobedeleted IsNot Nothing Then list.Remove(tobedeleted)
    End Sub

    ''' <summary>
    ''' Skips a pipe whose pipe and network IDs are already in the list, so each pair is held at
    ''' most once.
    ''' </summary>
    Public Sub addnewpipe(ByVal newpipe As clsPipeForPlotting0)
        For Each pipeitem In list
            If pipeitem.pipeID = newpipe.pipeID And pipeitem.networkID = newpipe.networkID Then
                Exit Sub
            End If
        Next
        list.Add(newpipe)
    End Sub

    ''' <summary>
    ''' Replaces this list with new objects copying only the two IDs of each old pipe, so later
    ''' changes to either list do not affect the other.
    ''' </summary>
    Public Sub cloneList(ByVal oldClass As clsPipeForPlotting1)

        list.Clear()
        For Each oldpipe In oldClass.list
            Dim newpipe As New clsPipeForPlotting0
            newpipe.networkID = oldpipe.networkID
            newpipe.pipeID = oldpipe.pipeID
            list.Add(newpipe)
        Next
    End Sub

    Public Sub New()
        txtDWindowSize = New clsDataStorage("txtDWindowSize", "", controltype.textbox)
        formvar.Add(txtDWindowSize)
        chkAutoZoom = New clsDataStorage("chkAutoZoom", "", controltype.check)
        formvar.Add(chkAutoZoom)
        txtmaxoffset = New clsDataStorage("txtmaxoffset", "", controltype.textbox)
        formvar.Add(txtmaxoffset)
        cboPipeHighlightLayer = New clsDataStorage("cboPipeHighlightLayer", "", controltype.combo, comboSpecial.layers3)
        formvar.Add(cboPipeHighlightLayer)
        cboOffsetLayer = New clsDataStorage("cboOffsetLayer", "", controltype.combo, comboSpecial.layers3)
        formvar.Add(cboOffsetLayer)
        txtpipewidth = New clsDataStorage("txtpipewidth", "", controltype.textbox)
        formvar.Add(txtpipewidth)
        txtoffsetwidth = New clsDataStorage("txtoffsetwidth", "", controltype.textbox)
        formvar.Add(txtoffsetwidth)

        ' Auto zoom starts ticked. The window size, maximum offset and line widths get defaults
        ' that depend on whether the drawing is metric.
        chkAutoZoom.text = "1"
        If zdat.myDefaults.isMetric Then
            txtDWindowSize.setTextAndCompute("20", 20.0#)
            txtmaxoffset.setTextAndCompute("25", 25.0#)
            txtpipewidth.setTextAndCompute("0.3", 0.3)
            txtoffsetwidth.setTextAndCompute("0.1", 0.1)
        Else
            txtDWindowSize.setTextAndCompute("50", 20)
            txtmaxoffset.setTextAndCompute("65", 25)
            txtpipewidth.setTextAndCompute("1.0", 0.3)
            txtoffsetwidth.setTextAndCompute("0.3", 0.1)
        End If

    End Sub
    ''' <summary>
    ''' Adds tag 10 to start the group, then the tag 9 name and header line, then one tag 8 line per
    ''' pipe. readData relies on this order to rebuild the group.
    ''' </summary>
    Public Function makestring(ByVal output As List(Of String))
        output.Add(CStr(10))
        output.Add(namestring() & "\#@" & makeStringHeader())
        For Each pipe In list
            output.Add(pipe.makestring)
        Next

    End Function
    ''' <summary>
    ''' Fills settings by position: extra fields are ignored and settings past the last field keep
    ''' their current values. Each text is recomputed after it is set.
    ''' </summary>
    Public Sub breakStringHeader(ByVal data As String)

        Dim bits() As String = Split(data, "|")
        For j As Integer = 0 To formvar.Count - 1
            If j <= UBound(bits) Then
                formvar(j).text = bits(j)
                formvar(j).computeValue(0)
            End If
        Next
    End Sub
    Public Function makeStringHeader() As String
        Dim retnstr As New System.Text.StringBuilder
        For Each formitem In formvar
            appendItem(retnstr, formitem.text)
        Next
        Return retnstr.ToString
    End Function

    Public Function namestring() As String
        Return CStr(9) & "/*\" & listName
    End Function

    ''' <summary>
    ''' Draws each listed pipe found in the old drainage pipe dictionary as a 0.5-wide line on the
    ''' highlight layer. Pipes are looked up by pipeID alone, and pipes not in the dictionary are
    ''' skipped.
    ''' </summary>
    Public Sub draw()
        Dim toDraw As New clsMyObjectCollection
        toDraw.updatePolyLines = True
        Dim offsetLine As clsAutocadPolyLine
        Dim companionLine As clsAutocadPolyLine

        ' findAlignment gives the road number; the offset lines are drawn only when it is greater
        ' than 0.
        Dim roadNo As Integer = myalign.findAlignment(parent.roadName)

        For Each pipex In list
            If zdat.oldDrainage.oldPipe.pipeDict.ContainsKey(pipex.pipeID) Then
                companionLine = New clsAutocadPolyLine
                companionLine.polyLineLayer = cboPipeHighlightLayer.text
                companionLine.width = 0.5
                Dim pipeRef As clsOldPipe0 = zdat.oldDrainage.oldPipe.pipeDict.Item(pipex.pipeID)
                companionLine.addNextPoint(pipeRef.dsPit.x, pipeRef.dsPit.y)
                companionLine.addNextPoint(pipeRef.usPit.x, pipeRef.usPit.y)
                toDraw.polylines.Add(companionLine)
                If roadNo > 0 Then
                    Dim offsetPipe As clsOldPipe0 = zdat.oldDrainage.oldPipe.pipeDict.Item(pipex.pipeID)
                    ' When projecting either pit fails, the error is swallowed and the pipe keeps
                    ' its highlight line, plus any offset line already added.
                    Try
                        Dim chainage As Double
                        Dim offset As Double
                        Dim elementHint As Double
                        ' stationOffset finds the chainage of the pit on the road, and
                        ' pointLocation at offset 0 returns the centreline point at that chainage.
                        ' The 0.2-wide line joins that point to the pit.
                        myalign.stationOffset(roadNo, offsetPipe.dsPit.x, offsetPipe.dsPit.y, chainage, offset, elementHint)

                        Dim newx As Double
                        Dim newy As Double

                        myalign.pointLocation(roadNo, chainage, 0, newx, newy, elementHint)
                        offsetLine = New clsAutocadPolyLine
                        offsetLine.polyLineLayer = cboOffsetLayer.text
                        offsetLine.width = 0.2
                        offsetLine.addNextPoint(newx, newy)
                        offsetLine.addNextPoint(offsetPipe.dsPit.x, offsetPipe.dsPit.y)
                        toDraw.polylines.Add(offsetLine)

                        offsetLine = New clsAutocadPolyLine
                        offsetLine.polyLineLayer = cboOffsetLayer.text
                        offsetLine.width = 0.2
                        myalign.stationOffset(roadNo, offsetPipe.usPit.x, offsetPipe.usPit.y, chainage, offset, elementHint)
                        myalign.pointLocation(roadNo, chainage, 0, newx, newy, elementHint)
                        offsetLine.addNextPoint(newx, newy)
                        offsetLine.addNextPoint(offsetPipe.usPit.x, offsetPipe.usPit.y)
                        toDraw.polylines.Add(offsetLine)


                    Catch ex As Exception

                    End Try

                End If
            End If
        Next

        ' All lines go to the cache under the key "R*P*" before the drawing is flagged and
        ' refreshed.
        zdat.myCache.addEntities("R*P*", False, Teigha.DatabaseServices.LineWeight.LineWeight000, toDraw)
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

    End Sub

    ''' <summary>
    ''' Passes a collection with no polylines under the same "R*P*" key that draw uses, then
    ''' refreshes the drawing.
    ''' </summary>
    Public Sub clearLines()
        Dim toDraw As New clsMyObjectCollection
        toDraw.updatePolyLines = True
        zdat.myCache.addEntities("R*P*", False, Teigha.DatabaseServices.LineWeight.LineWeight000, toDraw)
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
    End Sub

End Class

''' <summary>
''' Holds every plot group for one road and reads and writes them as a single file.
''' </summary>
Public Class clsPipeForPlotting2


    Public plotgroups As New List(Of clsPipeForPlotting1)
    Public roadName As String

    ''' <summary>
    ''' Compares trimmed, upper-cased names, so " Main " finds "MAIN"; returns the first match or
    ''' Nothing.
    ''' </summary>
    Public Function findItem(ByVal newname As String) As clsPipeForPlotting1
        newname = Trim(UCase(newname))
        For Each groupString In plotgroups
            If Trim(UCase(groupString.listName)) = newname Then
                Return groupString
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes the road name line first, then each group in list order, replacing the whole file
    ''' each time.
    ''' </summary>
    Public Sub saveData()
        Dim Output As New List(Of String)
        Output.Add(addroadName)
        For Each onegroup In plotgroups
            onegroup.makestring(Output)
        Next

        IO.File.WriteAllLines(fileName, Output.ToArray)
    End Sub
    ''' <summary>
    ''' Tag 11 marks the road name line that readData looks for.
    ''' </summary>
    Public Function addroadName() As String
        Return CStr(11) & "/*\" & roadName
    End Function
    Public Sub readData()
        Dim alldata() As String
        plotgroups.Clear()
        Dim currentgroup As clsPipeForPlotting1
        Dim newPipe As clsPipeForPlotting0
        If PBFileExists(fileName) = False Then Exit Sub
        alldata = IO.File.ReadAllLines(fileName)
        For Each item In alldata

            Dim bits() As String = Split(item, "/*\")
            ' Tag 11 sets the road name, and tag 10 starts a new group that the following 9 and 8
            ' lines fill.
            Select Case CInt(Val(bits(0)))
                Case 11
                    roadName = bits(1)
                ' A pipe line met before any tag 10 line has no current group to join.
                Case 8
                    newPipe = New clsPipeForPlotting0
                    newPipe.breakString(bits(1))
                    currentgroup.list.Add(newPipe)
                Case 9
                    bits = Split(bits(1), "\#@")
                    ' A name line lacking "\#@" keeps its name but loses its settings, because the
                    ' error is caught after listName is set.
                    Try
                        currentgroup.listName = bits(0)
                        currentgroup.breakStringHeader(bits(1))
                    Catch ex As Exception
                    End Try
                Case 10
                    currentgroup = New clsPipeForPlotting1
                    currentgroup.parent = Me
                    plotgroups.Add(currentgroup)

            End Select

        Next
    End Sub

    ''' <summary>
    ''' Builds the path for this road's file under "roads" in the data folder, creating both folders
    ''' on every call, so it depends on roadName being set.
    ''' </summary>
    Public Function fileName() As String
        Dim newname As String = pbFixed(zdat.filePaths.datafolder) & "roads\"
        My.Computer.FileSystem.CreateDirectory(newname)
        newname = pbFixed(newname & roadName)
        My.Computer.FileSystem.CreateDirectory(newname)
        newname = newname & "ProfilePipes.Pipes"
        Return newname
    End Function
    ''' <summary>
    ''' Lists the group names in stored order, so a combo box index matches the plotgroups index.
    ''' </summary>
    Public Sub fillcombo(ByVal cbo As System.Windows.Forms.ComboBox)
        cbo.Items.Clear()
        For Each item In plotgroups
            cbo.Items.Add(item.listName)
        Next
    End Sub

    ''' <summary>
    ''' Uses the same trimmed, case-blind comparison as findItem, so the two always agree on whether
    ''' a name is taken.
    ''' </summary>
    Public Function nameexists(ByVal testname As String) As Boolean
        testname = Trim(UCase(testname))
        For Each idx In plotgroups
            If Trim(UCase(idx.listName)) = testname Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Sub New()

    End Sub

End Class
