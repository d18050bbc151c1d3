' Collects sections keyed by a string built from their chainage, so each chainage appears once and
' the sorted dictionary holds them in key order. Groups can be merged as they are, or merged while
' tagging each section with a label type and curve details. Whichever entry is added first for a
' key is kept.
Imports torriRia.modStandardRoutines
Public Class clsChainageKeyList0
    Public chList As New SortedDictionary(Of String, clsCHMSection2)
    Public groupID As String

    ''' <summary>
    ''' A section whose key already exists is ignored, so the earlier section wins.
    ''' </summary>
    Public Sub addCh(ByVal chainage As clsCHMSection2)
        Dim key As String = makekey(chainage.chainage)
        If chList.ContainsKey(key) = False Then
            chList.Add(key, chainage)
        End If
    End Sub

    ''' <summary>
    ''' Copies entries from another group by reference, skipping keys already present.
    ''' </summary>
    Public Sub addgroup(ByVal newgroup As clsChainageKeyList0)
        Dim thekvp As KeyValuePair(Of String, clsCHMSection2)
        For Each thekvp In newgroup.chList
            If chList.ContainsKey(thekvp.Key) = False Then
                chList.Add(thekvp.Key, thekvp.Value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each incoming entry gets a new tag with thetype and the curve details. A missing key gets a
    ''' fresh section holding only the chainage and this tag; an existing key gets the tag appended,
    ''' so a section can gather several tags.
    ''' </summary>
    Public Sub addgroupandtype(ByVal thetype As String, ByVal newgroup As clsChainageKeyList0)
        Dim thekvp As KeyValuePair(Of String, clsCHMSection2)
        For Each thekvp In newgroup.chList
            Dim [ctype] As New clsChainageInformationClass
            [ctype].labelType = thetype
            [ctype].curveNo = thekvp.Value.curveNo
            [ctype].curveType = thekvp.Value.curveType
            If chList.ContainsKey(thekvp.Key) = False Then
                Dim newch As New clsCHMSection2
                newch.chainage = thekvp.Value.chainage
                newch.grouptypes.Add([ctype])
                chList.Add(thekvp.Key, newch)
            Else
                Dim ch = chList.Item(thekvp.Key)
                ch.grouptypes.Add([ctype])
            End If
        Next
    End Sub
End Class
