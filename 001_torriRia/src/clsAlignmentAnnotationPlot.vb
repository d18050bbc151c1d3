''' <summary>
''' Holds one alignment annotation label (chainage, position, bearing, label type, level and plot
''' style) and serves both as a plot item and as an entry in the undelete grid. fillStyleWithItems
''' copies its values into plotStyle's plot variables, and returnXYetc hands position, chainage,
''' bearing and style back to the caller. writetoflex binds the label to a grid row, and
''' setvisibility, undelete, hasRow, rownum and getxy all read flexrow without a null check, so
''' writetoflex must run before any of them. tempRedraw asks the parent to redraw the label and
''' copies back its new position, while removefromDeletedList rebuilds its lookup key and drops it
''' from the deleted-labels store.
''' </summary>
Public Class clsAlignmentAnnotationPlot
    Implements IlabelsPlot
    Implements IlabelsUndelete
    Public chainage As Double
    Public x As Double
    Public y As Double
    Public labelType As String
    Public roadCLLevel As Double
    Public rangeID As Integer
    Public geomText As String
    Public bearing As Double
    Public plotStyle As clsPlotDrawAllItems
    Public parent As clsObjectALignments6
    Public entry As DATfrmAlignAnnoChainagesRange
    Public undeleteKey As clsDictionaryDraw
    Public alignDIctID As Integer
    Public alignGUID As String
    Public alignName As String
    Public flexrow As DataGridViewRow

    Public Sub New()
    End Sub
    Public Sub fillStyleWithItems() Implements IlabelsPlot.fillStyleWithItems
        ' Without a style there is nowhere to write, so the variables are left untouched.
        If plotStyle Is Nothing Then Exit Sub
        With plotStyle
            ' Clearing first means each fill starts from an empty variable set, so values from an
            ' earlier fill of the same style object do not carry over.
            .clearData()
            .addToPlotVarDouble("alCveStartCh1", chainage)
            .addToPlotVarDouble("alCveX2", x)
            .addToPlotVarDouble("alCveY3", y)
            .addToPlotVarString("alCveGeom5", geomText)
            .addToPlotVarString("alCveText4", labelType)
            .addToPlotVarString("plBlank", "")
            .addToPlotVarDouble("alCveCLELEV", roadCLLevel)
        End With

    End Sub
    Public Sub returnXYetc(ByRef xv As Double, ByRef Yv As Double, ByRef chainagev As Double, ByRef startBear As Double, ByRef dPlotStyle As clsPlotDrawAllItems) Implements IlabelsPlot.returnXYetc
        xv = x
        Yv = y
        startBear = bearing
        dPlotStyle = plotStyle
        chainagev = chainage
        dPlotStyle = plotStyle

    End Sub

    Public Sub computeDerivedValues() Implements IlabelsPlot.computeDerivedValues

    End Sub
    Public Sub writetoflex(ByVal row As DataGridViewRow) Implements IlabelsUndelete.writetoflex
        Dim flexString As String
        flexString = GETTEXT(-9999, "Alignment")
        row.Cells(0).Value = ""
        row.Cells(0).ReadOnly = True
        ' The row text is the prefix word, the alignment name as output by guidstuffCH, and the
        ' chainage trimmed to three decimals.
        row.Cells(1).Value = flexString & " " & myalign.guidstuffCH(alignName, GUIDSTuff.output) & " " & Trim(myUtility.fPbFormat(chainage, 10, 3))
        ' The row starts hidden, and setvisibility shows it later.
        row.Visible = False
        Me.flexrow = row


    End Sub

    Public Sub zoomto() Implements IlabelsUndelete.zoomto


    End Sub

    Public Sub setvisibility(ByVal flag As Boolean) Implements IlabelsUndelete.setvisibility
        flexrow.Visible = flag
    End Sub

    Public Function undelete(ByVal rownum As Integer) As Boolean Implements IlabelsUndelete.undelete
        ' Only reports whether this label owns the given row; nothing is restored here.
        If flexrow.Index = rownum Then
            Return True
        Else
            Return False
        End If

    End Function
    Public Sub tempRedraw(ByVal thecache As clsAutocadEntities, ByVal vp As clsARDViewport, ByVal update As Boolean) Implements IlabelsUndelete.tempRedraw
        ' need to retrieve both the chainage and the point of the redraw and the minidict id as well as the guid ID
        parent.onelabelsList.Clear()
        Dim dscale = parent.scaling.returnScale
        parent.drawOneItem(undeleteKey, entry, vp, dscale, False)
        ' If the redraw produced no label, x, y and bearing keep their previous values.
        If parent.onelabelsList.Count > 0 Then
            Dim one As clsObjectPlotVariables
            one = parent.onelabelsList(0)
            With Me
                .x = one.x1
                .y = one.y1
                .bearing = one.rotate
            End With

        End If
    End Sub
    Public Sub removefromDeletedList(ByVal thecache As clsAutocadEntities, ByVal vp As clsARDViewport) Implements IlabelsUndelete.removefromDeletedList
        Dim p As clsPlotDrawAllItems = plotStyle
        ' The key is rebuilt from the style, alignment ID, range, chainage and label type for this
        ' viewport, then reduced to the same key form that labelKey returns.
        Dim label As clsDictionaryDraw = parent.createLabelPlanObjectKey(p, alignDIctID, rangeID, chainage, labelType, vp)
        Dim searchkey As String = label.makeLookUpKeyNoitemUniqueID
        ' The check makes removal a no-op when the label is not in the deleted list.
        If zdat.labelsdelete.hasKey(searchkey) Then
            zdat.labelsdelete.removeKey(searchkey)
        End If
    End Sub
    Public Function hasRow(ByVal rownum As Integer) As Boolean Implements IlabelsUndelete.hasRow
        If flexrow.Index = rownum Then
            Return True
        Else
            Return False
        End If
    End Function
    Public ReadOnly Property rownum As Integer Implements IlabelsUndelete.rownum
        Get
            Return flexrow.Index
        End Get
    End Property
    Public ReadOnly Property labelKey As String Implements IlabelsUndelete.labelKey
        Get
            Return undeleteKey.makeLookUpKeyNoitemUniqueID
        End Get
    End Property

    Public Property rowColour As Color Implements IlabelsUndelete.rowColour
        Get
            ' With no bound row the getter reports White and the setter does nothing.
            If flexrow Is Nothing Then
                Return Color.White
            Else
                Return flexrow.DefaultCellStyle.BackColor
            End If
        End Get
        Set(value As Color)
            If flexrow Is Nothing Then Exit Property
            flexrow.DefaultCellStyle.BackColor = value
        End Set
    End Property


    Public Function getxy(ByVal rownum As Integer, ByRef pt As clsXYPoint) As Boolean Implements IlabelsUndelete.getxy
        If flexrow.Index = rownum Then
            ' A new point is built, and pt is assigned only on a row match, so on a miss the
            ' caller's pt is unchanged.
            Dim newPt As New clsXYPoint
            With Me
                newPt.x = .x
                newPt.y = .y
            End With
            pt = newPt
            Return True
        Else
            Return False
        End If
    End Function


End Class
