' Holds one pit on a drainage branch: its ids, geometry marker, reference distance, chainage and
' plan position. It writes a fixed-width dump row and a "|"-separated record. breakstring reads
' that record back by field position.
Option Compare Text

Public Class clsDrainPitOnBranch
    Public localLinePitIPTPid As String
    Public globalPitNumber As Integer
    Public pitGeometryMarker As pitPointTypes
    Public referenceDistance As Double
    Public downStreamPointOUT As String
    Public chainage As Double
    Public x As Double
    Public y As Double
    ''' <summary>
    ''' Kept as text and written as is into both the dump row and the record; it defaults to "0".
    ''' </summary>
    Public isPlaceHolder As String = "0"
    Public branch As clsDrainBranch0
    Public epaNETID As String '' name of pitnode or storageNodes
    Public moveNumberUpdated As Boolean
    ''' <summary>
    ''' Extent of this single point, widened by offset.
    ''' </summary>
    Public Function returnMaxMinWithOffset(offset As Double) As clsMaxMinXY
        Dim lmaxmin As New clsMaxMinXY
        lmaxmin.checkPt(Me.x, Me.y)
        lmaxmin.applyOffset(offset)
        Return lmaxmin
    End Function
    Public Sub addToDump(ByVal output As List(Of String))
        Dim xstring As New Text.StringBuilder
        Dim nf As String = "##########0.000"

        With xstring
            .Append(Me.globalPitNumber.ToString.PadLeft(8))
            .Append(Me.localLinePitIPTPid.PadLeft(8))
            .Append(CInt(Me.pitGeometryMarker).ToString().PadLeft(5))
            .Append(Format(Me.referenceDistance, nf).PadLeft(14))
            ' Marks with "D" the pit that the parent network reports as first on this branch;
            ' branch and its parent network must be set.
            If (branch.ParentNetwork.isFirstPitByPit(branch.branchNumber, globalPitNumber)) Then
                .Append("D".PadLeft(5))
            Else
                .Append(" ".PadLeft(5))
            End If
            .Append(Format(Me.chainage, nf).PadLeft(14))

            .Append(Format(Me.x, nf).PadLeft(14)) ''now has x
            .Append(Format(Me.y, nf).PadLeft(14)) ''now has y
            .Append(Me.isPlaceHolder.PadLeft(5))
            ' The local id appears a second time at the end of the row, padded to 10.
            .Append(Me.localLinePitIPTPid.PadLeft(10))

        End With
        output.Add(xstring.ToString)
    End Sub
    ''' <summary>
    ''' Writes nine fields, in the order breakstring reads them; branch, epaNETID and
    ''' moveNumberUpdated are not included.
    ''' </summary>
    Public Function makestring() As String
        Dim lstring As New System.Text.StringBuilder

        appendItem(lstring, Me.localLinePitIPTPid)
        appendItem(lstring, Me.globalPitNumber)
        appendItem(lstring, Me.pitGeometryMarker)
        appendItem(lstring, Me.referenceDistance.ToString("G17"))
        appendItem(lstring, Me.downStreamPointOUT)
        appendItem(lstring, Me.chainage.ToString("G17"))
        appendItem(lstring, Me.x.ToString("G17"))
        appendItem(lstring, Me.y.ToString("G17"))
        appendItem(lstring, Me.isPlaceHolder)

        Return lstring.ToString
    End Function
    ''' <summary>
    ''' There is no error trap here, so a record with fewer than nine fields throws.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        Dim lstring() As String = Split(data, "|")
        Me.localLinePitIPTPid = lstring(0)
        Me.globalPitNumber = Val(lstring(1))
        Me.pitGeometryMarker = Val(lstring(2))
        Me.referenceDistance = myUVal(lstring(3))
        Me.downStreamPointOUT = lstring(4)
        Me.chainage = myUVal(lstring(5))
        Me.x = myUVal(lstring(6))
        Me.y = myUVal(lstring(7))
        Me.isPlaceHolder = lstring(8)
    End Sub

End Class
