' Builds drain cross-section points from stored shape definitions. clsDrainShape1 keeps shapes by
' name, and clsDrainShape0.breakString parses each one once into offset, level and label segments.
' calculateLeft and calculateRight then lay those segments outward from a starting point in the
' caller's section array. Each new point is placed relative to the one before it.
Option Compare Text
Public Class clsDrainShape0
    Public shape As List(Of sectionTYPEQZ)
    Public shapeName As String
    Public finalCut As Double
    Public finalFill As Double
    Public Sub New()

        shape = New List(Of sectionTYPEQZ)

    End Sub

    Public Sub breakString(ByVal data As String)
        Dim bigbits() As String = Split(data, "\G#@")
        Dim dataBits() As String, He() As String
        ' Only the part after \G#@ is read. Each \#@-separated row is offset,level,label, and Val
        ' turns non-numeric text into 0.
        dataBits = Split(bigbits(1), "\#@")


        For Each item In dataBits
            If Trim(item) = "" Then Continue For

            Dim rec As New sectionTYPEQZ
            sectCheck(150) = 1
            He = Split(item, ",")
            rec.offsetQZ = Val(He(0))
            rec.levelQZ = Val(He(1))
            rec.desLabelQZ = Trim(He(2))
            shape.Add(rec)
        Next
    End Sub

    ''' <summary>
    ''' Appends 1 to the label of calcs(leftCounter), then moves each segment one slot down: offset
    ''' minus segment offset, level plus segment level. From offset 5, level 100 with segments (2,
    ''' -0.5) and (1, 0.3), the points are offset 3, level 99.5, then offset 2, level 99.8.
    ''' leftCounter returns at the last index written, and the array needs that many free slots
    ''' below it.
    ''' </summary>
    Public Sub calculateLeft(ByRef leftCounter As Integer, ByVal calcs() As sectionTYPEQZ)
        calcs(leftCounter).desLabelQZ &= "1"
        calcs(leftCounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(leftCounter).desLabelQZ)

        For Each item In Me.shape
            leftCounter -= 1
            Dim last As sectionTYPEQZ = calcs(leftCounter + 1)
            calcs(leftCounter) = New sectionTYPEQZ
            sectCheck(151) = 1
            With calcs(leftCounter)
                .offsetQZ = last.offsetQZ - item.offsetQZ
                .levelQZ = last.levelQZ + item.levelQZ
                .desLabelQZ = "L" & item.desLabelQZ
                .Plot = "Y"
                .stringNumQZ = zdat.templateIDS.IDNumber(.desLabelQZ)


            End With
        Next
    End Sub
    ''' <summary>
    ''' Mirrors calculateLeft: slots move up, offsets are added and labels take an R prefix.
    ''' rightcounter ends at the last index written.
    ''' </summary>
    Public Sub calculateRight(ByRef rightcounter As Integer, ByVal calcs() As sectionTYPEQZ)
        calcs(rightcounter).desLabelQZ &= "1"
        calcs(rightcounter).stringNumQZ = zdat.templateIDS.IDNumber(calcs(rightcounter).desLabelQZ)
        For Each item In Me.shape
            rightcounter += 1
            Dim last As sectionTYPEQZ = calcs(rightcounter - 1)
            calcs(rightcounter) = New sectionTYPEQZ

            sectCheck(152) = 1
            With calcs(rightcounter)
                .offsetQZ = last.offsetQZ + item.offsetQZ
                .levelQZ = last.levelQZ + item.levelQZ
                .desLabelQZ = "R" & item.desLabelQZ
                .Plot = "Y"
                .stringNumQZ = zdat.templateIDS.IDNumber(.desLabelQZ)


            End With
        Next

    End Sub

End Class
Public Class clsDrainShape1
    Public drains As Dictionary(Of String, clsDrainShape0)

    Public Function returnDrain(ByVal name As String) As clsDrainShape0
        name = Trim(UCase(name))
        ' A blank or unknown name yields a new empty shape that is not stored in drains.
        If name = "" Then Return New clsDrainShape0
        If drains.ContainsKey(name) Then Return drains(name)
        Return New clsDrainShape0
    End Function

    Public Sub addDrain(ByVal name As String, ByVal data As String, ByVal cutSlope As Double, ByVal fillSlope As Double)
        name = Trim(UCase(name))
        ' Names are trimmed and upper-cased, so lookups ignore case. The first definition of a
        ' name wins and later duplicates are dropped.
        If drains.ContainsKey(name) Then Exit Sub
        Dim temp As New clsDrainShape0
        temp.breakString(data)
        temp.shapeName = name
        temp.finalCut = cutSlope
        temp.finalFill = fillSlope
        drains.Add(name, temp)
    End Sub
    Public Sub New()
        drains = New Dictionary(Of String, clsDrainShape0)
    End Sub

End Class
