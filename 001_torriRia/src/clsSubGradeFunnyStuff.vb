' Loads minimum-width rules from a per-road text file, selects the rules whose chainage range
' covers a given chainage, and reports whether a width between two labels falls below a rule.
' searchForMinWidth must run before omitForMinWidth, which reads only activeMinWidth. With Option
' Compare Text, the label comparisons here ignore case.
Option Compare Text
Public Class clsSubGradeFunnyStuff
    Public minWidths As clsSubGradeFSMinWidth1
    Public activeMinWidth As List(Of clsSubGradeFSMinWidth0)
    Public variations As clsSubGradeVaryList
    Public Sub New()
        minWidths = New clsSubGradeFSMinWidth1
        activeMinWidth = New List(Of clsSubGradeFSMinWidth0)

    End Sub

    Public Sub New(roadName As String)
        ' For example, road "R1" gives the file "R1-subgrMinw.txt" in the data folder. This
        ' constructor leaves activeMinWidth Nothing, which omitForMinWidth treats as "no rule".
        Dim filename As String = pbFixed(zdat.filePaths.datafolder) & roadName & "-subgrMinw.txt"
        minWidths = New clsSubGradeFSMinWidth1(filename)

    End Sub

    Public Sub searchForMinWidth(chainage As Double)
        ' The active list is rebuilt on every call, so rules from an earlier chainage do not carry
        ' over.
        activeMinWidth = New List(Of clsSubGradeFSMinWidth0)
        For Each aWidth In minWidths.minWList
            With aWidth
                If inBetweenWithTolerance(chainage, .startCh, .endCh, 0.001) Then
                    activeMinWidth.Add(aWidth)
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' The first rule that matches the label pair in either order decides the result, and later
    ''' rules for the same pair are ignored. A width equal to minWidth is kept. For example, with
    ''' minWidth 3, a width of 2.5 returns True and a width of 3 returns False.
    ''' </summary>
    Public Function omitForMinWidth(label1 As String, label2 As String, calculatedWidth As Double) As Boolean
        If activeMinWidth Is Nothing Then Return False
        If activeMinWidth.Count = 0 Then Return False
        For Each aWidth In activeMinWidth
            If aWidth.label1 = label1 And aWidth.label2 = label2 Then
                If calculatedWidth < aWidth.minWidth Then
                    Return True
                Else
                    Return False
                End If
            ElseIf aWidth.label1 = label2 And aWidth.label2 = label1 Then
                If calculatedWidth < aWidth.minWidth Then
                    Return True
                Else
                    Return False
                End If
            End If
        Next
        Return False
    End Function

End Class

Public Class clsSubGradeFSMinWidth0
    Public label1 As String
    Public label2 As String
    Public startCh As Double
    Public endCh As Double
    Public minWidth As Double

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Either "|" or "," separates the fields. For example, "100,200,a,b,3" gives the range 100 to
    ''' 200, labels A and B, and width 3. On a short line the caught index error leaves the later
    ''' fields at Nothing or 0.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim bits() As String
        If InStr(data, "|") > 0 Then
            bits = Split(data, "|")
        Else
            bits = Split(data, ",")
        End If

        Try
            startCh = Val(bits(0))
            endCh = Val(bits(1))
            label1 = UCase(Trim(bits(2)))
            label2 = UCase(Trim(bits(3)))
            minWidth = Val(bits(4))
        Catch ex As Exception
        End Try



    End Sub

End Class

Public Class clsSubGradeFSMinWidth1
    Public minWList As List(Of clsSubGradeFSMinWidth0)
    Private theFileName As String

    Public Sub New()
        theFileName = ""
        minWList = New List(Of clsSubGradeFSMinWidth0)
    End Sub

    Public Sub New(filename As String)
        theFileName = filename
        readData()
    End Sub

    ''' <summary>
    ''' The list is replaced on each call, and a missing file leaves it empty. Each line is
    ''' uppercased before parsing, and only lines that StringHasData accepts become rules.
    ''' </summary>
    Public Sub readData()
        minWList = New List(Of clsSubGradeFSMinWidth0)
        Dim data As String = ""

        If PBFileExists(theFileName) Then
            Dim allData() As String = System.IO.File.ReadAllLines(theFileName)
            For Each line In allData
                data = UCase(line)
                If StringHasData(data) Then
                    Dim E As New clsSubGradeFSMinWidth0
                    E.breakString(data)
                    minWList.Add(E)
                End If
            Next line
        End If

    End Sub
End Class
