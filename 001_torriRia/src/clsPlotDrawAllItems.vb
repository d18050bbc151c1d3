Option Compare Text
Imports System.Text
Imports RoadsDrainsCommunicator
Imports Teigha.Geometry

''' <summary>
''' A label style: the plot items (text 1, border 2, symbol 3, line 4, location 5) drawn in order
''' for one label, the values the texts print (plotVar, extras) and the style's file. Each item
''' keeps the position, rotation and scale the item before it left, so a symbol moves the texts
''' after it and a first line or symbol is what later texts are laid along.
''' </summary>
Public Class clsPlotDrawAllItems
    Public comboName As String = ""
    Public sourceType As String = ""
    Public isGlobal As Boolean
    Public Property internalID As Integer
    Public fileNameUsed As String = ""
    Public FORMeNTRIES As New List(Of IPlotItems)
    Public plotVar As New Dictionary(Of String, textDataToDraw)
    Public extras As New List(Of String)
    ''' <summary>Edits made to this label at another location (model space), by lookup key.</summary>
    Public otherLocationEdit As New Dictionary(Of String, clsDictionaryDraw)

#Region "file"
    ''' <summary>
    ''' The first line holds sourceType and internalID; each further line is one item's
    ''' makeARDString, whose first field (the FID) tells the item's class.
    ''' </summary>
    Public Sub readFromFile(ByVal fileName As String)
        FORMeNTRIES.Clear()
        fileNameUsed = fileName
        Dim lines() As String = System.IO.File.ReadAllLines(fileName)
        If lines.Length = 0 Then Exit Sub
        Dim head() As String = Split(lines(0), "|")
        sourceType = head(0)
        If head.Length > 1 Then internalID = Val(head(1))
        For i As Integer = 1 To lines.Length - 1
            Dim item As IPlotItems = newItem(Split(lines(i), "|")(0))
            If item Is Nothing Then Continue For
            item.breakString(lines(i))
            FORMeNTRIES.Add(item)
        Next
    End Sub

    Public Sub writeToFile()
        Dim lines As New List(Of String)
        lines.Add(sourceType & "|" & internalID)
        For Each item As IPlotItems In FORMeNTRIES
            lines.Add(item.makeARDString)
        Next
        System.IO.File.WriteAllLines(fileNameUsed, lines)
    End Sub

    ''' <summary>Returns the item class for an FID, or Nothing for an unknown one.</summary>
    Public Shared Function newItem(ByVal fid As String) As IPlotItems
        Select Case Trim(fid)
            Case "plot001" : Return New clsPlotDrawTextItem1
            Case "plotB002" : Return New clsPlotDrawBorder2
            Case "plotS003" : Return New clsPlotDrawBlock3
            Case "plotL004" : Return New clsPlotDrawLines4
            Case "plotP005" : Return New clsPlotDrawLocation5
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Gives every item a new unique ID (and the text lines new line IDs), as a copied style must
    ''' not share IDs with the one it came from.
    ''' </summary>
    Public Sub renumber()
        For Each item As IPlotItems In FORMeNTRIES
            item.uniqueID = zdat.editItemCounter.itemCounter
            If TypeOf item Is clsPlotDrawTextItem1 Then CType(item, clsPlotDrawTextItem1).reNumber()
        Next
    End Sub
#End Region

#Region "values"
    Public Sub clearData()
        plotVar.Clear()
        extras = New List(Of String)
    End Sub

    Public Sub addToPlotVarDouble(ByVal key As String, ByVal value As Double)
        plotVar(key) = New textDataToDraw With {.dataDub = value, .thetype = "D"}
    End Sub

    Public Sub addToPlotVarInteger(ByVal key As String, ByVal value As Integer)
        plotVar(key) = New textDataToDraw With {.dataInt = value, .thetype = "I"}
    End Sub

    Public Sub addToPlotVarString(ByVal key As String, ByVal value As String)
        plotVar(key) = New textDataToDraw With {.dataStr = value, .thetype = "S"}
    End Sub

    ''' <summary>Hands the values and extras to the text items, which print from their own copy.</summary>
    Public Sub passinvar()
        For Each item As IPlotItems In FORMeNTRIES
            If TypeOf item Is clsPlotDrawTextItem1 Then
                With CType(item, clsPlotDrawTextItem1)
                    .plotVar = plotVar
                    .extras = extras
                End With
            End If
        Next
    End Sub

    ''' <summary>The vertical curve values (vc...) are set; pass them to the texts.</summary>
    Public Sub setVCValues()
        passinvar()
    End Sub

    ''' <summary>The road (region) values (pl...) are set; pass them to the texts.</summary>
    Public Sub setRoadValues()
        passinvar()
    End Sub

    ''' <summary>The surface values are set; pass them to the texts.</summary>
    Public Sub setsurfacevalues()
        passinvar()
    End Sub
