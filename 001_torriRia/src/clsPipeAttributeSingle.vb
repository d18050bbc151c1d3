' Pipe attributes with upstream and downstream text values are written to pipe-separated lines and
' read back, while a collection keyed by trimmed upper-case code keeps one attribute per code and
' writes every one under a single ID.
Option Compare Text

Public Class clsPipeAttributeSingle0
    Public Code As String
    Public USvalue As String
    Public DSValue As String
    Public type As String
    Private _isPair As Integer

    ''' <summary>
    ''' Fields run ID, Code, type, USvalue, DSValue, pair flag, e.g. ID 7, code PIT, type N, values
    ''' 1.2 and 1.0, paired gives "7|PIT|N|1.2|1.0|1".
    ''' </summary>
    Public Function makeSTring(ByVal ID As Integer) As String
        Return (ID & "|" & Code & "|" & type & "|" & USvalue & "|" & DSValue & "|" & _isPair)
    End Function

    Public Sub breakString(ByVal data As String)

        ' Field 0, the ID, is ignored; a line with fewer than six fields keeps the fields already
        ' read and the empty Catch leaves the rest unchanged.
        Dim s() As String = Split(data, "|")
        Try
            Code = Trim(s(1))
            type = Trim((s(2)))
            USvalue = Trim(s(3))
            DSValue = Trim(s(4))
            ' Val gives 0 for non-numeric text, so that reads as not paired.
            _isPair = Val(s(5))
        Catch ex As Exception

        End Try
    End Sub


    Public Property isPair As Boolean
        Get
            If _isPair = 0 Then
                Return False
            Else
                Return True
            End If
        End Get
        Set(value As Boolean)
            If value Then _isPair = 1 Else _isPair = 0
        End Set
    End Property

End Class

Public Class clsPipeAttributeSingle1
    Public attributes As New Dictionary(Of String, clsPipeAttributeSingle0)

    Public Sub addItem(ByVal item As clsPipeAttributeSingle0)
        Dim c As String = Trim(UCase(item.Code))
        If Not attributes.ContainsKey(c) Then
            attributes.Add(c, item)
        Else
            attributes.Remove(c)
            attributes.Add(c, item)
        End If
    End Sub
    Public Function returnItem(ByVal code As String) As clsPipeAttributeSingle0
        Dim c As String = Trim(UCase(code))
        If Not attributes.ContainsKey(c) Then
            Return Nothing
        Else
            Return attributes(c)
        End If
    End Function
    Public Sub writeout(ByVal ID As Integer, ByVal output As List(Of String))
        For Each kvp As KeyValuePair(Of String, clsPipeAttributeSingle0) In attributes
            output.Add(kvp.Value.makeSTring(ID))
        Next
    End Sub
End Class
