' Holds one road row with seven style fields and converts it to and from an eleven-field
' pipe-delimited record. makeARDString's append order and breakString's indexes must stay matched,
' and logicalsetting is not stored in the record.
Option Compare Text

Public Class clsRandomVCPlotAll0

    Public chkSelect As String 'MUST BE IN FIRST COLUMN OF DATAGRIDVIEW
    Public RoadName As String
    Public roadType As String 'ROADCADUniqueID, CHSUniqueID, CHSNewName, GUID?

    Public startStyle As String
    Public endStyle As String
    Public detailsStyle As String
    Public logicalsetting As String

    Public hiloStyle As String
    Public tangentStyle As String
    Public tangentStyleUphill As String
    Public IPStyle As String

    Public roadGUID As String 'This is automatically discovered at runtime.

    Function makeARDString()
        Dim returnvalue As New System.Text.StringBuilder

        appendItem(returnvalue, chkSelect)
        appendItem(returnvalue, RoadName)
        appendItem(returnvalue, roadType)

        appendItem(returnvalue, startStyle)
        appendItem(returnvalue, endStyle)
        appendItem(returnvalue, detailsStyle)

        appendItem(returnvalue, hiloStyle)
        appendItem(returnvalue, tangentStyle)
        appendItem(returnvalue, tangentStyleUphill)
        appendItem(returnvalue, IPStyle)

        appendItem(returnvalue, roadGUID)
        Return returnvalue.ToString
    End Function

    Sub breakString(ByVal data As String)

        Dim splits() As String = Split(data, "|")
        ' With On Error Resume Next, a shorter record leaves each missing field at its previous
        ' value. For example, a ten-field record leaves roadGUID unchanged while the other ten
        ' fields are refreshed.
        On Error Resume Next
        chkSelect = Trim(splits(0))
        RoadName = Trim(splits(1))
        roadType = Trim(splits(2))

        startStyle = Trim(splits(3))
        endStyle = Trim(splits(4))
        detailsStyle = Trim(splits(5))

        hiloStyle = Trim(splits(6))
        tangentStyle = Trim(splits(7))
        tangentStyleUphill = Trim(splits(8))
        IPStyle = Trim(splits(9))

        roadGUID = Trim(splits(10))
    End Sub

End Class
