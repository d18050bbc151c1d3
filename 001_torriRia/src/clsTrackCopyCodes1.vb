Option Compare Text
Imports System.Collections.Generic

''' <summary>
''' One rule: roadName copies cross-section codes from road copyCodesfrom between the two main
''' chainages.
''' </summary>
Public Class clsTrackCopyCodes0
    Public roadName As String
    Public copyCodesfrom As String
    Public fromCh1Main As Double
    Public toCh2Main As Double
    Public copyCh1 As Double = -1.0E+30
    Public copyCh2 As Double = -1.0E+30
    ''' <summary>
    ''' Orders the range, then clamps it between myalign(alNo) and the alignment's ending station.
    ''' For example, 500..100 on 0..300 becomes 100..300.
    ''' </summary>
    Public Sub checkMainCh(ByVal alNo As Integer)
        If fromCh1Main > toCh2Main Then swapDouble(fromCh1Main, toCh2Main)
        If fromCh1Main < myalign(alNo) Then fromCh1Main = myalign(alNo)
        If toCh2Main > myalign.endingStation(alNo) Then toCh2Main = myalign.endingStation(alNo)
    End Sub
End Class

Public Class clsTrackCopyCodes1
    Public copycodeslist As New List(Of clsTrackCopyCodes0)

    Public Sub addEntry(ByVal anItem As clsTrackCopyCodes0)
        copycodeslist.Add(anItem)
    End Sub
    ''' <summary>
    ''' Returns the same display objects, not copies. Option Compare Text already makes the name
    ''' tests case-insensitive.
    ''' </summary>
    Public Function makeListForOtherRoadsXsectDisplayed(ByVal roadnameBeingEdited As String, ByVal xsectdispList As List(Of clsRoadNameAndChainages0)) _
        As List(Of clsRoadNameAndChainages0)
        '-------------------------------------
        'create copy cross section list
        'find all generated xsect displays that are for an alignment that accepts copy codes from roadnamebeingedited
        '---------------------------------------------------
        Dim copyListXsect As New List(Of clsRoadNameAndChainages0)

        '-----------------------------
        'make list of xsectdisplays that can be copied from the edited road
        roadnameBeingEdited = UCase(roadnameBeingEdited)
        For Each xsectDisp In xsectdispList
            If isCopyCode(roadnameBeingEdited, xsectDisp) Then copyListXsect.Add(xsectDisp)
        Next
        Return copyListXsect

    End Function

    ''' <summary>
    ''' Only the display's first chainage is tested against the range, with 0.001 tolerance. The
    ''' first matching rule wins.
    ''' </summary>
    Private Function isCopyCode(ByVal roadnamebeingedited As String, ByVal xsectDisp As clsRoadNameAndChainages0) As Boolean
        'returns true if xsect display can copy codes from the road alignment being edited
        For Each copycode In Me.copycodeslist
            If copycode.copyCodesfrom = roadnamebeingedited Then
                'check if the name matches the xsectdisplay
                If xsectDisp.roadName = copycode.roadName Then
                    'check if any part of the xsect display is within the area of copy codes
                    If inBetweenWithTolerance(xsectDisp.chain1, copycode.fromCh1Main, copycode.toCh2Main, 0.001) Then
                        'all conditions are met-can copy the codes
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function
End Class
