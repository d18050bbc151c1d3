' Implements IEditor2 members for this class: fid keeps its value in _Fid, and fillcombos copies
' the given strings into a local list.
Imports System.Windows.Forms

Partial Public Class clsEd2Tab67

    Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy



    End Function

    Public Sub fillcombos(data() As String)

        Dim str As New List(Of String)

        ' AddRange throws ArgumentNullException when data is Nothing.
        str.AddRange(data)


    End Sub
    Public Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            _Fid = value
        End Set
    End Property

End Class
