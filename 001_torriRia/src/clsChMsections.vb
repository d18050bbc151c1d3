' clsChainageInformationClass is one label entry with its curve number and type, and
' clsCHMSection2 keeps a list of these for one chainage and answers label lookups on it. The
' lookups trim and upper-case both sides. Option Compare Text makes every other = on strings here
' ignore case too.
Option Compare Text
Public Class clsChainageInformationClass
    Public labelType As String
    Public curveNo As Integer
    Public curveType As plottingCurveType
End Class
Public Class clsCHMSection2
    Public chainage As Double
    Public curveType As plottingCurveType
    Public curveNo As Integer
    Public plottedAlready As Boolean
    Public grouptypes As New List(Of clsChainageInformationClass)

    Public commonUpdateItem As Boolean

    ''' <summary>
    ''' Only the last matching entry is removed, because rc is overwritten on each match. The Remove
    ''' call waits until after the loop so the list is not changed while it is being enumerated.
    ''' </summary>
    Public Sub groupTypeRemove(xkey As String)
        xkey = Trim(UCase(xkey))
        Dim rc As clsChainageInformationClass = Nothing
        For Each lType In Me.grouptypes
            If UCase(Trim(lType.labelType)) = xkey Then
                rc = lType
            End If
        Next
        If rc IsNot Nothing Then Me.grouptypes.Remove(rc)
    End Sub
    Public Function groupTypeContains(xkey As String) As Boolean
        xkey = Trim(UCase(xkey))
        For Each lType In Me.grouptypes
            If UCase(Trim(lType.labelType)) = xkey Then
                Return True
            End If
        Next
        ' "DEF" counts as present even when no entry carries it. Only this overload does this; the
        ' ByRef overload below returns False for it.
        If xkey = "DEF" Then Return True
        Return False
    End Function
    ''' <summary>
    ''' On a miss, returnClass is set to Nothing, so the caller never keeps a stale entry from an
    ''' earlier call.
    ''' </summary>
    Public Function groupTypeContains(xkey As String, ByRef returnClass As clsChainageInformationClass) As Boolean
        xkey = Trim(UCase(xkey))
        For Each lType In Me.grouptypes
            If UCase(Trim(lType.labelType)) = xkey Then
                returnClass = lType
                Return True
            End If
        Next
        returnClass = Nothing
        Return False
    End Function
    Public Function stringFromGroups() As String
        Dim res As New System.Text.StringBuilder
        For Each it In Me.grouptypes
            appendItem(res, it.labelType)
        Next
        Return res.ToString
    End Function
    ''' <summary>
    ''' Returns 1 as soon as any entry carries one of the five labels, otherwise 0. The match
    ''' ignores case but not surrounding spaces, unlike the trimmed lookups above.
    ''' </summary>
    Public Function isVerticalHorizontalGeometryPoint() As Integer
        For Each it In grouptypes
            If it.labelType = "TPS" Then Return 1
            If it.labelType = "TPE" Then Return 1
            If it.labelType = "CC" Then Return 1
            If it.labelType = "BVC" Then Return 1
            If it.labelType = "EVC" Then Return 1
        Next
        Return 0
    End Function


End Class
