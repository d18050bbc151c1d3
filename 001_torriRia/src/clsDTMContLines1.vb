' Keeps an editable list of extra contour lines that can be moved, zoomed to, edited in a grid and
' drawn. Drawn lines carry the key "CONTXLINE|ANY|" plus lineNumber, so the numbering set by
' writeToFlex (from 0) or readFromFlex (from 1) decides which cached drawing objects a later
' redraw replaces. drawExtraContourLines draws the current list and deletes cached objects whose
' keys it no longer produces, while removeXtraContourLines deletes them all.
Option Compare Text

Imports Teigha.DatabaseServices

<Serializable()>
Public Class clsDTMContLines1
    Public contByLine As New List(Of clsDTMContLines0)

    Sub New()
    End Sub

    Public Sub move(ByVal delx As Double, ByVal dely As Double)
        Dim i As clsDTMContLines0
        For Each i In Me.contByLine
            i.x1 += delx
            i.x2 += delx
            i.y1 += dely
            i.y2 += dely
        Next
    End Sub

    ''' <summary>
    ''' Zooms to the segment's extent padded by 5 units; an index past the end returns silently.
    ''' </summary>
    Public Sub zoomTo(ByVal rownum As Integer)
        If rownum > Me.contByLine.Count - 1 Then
            Exit Sub
        End If
        Dim Min(2) As Double
        Dim Max(2) As Double
        Dim oneCont As New clsDTMContLines0
        oneCont = Me.contByLine.Item(rownum)
        Min(0) = Math.Min(oneCont.x1, oneCont.x2) - 5
        Min(1) = Math.Min(oneCont.y1, oneCont.y2) - 5
        Max(0) = Math.Max(oneCont.x1, oneCont.x2) + 5
        Max(1) = Math.Max(oneCont.y1, oneCont.y2) + 5
        Call clsACW.ZoomWindow(Min, Max)
    End Sub

    Public Sub deleteItem(ByVal rowNum As Integer)
        If rowNum > Me.contByLine.Count - 1 Then
            Exit Sub
        End If
        Me.contByLine.RemoveAt(rowNum)
    End Sub

    Public Sub writeToFlex(ByVal flex As DataGridView)
        Call clearFlex(flex, False)
        Dim oneContour As clsDTMContLines0
        Dim rowNum As Integer = 0
        For Each oneContour In Me.contByLine
            ' The same spare-row rule as the boundary grid: a row is added whenever fewer than
            ' rowNum + 2 rows exist.
            If (rowNum + 2) > flex.Rows.Count Then
                flex.Rows.Add()
            End If
            flex.Rows(rowNum).Cells(0).Value = oneContour.makeFormString
            flex.Rows(rowNum).Cells(1).Value = oneContour.setting
            ' Renumbers lines from 0 in grid order.
            oneContour.lineNumber = rowNum
            rowNum = rowNum + 1
        Next
    End Sub

    Public Sub readFromFlex(ByVal flex As DataGridView)
        Me.contByLine = New List(Of clsDTMContLines0)
        Dim row As DataGridViewRow
        For Each row In flex.Rows
            If Trim(row.Cells(0).Value) <> "" Then
                Dim newContour As New clsDTMContLines0
                newContour.breakFormString(row.Cells(0).Value)
                newContour.setting = row.Cells(1).Value
                Me.contByLine.Add(newContour)
                ' Numbers lines from 1, since Count is read after the Add.
                newContour.lineNumber = Me.contByLine.Count
            End If
        Next
    End Sub


    Public Sub addLineFromXML(ByVal oneLine As String)
        ' This local shadows the field of the same name; the Add below goes to the field through
        ' Me.
        Dim contByLine As New torriRia.clsDTMContLines0
        Call contByLine.breakString(oneLine)
        Me.contByLine.Add(contByLine)
    End Sub

    Public Sub add(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        Dim aContline As New clsDTMContLines0
        aContline.x1 = x1
        aContline.y1 = y1
        aContline.x2 = x2
        aContline.y2 = y2
        aContline.setting = "Major"
        Me.contByLine.Add(aContline)
    End Sub
    ''' <summary>
    ''' Ensures the layer exists (colour 0,165,41, Continuous, LineWeight009), then gives each line
    ''' its own object collection keyed by its lineNumber.
    ''' </summary>
    Public Sub drawExtraContourLines(ByVal layer As String)
        Dim alignLine As clsAutocadLine
        Dim objectData As clsMyObjectCollection
        Dim ignoreObjectModify As New clsIgnoreObjectModify
        Dim keyStr As String = "CONTXLINE|ANY"
        Dim layerColour As myColourRec
        Dim layerLineType As String
        Dim layerLineThickness As LineWeight
        layerLineThickness = LineWeight.LineWeight009
        layerColour.red = 0
        layerColour.green = 165
        layerColour.blue = 41
        layerLineType = "Continuous"
        Call zdat.myLayers.createLayer(layer, layerColour, layerLineType, layerLineThickness, True)
        Dim allOtherObjects As New List(Of clsMyObjectCollection)
        Dim matchingObjects As New Dictionary(Of System.String, clsAutocadARDApplication)
        matchingObjects = zdat.myCache.matchKeyListAlignAnnotate(keyStr)
        Dim i As clsDTMContLines0

        For Each i In Me.contByLine
            objectData = New clsMyObjectCollection
            objectData.setOutXData = keyStr & "|" & CStr(i.lineNumber)
            objectData.updateLines = True
            'Lines -----------------
            alignLine = New clsAutocadLine
            alignLine.x1 = i.x1
            alignLine.y1 = i.y1
            alignLine.x2 = i.x2
            alignLine.y2 = i.y2
            alignLine.lineLayer = layer
            objectData.lines.Add(alignLine)
            allOtherObjects.Add(objectData)
            If matchingObjects.ContainsKey(objectData.setOutXData) = True Then
                Call matchingObjects.Remove(objectData.setOutXData)
            End If
        Next

        ' Drawing comes before deleting the leftover matches; lines with the same lineNumber share
        ' a key.
        Call zdat.myCache.drawSetOutObjects(allOtherObjects)
        Call zdat.myCache.deleteKey(matchingObjects)
        ignoreObjectModify.resetIgnoreSetting()
    End Sub
    ''' <summary>
    ''' Deletes every cached object that matches the contour key. Exceptions are swallowed, and
    ''' resetIgnoreSetting runs on both paths, twice after an error.
    ''' </summary>
    Public Sub removeXtraContourLines()
        Dim keyStr As String
        Dim ignoreObjectModify As New clsIgnoreObjectModify
        Try
            keyStr = "CONTXLINE|ANY"
            Dim matchingObjects As New Dictionary(Of System.String, clsAutocadARDApplication)
            matchingObjects = zdat.myCache.matchKeyListAlignAnnotate(keyStr)
            Call zdat.myCache.deleteKey(matchingObjects)
        Catch ex As Exception
            ignoreObjectModify.resetIgnoreSetting()
        End Try
        ignoreObjectModify.resetIgnoreSetting()
    End Sub

End Class
