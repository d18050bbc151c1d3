' Reads triangles from a fixed-column text file. The constructor finds the first line starting
' 090, then reads eight-line blocks of three point codes and three x y z points until a 999 line.
' nodata is True when the file is missing or has no 090 line.
Option Compare Text
Public Class mxTriangle
    ''' <summary>
    ''' Indexes 0 to 3 exist, but only 1 to 3 are filled, so index 0 stays Nothing.
    ''' </summary>
    Public tri(3) As clsXyzPointCode

    Sub New()
        For n = 1 To 3
            tri(n) = New clsXyzPointCode
        Next
    End Sub
End Class

Public Class clsReadMXTriangles
    Public nodata As Boolean
    Public fileRead As String
    Public triangles As List(Of mxTriangle)

    Sub New(ByVal filename As String)
        triangles = New List(Of mxTriangle)
        If PBFileExists(filename) = False Then
            nodata = True
            Exit Sub
        End If
        nodata = False
        fileRead = filename
        Dim filetxt As String()
        filetxt = System.IO.File.ReadAllLines(filename)
        Dim trianglestartline As Integer = 0
        For n = 0 To UBound(filetxt)
            If Mid(filetxt(n), 1, 3) = "090" Then
                trianglestartline = n + 1
                Exit For
            End If
        Next n
        If trianglestartline = 0 Then
            nodata = True
            Exit Sub
        End If

        ' Each block has its marker on line n, the codes in four-character columns on n+1 and the
        ' points on n+2 to n+4, and it skips n+5 to n+7.
        For n = trianglestartline To UBound(filetxt) Step 8
            If Mid(filetxt(n), 1, 3) = "999" Then Return
            Dim line1 As String = filetxt(n + 1)
            Dim t As New mxTriangle
            triangles.Add(t)
            t.tri(1).code = Trim(Mid(line1, 1, 4))
            t.tri(2).code = Trim(Mid(line1, 5, 4))
            t.tri(3).code = Trim(Mid(line1, 9, 4))
            convertline(t, filetxt(n + 2), 1)
            convertline(t, filetxt(n + 3), 2)
            convertline(t, filetxt(n + 4), 3)
        Next n

    End Sub
    Private Sub convertline(ByVal atri As mxTriangle, ByVal data As String, ByVal ptno As Integer)
        ' x, y and z occupy 23-character columns starting at 1, 24 and 47.
        atri.tri(ptno).x = Val(Mid(data, 1, 23))
        atri.tri(ptno).y = Val(Mid(data, 24, 23))
        atri.tri(ptno).z = Val(Mid(data, 47, 23))
    End Sub

End Class
