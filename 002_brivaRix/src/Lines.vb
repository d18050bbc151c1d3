''' <summary>
''' Three shapes share one geometric interface that reports an item number, a colour, a type tag, a
''' degeneracy test and two extent points. A line keeps its two endpoints as given and orders them
''' on each read, lowest Y first, with X breaking ties. A circle stores a centre and a radius,
''' clamping a negative radius to zero, and builds its corner points afresh on every call. An arc
''' reuses the circle's centre and radius, keeps normalised start and end angles, and caches a
''' bounding box that CalcExtents rebuilds at construction and whenever either angle is set.
''' </summary>
Public Class clsLine
    Implements IGeometricObject

    Private storedPoint1 As clsPointXY
    Private storedPoint2 As clsPointXY

    Private storedItemNum As Integer
    Private storedColor As ERedBlue

    ''' <summary>
    ''' Returns the endpoint with the smaller Y, or the smaller X when the Y values are equal. For
    ''' example, (3,1)-(1,4) gives (3,1), and (5,2)-(1,2) gives (1,2). The comparisons are exact, on
    ''' coordinates that clsPointXY has already rounded to 12 places.
    ''' </summary>
    Public ReadOnly Property Point1 As clsPointXY
        Get
            If storedPoint1.Y < storedPoint2.Y Then
                Return storedPoint1
            ElseIf storedPoint1.Y > storedPoint2.Y Then
                Return storedPoint2
            Else
                If storedPoint1.X < storedPoint2.X Then
                    Return storedPoint1
                ElseIf storedPoint1.X > storedPoint2.X Then
                    Return storedPoint2
                Else
                    Return storedPoint1 'degenerate case
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mirrors Point1 branch for branch, so the two properties always return different stored
    ''' objects. This holds even when the coordinates are equal, because Point1 then yields
    ''' storedPoint1 and Point2 yields storedPoint2.
    ''' </summary>
    Public ReadOnly Property Point2 As clsPointXY
        Get
            If storedPoint1.Y < storedPoint2.Y Then
                Return storedPoint2
            ElseIf storedPoint1.Y > storedPoint2.Y Then
                Return storedPoint1
            Else
                If storedPoint1.X < storedPoint2.X Then
                    Return storedPoint2
                ElseIf storedPoint1.X > storedPoint2.X Then
                    Return storedPoint1
                Else
                    Return storedPoint2 'degenerate case
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The points are kept by reference in the order given. Later changes made through the passed
    ''' objects' setters therefore move this line, and the ordering is redone on the next read.
    ''' </summary>
    Public Sub New(ByVal Point1 As clsPointXY, ByVal Point2 As clsPointXY)
        storedPoint1 = Point1
        storedPoint2 = Point2
    End Sub

    ''' <summary>
    ''' For a line, the extents are the ordered endpoints rather than per-axis minima and maxima.
    ''' For (3,1)-(1,4), GetExtent1 gives (3,1) even though the smallest X is 1.
    ''' </summary>
    Public Function GetExtent1() As clsPointXY Implements IGeometricObject.GetExtent1
        Return Point1
    End Function

    Public Function GetExtent2() As clsPointXY Implements IGeometricObject.GetExtent2
        Return Point2
    End Function

    Public Function IsDegenerate() As Boolean Implements IGeometricObject.IsDegenerate
        ' Both coordinates are compared exactly, and the non-short-circuit And evaluates both
        ' tests.
        If storedPoint1.X = storedPoint2.X And storedPoint1.Y = storedPoint2.Y Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Property ItemNum As Integer Implements IGeometricObject.ItemNum
        Get
            Return storedItemNum
        End Get
        Set(ByVal value As Integer)
            storedItemNum = value
        End Set
    End Property

    Public ReadOnly Property ObjectType As EGeomObjectType Implements IGeometricObject.ObjectType
        Get
            Return EGeomObjectType.Line
        End Get
    End Property

    Public Property Color As ERedBlue Implements IGeometricObject.Color
        Get
            Return storedColor
        End Get
        Set(value As ERedBlue)
            storedColor = value
        End Set
    End Property

