''' <summary>
''' Old pipe record that holds only the internal and outside diameters. Members with an empty Get or
''' body return the default: 0 for Double, Nothing for String.
''' </summary>
Public Class clsOldPipePlot
    Implements IPipeType

    ''' <summary>
    ''' Internal diameter, returned unchanged by internalDiameter3. Together with OutDiam it sets
    ''' the side wall thickness. Nothing in this class checks that it is positive or smaller than
    ''' OutDiam.
    ''' </summary>
    Public IntDiam As Double
    ''' <summary>
    ''' Outside diameter, used directly as the total width and in the side wall thickness.
    ''' </summary>
    Public OutDiam As Double
    ''' <summary>
    ''' Backing field for parentClass. It stays Nothing until a caller assigns it, and no other
    ''' member of this class reads it.
    ''' </summary>
    Dim _parentClass As clsPipeTable1

    Public ReadOnly Property area As Double Implements IPipeType.area
        Get
        End Get
    End Property
    Public ReadOnly Property bottomclearance7 As Double Implements IPipeType.bottomclearance7
        Get
        End Get
    End Property
    Public ReadOnly Property bottomwallthicknessD As Double Implements IPipeType.bottomwallthicknessD
        Get
        End Get
    End Property
    Public ReadOnly Property capacityReduction15 As Double Implements IPipeType.capacityReduction15
        Get
        End Get
    End Property
    Public ReadOnly Property cover5 As Double Implements IPipeType.cover5
        Get
        End Get
    End Property
    Public Function flowdepth() As Double Implements IPipeType.flowdepth
    End Function
    Public ReadOnly Property internalDiameter3 As Double Implements IPipeType.internalDiameter3
        Get
            ' Returns the public field as set, with no unit conversion or validation.
            Return IntDiam
        End Get
    End Property
    Public Function manningsflow(slope As Double) As Double Implements IPipeType.manningsflow
    End Function
    Public ReadOnly Property manningsn10 As Double Implements IPipeType.manningsn10
        Get
        End Get
    End Property
    Public ReadOnly Property minimumslope11 As Double Implements IPipeType.minimumslope11
        Get
        End Get
    End Property
    Public ReadOnly Property nominalDiameter2 As String Implements IPipeType.nominalDiameter2
        Get
        End Get
    End Property
    Public ReadOnly Property parallelSpacing14 As Double Implements IPipeType.parallelSpacing14
        Get
        End Get
    End Property
    Public Property parentClass As clsPipeTable1 Implements IPipeType.parentClass
        Get
            Return _parentClass
        End Get
        Set(value As clsPipeTable1)
            ' Only stores the reference. Any link from the table back to this pipe must be made by
            ' the caller.
            _parentClass = value
        End Set
    End Property
    Public ReadOnly Property pipeDescription1UNUSED As String Implements IPipeType.pipeDescription1UNUSED
        Get
        End Get
    End Property
    Public ReadOnly Property piperoughness9 As Double Implements IPipeType.piperoughness9
        Get
        End Get
    End Property
    ''' <summary>
    ''' Adds nothing to output, so saving this record writes no lines and IntDiam and OutDiam are
    ''' not written out.
    ''' </summary>
    Public Sub save(output As List(Of String)) Implements IPipeType.save

    End Sub
    Public ReadOnly Property sideclearance8 As Double Implements IPipeType.sideclearance8
        Get
        End Get
    End Property
    ''' <summary>
    ''' Half the diameter difference. Example: internal 300 and outside 360 give a wall of 30.
    ''' </summary>
    Public ReadOnly Property sidewallthicknessD As Double Implements IPipeType.sidewallthicknessD
        Get
            ' If OutDiam is smaller than IntDiam the result is negative; for example, internal 360
            ' and outside 300 give -30. With both fields still at 0 it gives 0.
            Return (OutDiam - IntDiam) / 2
        End Get
    End Property
    Public ReadOnly Property topclearance6 As Double Implements IPipeType.topclearance6
        Get
        End Get
    End Property
    Public ReadOnly Property topwallthicknessD As Double Implements IPipeType.topwallthicknessD
        Get
        End Get
    End Property
    Public Function totalHeight() As Double Implements IPipeType.totalHeight
    End Function
    ''' <summary>
    ''' The total width is the outside diameter.
    ''' </summary>
    Public Function totalWIdth() As Double Implements IPipeType.totalWIdth
        ' No clearance is added, so an outside diameter of 360 gives a width of 360.
        Return OutDiam
    End Function
    Public ReadOnly Property volsBottomDepth13 As Double Implements IPipeType.volsBottomDepth13
        Get
        End Get
    End Property
    Public ReadOnly Property volsSideClearance8 As Double Implements IPipeType.volsSideClearance8
        Get
        End Get
    End Property
End Class
