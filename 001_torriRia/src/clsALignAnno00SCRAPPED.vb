' Holds one alignment-annotation row as seven string fields and converts it to and from a single
' pipe-delimited record. makeARDString writes the fields in the same order that breakString reads
' them back by index, so the two must change together.
Option Compare Text

Public Class clsALignAnno00SCRAPPED

    Public chkSelect As String 'MUST BE IN FIRST COLUMN OF DATAGRIDVIEW
    Public RoadName As String
    Public roadType As String 'name alignment Or ROADCADUniqueID, CHSUniqueID, CHSNewName

    Public pointstyle As String
    Public chainlist As String
    Public chkUseOR As String

    Public alignGUID As String 'This is automatically discovered at runtime.

    Function makeARDString()
        Dim returnvalue As New System.Text.StringBuilder

        appendItem(returnvalue, chkSelect)
        appendItem(returnvalue, RoadName)
        appendItem(returnvalue, roadType)

        appendItem(returnvalue, pointstyle)
        appendItem(returnvalue, chainlist)
        appendItem(returnvalue, chkUseOR)
        appendItem(returnvalue, alignGUID)

        Return returnvalue.ToString
    End Function

    Sub breakString(ByVal data As String)

        Dim splits() As String = Split(data, "|")
        ' With On Error Resume Next, a record with fewer than seven fields leaves each missing
        ' field at its previous value instead of raising.
        On Error Resume Next
        chkSelect = Trim(splits(0))
        RoadName = Trim(splits(1))
        roadType = Trim(splits(2))

        pointstyle = Trim(splits(3))
        chainlist = Trim(splits(4))
        chkUseOR = Trim(splits(5))
        alignGUID = Trim(splits(6))

    End Sub

End Class
