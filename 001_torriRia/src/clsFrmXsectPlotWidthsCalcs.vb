''' <summary>
''' Stores, for one chainage, a road point's position and bearing, left and right offsets with their
''' end coordinates, a shift chainage, plot limits, an attached section and a list of tagged
''' intersection points, all behind IComputeRoadCoords. Callers write values with passInChainage,
''' passInOffsetCoords, storeShiftChainageAndOffset, setplotLim and addSection, and read them back
''' through the matching getters. clsFrmXsectPlotWidthsCalcs keeps a list of these interface
''' objects.
''' </summary>
Public Class clsSectionWidth
    Implements IComputeRoadCoords
    Public chainage As Double
    ''' <summary>
    ''' The declaration gives five slots, indices 0 to 4. A position outside that range passed to
    ''' setplotLim, getPlotLim or storeShiftChainageAndOffset throws IndexOutOfRangeException.
    ''' </summary>
    Public plotLim(4) As Double


    Public x As Double
    Public y As Double
    Public bearing As Double

    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double
    Public leftOffset As Double
    Public rightOffset As Double
    ''' <summary>
    ''' Holds -1.0E+30 until storeShiftChainageAndOffset replaces it.
    ''' </summary>
    Public shiftChainage As Double = -1.0E+30

    Public section As clsSection1
    Public taggedpts As New List(Of clsTagsIntersection)
    Public Sub passInChainage(ByVal tchainage As Double, ByVal tcx As Double, ByVal tcy As Double, ByVal tbearing As Double) Implements IComputeRoadCoords.passInChainage
        chainage = tchainage
        x = tcx
        y = tcy
        bearing = tbearing

    End Sub
    ''' <summary>
    ''' Sets the shift chainage and one plot-limit slot together. Each call overwrites
    ''' shiftChainage, while earlier calls to other positions keep their plotLim values.
    ''' </summary>
    Public Sub storeShiftChainageAndOffset(tshiftCh As Double, tshifOffset As Double, position As Integer) Implements IComputeRoadCoords.storeShiftChainageAndOffset
        shiftChainage = tshiftCh
        plotLim(position) = tshifOffset

    End Sub

    Public Sub passInOffsetCoords(ByVal tleft As Double, ByVal tright As Double, ByVal tx1 As Double, ByVal ty1 As Double, ByVal tx2 As Double, ByVal ty2 As Double) Implements IComputeRoadCoords.passInOffsetCoords
        leftOffset = tleft
        rightOffset = tright
        x1 = tx1
        y1 = ty1
        x2 = tx2
        y2 = ty2
    End Sub

    Public Function getChainage() As Double Implements IComputeRoadCoords.getChainage
        getChainage = chainage
    End Function

    Public Sub setplotLim(position As Integer, value As Double) Implements IComputeRoadCoords.setplotLim
        plotLim(position) = value
    End Sub
    Public Function getPlotLim(position As Integer) As Double Implements IComputeRoadCoords.getPlotLim

        getPlotLim = plotLim(position)


    End Function

    Public Sub getXYBear(ByRef tx As Double, ByRef ty As Double, ByRef tbear As Double) Implements IComputeRoadCoords.getXYBear
        tx = x
        ty = y
        tbear = bearing
    End Sub

    Public Sub returnOffsetCoords(ByRef tleft As Double, ByRef tright As Double, ByRef tx1 As Double, ByRef ty1 As Double, ByRef tx2 As Double, ByRef ty2 As Double) Implements IComputeRoadCoords.returnOffsetCoords
        tleft = leftOffset
        tright = rightOffset
        tx1 = x1
        ty1 = y1
        tx2 = x2
        ty2 = y2
    End Sub
    Public Sub addSection(ByVal tsection As clsSection1) Implements IComputeRoadCoords.addSection
        Me.section = tsection
    End Sub
    ''' <summary>
    ''' Scans taggedpts in order and returns the first point whose offset differs from the argument
    ''' by less than 0.001. For example, 5.0004 matches a stored 5.0 but 5.002 does not. It returns
    ''' Nothing when nothing matches or the list is empty.
    ''' </summary>
    Public Function offsethere(offset As Double) As clsTagsIntersection Implements IComputeRoadCoords.offsethere
        For Each b In taggedpts
            If Math.Abs(b.offset - offset) < 0.001 Then Return b
        Next
        Return Nothing
    End Function
End Class
Public Class clsFrmXsectPlotWidthsCalcs
    Public dataList As List(Of IComputeRoadCoords)
    Public settingsusedtoCompute As String
    ''' <summary>
    ''' Capacity only presizes storage. After construction the list holds exactly one element, a new
    ''' clsSectionWidth with all defaults.
    ''' </summary>
    Public Sub New(capacity As Integer)
        dataList = New List(Of IComputeRoadCoords)
        dataList.Capacity = capacity
        Dim addthis As New clsSectionWidth
        dataList.Add(addthis)

    End Sub
End Class
