' Caches extracted profiles in a dictionary keyed by surface, alignment and shift-alignment names.
' returnProfile looks up the cache and addProfile fills it, using the same key rule as
' clsExtractedProfiles0.returnKey so both agree on keys.
Option Explicit On

Public Class clsExtractedProfiles1
    Public allprofiles As Dictionary(Of String, clsExtractedProfiles0)

    Public Sub New()
        allprofiles = New Dictionary(Of String, clsExtractedProfiles0)
    End Sub

    Function returnProfile(ByVal surfacename As String, ByVal alignmentname As String, ByVal shiftalignmentname As String) As clsProfilePlotOnePt1
        Dim keystring As String = returnKey(surfacename, alignmentname, shiftalignmentname)
        If allprofiles.ContainsKey(keystring) Then
            Dim z As clsExtractedProfiles0 = allprofiles(keystring)
            Return z.theprofile
        Else
            ' Nothing is returned when no profile has been cached for that combination.
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' The names are joined with no separator, so ("A","BC","") and ("AB","C","") both give the key
    ''' "ABC".
    ''' </summary>
    Function returnKey(ByVal surfacename As String, ByVal alignmentname As String, ByVal shiftalignmentname As String) As String
        Return UCase(Trim(surfacename)) & UCase(Trim(alignmentname)) & UCase(Trim(shiftalignmentname))
    End Function

    Sub addProfile(ByVal surfacename As String, ByVal alignmentname As String, ByVal shiftalignmentname As String, profile As clsProfilePlotOnePt1)

        Dim z As clsExtractedProfiles0 = New clsExtractedProfiles0
        z.surfacename = surfacename
        z.alignmentname = alignmentname
        z.shiftalignmentname = shiftalignmentname
        Dim keystring As String = z.returnKey
        ' The first profile added under a key is kept; later adds with the same key are ignored
        ' rather than replacing it.
        If allprofiles.ContainsKey(keystring) Then Exit Sub
        z.theprofile = profile
        allprofiles.Add(keystring, z)
    End Sub

End Class
