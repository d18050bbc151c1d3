' Saves and restores named groups of profile selections as text lines. Each group writes a 3051
' line with its name, followed by one 3050 line per selection. On reading, addDictionary must make
' a group current before addLineToCurrentDict can add selections to it. After loading,
' fillProfileDataClass links each selection to its live profile-manager item by GUID. Option
' Compare Text affects string operators here but not the Dictionary, whose keys stay
' case-sensitive.
Option Compare Text

Public Class clsVGEProfiles0
    Public key As String            'groupname
    Public profilemanagerGUID As String
    Public profileDataEntry As IPlotBandLocation

    Public Function makeString() As String
        Dim sb As New System.Text.StringBuilder
        appendItem(sb, fid)
        appendItem(sb, key)
        appendItem(sb, profilemanagerGUID)
        Return sb.ToString
    End Function

    Public Sub breakString(data As String)
        ' Field 0 holds the record id that makeString writes first, so the key and GUID are read
        ' from fields 1 and 2.
        Dim avar() As String = Split(data, "|")
        key = avar(1)
        profilemanagerGUID = avar(2)
    End Sub

    Public Function fid() As Integer
        Return 3050
    End Function
End Class

Public Class clsVGEProfiles1
    Public groupName As String
    Public profileSelection As New List(Of clsVGEProfiles0)

    Public Sub makeString(output As List(Of String))
        output.Add(makeString)
        For Each x As clsVGEProfiles0 In profileSelection
            output.Add(x.makeString)
        Next
    End Sub

    Public Function makeString() As String
        Dim sb As New System.Text.StringBuilder
        appendItem(sb, fid)
        appendItem(sb, groupName)
        Return sb.ToString
    End Function


    Public Function fid() As Integer
        Return 3051
    End Function

    Public Sub fillProfileDataClass(profileManager As clsProfileTempBands1)
        Dim toRemove As New List(Of clsVGEProfiles0)
        For Each x In profileSelection
            Dim item As IPlotBandLocation
            item = profileManager.returnProfileManagerItem(x.profilemanagerGUID)
            If item IsNot Nothing Then
                x.profileDataEntry = item
            Else
                toRemove.Add(x)
            End If
        Next
        ' Removal waits until after the loop because changing a List during For Each throws.
        For Each x In toRemove
            profileSelection.Remove(x)
        Next
    End Sub
End Class

Public Class clsVGEProfilesDictionary
    Public vgeProf As New Dictionary(Of String, clsVGEProfiles1)
    Private tempItemForScratchUse As clsVGEProfiles1

    Public Function returnProfileCollection(name As String) As clsVGEProfiles1
        If vgeProf.ContainsKey(name) Then
            Return vgeProf(name)
        End If
        ' A newly created group also becomes the current group used by addLineToCurrentDict.
        tempItemForScratchUse = New clsVGEProfiles1
        tempItemForScratchUse.groupName = name
        vgeProf.Add(name, tempItemForScratchUse)
        Return tempItemForScratchUse
    End Function

    Public Sub makestring(outPut As List(Of String))
        For Each prof In vgeProf
            prof.Value.makeString(outPut)
        Next
    End Sub

    Public Sub addDictionary(avar() As String)
        Dim gname As String = avar(1)
        If Not vgeProf.ContainsKey(gname) Then
            tempItemForScratchUse = New clsVGEProfiles1
            tempItemForScratchUse.groupName = gname
            vgeProf.Add(gname, tempItemForScratchUse)
            Return
        End If
        ' A repeated group name reuses the existing group, so later lines are added to it.
        tempItemForScratchUse = vgeProf.Item(gname)
    End Sub

    Public Sub addLineToCurrentDict(data As String)
        Dim vp As New clsVGEProfiles0
        vp.breakString(data)
        tempItemForScratchUse.profileSelection.Add(vp)
    End Sub
End Class
