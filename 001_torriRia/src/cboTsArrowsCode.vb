' Offers the four arrow styles as combo-box texts and maps between the shown text and
' arrowTypeEnum. SetUpList fills both arrays on first use, and every public method calls it first.
' The same index links a text to its enum value.
Option Compare Text
Option Strict Off
Option Explicit On

Public Class cboTsArrowsCode

    ''' <summary>
    ''' One-based; pList(i) and enumList(i) describe the same arrow style.
    ''' </summary>
    Dim pList() As String
    Dim enumList() As arrowTypeEnum
    Dim listSetUp As Boolean

    Public Function makePipeList() As String
        If Not listSetUp Then SetUpList()
        makePipeList = ""
        Dim i As Integer
        ' Each text is followed by "|", so the result ends with a separator.
        For i = 1 To UBound(pList)
            makePipeList = makePipeList & pList(i) & "|"
        Next i
    End Function

    Private Sub Class_Initialize_Renamed()
        listSetUp = False
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub SetUpList()
        If listSetUp Then Exit Sub
        listSetUp = True
        ReDim pList(4)
        ReDim enumList(4)

        pList(1) = GETTEXT(4216, "Solid Arc")
        pList(2) = GETTEXT(4217, "Triangle")
        pList(3) = GETTEXT(4218, "Solid Triangle")
        pList(4) = GETTEXT(4219, "Two Lines")
        enumList(1) = arrowTypeEnum.solidArc
        enumList(2) = arrowTypeEnum.triangle
        enumList(3) = arrowTypeEnum.solidTriangle
        enumList(4) = arrowTypeEnum.twoLines
    End Sub

    Public Sub combo(ByRef cbo As System.Windows.Forms.ComboBox, ByRef value As arrowTypeEnum)
        If Not listSetUp Then SetUpList()
        Dim i As Integer
        cbo.Items.Clear()
        For i = 1 To UBound(pList)
            'UPGRADE_WARNING: Couldn't resolve default property of object cbo.AddItem. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
            On Error Resume Next
            cbo.Items.Add(pList(i))
        Next i
        ' The enum's numeric value is used as the pList index. If that raises, the error is
        ' skipped and the box text stays as it was.
        On Error Resume Next
        cbo.Text = pList(value)
    End Sub

    ''' <summary>
    ''' Matching ignores case; text that matches no entry falls back to twoLines.
    ''' </summary>
    Public Function returnEnum(ByRef tStr As String) As arrowTypeEnum
        If Not listSetUp Then SetUpList()
        returnEnum = arrowTypeEnum.twoLines
        Dim i As Integer
        For i = 1 To UBound(pList)
            If UCase(tStr) = UCase(pList(i)) Then
                returnEnum = enumList(i)
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Returns oldNum unchanged when it equals one of the four enum values; otherwise it returns
    ''' twoLines.
    ''' </summary>
    Public Function checkNumber(ByRef oldNum As Integer) As arrowTypeEnum
        '--This sub checks an integer to see if it is a valid arrow type value
        If Not listSetUp Then SetUpList()
        Dim i As Integer
        For i = 1 To UBound(enumList)
            If oldNum = enumList(i) Then
                checkNumber = oldNum
                Exit Function
            End If
        Next i
        checkNumber = arrowTypeEnum.twoLines
    End Function

End Class
