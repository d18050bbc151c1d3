' Keeps the road names used for intersection work, loaded from RoadIntersectList.inter in the data
' folder. addName, deleteRoadName and rename compare names trimmed and ignoring case. Any change
' rewrites the whole file at once, keeping list and file in step. Deletions and renames also clear
' zdat.intersectionsHaveBeenCalculated.
Option Compare Text

Public Class clsRoadIntersectionList
    Public roadnamelist As List(Of String)
    Public Sub New()
        Dim a As String
        roadnamelist = New List(Of String)
        a = filename()
        If PBFileExists(a) Then
            Dim aa() As String
            aa = System.IO.File.ReadAllLines(a)
            roadnamelist.AddRange(aa)
        End If
    End Sub
    Public Function filename() As String
        Return zdat.filePaths.datafolder & "RoadIntersectList.inter"
    End Function
    Public Function addName(ByVal roadname As String) As Boolean
        ' this routine adds the parameter name to the list and
        ' returns true if it wasn't (alraeady) in the list
        ' it returns FALSE if it was in the list (already)
        For Each itm In roadnamelist
            ' Names match ignoring case and surrounding spaces, so " Main St" is refused after
            ' "MAIN ST". A new name is stored exactly as given.
            If Trim(UCase(itm)) = Trim(UCase(roadname)) Then
                Return False
            End If
        Next
        roadnamelist.Add(roadname)
        System.IO.File.WriteAllLines(filename, roadnamelist.ToArray)
        Return True
    End Function
    Public Sub returnRoadNameList(ByRef namelist() As clsRoadNameForInter)
        Dim n As Integer
        ' The array is sized Count+1 and filled from index 1, leaving namelist(0) as Nothing, so
        ' two names give UBound 2.
        ReDim namelist(roadnamelist.Count)
        n = 0
        For Each itm In roadnamelist
            n = n + 1
            namelist(n) = New clsRoadNameForInter
            namelist(n).roadname = itm
            namelist(n).description = "R-"
        Next

    End Sub
    Public Sub deleteRoadName(ByVal roadname As String)
        Dim thei As Integer
        Dim isFound As Boolean
        thei = -1
        isFound = False
        For Each itm In roadnamelist
            ' thei starts at -1, so after the loop it holds the zero-based index of the first
            ' match, and only that first match is removed.
            thei = thei + 1
            If Trim(UCase(itm)) = Trim(UCase(roadname)) Then
                isFound = True
                Exit For
            End If
        Next
        If isFound Then
            If thei < 0 Then
                Exit Sub
            End If
            roadnamelist.RemoveAt(thei)
            zdat.intersectionsHaveBeenCalculated = False
            System.IO.File.WriteAllLines(filename, roadnamelist.ToArray)
        End If
    End Sub
    Public Sub rename(ByVal oldroadname As String, ByVal newroadname As String)
        Dim thei As Integer
        Dim isFound As Boolean
        thei = -1
        isFound = False
        For Each itm In roadnamelist
            thei = thei + 1
            If Trim(UCase(itm)) = Trim(UCase(oldroadname)) Then
                isFound = True
                Exit For

            End If
        Next
        If isFound Then
            If thei < 0 Then
                Exit Sub
            End If
            roadnamelist(thei) = newroadname
            zdat.intersectionsHaveBeenCalculated = False
            System.IO.File.WriteAllLines(filename, roadnamelist.ToArray)
        End If
    End Sub
End Class
