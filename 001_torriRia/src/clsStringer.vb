' Loads terrain data for one folder from up to four CSV files. Breaklines come from dtmdata_bls,
' points from dtmdata_pts, and boundary polylines from dtmdata_HIDE and dtmdata_XBND. The
' constructor runs each reader in its own Try block, so an error in one file leaves that list as
' far as it got while the other lists still load. A missing file gives an empty list, except that
' each boundary list starts with one empty polyline. count adds up the points and all breakline
' vertices.
Option Compare Text
Imports ArdComms
Imports Teigha.Geometry
Public Class clsStringer

End Class

Public Class clsStringerBreaklines
    Public label As String
    ''' <summary>
    ''' Vertices in the order they appear in the file.
    ''' </summary>
    Public points As New Point3dCollection
End Class
Public Class stringerBoundaries

End Class

Public Class stringerCollection
    Public filePath As String
    Public breaklines As List(Of clsStringerBreaklines)
    Public points As List(Of clsXyzPoint)
    Public hideBdy As List(Of clsStringerBreaklines)
    Public bdy As List(Of clsStringerBreaklines)

    Public Sub New(tfilepath As String)
        ' Each file name below is appended directly to this path, which is first passed through
        ' pbFixed.
        Me.filePath = pbFixed(tfilepath)
        Try
            Call readBreak()
        Catch ex As Exception

        End Try

        Try
            Call readpts()
        Catch ex As Exception

        End Try
        Try
            Call readHideBdy()
        Catch ex As Exception

        End Try
        Try
            Call readBdy()
        Catch ex As Exception

        End Try


    End Sub

    Public Sub readHideBdy()

        hideBdy = New List(Of clsStringerBreaklines)
        Dim tStrings() As String
        Dim tline As clsStringerBreaklines = New clsStringerBreaklines
        ' The first polyline is added before reading, so points before any END line go into it.
        ' Each END starts a new polyline, so a file that ends with END leaves an empty polyline
        ' last.
        hideBdy.Add(tline)
        If PBFileExists(Me.filePath & "dtmdata_HIDE.csv") Then
            tStrings = IO.File.ReadAllLines(filePath & "dtmdata_HIDE.csv")
            For Each tstring In tStrings
                If Trim(tstring.ToUpper) = "END" Then
                    tline = New clsStringerBreaklines
                    tline.label = "HIDE"
                    hideBdy.Add(tline)
                    Continue For
                End If
                Dim arComps() As String = Split(tstring, ",")
                ' Only the first two columns are read, and Z is set to 0.
                Dim pt As New Point3d(Val(arComps(0)), Val(arComps(1)), 0#)
                tline.points.Add(pt)
            Next tstring
        End If


    End Sub
    Public Sub readBdy()

        bdy = New List(Of clsStringerBreaklines)
        Dim tStrings() As String
        Dim tline As clsStringerBreaklines = New clsStringerBreaklines
        ' Uses the same layout as dtmdata_HIDE: END separates polylines, and each polyline after
        ' the first is also labelled HIDE.
        bdy.Add(tline)
        If PBFileExists(Me.filePath & "dtmdata_XBND.csv") Then
            tStrings = IO.File.ReadAllLines(filePath & "dtmdata_XBND.csv")
            For Each tstring In tStrings
                If Trim(tstring.ToUpper) = "END" Then
                    tline = New clsStringerBreaklines
                    tline.label = "HIDE"
                    bdy.Add(tline)
                    Continue For
                End If
                Dim arComps() As String = Split(tstring, ",")
                Dim pt As New Point3d(Val(arComps(0)), Val(arComps(1)), 0#)
                tline.points.Add(pt)
            Next tstring
        End If


    End Sub


    Public Sub readpts()
        points = New List(Of clsXyzPoint)
        Dim tStrings() As String
        Dim tPoint As clsXyzPoint

        If PBFileExists(filePath & "dtmdata_pts.csv") Then
            tStrings = IO.File.ReadAllLines(filePath & "dtmdata_pts.csv")
            For Each tstring In tStrings

                ' Each line needs at least three comma-separated values for x, y and z; Val turns
                ' non-numeric text into 0.
                Dim arComps() As String = Split(tstring, ",")

                tPoint = New clsXyzPoint
                tPoint.x = Val(arComps(0))
                tPoint.y = Val(arComps(1))
                tPoint.z = Val(arComps(2))
                points.Add(tPoint)
            Next tstring
        End If


    End Sub
    Public Sub readBreak()
        breaklines = New List(Of clsStringerBreaklines)
        Dim tStrings() As String
        Dim tbreaks As clsStringerBreaklines
        Dim pt As Point3d
        If PBFileExists(filePath & "dtmdata_bls.csv") Then
            tStrings = IO.File.ReadAllLines(filePath & "dtmdata_bls.csv")
            For Each tstring In tStrings
                ' A line with no comma is a label that starts a new breakline, and the x,y,z lines
                ' after it add vertices; e.g. "B1" followed by "1,2,3" gives breakline B1 with
                ' vertex (1,2,3).
                If InStr(tstring, ",") = 0 Then
                    tbreaks = New clsStringerBreaklines
                    tbreaks.label = tstring
                    breaklines.Add(tbreaks)
                Else
                    Dim arComps() As String = Split(tstring, ",")
                    pt = New Point3d(Val(arComps(0)), Val(arComps(1)), Val(arComps(2)))
                    tbreaks.points.Add(pt)
                End If
            Next tstring
        End If
    End Sub
    ''' <summary>
    ''' Needs points and breaklines to be set; boundary vertices are not counted.
    ''' </summary>
    Public Function count() As Integer
        count = points.Count
        For Each tbreak In breaklines
            count = count + tbreak.points.Count
        Next

    End Function

End Class
