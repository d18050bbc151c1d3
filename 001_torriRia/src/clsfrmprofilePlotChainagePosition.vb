' Represents one chainage position on a profile plot: its actual chainage, its scaled x before and
' after cranking, its Y maxima, the source ids that requested it and the items drawn there.
' Instances sort by actual chainage. makeKey gives a formatted string key from the chainage.
' movePolyLinesToOriginal shifts the drawn polylines back to the uncranked position.
Imports NetTopologySuite.Geometries
Imports torriRia.modEnums

Public Class clsfrmprofilePlotChainagePosition
    Implements IComparable
    Public actualChainage As Double
    Public originalScaledPosition As Double

    Public crankedScalePosition As Double 'scaled to fit screen if needed

    ''' <summary>
    ''' Starts at -1E30 so the first Math.Max against any real value replaces it.
    ''' </summary>
    Public actualMaxYValue As Double = -1.0E+30 'may have negative values
    Public maximumScaledYValue As Double = -1.0E+30 'may have negative values
    Public priority As Integer
    Public source As List(Of Integer)
    Public plotted As Boolean


    Public labelsStyleToUse As clsPlotDrawAllItems
    Public extraItems As List(Of String)

    Public section As clsSection1

    Public plottedItems As List(Of clsMyObjectCollection)

    Public duplicates As List(Of clsfrmprofilePlotChainagePosition)
    ''' <summary>
    ''' Records the first source id; duplicates and toplot start empty, but plottedItems and
    ''' extraItems are not created here.
    ''' </summary>
    Public Sub New(ByVal sourceID As Integer)
        source = New List(Of Integer)
        source.Add(sourceID)
        duplicates = New List(Of clsfrmprofilePlotChainagePosition)

        toplot = New List(Of clsTextAndSet)
    End Sub
    Public toplot As List(Of clsTextAndSet)

    Public plotmode As modEnums.whatToPlot

    Public profileData As clsProfilePlotChainagePointData

    ''' <summary>
    ''' Equal chainages return 0. Nothing
    ''' counts as greater than any instance.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then Return (-1)
        Dim rhs As clsfrmprofilePlotChainagePosition = obj
        If Me.actualChainage < rhs.actualChainage Then Return (-1)
        If Me.actualChainage = rhs.actualChainage Then Return (0)
        Return (1)
    End Function
    Public Function makeKey() As String
        ' Adds 10,000,000 before formatting, so chainages down to -10,000,000 format as
        ' non-negative numbers; for example, 250.5 becomes 10000250.5.
        Dim ii As Double = actualChainage + 10000000
        Dim key As String = myUtility.fPbFormat(ii, 12, 3)
        Return key
    End Function

    ''' <summary>
    ''' Needs plottedItems to be set; each polyline in each set is reset to originalScaledPosition.
    ''' </summary>
    Public Sub movePolyLinesToOriginal()
        For Each aset In plottedItems
            For Each pl In aset.polylines
                pl.resetx(originalScaledPosition)
            Next
        Next


    End Sub

End Class