#End Region

#Region "queries"
    Public Function returnIDS() As List(Of Integer)
        returnIDS = New List(Of Integer)
        For Each item As IPlotItems In FORMeNTRIES
            returnIDS.Add(item.uniqueID)
        Next
    End Function

    ''' <summary>The IDs of the symbol items, which a label can be attached by.</summary>
    Public Function returnAttachBlockID() As List(Of Integer)
        returnAttachBlockID = New List(Of Integer)
        For Each item As IPlotItems In FORMeNTRIES
            If TypeOf item Is clsPlotDrawBlock3 Then returnAttachBlockID.Add(item.uniqueID)
        Next
    End Function

    Public Function returnFirstPolyLine() As clsPlotDrawLines4
        For Each item As IPlotItems In FORMeNTRIES
            If TypeOf item Is clsPlotDrawLines4 Then Return item
        Next
        Return Nothing
    End Function

    ''' <summary>The ID of the first line item, or -1 when the style has none.</summary>
    Public Function returnPolyLineID() As Integer
        Dim line As clsPlotDrawLines4 = returnFirstPolyLine()
        If line Is Nothing Then Return -1
        Return line.uniqueID
    End Function

    ''' <summary>The first line's points as deltas from its start (0,0 first), as an edit holds them.</summary>
    Public Function setToTheLine() As List(Of clsXYPoint)
        setToTheLine = New List(Of clsXYPoint)
        Dim line As clsPlotDrawLines4 = returnFirstPolyLine()
        If line Is Nothing Then Exit Function
        For Each pt As clsPlotTextLine0 In line.lineItems
            setToTheLine.Add(New clsXYPoint With {.x = pt.x1, .y = pt.y1})
        Next
    End Function

    Public Function findblocklayer() As String
        For Each item As IPlotItems In FORMeNTRIES
            If TypeOf item Is clsPlotDrawBlock3 Then Return CType(item, clsPlotDrawBlock3).cboSymbolLayer
        Next
        Return ""
    End Function

    ''' <summary>The height of the first text item.</summary>
    Public Function textSize() As Double
        For Each item As IPlotItems In FORMeNTRIES
            If TypeOf item Is clsPlotDrawTextItem1 Then Return CType(item, clsPlotDrawTextItem1).txtDHeight
        Next
        Return 0
    End Function

    ''' <summary>Each text item's text as it would print now.</summary>
    Public Function returnText() As List(Of String)
        returnText = New List(Of String)
        For Each item As IPlotItems In FORMeNTRIES
            If TypeOf item Is clsPlotDrawTextItem1 Then returnText.Add(CType(item, clsPlotDrawTextItem1).returnText())
        Next
    End Function

    Public Function hasslope() As Boolean
        For Each item As IPlotItems In FORMeNTRIES
            If TypeOf item Is clsPlotDrawTextItem1 AndAlso CType(item, clsPlotDrawTextItem1).isslope Then Return True
        Next
        Return False
    End Function

    ''' <summary>True when the item with this ID is the one marked as the label's insert point.</summary>
    Public Function movedEntityIsInsert(ByVal itemID As Integer) As Boolean
        For Each item As IPlotItems In FORMeNTRIES
            If item.uniqueID = itemID Then Return item.insertmarker = "1"
        Next
        Return False
    End Function

    ''' <summary>Adds each layer the items draw on, once, as old name = new name.</summary>
    Public Sub returnLayers(ByVal layers As List(Of clsMatchedStrings))
        For Each item As IPlotItems In FORMeNTRIES
            For Each lay As String In item.layer
                If Trim(lay) = "" Then Continue For
                If layers.Exists(Function(m) m.oldName = lay) Then Continue For
                layers.Add(New clsMatchedStrings(lay, lay))
            Next
        Next
    End Sub
#End Region

#Region "slope lines"
    ''' <summary>The line items are drawn from (x1,y1) to (x2,y2) as they are, unscaled.</summary>
    Public Sub setSlopeLine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        For Each item As IPlotItems In FORMeNTRIES
            If TypeOf item Is clsPlotDrawLines4 Then CType(item, clsPlotDrawLines4).setSlopeLine(New Point3d(x1, y1, 0), New Point3d(x2, y2, 0))
        Next
    End Sub

    Public Sub clearSlopeLine()
        For Each item As IPlotItems In FORMeNTRIES
            If TypeOf item Is clsPlotDrawLines4 Then CType(item, clsPlotDrawLines4).isSlopeLine = False
        Next
    End Sub
