' Links a run of drain pipes to the vertical profile view. clsPipeRun collects the run's pipes,
' places the foreign pipes that cross or project onto them by chainage, and re-raises each pipe's
' change event tagged with the run's GUID. clsVGEIncPipe and clsVGEForeigns compare by chainage,
' so lists of them sort ascending with List.Sort.
Imports System.Collections.Generic
Imports Eyeshot = devDept.Eyeshot.Entities

Public Class clsPipeProfileList

    Public pit1 As Integer
    Public pit2 As Integer

End Class

Public Class clsVGEIncPipe
    Implements IComparable

    Public chainage As Double
    Public pitNum As Integer
    Public pipe As clsDrainPipes

    ''' <summary>
    ''' A Nothing argument returns -1, which puts this item first; an object of another type makes
    ''' CType throw.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then
            Return -1
        End If
        Dim obj2 As clsVGEIncPipe = CType(obj, clsVGEIncPipe)
        If chainage < obj2.chainage Then
            Return -1
        End If
        If chainage > obj2.chainage Then
            Return 1
        End If
        Return 0
    End Function
End Class

Public Class clsVGEForeigns
    Implements IComparable
    Public dsChainage As Double
    Public usChainage As Double
    Public pipe As clsDrainPipes

    Public Function CompareTo(obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then
            Return -1
        End If
        Dim obj2 As clsVGEForeigns = CType(obj, clsVGEForeigns)
        ' Only dsChainage is compared, so two items with the same downstream chainage tie whatever
        ' their usChainage.
        If dsChainage < obj2.dsChainage Then
            Return -1
        End If
        If dsChainage > obj2.dsChainage Then
            Return 1
        End If
        Return 0
    End Function
End Class
Public Class clsPipeRun
    ''' <summary>
    ''' Each run gets a fresh GUID when it is created. addhandlers stamps it on the pipes, and
    ''' piperunModified carries it so listeners can tell which run changed.
    ''' </summary>
    Public guid As String = System.Guid.NewGuid.ToString
    Public pipes As New List(Of clsPipe)
    Public startChainage As Double

    Public Event piperunModified(guid As String, source As String, pipe As clsPipe)
    Public Sub filldict()

    End Sub

    Public Function fillforeigns() As List(Of clsVGEForeigns)
        Dim toReturn As New List(Of clsVGEForeigns)
        For Each pipe As clsPipe In pipes
            If pipe.csdpipe.otherpipes Is Nothing Then Continue For
            For Each otherpipe As clsDrainPipes In pipe.csdpipe.otherpipes
                Dim foreign As New clsVGEForeigns
                ' Entries are added before the direction and clash type are checked, so in any
                ' other case both chainages stay at zero.
                toReturn.Add(foreign)
                foreign.pipe = otherpipe
                If pipe.direction = 1 Then 'left to right

                    ' A foreign chainage is the pipe's dsChainage plus an offset from the other
                    ' pipe's projection data. An intersection gives one point, used for both ends,
                    ' and a projection gives two. Example: dsChainage 20 and distanceMAIN4 3.5
                    ' give 23.5 for both ends.
                    Select Case otherpipe.projections.projectionsType
                        Case modEnums.pipeClash.intersect
                            foreign.dsChainage = pipe.dsChainage + otherpipe.projections.distanceMAIN4
                            foreign.usChainage = foreign.dsChainage
                        Case modEnums.pipeClash.projection
                            foreign.dsChainage = pipe.dsChainage + otherpipe.projections.projDist1OnMain8
                            foreign.usChainage = pipe.dsChainage + otherpipe.projections.projDist2OnMain9
                    End Select
                End If
            Next
        Next
        toReturn.Sort()
        Return toReturn

    End Function

    Public Sub addhandlers()
        For Each pipe In pipes
            pipe.vgeGUID = guid
            ' Calling this again adds a second handler to each pipe, so each change would be
            ' raised twice.
            AddHandler pipe.csdPipeModified, AddressOf somethingChanged
        Next
    End Sub

    Public Sub somethingChanged(ByVal source As String, pipe As clsPipe)
        RaiseEvent piperunModified(guid, source, pipe)
    End Sub

End Class
