' Keeps a 1-based growable stack of integer pairs that can be pushed, popped, read by position,
' searched in either order and sorted by the first value. Array slot 0 is never used. stackCounter
' is both the item count and the index of the top item, and the array grows by stackInc spare
' slots when it is full.
Option Explicit On
Public Class clsStack
    Private Structure stackType
        Public val1 As Integer
        Public val2 As Integer
    End Structure
    Const stackInc As Integer = 2
    Dim stack() As stackType

    Dim stackCounter As Integer
    Private Sub Class_Initialize_Renamed()

        stackCounter = 0
        ReDim stack(stackInc)
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Returns the new item's 1-based position. For example, with a count of 2 and UBound of 2, a
    ''' push sets the count to 3 and resizes the array to UBound 5 before storing.
    ''' </summary>
    Public Function pushStack(ByRef key1 As Integer, ByRef key2 As Integer) As Integer

        stackCounter = stackCounter + 1
        If UBound(stack) < stackCounter Then
            ReDim Preserve stack(stackCounter + stackInc)
        End If
        stack(stackCounter).val1 = key1
        stack(stackCounter).val2 = key2
        pushStack = stackCounter
    End Function
    ''' <summary>
    ''' When the stack is empty, returns False and leaves the keys unchanged. Otherwise it copies
    ''' the top pair into the ByRef keys and drops it, so its slot can be overwritten.
    ''' </summary>
    Public Function popStack(ByRef key1 As Integer, ByRef key2 As Integer) As Boolean

        If stackCounter = 0 Then
            popStack = False
            Exit Function
        End If
        key1 = stack(stackCounter).val1
        key2 = stack(stackCounter).val2
        stackCounter = stackCounter - 1
        popStack = True
    End Function
    ''' <summary>
    ''' Matches a pair in either order, so (4,7) finds a stored (7,4). Returns the lowest matching
    ''' position, or 0 when there is no match.
    ''' </summary>
    Public Function findStack(ByRef key1 As Integer, ByRef key2 As Integer) As Integer

        Dim i As Integer
        For i = 1 To stackCounter

            If key1 = stack(i).val1 And key2 = stack(i).val2 Then
                findStack = i
                Exit Function
            End If

            If key1 = stack(i).val2 And key2 = stack(i).val1 Then
                findStack = i
                Exit Function
            End If

        Next i
        findStack = 0
    End Function
    ''' <summary>
    ''' Valid positions run from 1 to the count. Outside that range, the keys are left unchanged and
    ''' False is returned.
    ''' </summary>
    Public Function returnStack(ByRef position As Integer, ByRef key1 As Integer, ByRef key2 As Integer) As Boolean

        If position >= 1 And position <= stackCounter Then
            key1 = stack(position).val1
            key2 = stack(position).val2
            returnStack = True

        Else
            returnStack = False
        End If


    End Function
    Public Function returnStackCounter() As Integer
        returnStackCounter = stackCounter
    End Function
    Public Sub listStack()

        Dim i As Integer
        For i = 1 To stackCounter
        Next i
    End Sub
    ''' <summary>
    ''' Shell sort by val1 in ascending order over positions 1 to stackCounter. Pairs move as a
    ''' whole, and pairs with equal val1 may change their relative order.
    ''' </summary>
    Public Sub sortStack()

        Const L = 1
        Dim R As Integer
        R = stackCounter
        Dim pivot As Integer
        Dim a As Integer
        Dim d As stackType
        Dim j As Integer
        ' The first gap is half the count, so 5 items use gaps 2 then 1. With 0 or 1 items the gap
        ' is 0 and nothing runs.
        a = (R - L + 1) \ 2
        Do While a > 0
            pivot = R - a
            Do
                'do the shell bit
                j = 0
                For i As Integer = L To pivot
                    If stack(i).val1 > stack(i + a).val1 Then
                        d = stack(i)
                        stack(i) = stack(i + a)
                        stack(i + a) = d
                        j = i
                    End If

                Next

                ' The next pass stops before the last swap point, because items beyond it are
                ' already ordered for this gap. j = 0 means no swap happened, which ends this gap.
                pivot = j - a
            Loop Until j = 0
            a = a \ 2
        Loop

    End Sub
End Class
