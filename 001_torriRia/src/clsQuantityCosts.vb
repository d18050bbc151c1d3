' Loads material unit costs from a data-folder file at construction, one material,cost line each.
' itemCost prices a quantity and adds it to that material's running total, returnTotals appends a
' summary with a grand total, and clearTotals resets the totals. Without the file, usecosts stays
' False, so itemCost returns an empty string and returnTotals adds nothing.
Option Compare Text
Public Class clsQuantityCosts
    Public costlist As New List(Of clsQUantityItem0)
    Dim usecosts As Boolean = False
    Dim currency As String

    Public Sub New()
        Dim filestart(0), f1As As String

        f1As = filename()
        If Not PBFileExists(f1As) Then Exit Sub
        filestart = System.IO.File.ReadAllLines(filename)
        Try
            currency = ""
            For I = 0 To UBound(filestart)
                ' The item is added before parsing, so a line without a comma still leaves its
                ' material with a cost of 0.
                Dim cItem As New clsQUantityItem0
                costlist.Add(cItem)
                usecosts = True
                Try
                    Dim items() As String
                    items = Split(filestart(I), ",")

                    cItem.material = UCase(items(0))
                    cItem.cost = Val(items(1))
                    cItem.totalcost = 0
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception

        End Try
    End Sub
    Public Sub clearTotals()
        For Each it In costlist
            it.totalcost = 0
        Next
    End Sub
    Public Function filename() As String
        filename = zdat.filePaths.datafolder & "QuantityCosts.$"
    End Function
    ''' <summary>
    ''' Example: a unit cost of 2.5 and a quantity of 10 add 25 to the running total and return both
    ''' figures joined by a comma. An unknown material returns the currency and 0 and adds nothing.
    ''' </summary>
    Public Function itemCost(material As String, quantity As Double) As String
        If usecosts = False Then Return ""

        Dim it As clsQUantityItem0
        Dim cost As Double

        it = finditem(material)
        If it Is Nothing Then
            Return currency & "0"
        Else
            cost = quantity * it.cost
            it.totalcost = it.totalcost + cost
            Return currency & Trim(myUtility.fPbFormat(cost, 12, 1)) & "," & currency & Trim(myUtility.fPbFormat(it.totalcost, 12, 1))
        End If

    End Function

    Public Sub returnTotals(ByVal output As List(Of String))
        Dim totals As Double
        Dim lineout As String

        If usecosts = False Then Exit Sub

        totals = 0
        output.Add(" ")
        output.Add("Costing Summary")
        output.Add(" ")
        For Each it In costlist
            lineout = myUtility.fPbFormat(it.material, 15, 0) & currency & Trim(myUtility.fPbFormat(it.totalcost, 12, 0))
            output.Add(lineout)
            totals = totals + it.totalcost
        Next

        output.Add(" ")
        output.Add(myUtility.fPbFormat("Grand Total", 15, 0) & currency & Trim(myUtility.fPbFormat(totals, 12, 0)))

    End Sub
    ''' <summary>
    ''' Materials are stored in upper case and Option Compare Text also ignores case; the first of
    ''' any duplicates is returned.
    ''' </summary>
    Private Function finditem(material As String) As clsQUantityItem0
        material = UCase(material)
        For Each la In costlist
            If la.material = material Then Return la
        Next
        Return Nothing
    End Function
End Class
Public Class clsQUantityItem0
    Public material As String
    Public cost As Double
    Public totalcost As Double

End Class
