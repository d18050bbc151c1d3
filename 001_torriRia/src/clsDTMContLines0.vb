' Stores one contour line segment and turns it into pipe-separated text. The full form is
' "CONTBYLINE|x1|y1|x2|y2|setting"; the form string leaves out setting because the grid keeps
' setting in its own column. The break methods skip field 0 and read fields by position.
Option Compare Text

<Serializable()>
Public Class clsDTMContLines0
    Public x1 As Double
    Public y1 As Double
    Public x2 As Double
    Public y2 As Double
    Public setting As String = "Major"
    Public lineNumber As Integer

    Public Function fid() As String
        Return "CONTBYLINE"
    End Function
    Public Function makeString() As String
        Return Me.fid() & "|" & Me.x1.ToString & "|" & Me.y1.ToString & "|" & Me.x2.ToString & "|" & Me.y2.ToString _
                & "|" & Me.setting
    End Function

    Public Function makeFormString() As String
        Return Me.fid() & "|" & Me.x1.ToString & "|" & Me.y1.ToString & "|" & Me.x2.ToString & "|" & Me.y2.ToString
    End Function

    Public Sub breakString(ByVal data As String)
        ' A short string raises an error at the first missing index; execution resumes there, so
        ' that field and later ones keep their previous values, and setting stays "Major" on a new
        ' object.
        On Error Resume Next
        Dim strarray() As String
        strarray = Split(data, "|")
        Me.x1 = Val(strarray(1))
        Me.y1 = Val(strarray(2))
        Me.x2 = Val(strarray(3))
        Me.y2 = Val(strarray(4))
        Me.setting = strarray(5)

    End Sub

    Public Sub breakFormString(ByVal data As String)
        On Error Resume Next
        Dim strarray() As String
        strarray = Split(data, "|")
        Me.x1 = Val(strarray(1))
        Me.y1 = Val(strarray(2))
        Me.x2 = Val(strarray(3))
        Me.y2 = Val(strarray(4))
    End Sub
End Class
