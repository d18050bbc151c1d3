''' <summary>
''' Holds one layer row of an unstable template: a depth, a slope, and a material that defaults to
''' MAT1, read from and written back to a comma-separated line.
''' </summary>
Public Class clsUnstableTemplate0
    Implements IMakeBreak
    Public depth As Double
    Public slope As Double
    Public material As String = "MAT1"
    Public Sub breakString(ByVal data As String) Implements IMakeBreak.breakString
        Dim aa() As String
        aa = Split(data, ",", , 1)
        ' A missing field keeps its previous value, so '2.5,33' leaves the material as MAT1.
        On Error Resume Next
        depth = Val(aa(0))
        slope = Val(aa(1))
        material = Trim(UCase(aa(2)))
    End Sub

    Public Function makeARDString() As String Implements IMakeBreak.makeARDString
        Dim sb As New Text.StringBuilder
        sb.Append(depth.ToString)
        sb.Append(",")
        sb.Append(slope.ToString)
        sb.Append(",")
        sb.Append(material)
        ' The trailing comma yields an empty fourth field when the line is read back, and
        ' breakString ignores it.
        sb.Append(",")

        Return sb.ToString()
    End Function

    Public Function makeKey() As String Implements IMakeBreak.makeKey

    End Function

    Public Property ObjectHandle As String Implements IMakeBreak.ObjectHandle
        Get

        End Get
        Set(value As String)

        End Set
    End Property
End Class
