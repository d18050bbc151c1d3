' Maps chainage ranges to subgrade names read from comma-separated lines, and answers which
' subgrade covers a given chainage. Parsed regions live in data and the raw lines in origData,
' both 1-based with slot 0 unused. The raw lines are what get written back to file and returned by
' toString_Renamed, and returnSelection keeps a cursor at its last hit.
Option Compare Text
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility.VB6
Public Class clsSelectSubGradeRegions
    Private Structure selTYPE
        Dim startChain As Double
        Dim endChain As Double
        Dim subGradeName As String
    End Structure
    Private data() As selTYPE
    Private origData() As String
    Private lastStartPoint As Integer
    Private mIsDirty As Boolean

    Private Sub Class_Initialize_Renamed()
        ReDim data(0)
        ReDim origData(0)
        isDirty = True
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Public Function isEmpty() As Boolean
        If UBound(data) = 0 Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Slot 0 of sData and field 0 of each line are skipped. Fields 1 and 2 are the start and end
    ''' chainages, and field 3 is the name, trimmed and upper-cased; a blank name becomes ts(85).U.
    ''' </summary>
    Public Sub passInStringData(ByRef sData() As String)
        Dim arr() As String
        Dim n As Integer = UBound(sData)
        ReDim Preserve data(n)
        origData = CopyArray(sData)
        For i As Integer = 1 To n
            arr = Split(sData(i), ",")
            With data(i)
                .startChain = myUtility.getChainage(arr(1))
                .endChain = myUtility.getChainage(arr(2))
                .subGradeName = Trim(UCase(arr(3)))
                If Trim(.subGradeName) = "" Then .subGradeName = ts(85).U
            End With
        Next
        isDirty = True
    End Sub
    Public Sub toString_Renamed(ByRef sData() As String)
        sData = CopyArray(origData)
    End Sub
    Public Function chainageToString(ByRef chain As Double) As String
        If chain > -1E+29 Then
            Return Trim(myUtility.fPbFormat(chain, 10, 3))
        End If
        ' Values at or below -1E+29 mark an unset chainage and print as U.
        Return "U"
    End Function
    ''' <summary>
    ''' Writes the region count, then each raw line, which is the layout readFromFile reads back.
    ''' </summary>
    Public Sub writeToFile(ByRef fnum As List(Of String))
        Dim n As Integer = UBound(data)
        printLine1(fnum, n)
        For i As Integer = 1 To n
            printLine1(fnum, origData(i))
        Next
    End Sub
    Public Sub readFromFile(ByRef fnum As clsMyFileRead)
        Dim n As String
        Dim num As Integer
        Dim rDat() As String
        n = fnum.lineInput
        num = Val(n)
        ReDim rDat(num)
        For i As Integer = 1 To num
            rDat(i) = fnum.lineInput
        Next
        Call passInStringData(rDat)
        origData = CopyArray(rDat)
        isDirty = True
    End Sub
    Public Sub clearData()
        ReDim origData(0)
        ReDim data(0)
        isDirty = True
    End Sub
    Public Sub returnSelection(ByRef chainage As Double, ByRef subGradeName As String, ByRef subGradeNumber As Integer)
        Dim startpoint As Integer
        If UBound(data) = 0 Then
            subGradeNumber = 0
            subGradeName = ""
            Exit Sub
        End If
        ' The cursor goes back to region 1 when it is unset, out of range, or when the chainage
        ' lies before the cursor region's start. From there the first region holding the chainage
        ' within 0.0005 at either end wins, so overlapping regions resolve to the earlier one. No
        ' match gives number 0 and an empty name.
        If lastStartPoint = 0 OrElse lastStartPoint > UBound(data) Then lastStartPoint = 1
        If chainage < data(lastStartPoint).startChain Then lastStartPoint = 1
        startpoint = lastStartPoint
        For i As Integer = startpoint To UBound(data)
            If chainage >= data(i).startChain - 0.0005 And chainage <= data(i).endChain + 0.0005 Then
                subGradeName = data(i).subGradeName
                subGradeNumber = findSubgrade(subGradeName)
                lastStartPoint = i
                Exit Sub
            End If
        Next
        subGradeNumber = 0
        subGradeName = ""
    End Sub
    Public Property isDirty As Boolean
        Get
            Return mIsDirty
        End Get
        Set(value As Boolean)
            mIsDirty = value
        End Set
    End Property
End Class
