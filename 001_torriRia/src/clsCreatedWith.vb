Option Compare Text

''' <summary>
''' Holds the lines of CreatedWith.txt from the data folder. A missing file gives an empty list.
''' </summary>
Public Class clsCreatedWith
    Private createdlist As List(Of String)
    Public Sub New()

        Dim fname As String
        fname = zdat.filePaths.datafolder & "CreatedWith.txt"
        createdlist = New List(Of String)
        If PBFileExists(fname) Then
            Dim inp() As String
            inp = System.IO.File.ReadAllLines(fname)
            createdlist.AddRange(inp)
        End If
    End Sub
    Public Function versioNo() As Double
        Dim s() As String
        Dim a As Double
        For Each itm In createdlist
            'itm : <Vers =8.2> if applicable
            If InStr(itm, "<Vers =") <> 0 Then
                s = Split(itm, "=")
                a = Val(s(1))
                Return a
            End If
        Next
        Return -1
    End Function
    Public Function hasFeature(ByVal feature As String) As Boolean
        ' searches the createdlist for the feature name and
        ' returns TRUE or FALSE as appropriate
        Dim s() As String

        For Each itm In createdlist
            'item <Feature =name>
            'returns true if the content of <Feature = ? > 
            '= the string, feature
            If InStr(itm, "<Feature =") <> 0 Then
                s = Split(itm, "=")
                If Trim(UCase(Split(s(1), ">")(0))) = Trim(UCase(feature)) Then
                    Return True
                End If
            End If
        Next
        Return False

    End Function
End Class
