' Holds the data objects behind a profile view: a two-column style table row and a viewport record
' that are written to strings and read back by splitting on "|", plus three nested classes for
' vertical-curve plot points. The style row keeps its fields in tablevar, so writing and reading
' both follow that list's order. clsVCPtPlot2 gathers clsVCPtPlot1 groupings, each with a start
' and an end clsVCPtPlot0, and the dump methods turn a grouping into text lines.
Option Compare Text
Imports System.Text

Public Class clsObjProfileAStyleTable201
    Implements IFlexWriter

    Public ID As clsDataStorage = New clsDataStorage("Column0", "", controltype.flexText)
    Public plotStyle As clsDataStorage = New clsDataStorage("Column1", "", controltype.flexCombo)

    Public actualPlotStyle As clsPlotDrawAllItems

    Public tablevar As List(Of IDataSource) = New List(Of IDataSource)

    Public Sub New()
        ' The order of these adds fixes the column order: ID is piece 0 and plotStyle is piece 1,
        ' in both makeString and breakString.
        tablevar.Add(ID)
        tablevar.Add(plotStyle)

    End Sub


    Public Function makeString() As String Implements IFlexWriter.makeString
        Dim accum As StringBuilder = New StringBuilder
        For Each val As clsDataStorage In tablevar
            appendItem(accum, val.text)
        Next

        Return accum.ToString()

    End Function


    Public Sub breakString(data As String)
        Dim arecords As String() = Split(data, "|")
        For i = 0 To tablevar.Count - 1
            ' Fields with no matching piece keep their old text, so "A" alone updates only ID.
            ' Pieces beyond tablevar.Count are ignored.
            If i <= UBound(arecords) Then
                Dim tv0 As clsDataStorage = tablevar(i)
                tv0.text = arecords(i)
                tv0.computeValue(0.0)
            End If

        Next

    End Sub

    Public Property Flexwriter As Object Implements IFlexWriter.Flexwriter


    ''' <summary>
    ''' The getter returns the live tablevar list, and the setter discards any assigned list.
    ''' </summary>
    Public Property list As List(Of IDataSource) Implements IFlexWriter.list
        Get
            Return tablevar
        End Get
        Set(value As List(Of IDataSource))

        End Set
    End Property

End Class
Public Class clsVCPtPlot0
    Public vcChainage As Double
    Public vclevel As Double
    Public chainageToPlot As Double
    Public levelToPlot As Double
    Public vcNo As Integer
    Public vcID As Integer
    Public commonPt As Boolean
    Public trunctated As Boolean
    Public plotSyleName As String

    Public lineDIrection As Integer

    Public plotStyle As clsPlotDrawAllItems
    Public buckets As List(Of clsAutocadARDApplication) = New List(Of clsAutocadARDApplication)
    Public location As startEnd

    Public Sub dump(alist As List(Of String))
        alist.Add("ch & level " & vcChainage & "  " & vclevel)
        alist.Add("Plot Ch & Level " & chainageToPlot & "  " & levelToPlot)
        alist.Add("VC & ID " & vcNo & "  " & vcID & " Common " & commonPt & " Trunc " & trunctated & " Style " & plotSyleName)
    End Sub


End Class
Public Class clsVCPtPlot1
    Public startSpot As clsVCPtPlot0 = New clsVCPtPlot0
    Public endSpot As clsVCPtPlot0 = New clsVCPtPlot0
    Public IPLocation As clsXYPoint = New clsXYPoint()
    Public vclength As Double


    Public Sub dump(output As List(Of String))
        output.Add("")
        output.Add("IP " & IPLocation.x & "  " & IPLocation.y)
        output.Add("VCLen  " & vclength)
        output.Add("Start")
        startSpot.dump(output)
        output.Add("End")
        endSpot.dump(output)
    End Sub

End Class


Public Class clsVCPtPlot2
    Public groupings As List(Of clsVCPtPlot1) = New List(Of clsVCPtPlot1)

    Public Function isCOmmon(chainage As Double) As Boolean
        ' With no groupings there is no previous end point to match, so the result is False.
        If groupings.Count = 0 Then Return False
        Dim ratio As Integer = groupings.Count - 1
        ' Only the last grouping's end chainage is compared, with a 0.001 tolerance. For example,
        ' an end of 120.0005 against 120.0 differs by 0.0005, so that end point is flagged common
        ' and True is returned.
        If Math.Abs(groupings(ratio).endSpot.vcChainage - chainage) < 0.001 Then
            groupings(ratio).endSpot.commonPt = True
            Return True
        Else
            Return False
        End If

    End Function

    Public Function HASvcID(VCID As Integer) As Boolean
        For Each g In groupings
            ' Only start points are checked, so an ID found only on an endSpot gives False.
            If g.startSpot.vcID = VCID Then Return True
        Next
        Return False
    End Function

End Class
Public Class clsObjProfileVP0
    Public selection As viewportSetUp
    Public location As viewportSetUp
    Public xv As Double
    Public yv As Double

    Public Function makeString() As String

        Dim accum As StringBuilder = New StringBuilder
        appendItem(accum, selection)
        appendItem(accum, location)
        ' "G17" keeps enough digits for the double to read back unchanged.
        appendItem(accum, xv.ToString("G17"))
        appendItem(accum, yv.ToString("G17"))

        Return accum.ToString


    End Function

    Public Sub breakstring(data As String)
        Dim ale As String() = Split(data, "|")

        ' The string needs at least four pieces in the order makeString writes them. With fewer
        ' pieces, indexing the array fails.
        selection = Val(ale(0))
        location = Val(ale(1))
        xv = myUVal(ale(2))
        yv = myUVal(ale(3))

    End Sub
End Class
