' Fills a combo box with the texts for three fixed numbers. The same number list goes to the
' shared helpers, which build a pipe-separated list and convert between number and text forms.
Option Strict Off
Option Explicit On

Public Class cboTsAboveBelowCode

    ''' <summary>
    ''' One-based; combo starts at index 1, so element 0 is left out.
    ''' </summary>
    Dim pList() As Integer

    Public Function makePipeList() As String
        makePipeList = makePipeListH(pList)
    End Function

    Public Function subsNumber(ByRef tStr As String) As String
        subsNumber = makeNumberH(pList, tStr)
    End Function

    Public Function subsText(ByRef tStr As String) As String
        subsText = makeTextH(pList, tStr)
    End Function

    Private Sub Class_Initialize_Renamed()
        ReDim pList(3)
        pList(1) = 68
        pList(2) = 69
        pList(3) = 108
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub combo(ByRef cbo As System.Windows.Forms.ComboBox)
        Dim i As Integer
        cbo.Items.Clear()
        For i = 1 To UBound(pList)
            'UPGRADE_WARNING: Couldn't resolve default property of object cbo.AddItem. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
            On Error Resume Next
            ' Once On Error Resume Next is active, a lookup that raises skips only that item, so
            ' the box can hold fewer items than pList.
            cbo.Items.Add(ts(pList(i)).t)
        Next i
    End Sub
End Class
