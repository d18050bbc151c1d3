' Draws a test ring of labels so a road plot style can be previewed in the drawing. The
' constructor fills the style combo, wires the buttons and shows the dialog modally. cmdPick fills
' the centre text. cmdDraw first calls checkOK, which stores the centre, radius and chosen style
' in the class fields that cmdDraw then reads. cmdDraw sends a circle carrying the style name to
' the drawing, then one label per 15 degree step, and finally asks the drawing to refresh.
Option Compare Text
Imports RoadsDrainsCommunicator
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput
Imports bcApp = Bricscad.ApplicationServices.Application
Public Class clsFRMRotateLabels
    Private form As frmRotateLabels
    Private x As Double
    Private y As Double
    Private radius As Double
    Private drawst As clsPlotDrawAllItems
    Public Sub New()

        form = New frmRotateLabels
        zdat.localPlotItems.addToCombo(form.cboStyle, "ROADS")

        addhandlers()
        ' ShowModalDialog blocks until the form closes, so the combo and handlers must be ready
        ' before this call.
        bcApp.ShowModalDialog(form)
    End Sub

    Public Sub addhandlers()
        AddHandler form.cmdDraw.Click, AddressOf cmdDraw
        AddHandler form.cmdPick.Click, AddressOf cmdPick
        AddHandler form.cmdCreate.Click, AddressOf create
    End Sub
    Public Sub create()

        Dim fr As New frmPlotItemEditList
        fr.plottingtype = "ROADS"
        fr.editplotlist = zdat.localPlotItems
        bcApp.ShowModalDialog(fr)
        ' Refilling the combo rebuilds its items, so the current style name is kept first and put
        ' back afterwards.
        Dim current As String = form.cboStyle.Text
        zdat.localPlotItems.addToCombo(form.cboStyle, "ROADS")
        form.cboStyle.Text = current


    End Sub
    Public Sub cmdDraw()

        If checkOK() = False Then Exit Sub

        Dim chainage As Double
        Dim offset As Double
        Dim level As Double
        Dim linkpts As Integer = 24
        Dim angleInc As Double = 2 * PI / linkpts
        Dim angle As Double = 0
        Dim xp As Double
        Dim yp As Double

        Dim mych As New List(Of clsMyObjectCollection)

        Dim plotCode As String = "REB"
        Dim plotset As New clsPlotSettings99

        Dim ents As clsAutocadEntities = zdat.dictionaryData.returnENtities("_MODEL_", "", False)
        Dim l As clsDictionaryDraw
        Dim roadChain As Double = 0

        Dim mypoly As New clsAutocadPolyLine
        Dim myobject As New clsMyObjectCollection
        myobject.updatePolyLines = True
        myobject.polylines.Add(mypoly)
        myobject.setOutXData = "XT|2345|" & drawst.internalID
        mych.Add(myobject)
        ' With 24 steps of 2π/24 (15 degrees), running 25 times takes the angle from 0 to 2π, so
        ' the last point lands on the first and the ring closes.
        For i As Integer = 1 To linkpts + 1
            myUtility.sPBBandD(x, y, angle, radius, xp, yp)
            mypoly.addNextPoint(xp, yp)
            angle += angleInc
        Next
        'add text 
        Dim mytext As New clsAutocadText
        With mytext
            .x = x
            .y = y
            .text = drawst.comboName
            .textLayer = "Magenta"
            .horizontalMode = TextHorizontalMode.TextCenter
            ' Text height scales with the radius and shrinks for longer names, e.g. radius 50 and
            ' a 10-character name give 1.5*50/10 = 7.5.
            .textSize = 1.5 * radius / Len(.text)
        End With
        myobject.text.Add(mytext)
        myobject.updateText = True


        'make a starter polygon line for each chainage as we want the chainage to be correct for creating the style correctly and
        'we do not want any polygon data - widths heights etc
        ents.drawSetOutObjects(mych)
        ' A new list keeps the circle and text, already drawn, out of the labels built below.
        mych = New List(Of clsMyObjectCollection)

        angle = 0
        For i As Integer = 1 To linkpts
            myUtility.sPBBandD(x, y, angle, radius, xp, yp)
            ' Label i gets chainage 10*i, offset i and level 234.45+i, so the first is 10, 1,
            ' 235.45 and the 24th is 240, 24, 258.45.
            chainage = i * 10
            offset = i
            ' Clearing each time stops variables from the previous label leaking into this one.
            drawst.clearData()

            drawst.addToPlotVarDouble("plChainage1", chainage)
            drawst.addToPlotVarDouble("plOffset2", offset)
            drawst.addToPlotVarDouble("plLevel3", 234.45 + offset)
            drawst.addToPlotVarDouble("plX4", xp)
            drawst.addToPlotVarDouble("plY5", yp)
            drawst.addToPlotVarString("plCode6", plotCode)
            drawst.addToPlotVarString("plBlank", "Blank")
            l = New clsDictionaryDraw(DictionaryDraw.roadCodePlot5)
            l.roadID7 = 9999999
            l.chainage15 = chainage
            l.labelStyleID12 = drawst.internalID
            ' The rotation PI/2-(angle+PI/2) reduces to -angle, so at angle π/12 the label is
            ' turned by -π/12.
            drawst.addLabel(mych, xp, yp, PI / 2 - (angle + PI / 2), 1, l, ents, plotset)
            angle += angleInc
        Next
        'create ents
        ents.drawWithDictionary(mych)

        Call clsACW.SetUpdateFlag()
        Call clsACW.updateDrawing()

    End Sub
    Public Sub cmdPick()
        Dim myP As Point3d
        ' The point is written as x,y so checkOK can split it on the comma.
        If getPoint("Pick centre point", myP) Then form.txtCoords.Text = Trim(myUtility.fPbFormat(myP.X, 15, 3)) & "," & Trim(myUtility.fPbFormat(myP.Y, 15, 3))
    End Sub

    Public Function checkOK() As Boolean
        Dim errorMessage As String
        If Trim(form.cboStyle.Text) = "" Then errorMessage = GETTEXT(-9999, "Pick a style") : okMessage(errorMessage) : Return False
        Dim coords() As String = Split(form.txtCoords.Text, ",")
        ' A text with no comma leaves coords with one entry, so coords(1) throws and the Catch
        ' shows the format message.
        Try
            x = myUVal(coords(0))
            y = myUVal(coords(1))
        Catch ex As Exception
            errorMessage = GETTEXT(-9999, "Coordinates are comma separated  x,y")
            okMessage(errorMessage)
            Return False
        End Try
        radius = myUVal(form.txtradius.Text)
        ' Any radius below 1 falls back to 50.
        If radius < 1 Then radius = 50

        drawst = zdat.localPlotItems.getstyle(form.cboStyle.Text)
        If drawst Is Nothing Then errorMessage = GETTEXT(-9999, "Unable to locate plot style") : okMessage(errorMessage) : Return False

        Return True
    End Function
    Public Function getPoint(prompt As String, ByRef foundPoint As Point3d) As Boolean
        Dim ed = bcApp.DocumentManager.MdiActiveDocument.Editor
        Dim myid As Point3d
        Using eui As EditorUserInteraction = ed.StartUserInteraction(clsACW.interactForm(form))
            Try
                myid = clsACW.GetPoint(prompt)
                clsACW.clearCommand()
                ' foundPoint changes only on success; any exception from the pick returns False
                ' and leaves it as it was.
                foundPoint = myid
                Return True
            Catch ex As Exception
                Return False
            End Try

        End Using
    End Function
End Class