End Class

Public Class clsCircle
    Implements IGeometricObject

    Private storedCentre As clsPointXY
    Private storedRadius As Double
    Private storedItemNum As Integer
    Private storedExtents1 As clsPointXY
    Private storedExtents2 As clsPointXY
    Private storedColor As ERedBlue

    Public Property Color As ERedBlue Implements IGeometricObject.Color
        Get
            Return storedColor
        End Get
        Set(value As ERedBlue)
            storedColor = value
        End Set
    End Property

    Public ReadOnly Property Centre As clsPointXY
        Get
            Return storedCentre
        End Get
    End Property

    ''' <summary>
    ''' The centre is stored by reference. A negative radius becomes 0, which makes the circle
    ''' degenerate.
    ''' </summary>
    Public Sub New(ByVal Centre As clsPointXY, ByVal Radius As Double)
        storedCentre = Centre
        storedRadius = Radius
        storedExtents1 = New clsPointXY(0.0, 0.0)
        storedExtents2 = New clsPointXY(0.0, 0.0)
        If storedRadius < 0 Then storedRadius = 0

    End Sub

    ''' <summary>
    ''' Builds a new point on each call, so callers may change the result without affecting the
    ''' circle. For centre (2,3) and radius 1.5, this returns (0.5,1.5), and GetExtent2 returns
    ''' (3.5,4.5).
    ''' </summary>
    Public Overridable Function GetExtent1() As clsPointXY Implements IGeometricObject.GetExtent1
        Dim Extents1 As clsPointXY
        Extents1 = New clsPointXY(0.0, 0.0)
        Extents1.X = storedCentre.X - storedRadius
        Extents1.Y = storedCentre.Y - storedRadius
        Return Extents1
    End Function

    Public Overridable Function GetExtent2() As clsPointXY Implements IGeometricObject.GetExtent2
        Dim Extents2 As clsPointXY
        Extents2 = New clsPointXY(0.0, 0.0)
        Extents2.X = storedCentre.X + storedRadius
        Extents2.Y = storedCentre.Y + storedRadius
        Return Extents2
    End Function

    ''' <summary>
    ''' Compares the clamped radius exactly with zero, so any negative input also ends up here as
    ''' degenerate.
    ''' </summary>
    Public Overridable Function IsDegenerate() As Boolean Implements IGeometricObject.IsDegenerate
        If Radius = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Overridable, so clsArc can report its own type through the same interface member.
    ''' </summary>
    Public Overridable ReadOnly Property ObjectType As EGeomObjectType Implements IGeometricObject.ObjectType
        Get
            Return EGeomObjectType.Circle
        End Get
    End Property

    Public Property ItemNum As Integer Implements IGeometricObject.ItemNum
        Get
            Return storedItemNum
        End Get
        Set(ByVal value As Integer)
            storedItemNum = value
        End Set
    End Property

    Public Property Radius As Double
        Get
            Return storedRadius
        End Get
        Set(ByVal value As Double)
            storedRadius = value
            If storedRadius < 0 Then storedRadius = 0
        End Set
    End Property

End Class

