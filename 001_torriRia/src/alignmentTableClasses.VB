Option Compare Text
Imports System.Windows.Forms

Public Class clsAlignmentTable0
    Public item As String
    Public headingText As String
    Public prefix As String
    Public suffix As String
    Public decimals As String
    Public txtDColWidth As Double
    Public txtDTextHeight As Double
    Public font As String

    Public Sub New()
        item = ""
        headingText = ""
        prefix = ""
        suffix = ""
        decimals = ""
        font = ""
    End Sub

    Public Function makeString() As String
        Return FID & "|" & item & "|" & headingText & "|" & prefix & "|" & suffix & "|" & decimals & "|" & txtDColWidth.ToString & "|" & txtDTextHeight.ToString & "|" & font
    End Function

    Public Sub breakString(ByVal data As String)
        Dim vals() As String
        vals = Split(data, "|")
        item = vals(1)
        headingText = vals(2)
        prefix = vals(3)
        suffix = vals(4)
        decimals = vals(5)
        txtDColWidth = Val(vals(6))
        txtDTextHeight = Val(vals(7))
        font = vals(8)
    End Sub

    Public ReadOnly Property FID() As String
        Get
            FID = "AlTable"
        End Get
    End Property


    Public Sub writeToRow(ByVal row As DataGridViewRow)
        With row
            .Cells(0).Value = item
            .Cells(1).Value = headingText
            .Cells(2).Value = prefix
            .Cells(3).Value = suffix
            .Cells(4).Value = decimals
            .Cells(5).Value = Format(txtDColWidth, "####0.0")
            .Cells(6).Value = Format(txtDTextHeight, "####0.0")
            .Cells(7).Value = font
        End With
    End Sub

    Public Sub readFromRow(ByVal row As DataGridViewRow)
        With row
            item = .Cells(0).Value

            headingText = .Cells(1).Value
            prefix = .Cells(2).Value
            suffix = .Cells(3).Value
            decimals = .Cells(4).Value
            txtDColWidth = Val(.Cells(5).Value)
            txtDTextHeight = Val(.Cells(6).Value)
            font = .Cells(7).Value
        End With
    End Sub

End Class 'ALTABLE0

Public Class clsAlignmentTable99

    Public csvFlag As Boolean
    Public separateTable As Boolean
    Public sketch As Boolean
    Public spacing As String
    Public tableStyleName As String
    Public useElements As Boolean
    Public txtdColWidth1 As Double
    Public txtdColWidth2 As Double
    Public Function makeString() As String
        Dim temp As String
        temp = modStandardRoutines.convertBooleanToString(csvFlag) & "|"
        temp = temp & modStandardRoutines.convertBooleanToString(separateTable) & "|"
        temp = temp & modStandardRoutines.convertBooleanToString(sketch) & "|"
        temp = temp & spacing & "|"
        temp = temp & tableStyleName & "|"
        temp = temp & modStandardRoutines.convertBooleanToString(useElements) & "|"
        temp = temp & txtdColWidth1.ToString & "|"
        temp = temp & txtdColWidth2.ToString & "|"
        Return temp
    End Function

    Public Sub breakString(ByVal data As String)
        ' On Error Resume Next
        Dim vals() As String

        vals = Split(data, "|")
        csvFlag = modStandardRoutines.convertStringToBoolean(vals(0))
        separateTable = convertStringToBoolean(vals(1))
        sketch = convertStringToBoolean(vals(2))
        spacing = vals(3)
        tableStyleName = vals(4)
        useElements = convertStringToBoolean(vals(5))
        txtdColWidth1 = Val(vals(6))
        txtdColWidth2 = Val(vals(7))


    End Sub

    Public Sub New()
        spacing = ""
        tableStyleName = "Standard"
    End Sub
End Class

Public Class clsAlignmentElTable0
    Public element As String
    Public item As String
    Public text As String

    Public Sub New()
        element = ""
        item = ""
        text = ""
    End Sub

    Public ReadOnly Property FID() As String
        Get
            FID = "AlElements"
        End Get
    End Property

    Public Function makeString() As String
        Return FID & "|" & element & "|" & item & "|" & text
    End Function

    Public Sub breakString(ByVal data As String)
        Dim vals() As String

        vals = Split(data, "|")
        element = vals(1)
        item = vals(2)
        text = vals(3)
    End Sub

    Public Sub writeToRow(ByVal row As DataGridViewRow)
        With row
            .Cells(0).Value = element
            .Cells(1).Value = item
            .Cells(2).Value = text
        End With
    End Sub

    Public Sub readFromRow(ByVal row As DataGridViewRow)
        With row
            element = .Cells(0).Value
            item = .Cells(1).Value
            text = .Cells(2).Value
        End With
    End Sub


End Class 'ALElements
