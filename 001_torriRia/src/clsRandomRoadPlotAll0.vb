' Holds one road row of a multi-road plot list and round-trips it through a pipe-delimited record.
' The append order in makeARDString must match the split indexes in breakString, and
' logicalsetting is not part of the record.
Option Compare Text

Public Class clsRandomRoadPlotAll0
    Public chkSelect As String 'MUST BE IN FIRST COLUMN OF DATAGRIDVIEW
    Public RoadName As String
    Public roadType As String 'ROADCADUniqueID, CHSUniqueID, CHSNewName, GUID?

    Public codeGroup As String 'Text
    Public chainageManager As String 'Text
    Public plotStyle As String 'Text
    Public logicalsetting As String

    Public roadGUID As String 'This is automatically discovered at runtime.

    Function makeARDString()
        Dim returnvalue As New System.Text.StringBuilder

        appendItem(returnvalue, chkSelect)
        appendItem(returnvalue, RoadName)
        appendItem(returnvalue, roadType)

        appendItem(returnvalue, codeGroup)
        appendItem(returnvalue, chainageManager)
        appendItem(returnvalue, plotStyle)

        appendItem(returnvalue, roadGUID)
        Return returnvalue.ToString
    End Function

    Sub breakString(ByVal data As String)

        ' There is no error trap here, so a record with fewer than seven fields throws an index
        ' error partway through, after the earlier fields have already been overwritten.
        Dim splits() As String = Split(data, "|")
        chkSelect = Trim(splits(0))
        RoadName = Trim(splits(1))
        roadType = Trim(splits(2))

        codeGroup = Trim(splits(3))
        chainageManager = Trim(splits(4))
        plotStyle = Trim(splits(5))

        roadGUID = Trim(splits(6))
    End Sub

End Class
