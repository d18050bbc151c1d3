' Keeps a list of named driveway definitions loaded from one text file and writes them back to it.
' The constructor reads the file: a <Name> line starts or reopens a driveway, and each <Item> line
' after it adds a clsDrivewayProfile0 to that driveway. saveDriveways rewrites the whole file from
' each driveway's own save output. Names are matched after trimming and without regard to case, so
' a name repeated in the file merges its items into one driveway.
Option Compare Text
Public Class clsDrivewayProfile2
    Private driveways As List(Of clsDriveWayProfile1) = New List(Of clsDriveWayProfile1)
    Private fName As String
    Function count() As Integer
        Return driveways.Count
    End Function

    Sub New(filename As String)
        fName = filename
        Call readDriveways()
    End Sub

    Sub readDriveways()
        ' A missing file leaves the list empty rather than raising an error.
        If Not (PBFileExists(fName)) Then Exit Sub
        Dim lines() As String = System.IO.File.ReadAllLines(fName)

        Dim onedriveway As clsDriveWayProfile1 = Nothing
        Dim oneItem As clsDrivewayProfile0

        For Each oneline As String In lines
            ' Under Option Compare Text the tag prefix matches in any case; lines starting with
            ' anything else, including leading spaces, are ignored.
            Select Case Mid(oneline, 1, 2)
                Case "<N"
                    oneline = Replace(oneline, "<Name>", "", 1, -1, CompareMethod.Text)
                    oneline = Replace(oneline, "</Name>", "", 1, -1, CompareMethod.Text)
                    onedriveway = createNewDriveWay(oneline)
                Case "<I"
                    oneline = Replace(oneline, "<Item>", "", 1, -1, CompareMethod.Text)
                    oneline = Replace(oneline, "</Item>", "", 1, -1, CompareMethod.Text)
                    oneItem = New clsDrivewayProfile0
                    oneItem.breakString(oneline)
                    ' Items attach to the most recent Name line, so a Name line must come before
                    ' the first Item line.
                    onedriveway.roadProfiles.Add(oneItem)
            End Select
        Next

    End Sub

    Sub returnNameList(ByRef list As List(Of String))
        ' The caller's variable is pointed at a new list, so any list it held before is left
        ' unchanged.
        list = New List(Of String)

        Dim enu As List(Of clsDriveWayProfile1).Enumerator = driveways.GetEnumerator

        Do While enu.MoveNext
            With enu.Current
                list.Add(.roadWayName)
            End With
        Loop
    End Sub
    Sub saveDriveways()
        Dim lines As New List(Of String)

        Dim enu As List(Of clsDriveWayProfile1).Enumerator = driveways.GetEnumerator

        Do While enu.MoveNext
            With enu.Current
                .save(lines)
            End With
        Loop
        ' Overwrites the file, so driveways removed with delete leave the disk only when this
        ' runs.
        System.IO.File.WriteAllLines(fName, lines.ToArray)
    End Sub
    Function findDriveway(name As String, ByRef driveway As clsDriveWayProfile1) As Boolean

        ' createNewDriveWay stores roadWayName trimmed, so trimming the search name lets padded
        ' names match.
        name = Trim(name.ToUpper)

        Dim enu As List(Of clsDriveWayProfile1).Enumerator = driveways.GetEnumerator

        Do While enu.MoveNext
            With enu.Current
                If .roadWayName.ToUpper = name Then
                    driveway = enu.Current
                    Return True
                End If
            End With
        Loop
        driveway = Nothing
        Return False

    End Function

    Function createNewDriveWay(name As String) As clsDriveWayProfile1
        Dim thedriveway As clsDriveWayProfile1 = Nothing

        ' An existing driveway with the same name is returned instead of a second one being added.
        If (findDriveway(name, thedriveway)) Then

        Else
            thedriveway = New clsDriveWayProfile1
            thedriveway.roadWayName = Trim(name)
            driveways.Add(thedriveway)

        End If
        Return thedriveway

    End Function
    Sub cloneDriveways(driveway As clsDrivewayProfile2)
        Dim newdriveway As clsDriveWayProfile1 = Nothing
        Dim newitem As clsDrivewayProfile0 = Nothing

        Dim enu As List(Of clsDriveWayProfile1).Enumerator = driveway.driveways.GetEnumerator

        Do While enu.MoveNext
            With enu.Current
                ' Driveways whose names already exist here are left as they are rather than
                ' merged.
                If (findDriveway(.roadWayName, newdriveway)) Then

                Else
                    newdriveway = createNewDriveWay(.roadWayName)
                    Dim enu2 As List(Of clsDrivewayProfile0).Enumerator = .roadProfiles.GetEnumerator
                    Do While enu2.MoveNext
                        With enu2.Current
                            newitem = New clsDrivewayProfile0
                            ' Each copied item is rebuilt from its makeString text by breakString,
                            ' so this collection gets new item objects.
                            newitem.breakString(.makeString)
                            newdriveway.roadProfiles.Add(newitem)
                        End With
                    Loop
                End If
            End With
        Loop
        ' The combined list is written to this collection's own file.
        Call saveDriveways()
    End Sub
    Sub fillCOmbo(cbo As ComboBox)
        cbo.Items.Clear()
        Dim enu As List(Of clsDriveWayProfile1).Enumerator = driveways.GetEnumerator

        Do While enu.MoveNext
            With enu.Current
                cbo.Items.Add(.roadWayName)
            End With
        Loop

    End Sub

    Sub delete(name As String)
        ' Unlike findDriveway the name is not trimmed, only the first match is removed, and
        ' nothing is written until saveDriveways runs.
        name = UCase(name)

        Dim driveway As clsDriveWayProfile1 = Nothing
        Dim enu As List(Of clsDriveWayProfile1).Enumerator = driveways.GetEnumerator

        Do While enu.MoveNext
            With enu.Current
                If .roadWayName.ToUpper = name Then
                    driveway = enu.Current
                    Exit Do
                End If
            End With
        Loop
        If driveway IsNot Nothing Then

            driveways.Remove(driveway)
        End If
    End Sub
End Class
