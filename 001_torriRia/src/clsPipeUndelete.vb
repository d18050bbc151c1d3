' Wraps one pipe or structure label in the label-undelete list behind the IlabelsUndelete
' interface, tying a hidden DataGridView row to the data needed to redraw the label or drop it
' from the deleted-labels store. writetoflex must run first: it fills and hides the row and keeps
' it in flexrow, which rownum, setvisibility, undelete, getxy and hasRow then read. tempRedraw
' draws a preview through the parent plotter and records the insertion point that getxy hands
' back. removefromDeletedList rebuilds the label's lookup key and removes it from
' zdat.labelsdelete.
Imports System.Windows.Forms
Imports RoadsDrainsCommunicator
Public Class clsPipeUndelete
    Implements IlabelsUndelete

    ''' <summary>
    ''' Grid row bound by writetoflex; rownum, setvisibility and the row-matching functions
    ''' dereference it, so they rely on writetoflex having run, and only rowColour checks it for
    ''' Nothing.
    ''' </summary>
    Public flexrow As DataGridViewRow
    Public undeletekey As clsDictionaryDraw
    ''' <summary>
    ''' Insertion point from the most recent tempRedraw; getxy returns these values.
    ''' </summary>
    Public insertX As Double
    Public insertY As Double
    Public parent As clsPipePlanPlot1

    Public lineID As Integer
    Public pipeToPlot As Integer
    Public pitToPlot As Integer
    Public plotType As pipePlanPlot

    Public labelStyle As String
    Public Property rowColour As System.Drawing.Color Implements IlabelsUndelete.rowColour
        Get
            ' Before a row is bound, white is reported and setting a colour does nothing.
            If flexrow Is Nothing Then
                rowColour = System.Drawing.Color.White
                Exit Property

            End If
            rowColour = flexrow.DefaultCellStyle.BackColor
        End Get
        Set(value As System.Drawing.Color)
            If flexrow Is Nothing Then Exit Property
            flexrow.DefaultCellStyle.BackColor = value
        End Set
    End Property

    Public ReadOnly Property rownum As Integer Implements IlabelsUndelete.rownum
        Get
            rownum = flexrow.Index
        End Get
    End Property

    Public ReadOnly Property labelKey As String Implements IlabelsUndelete.labelKey
        Get
            labelKey = undeletekey.makeLookUpKeyNoitemUniqueID()
        End Get
    End Property

    Public Sub writetoflex(row As DataGridViewRow) Implements IlabelsUndelete.writetoflex

        Dim customerror As String

        Dim mindex As Integer = -9999
        customerror = GETTEXT(mindex, "Pipes")

        ' Column 0 is blanked and locked; column 1 gets the description, e.g. plotType plotDSPipe2
        ' with pipeToPlot 12 gives "DS Pipe 12". A plotType outside the five cases leaves it
        ' empty.
        row.Cells(0).Value = ""
        row.Cells(0).ReadOnly = True
        Dim str As String = ""
        Select Case plotType

            Case Is = pipePlanPlot.plotUSPipe1
                str = "US Pipe " & CStr(pipeToPlot)
            Case Is = pipePlanPlot.plotDSPipe2
                str = "DS Pipe " & CStr(pipeToPlot)
            Case Is = pipePlanPlot.plotMiddlePipe3
                str = "Mid Pipe " & CStr(pipeToPlot)
            Case Is = pipePlanPlot.plotUSPit4
                str = "US Structure " & CStr(pitToPlot)
            Case Is = pipePlanPlot.plotsDSPit5
                str = "DS Structure " & CStr(pitToPlot)
        End Select

        row.Cells(1).Value = str
        ' Rows start hidden; setvisibility shows them later.
        row.Visible = False
        flexrow = row

    End Sub

    Public Sub zoomto() Implements IlabelsUndelete.zoomto
    End Sub

    Public Sub setvisibility(flag As Boolean) Implements IlabelsUndelete.setvisibility
        flexrow.Visible = flag

    End Sub

    Public Sub tempRedraw( _
        thecache As clsAutocadEntities, _
        vp As clsARDViewport, _
        update As Boolean _
     ) Implements IlabelsUndelete.tempRedraw
        Dim svp As New List(Of clsARDViewport)
        ' drawOnePipe takes a list of viewports, so the given viewport, or a new default one when
        ' none is given, is wrapped in a one-item list.
        If vp Is Nothing Then
            svp.Add(New clsARDViewport)
        Else
            svp.Add(vp)
        End If
        Dim newX As Double
        Dim newY As Double
        parent.drawOnePipe(pipeToPlot, svp, lineID, pitToPlot, plotType, labelStyle, thecache, newX, newY)
        ' The position drawOnePipe leaves in newX and newY is kept so getxy can report where the
        ' label went.
        insertX = newX
        insertY = newY
    End Sub

    Public Sub removefromDeletedList(
        thecache As clsAutocadEntities, vp As clsARDViewport _
    ) Implements IlabelsUndelete.removefromDeletedList

        ' labelStyle holds the style id as text; Val then CInt turn it into the integer id used
        ' for the style lookup.
        Dim labelStyleItem As clsPlotDrawAllItems = zdat.localPlotItems.styleByIDFUN(CInt(Val(labelStyle)))
        Dim undeleteobj As clsDictionaryDraw = Nothing
        Dim oldPipeD As clsOldPipe0 = Nothing
        Dim oldPitD As clsOldPit0 = Nothing
        Dim networkNo As Integer

        ' plotType 1 to 3 is looked up as a pipe and 4 to 5 as a structure to get the network
        ' number for the key; if the item no longer exists nothing is removed, and other plotType
        ' values leave networkNo at 0.
        If plotType >= 1 And plotType <= 3 Then
            If zdat.oldDrainage.oldPipe.pipeDict.ContainsKey(pipeToPlot) Then
                oldPipeD = zdat.oldDrainage.oldPipe.pipeDict(pipeToPlot)
            End If
            If oldPipeD Is Nothing Then Exit Sub
            networkNo = oldPipeD.networkNo
        End If

        If plotType >= 4 And plotType <= 5 Then
            zdat.oldDrainage.oldPit.findPitByNumber(pitToPlot, oldPitD)
            If oldPitD Is Nothing Then Exit Sub
            networkNo = oldPitD.networkNo
        End If

        Dim styleObj As clsPlotDrawAllItems = Nothing
        styleObj = zdat.localPlotItems.styleByIDFUN(CInt(Val(labelStyle)))
        ' Without a matching style no key is built and the deleted list is left as is.
        If styleObj Is Nothing Then Exit Sub
        undeleteobj = parent.createLabelPlanObjectKey(labelStyleItem, _
        parent.itemIDIOBJ, lineID, pipeToPlot, pitToPlot, _
         networkNo, _
        plotType, vp)

        ' Removal happens only when the key is present, so calling this for a label that was never
        ' deleted does nothing.
        Dim undeleteKey As String = undeleteobj.makeLookUpKeyNoitemUniqueID()
        If zdat.labelsdelete.hasKey(undeleteKey) Then
            zdat.labelsdelete.removeKey(undeleteKey)
        End If

    End Sub

    Public Function undelete(rownum As Integer) As Boolean Implements IlabelsUndelete.undelete
        ' Returns True only when this object owns the given grid row; otherwise the function's
        ' default of False comes back.
        If flexrow.Index = rownum Then
            undelete = True
        Else
        End If
    End Function

    Public Function getxy(rownum As Integer, ByRef pt As clsXYPoint) As Boolean Implements IlabelsUndelete.getxy
        ' pt is left unchanged when the row belongs to another label.
        If Not flexrow.Index = rownum Then
            Return False
        End If
        Dim pp As New clsXYPoint
        pp.x = insertX
        pp.y = insertY
        pt = pp
        Return True
    End Function
    Public Function hasRow(rownum As Integer) As Boolean Implements IlabelsUndelete.hasRow
        If flexrow.Index = rownum Then
            hasRow = True
        Else
        End If
    End Function

End Class
