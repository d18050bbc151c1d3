' Fills a combo box with two numbered texts followed by two fixed names, and builds a matching
' pipe list. subsNumber and subsText pass only the two numbers to the helpers, so the fixed names
' take no part in conversion.
Option Strict Off
Option Explicit On

Public Class cboTsBattersListCode

    Dim pList() As Integer

    Public Function makePipeList() As String
        makePipeList = makePipeListH(pList)
        ' The two fixed names are added with no trailing "|", in the same order that combo adds
        ' them.
        makePipeList = makePipeList & "Daylight Basin|BasicSlope"
    End Function

    Public Function subsNumber(ByRef tStr As String) As String
        subsNumber = makeNumberH(pList, tStr)
    End Function

    Public Function subsText(ByRef tStr As String) As String
        subsText = makeTextH(pList, tStr)
    End Function

    Private Sub Class_Initialize_Renamed()
        ReDim pList(2)
        pList(1) = 154
        pList(2) = 156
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
            cbo.Items.Add(ts(pList(i)).t)
        Next i
        ' Added after the loop, so they appear even if a numbered lookup failed.
        cbo.Items.Add("Daylight Basin")
        cbo.Items.Add("BasicSlope")
    End Sub
End Class
