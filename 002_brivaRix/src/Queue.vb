''' <summary>
''' An event-queue entry: a point, the object it belongs to and the event kind.
''' </summary>
Public Class clsQueuePoint
    Inherits clsLeafData

    Public Point As clsPointXY
    Public Item As IGeometricObject
    Public QueueType As EQueuePoint

    Public Overrides Function DebugDumpText() As String
        ' This throws if Point or Item is Nothing, for example after Dispose.
        Return Point.X & ", " & Point.Y & ", Line number: " & Item.ItemNum & ", " & QueueType
    End Function

    Public Overrides Function IsEqualTo(OtherLeaf As clsLeafData, ByRef AmGreaterThan As Boolean) As Boolean
        'returns true if this leaf equals data in other leaf
        'AmGreaterThan is true if 'other leaf' is greater than this leaf
        Dim ReturnValue As Boolean = False
        AmGreaterThan = False
        ' The other leaf must also be a clsQueuePoint, or CType throws, so one tree cannot mix
        ' leaf types.
        Dim OtherPoint As clsPointXY = CType(OtherLeaf, clsQueuePoint).Point
        ' 5e-13 is half the 1e-12 rounding step in clsPointXY. Points within it on both axes count
        ' as equal, and AmGreaterThan stays False.
        If (System.Math.Abs(Point.X - OtherPoint.X) <= 5 * 10 ^ -13) And System.Math.Abs(Point.Y - OtherPoint.Y) <= 5 * 10 ^ -13 Then
            ReturnValue = True
        Else
            'sort
            'first sort by Y and give the highest Y value a higher sort priority
            'then sort by X
            If Point.Y < OtherPoint.Y Then
                AmGreaterThan = False
            ElseIf Point.Y > OtherPoint.Y Then
                AmGreaterThan = True
            Else
                'y val the same, sort by X
                If Point.X < OtherPoint.X Then
                    AmGreaterThan = False
                ElseIf Point.X > OtherPoint.X Then
                    AmGreaterThan = True
                Else
                    'elements the same, sort FIFO done for us
                End If
            End If
        End If

        Return ReturnValue

    End Function

    ''' <summary>
    ''' This only drops references, after which DataExists returns False.
    ''' </summary>
    Public Overrides Sub Dispose()
        Point = Nothing
        Item = Nothing
    End Sub
    Public Overrides Function DataExists() As Boolean
        If Point Is Nothing Or Item Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

End Class

''' <summary>
''' Holds an intersection event and orders it with the same Y-then-X rule and tolerance as
''' clsQueuePoint.
''' </summary>
Public Class clsQueueXEvent
    Inherits clsLeafData

    Public xEvent As clsIntersection

    Public Overrides Function DebugDumpText() As String
        ' UBound equals the number of added items, because slot 0 is an unused placeholder.
        Return xEvent.X & ", " & xEvent.Y & ", " & UBound(xEvent.Items) & " lines, " & xEvent.Type
    End Function

    Public Overrides Function IsEqualTo(OtherLeaf As clsLeafData, ByRef AmGreaterThan As Boolean) As Boolean
        'returns true if this leaf equals data in other leaf
        'AmGreaterThan is true if 'other leaf' is greater than this leaf
        Dim ReturnValue As Boolean = False
        AmGreaterThan = False
        Dim OtherXEvent As clsIntersection = CType(OtherLeaf, clsQueueXEvent).xEvent
        If (System.Math.Abs(xEvent.X - OtherXEvent.X) <= 5 * 10 ^ -13) And System.Math.Abs(xEvent.Y - OtherXEvent.Y) <= 5 * 10 ^ -13 Then
            ReturnValue = True
        Else
            'sort
            'first sort by Y and give the highest Y value a higher sort priority
            'then sort by X
            If xEvent.Y < OtherXEvent.Y Then
                AmGreaterThan = False
            ElseIf xEvent.Y > OtherXEvent.Y Then
                AmGreaterThan = True
            Else
                'y val the same, sort by X
                If xEvent.X < OtherXEvent.X Then
                    AmGreaterThan = False
                ElseIf xEvent.X > OtherXEvent.X Then
                    AmGreaterThan = True
                Else
                    'elements the same, sort FIFO done for us
                End If
            End If
        End If

        Return ReturnValue

    End Function

    Public Overrides Sub Dispose()
        xEvent = Nothing
    End Sub
    Public Overrides Function DataExists() As Boolean
        If xEvent Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

End Class

''' <summary>
''' Items, XSectTypes and XSectTangential are parallel arrays. Index 0 is left empty, and real
''' entries start at 1.
''' </summary>
Public Class clsIntersection
    Inherits clsPointXY

    Public Items() As IGeometricObject
    Public XSectTypes() As EItemIntersection
    Public XSectTangential() As Boolean

    Public Type As EIntersectionType 'when an intersection is found, we create an xEvent. For existing events, we need to add the line(s) to the xEvent

    Public Sub New(ByVal X As Double, ByVal Y As Double)
        MyBase.New(X, Y)
        ReDim Items(0)
        ReDim XSectTypes(0)
        ReDim XSectTangential(0)

    End Sub

    Public Overloads Sub AddItem(ByVal Item As IGeometricObject, ByVal XSectType As EItemIntersection, Optional ByVal Tangential As Boolean = False)
        ' All three arrays grow together so one index stays aligned across them. Each add copies
        ' every array.
        ReDim Preserve Items(UBound(Items) + 1)
        ReDim Preserve XSectTypes(UBound(XSectTypes) + 1)
        ReDim Preserve XSectTangential(UBound(XSectTangential) + 1)
        Items(UBound(Items)) = Item
        XSectTypes(UBound(XSectTypes)) = XSectType
        XSectTangential(UBound(XSectTangential)) = Tangential
    End Sub

End Class
