' Holds eight border check states as strings, four for a header and four for a body. makestring
' concatenates them through appendItem in a fixed order, and breakstring reads them back from
' |-separated fields in that same order.
Option Compare Text
Public Class clsBandLineControl
    Public chkHeadBottom As String
    Public chkHeadTop As String
    Public chkHeadLeft As String
    Public chkHeadRight As String
    Public chkBodyBottom As String
    Public chkBodyTop As String
    Public chkBodyLeft As String
    Public chkBodyRight As String

    Public Function makestring() As String
        Dim outstr As System.Text.StringBuilder
        outstr = New System.Text.StringBuilder

        appendItem(outstr, chkHeadBottom)
        appendItem(outstr, chkHeadTop)
        appendItem(outstr, chkHeadLeft)
        appendItem(outstr, chkHeadRight)
        appendItem(outstr, chkBodyBottom)
        appendItem(outstr, chkBodyTop)
        appendItem(outstr, chkBodyLeft)
        appendItem(outstr, chkBodyRight)

        Return outstr.ToString
    End Function
    Public Sub breakstring(ByVal data As String)
        Dim listData() As String

        ' At least eight fields are needed; a shorter string throws at the first missing index,
        ' after the members before it have already been assigned.
        listData = Split(data, "|")


        chkHeadBottom = listData(0)
        chkHeadTop = listData(1)
        chkHeadLeft = listData(2)
        chkHeadRight = listData(3)
        chkBodyBottom = listData(4)
        chkBodyTop = listData(5)
        chkBodyLeft = listData(6)
        chkBodyRight = listData(7)

    End Sub

End Class
