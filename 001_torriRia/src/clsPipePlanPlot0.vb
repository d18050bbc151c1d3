' Stores the settings for a plan-view label on an old drainage network, can write them out as one
' string and read them back, and gives a plotter the values, anchor point and angle for that
' label. The settings string carries the network, pipe and pit selections, the two style names and
' a line ID, in a fixed order that both directions must share. plotType picks what is labelled:
' one of the pipe positions, or the pipe's upstream or downstream pit. When undeleting is True the
' pit cases use pitToPlot; otherwise they use the matching end pit of pipeToPlot.
Option Compare Text


Public Class clsPipePlanPlot0
    Implements IlabelsPlot
    Public networkType As String
    Public pipes As String
    Public pits11 As String
    Public dsstyle As String
    Public usstyle As String
    Public pits21 As String
    Public pits31 As String
    Public pits0 As String
    Public pitOutlet As String
    Public plotType As pipePlanPlot
    Public pipeToPlot As clsOldPipe0
    Public undeleting As Boolean
    Public pitToPlot As clsOldPit0
    Public LineID As Integer
    Public plotStyleClass As clsPlotDrawAllItems

    ''' <summary>
    ''' Writes the text fields and LineID in the order that breakString reads them back as indexes 0
    ''' to 9. plotType, the pipe and pit references, undeleting and plotStyleClass are not written,
    ''' so a caller must set them again after breakString.
    ''' </summary>
    Public Function makeARDString() As String

        Dim tStr As New System.Text.StringBuilder
        appendItem(tStr, networkType)
        appendItem(tStr, pipes)
        appendItem(tStr, pits11)

        appendItem(tStr, dsstyle)
        appendItem(tStr, usstyle)
        appendItem(tStr, pits21)
        appendItem(tStr, pits31)
        appendItem(tStr, pits0)
        appendItem(tStr, pitOutlet)
        appendItem(tStr, LineID)
        Return tStr.ToString
    End Function

    Public Sub breakString(data As String)

        Dim bits() As String
        ' If the string has fewer than ten fields, reading the first missing index throws and the
        ' empty Catch absorbs it. That field and all later ones keep their previous values.
        bits = Split(data, "|")

        Try
            networkType = bits(0)
            pipes = bits(1)
            pits11 = bits(2)
            ' Only the two style names are trimmed; the other text fields keep any surrounding
            ' spaces.
            dsstyle = Trim(bits(3))
            usstyle = Trim(bits(4))
            pits21 = bits(5)
            pits31 = bits(6)
            pits0 = bits(7)
            pitOutlet = bits(8)
            ' Val reads only the leading number, so "12abc" gives 12 and text with no leading
            ' number gives 0; the Double is then rounded into the Integer.
            LineID = Val(bits(9))
        Catch ex As Exception

        End Try

    End Sub

    Public Sub fillStyleWithItems() Implements IlabelsPlot.fillStyleWithItems

        Dim tPit As oldV7Node

        ' Only the upstream pipe and the two pit cases fill the style; other plot types leave
        ' plotStyleClass unchanged.
        Select Case plotType
            Case pipePlanPlot.plotUSPipe1
                pipeToPlot.addvaluesforLabelling(plotStyleClass)

            Case pipePlanPlot.plotUSPit4
                If undeleting Then
                    Dim tnet As oldDrainNetwork0
                    ' The pit's node is looked up in its network by ID; if no network matches,
                    ' nothing is added to the style.
                    tnet = zdat.oldDrainage.oldNets.findnetworkFromID(pitToPlot.networkNo)
                    If tnet IsNot Nothing Then
                        ' When undeleting, the pit's internalNumber is the node index; otherwise
                        ' the pipe's usPitNo or dsPitNo is used.
                        tPit = tnet.nodes(pitToPlot.internalNumber)
                        pitToPlot.addvaluesforLabelling(plotStyleClass, tPit)
                    End If
                Else
                    Dim tnet As oldDrainNetwork0
                    tnet = zdat.oldDrainage.oldNets.findnetworkFromID(pipeToPlot.networkNo)
                    If tnet IsNot Nothing Then
                        tPit = tnet.nodes(pipeToPlot.usPitNo)
                        pipeToPlot.usPit.addvaluesforLabelling(plotStyleClass, tPit)
                    End If
                End If

            Case pipePlanPlot.plotsDSPit5
                If undeleting Then
                    Dim tnet As oldDrainNetwork0
                    tnet = zdat.oldDrainage.oldNets.findnetworkFromID(pitToPlot.networkNo)
                    If tnet IsNot Nothing Then
                        tPit = tnet.nodes(pitToPlot.internalNumber)
                        pitToPlot.addvaluesforLabelling(plotStyleClass, tPit)
                    End If
                Else
                    Dim tnet As oldDrainNetwork0
                    tnet = zdat.oldDrainage.oldNets.findnetworkFromID(pipeToPlot.networkNo)
                    If tnet IsNot Nothing Then
                        tPit = tnet.nodes(pipeToPlot.dsPitNo)
                        pipeToPlot.dsPit.addvaluesforLabelling(plotStyleClass, tPit)
                    End If
                End If
        End Select
    End Sub

    Public Sub returnXYetc(ByRef xv As Double, ByRef Yv As Double, ByRef chainagev As Double, ByRef startBear As Double, ByRef dPlotStyle As clsPlotDrawAllItems) Implements IlabelsPlot.returnXYetc

        Select Case plotType
            Case pipePlanPlot.plotUSPipe1
                Call USplottingData(xv, Yv, startBear)

            Case pipePlanPlot.plotDSPipe2
                Call DSplottingData(xv, Yv, startBear)

            Case pipePlanPlot.plotMiddlePipe3
                Call plottingData(xv, Yv, startBear)

            Case pipePlanPlot.plotUSPit4
                If undeleting Then
                    xv = pitToPlot.x
                    Yv = pitToPlot.y
                    ' Pit labels are placed at the pit's own coordinates with no rotation.
                    startBear = 0
                Else
                    Dim tPit As clsOldPit0 = pipeToPlot.usPit
                    xv = tPit.x
                    Yv = tPit.y
                    startBear = 0
                End If

            Case pipePlanPlot.plotsDSPit5
                If undeleting Then
                    xv = pitToPlot.x
                    Yv = pitToPlot.y
                    startBear = 0
                Else
                    Dim tPit As clsOldPit0 = pipeToPlot.dsPit
                    xv = tPit.x
                    Yv = tPit.y
                    startBear = 0
                End If
        End Select
        ' This is set for every plotType, including cases with no matching branch.
        dPlotStyle = plotStyleClass

    End Sub



    Public Sub computeDerivedValues() Implements IlabelsPlot.computeDerivedValues

    End Sub

    ''' <summary>
    ''' Despite the local names, upv holds the downstream pit and dpv the upstream pit. All three
    ''' pipe routines compute the same angle: pi/2 minus fGetBearRad of the downstream point to the
    ''' upstream point. This one anchors at the midpoint, so pits at (0,0) and (10,4) give (5,2).
    ''' </summary>
    Sub plottingData(ByRef x As Double, ByRef y As Double, ByRef bearing As Double)

        Dim upv As clsOldPit0 = pipeToPlot.dsPit
        Dim dpv As clsOldPit0 = pipeToPlot.usPit
        Dim upY, upx, downX, downY As Double

        upx = upv.x
        upY = upv.y

        downX = dpv.x
        downY = dpv.y

        bearing = Math.PI / 2 - myUtility.fGetBearRad(upx, upY, downX, downY)

        x = (upx + downX) * 0.5
        y = (upY + downY) * 0.5
        Dim us, uaa As Double

    End Sub

    ''' <summary>
    ''' Same angle as plottingData, but anchored at the upstream pit, whose coordinates are held in
    ''' downX and downY.
    ''' </summary>
    Sub USplottingData(ByRef x As Double, ByRef y As Double, ByRef bearing As Double)

        Dim upv As clsOldPit0 = pipeToPlot.dsPit
        Dim dpv As clsOldPit0 = pipeToPlot.usPit
        Dim upY, upx, downX, downY As Double

        upx = upv.x
        upY = upv.y

        downX = dpv.x
        downY = dpv.y

        bearing = Math.PI / 2 - myUtility.fGetBearRad(upx, upY, downX, downY)

        x = downX
        y = downY

    End Sub
    ''' <summary>
    ''' Same angle as plottingData, but anchored at the downstream pit, whose coordinates are held
    ''' in upx and upY.
    ''' </summary>
    Sub DSplottingData(ByRef x As Double, ByRef y As Double, ByRef bearing As Double)

        Dim upv As clsOldPit0 = pipeToPlot.dsPit
        Dim dpv As clsOldPit0 = pipeToPlot.usPit
        Dim upY, upx, downX, downY As Double

        upx = upv.x
        upY = upv.y

        downX = dpv.x
        downY = dpv.y

        bearing = Math.PI / 2 - myUtility.fGetBearRad(upx, upY, downX, downY)

        x = upx
        y = upY
        Dim us, uaa As Double

    End Sub


End Class