Public Class clsArc
    Inherits clsCircle

    Private storedStartAng As Double
    Private storedEndAng As Double
    ''' <summary>
    ''' These are the arc's cached box corners. They are allocated once and updated in place by
    ''' CalcExtents.
    ''' </summary>
    Private Extents1 As clsPointXY
    Private Extents2 As clsPointXY


    ''' <summary>
    ''' Angles are routed through SmallerThan2Pi here, as in the setters. The
    ''' quadrant tests in CalcExtents assume values in [0, 2pi).
    ''' </summary>
    Public Sub New(ByVal Centre As clsPointXY, ByVal Radius As Double, ByVal StartAngle As Double, ByVal EndAngle As Double)
        MyBase.New(Centre, Radius)
        storedStartAng = SmallerThan2Pi(StartAngle)
        storedEndAng = SmallerThan2Pi(EndAngle)
        ' The corners must exist before CalcExtents runs, because it writes into them. A
        ' degenerate arc returns early and keeps (0,0) and (0,0).
        Extents1 = New clsPointXY(0.0, 0.0)
        Extents2 = New clsPointXY(0.0, 0.0)
        CalcExtents()
    End Sub

    ''' <summary>
    ''' Returns the cached object itself rather than a copy. Any caller change to it stays until
    ''' CalcExtents next overwrites X and Y.
    ''' </summary>
    Public Overrides Function GetExtent1() As clsPointXY
        Return Extents1
    End Function

    Public Overrides Function GetExtent2() As clsPointXY
        Return Extents2
    End Function

    Public Overrides Function IsDegenerate() As Boolean
        ' Treats start and end angles within 5×10^-13 of each other as equal. An arc that begins
        ' where it ends is therefore degenerate, not a full circle.
        If Radius = 0 Or System.Math.Abs(storedStartAng - storedEndAng) < (5 * 10 ^ -13) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides ReadOnly Property ObjectType As EGeomObjectType
        Get
            Return EGeomObjectType.Arc
        End Get
    End Property

    Public Property StartAngle As Double
        Get
            Return storedStartAng
        End Get
        Set(ByVal value As Double)
            ' Normalises the new angle first, then rebuilds the cached box so the extents follow
            ' the angle.
            storedStartAng = SmallerThan2Pi(value)
            CalcExtents()
        End Set
    End Property

    Public Property EndAngle As Double
        Get
            Return storedEndAng
        End Get
        Set(ByVal value As Double)
            storedEndAng = SmallerThan2Pi(value)
            CalcExtents()
        End Set
    End Property


    ''' <summary>
    ''' Starts from the box around the two endpoints. It then widens that box to the circle's limit
    ''' for each axis extreme the sweep passes, moving from the start angle up to the end angle and
    ''' wrapping past 2π. Angle 0 reaches ExBig, π/2 reaches EySmall, π reaches ExSmall and 1.5π
    ''' reaches EyBig.
    ''' </summary>
    Public Sub CalcExtents()
        'Extents1 is lower left, extents2 is upper right
        If IsDegenerate() Then Exit Sub

        Dim ExSmall, EySmall As Double 'small extents outside arc segment
        Dim ExBig, EyBig As Double 'big extents outside arc segment
        ' These are the full-circle limits, used only for extremes that the sweep actually
        ' crosses.
        EySmall = Centre.Y - Radius
        EyBig = Centre.Y + Radius
        ExBig = Centre.X + Radius
        ExSmall = Centre.X - Radius


        Dim SX, SY, EX, EY As Double
        Dim MXBig, MYBig As Double 'extents of arc for big x and y
        Dim MXSmall, MYSmall As Double 'extents of arc for small x and y

        SX = GetStartX()
        SY = GetStartY()
        EX = GetEndX()
        EY = GetEndY()
        ' IIf returns Object, and the result is converted back to Double on assignment.
        MXBig = IIf(SX > EX, SX, EX) 'max x
        MYBig = IIf(SY > EY, SY, EY) 'max y
        MXSmall = IIf(SX < EX, SX, EX) 'min x
        MYSmall = IIf(SY < EY, SY, EY) 'min y

        Extents1.X = MXSmall
        Extents1.Y = MYSmall
        Extents2.X = MXBig
        Extents2.Y = MYBig

        'check arc segment in first quadrant (90 - 0 degrees)
        If storedStartAng < 0.5 * Math.PI Then
            If storedEndAng < 0.5 * Math.PI Then 'first quadrant
                ' When both angles are in the same quadrant and the start exceeds the end, the
                ' sweep wraps almost the whole way round. It passes all four extremes, so the box
                ' becomes the full circle's box.
                If storedStartAng > storedEndAng Then
                    'arc > semicircle for first quadrant
                    Extents1.X = ExSmall
                    Extents2.X = ExBig
                    Extents1.Y = EySmall
                    Extents2.Y = EyBig
                End If
            Else
                ' For example, take centre (0,0), radius 1, start 0.25π and end 0.75π. The
                ' endpoints give X from -0.7071 to 0.7071, with Y at -0.7071. The sweep passes
                ' π/2, so Extents1.Y becomes -1.
                If storedEndAng < Math.PI Then
                    Extents1.Y = EySmall
                Else
                    If storedEndAng < Math.PI * 1.5 Then
                        Extents1.Y = EySmall
                        Extents1.X = ExSmall
                    Else
                        Extents1.Y = EySmall
                        Extents1.X = ExSmall
                        Extents2.Y = EyBig

                    End If
                End If
            End If
        Else 'start angle 2nd, 3rd or 4th quadrant

            'check arc segment in second quadrant (180 - 90 degrees)
            If storedStartAng < Math.PI Then
                ' A start in the second quadrant with an end in the first passes π, 1.5π and 2π.
                ' That widens the minimum X, the maximum Y and the maximum X.
                If storedEndAng < 0.5 * Math.PI Then
                    Extents1.X = ExSmall
                    Extents2.Y = EyBig
                    Extents2.X = ExBig
                Else
                    If storedEndAng < Math.PI Then
                        If storedStartAng > storedEndAng Then
                            Extents1.X = ExSmall
                            Extents2.Y = EyBig
                            Extents2.X = ExBig
                            Extents1.Y = EySmall
                        End If
                    Else
                        If storedEndAng < Math.PI * 1.5 Then
                            Extents1.X = ExSmall
                        Else
                            Extents1.X = ExSmall
                            Extents2.Y = EyBig
                        End If
                    End If
                End If
            Else

                ' start angle 3rd or 4th quadrant
                'check arc segment in third quadrant (270 - 180 degrees)
                If storedStartAng < Math.PI * 1.5 Then
                    ' A start in the third quadrant with an end in the first passes 1.5π and 2π
                    ' only.
                    If storedEndAng < 0.5 * Math.PI Then
                        Extents2.Y = EyBig
                        Extents2.X = ExBig
                    Else
                        If storedEndAng < Math.PI Then
                            Extents2.Y = EyBig
                            Extents2.X = ExBig
                            Extents1.Y = EySmall
                        Else
                            If storedEndAng < Math.PI * 1.5 Then
                                If storedStartAng > storedEndAng Then
                                    Extents1.X = ExSmall
                                    Extents2.Y = EyBig
                                    Extents2.X = ExBig
                                    Extents1.Y = EySmall
                                End If
                            Else
                                Extents2.Y = EyBig
                            End If
                        End If
                    End If
                Else
                    ' start angle 4th quadrant
                    'check arc segment in fourth quadrant (360 - 270 degrees)
                    If storedEndAng < 0.5 * Math.PI Then
                        Extents2.X = ExBig
                    Else
                        If storedEndAng < Math.PI Then
                            Extents2.X = ExBig
                            Extents1.Y = EySmall
                        Else
                            If storedEndAng < Math.PI * 1.5 Then
                                Extents1.X = ExSmall
                                Extents2.X = ExBig
                                Extents1.Y = EySmall
                            Else
                                'end angle in 4th quadrant
                                If storedStartAng > storedEndAng Then
                                    Extents1.X = ExSmall
                                    Extents2.Y = EyBig
                                    Extents2.X = ExBig
                                    Extents1.Y = EySmall
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Public Function GetStartX() As Double
        ' Gives the arc's start point on the circle. The X coordinate uses the cosine of the
        ' angle.
        Return Centre.X + Radius * Math.Cos(storedStartAng)
    End Function

    Public Function GetStartY() As Double
        ' Y subtracts the sine, so π/2 lands at the lowest Y and 1.5π at the highest. CalcExtents
        ' relies on this when it picks EySmall and EyBig.
        Return Centre.Y - Radius * Math.Sin(storedStartAng)
    End Function

    Public Function GetEndX() As Double
        Return Centre.X + Radius * Math.Cos(storedEndAng)
    End Function

    Public Function GetEndY() As Double
        Return Centre.Y - Radius * Math.Sin(storedEndAng)
    End Function

End Class
