' Packs a plotted item's identifying values into one caret-separated string and unpacks them
' again, so an item can be keyed by a single text value. makestring writes eight fields in a fixed
' order and breakstring reads them back by the same positions, so the two must change together.
Option Compare Text
Option Explicit On

Public Class clsPlotLayers21ItemKey
    Implements torriRia.ILabelsEditing
    Public chainage As Double
    Public offset As Double
    Public entityHandle As String
    Public rowID As Integer
    Public roadPlotID As Integer
    Public pageNumber As Integer
    Public profileNumber As Integer
    Public plotStyleID As Integer

    ''' <summary>
    ''' Each field, the last included, is followed by "^", so Split in breakstring yields a ninth,
    ''' empty piece that is ignored; chainage and offset go through fPbFormat with 10 and 3 and are
    ''' then trimmed.
    ''' </summary>
    Public Function makestring() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append(rowID)
        sb.Append("^")
        sb.Append(entityHandle)
        sb.Append("^")
        sb.Append(Trim(modPublics.myUtility.fPbFormat(chainage, 10, 3)))
        sb.Append("^")
        sb.Append(Trim(modPublics.myUtility.fPbFormat(offset, 10, 3)))
        sb.Append("^")
        sb.Append(pageNumber)
        sb.Append("^")
        sb.Append(roadPlotID)
        sb.Append("^")
        sb.Append(profileNumber)
        sb.Append("^")
        sb.Append(plotStyleID)
        sb.Append("^")
        makestring = sb.ToString

    End Function

    ''' <summary>
    ''' Needs at least eight "^"-separated pieces, or reading s(7) or an earlier index raises an
    ''' out-of-range error. Integer fields go through Val and then CInt, so a piece with no leading
    ''' number gives 0.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        Dim s() As String
        s = Split(data, "^")
        rowID = CInt(Val(s(0)))
        entityHandle = Trim(s(1))
        chainage = modStandardRoutines.myUVal(s(2))

        offset = modStandardRoutines.myUVal(s(3))

        pageNumber = CInt(Val(s(4)))
        roadPlotID = CInt(Val(s(5)))
        profileNumber = CInt(Val(s(6)))
        plotStyleID = CInt(Val(s(7)))

    End Sub

    Public Sub dummyForClassFactory() Implements ILabelsEditing.dummyForClassFactory
    End Sub
End Class
