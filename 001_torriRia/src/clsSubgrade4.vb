' Keeps one chainage group per code key. addChainageEntry appends an empty slot to every group,
' which returnNewEntry then fills; createSolids passes the shared counter through each group in
' dictionary order.
Imports Teigha.DatabaseServices

Public Class clsSubgrade4
    Public allCodes As New Dictionary(Of String, clsSubgrade3)

    Public Sub addChainageEntry()
        Dim t As clsSubgrade3

        For Each t In allCodes.Values
            t.chainages.Add(Nothing)
        Next

    End Sub
    Public Sub createSolids(ByRef objCounter As Integer, acTrans As Transaction, acBlkTblRec As BlockTableRecord)
        Dim t As clsSubgrade3
        For Each t In allCodes.Values
            Call t.createsolids(objCounter, acTrans, acBlkTblRec)
        Next


    End Sub


End Class
