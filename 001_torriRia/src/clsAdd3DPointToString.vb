' Gathers a run of 3D points for one surface. flush hands them to zdat.mysurface.addBreakLine as a
' single break line, with the label for all three text arguments, then starts a fresh list.
Option Explicit On
Public Class clsAdd3DPointToString
    Public xyz As List(Of sectionTYPEQZ)
    Private lastPt As sectionTYPEQZ
    Private _surfaceNo As Integer
    Private _Label As String
    Property Label() As String
        Get
            Return _Label
        End Get
        Set(ByVal value As String)
            _Label = value
        End Set
    End Property
    Sub New(ByVal surfaceNo As Integer)
        xyz = New List(Of sectionTYPEQZ)
        lastPt.xQZ = -1.0E+30
        _surfaceNo = surfaceNo
    End Sub

    Sub addPoint(ByVal pt As sectionTYPEQZ)
        If xyz.Count = 0 Then
            xyz.Add(pt)
            lastPt.xQZ = pt.xQZ
            lastPt.yQZ = pt.yQZ
            lastPt.levelQZ = pt.levelQZ
            Exit Sub
        End If
        'If pt has same x y z as lastPt then exit Sub
        If Math.Abs(pt.xQZ - lastPt.xQZ) < 0.001 Then
            If Math.Abs(pt.yQZ - lastPt.yQZ) < 0.001 Then
                If Math.Abs(pt.levelQZ - lastPt.levelQZ) < 0.001 Then
                    Exit Sub
                End If
            End If
        End If

        xyz.Add(pt)
        lastPt.xQZ = pt.xQZ
        lastPt.yQZ = pt.yQZ
        lastPt.levelQZ = pt.levelQZ
    End Sub

    Sub flush()
        If xyz.Count = 0 Then Exit Sub

        ' A single point is discarded rather than sent as a break line.
        If xyz.Count < 2 Then
            xyz = New List(Of sectionTYPEQZ)
            lastPt.xQZ = -1.0E+30
            Exit Sub
        End If

        zdat.mysurface.addBreakLine(_surfaceNo, xyz, _Label, _Label, _Label, 0)

        xyz = New List(Of sectionTYPEQZ)
        lastPt.xQZ = -1.0E+30
    End Sub
End Class