#End Region

#Region "built styles"
    ''' <summary>
    ''' Builds the style of a band figure: a crank line up from the band line crankDistance long on
    ''' lineLayer, then the figure (the first extra) turned along the band, textHeight high, its
    ''' foot textDistFromCrank past the crank and aboveBelowOffset off the line (the text item turns
    ''' its dx, dy with the figure: upright, dx runs up and dy to the left). A zero height
    ''' leaves out the text, a blank line layer the line. The items keep fixed IDs (line 1, figure
    ''' 2, addPlotSettingsRight's figure 3), which key what they draw, so each plot replaces the
    ''' figures of the last.
    ''' </summary>
    Public Sub addPlotSettings(ByVal textHeight As Double, ByVal aboveBelowOffset As Double, ByVal crankDistance As Double,
                               ByVal textDistFromCrank As Double, ByVal bandHeight As Double, ByVal textLayer As String,
                               ByVal textStyle As String, Optional ByVal lineLayer As String = "")
        FORMeNTRIES.Clear()
        If Trim(lineLayer) <> "" Then
            Dim line As New clsPlotDrawLines4 With {.uniqueID = 1}
            line.cboLineLayer = lineLayer
            line.lineItems.Add(New clsPlotTextLine0 With {.x1 = 0, .y1 = 0})
            line.lineItems.Add(New clsPlotTextLine0 With {.x1 = 0, .y1 = crankDistance})
            FORMeNTRIES.Add(line)
        End If
        If textHeight > 0 Then FORMeNTRIES.Add(bandText(2, textHeight, crankDistance + textDistFromCrank, aboveBelowOffset, 90, "Left1", textLayer, textStyle))
    End Sub

    ''' <summary>As addPlotSettings, a figure with no line, upright but on the right of the point and hung from its top, so the first figure stays inside the band's left edge.</summary>
    Public Sub addPlotSettingsRight(ByVal textHeight As Double, ByVal aboveBelowOffset As Double, ByVal crankDistance As Double,
                                    ByVal textDistFromCrank As Double, ByVal bandHeight As Double, ByVal textLayer As String,
                                    ByVal textStyle As String)
        FORMeNTRIES.Clear()
        If textHeight > 0 Then FORMeNTRIES.Add(bandText(3, textHeight, crankDistance + textDistFromCrank, -aboveBelowOffset, 90, "Left1", textLayer, textStyle, "Top1"))
    End Sub

    Private Function bandText(ByVal id As Integer, ByVal height As Double, ByVal dx As Double, ByVal dy As Double, ByVal angle As Double, ByVal horizontal As String,
                              ByVal layer As String, ByVal style As String, Optional ByVal vertical As String = "Bottom3") As clsPlotDrawTextItem1
        bandText = New clsPlotDrawTextItem1
        With bandText
            .uniqueID = id
            .txtDHeight = height
            .txtDXPosition = dx
            .txtDYposition = dy
            .cboANgle = CStr(angle)
            .cboHorizontal = horizontal
            .cboVertical = vertical
            .cboTextLayer = layer
            .cboTextStyle = style
            .lineItems.Add(New clsPlotTextItem0 With {.itemName = "T"})
        End With
    End Function
#End Region

#Region "drawing"
    ''' <summary>
    ''' Draws the label at x,y turned by rotate and scaled, one collection per item keyed
    ''' savePrefix|listNumber|key|itemID, added to plotting. itemNo -1 draws every item; another
    ''' value draws only that item, at the point of moved (the entity the user moved) when newPosition
    ''' is False.
    ''' </summary>
    Public Sub plot(ByVal savePrefix As String, ByVal plotting As List(Of clsMyObjectCollection), ByVal editDraw As Boolean,
                    ByVal listNumber As String, ByVal x As Double, ByVal y As Double, ByVal newPosition As Boolean,
                    ByVal rotate As Double, ByVal key As String, ByVal scale As Double,
                    Optional ByVal itemNo As Integer = -1, Optional ByVal moved As clsAutocadEntityReturn = Nothing,
                    Optional ByVal cache As clsAutocadEntities = Nothing, Optional ByVal deleteddraw As Boolean = False,
                    Optional ByVal moresettings As clsPlotSettings99 = Nothing, Optional ByVal layerprefix As String = "")
        If Not newPosition AndAlso moved IsNot Nothing Then
            x = moved.x
            y = moved.y
        End If
        drawItems(plotting, x, y, rotate, scale, editDraw, deleteddraw, moresettings, layerprefix, itemNo,
                  Function(id) savePrefix & "|" & listNumber & "|" & key & "|" & id, Nothing)
    End Sub

    ''' <summary>
    ''' Draws the label for the labelling objects: each item's collection carries labelKey and is
    ''' keyed by labelKey.makeLookUpKey(itemID).
    ''' </summary>
    Public Sub addLabel(ByVal plotting As List(Of clsMyObjectCollection), ByVal x As Double, ByVal y As Double, ByVal rotate As Double,
                        ByVal scale As Double, ByVal labelKey As clsDictionaryDraw, ByVal cache As clsAutocadEntities,
                        ByVal moresettings As clsPlotSettings99)
        drawItems(plotting, x, y, rotate, scale, False, False, moresettings, "", -1, Function(id) labelKey.makeLookUpKey(id), labelKey)
    End Sub

    Private Sub drawItems(ByVal plotting As List(Of clsMyObjectCollection), ByVal x As Double, ByVal y As Double, ByVal rotate As Double,
                          ByVal scale As Double, ByVal editDraw As Boolean, ByVal deleteddraw As Boolean, ByVal moresettings As clsPlotSettings99,
                          ByVal layerprefix As String, ByVal itemNo As Integer, ByVal keyOf As Func(Of Integer, String), ByVal labelKey As clsDictionaryDraw)
        If moresettings Is Nothing Then moresettings = New clsPlotSettings99
        If layerprefix Is Nothing Then layerprefix = ""
        passinvar()
        Dim total As New clsMaxMinXY
        Dim firstLine As clsAutocadPolyLine = Nothing
        Dim firstsymbol As clsAutocadBlock = Nothing
        Dim extracount As Integer = -1
        For Each item As IPlotItems In FORMeNTRIES
            If TypeOf item Is clsPlotDrawLines4 Then CType(item, clsPlotDrawLines4).storeTotalExtents(total)
            If TypeOf item Is clsPlotDrawBorder2 Then CType(item, clsPlotDrawBorder2).storeTotalExtents(total)
        Next
        For Each item As IPlotItems In FORMeNTRIES
            Dim coll As New clsMyObjectCollection
            item.draw(coll, Nothing, Me, x, y, rotate, scale, editDraw, firstLine, firstsymbol, extracount, deleteddraw, moresettings, layerprefix)
            If firstLine Is Nothing AndAlso TypeOf item Is clsPlotDrawLines4 AndAlso coll.polylines.Count > 0 Then firstLine = coll.polylines(0)
            If firstsymbol Is Nothing AndAlso TypeOf item Is clsPlotDrawBlock3 AndAlso coll.blocks.Count > 0 Then firstsymbol = coll.blocks(0)
            item.extents(total)
            If itemNo <> -1 AndAlso item.uniqueID <> itemNo Then Continue For
            coll.setOutXData = keyOf(item.uniqueID)
            coll.dictionaryData = labelKey
            coll.labelStyleLindeID = internalID
            coll.isDeleted = deleteddraw
            plotting.Add(coll)
        Next
    End Sub
#End Region

End Class
