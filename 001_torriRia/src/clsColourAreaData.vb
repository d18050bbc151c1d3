' Holds over-rule and form settings and converts them to and from pipe-delimited text. The two
' over-rule classes implement ORIOverRuleXData: makeString writes fields in a fixed order, and
' breakString splits on "|" and reads the fields back by position. objectKey, partialKey and
' bucketKey each build a key from the leading fields, each shorter than the one before. The
' pipe-form class reads its fields from index 1 onward, so element 0 of its string is skipped.
Option Compare Text

Public Class clsOverRulesRoadSectionPlot
    Implements ORIOverRuleXData
    Public stringID As String
    Public roadNumber As Integer
    Public bandID As Integer
    Public chainage As Double
    Public x, y As Double
    Sub New()
        ' A new object carries garsaTor.roadXsectPlotID as its identifier until breakString
        ' overwrites it.
        stringID = garsaTor.roadXsectPlotID
    End Sub
    Public Sub breakString(data As String) Implements ORIOverRuleXData.breakString
        Dim aData() As String
        aData = Split(data, "|")
        ' If the text has fewer than six parts, each out-of-range index raises an error that is
        ' skipped, so the missing fields keep their earlier values; for "A|3" only stringID and
        ' roadNumber change.
        On Error Resume Next
        stringID = aData(0)
        ' Val returns 0 for non-numeric text and stops at the first character it cannot parse.
        roadNumber = Val(aData(1))
        bandID = Val(aData(2))
        chainage = Val(aData(3))
        x = Val(aData(4))
        y = Val(aData(5))


    End Sub
    Public Function makeString() As String Implements ORIOverRuleXData.makeString
        Dim b As New Text.StringBuilder
        b.Append(stringID)
        b.Append("|")
        b.Append(roadNumber.ToString)
        b.Append("|")
        b.Append(bandID.ToString)
        b.Append("|")
        ' Invariant culture always writes a period as the decimal separator, which Val reads back
        ' regardless of locale; 12.5 becomes "12.5", never "12,5".
        b.Append(chainage.ToString(System.Globalization.CultureInfo.InvariantCulture))
        b.Append("|")
        b.Append(x.ToString(System.Globalization.CultureInfo.InvariantCulture))
        b.Append("|")
        b.Append(y.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Return b.ToString
    End Function

    ''' <summary>
    ''' Both x and y are left out, so plots with the same ID, road, band and chainage share one key.
    ''' Chainage here uses the current culture, unlike in makeString.
    ''' </summary>
    Public Function objectKey() As String Implements ORIOverRuleXData.objectKey
        Dim b As New Text.StringBuilder
        b.Append(stringID)
        b.Append("|")
        b.Append(roadNumber.ToString)
        b.Append("|")
        b.Append(bandID.ToString)
        b.Append("|")
        b.Append(chainage.ToString)
        b.Append("|")
        Return b.ToString
    End Function
    ''' <summary>
    ''' Groups plots by road number alone.
    ''' </summary>
    Public Function bucketKey() As String Implements ORIOverRuleXData.bucketKey
        Return roadNumber.ToString
    End Function
    Public Sub print() Implements ORIOverRuleXData.print

    End Sub
    ''' <summary>
    ''' The result is the same text as the start of objectKey's result for the same object.
    ''' </summary>
    Public Function partialKey() As String Implements ORIOverRuleXData.partialKey
        Dim b As New Text.StringBuilder
        b.Append(stringID)
        b.Append("|")
        b.Append(roadNumber.ToString)
        b.Append("|")
        Return b.ToString
    End Function

End Class
Public Class clsOverRulesCrossSection
    Implements ORIOverRuleXData
    Public SectionItemID As String
    Public BandID As Integer
    Public Sub breakString(data As String) Implements ORIOverRuleXData.breakString
        Dim aData() As String
        aData = Split(data, "|")
        ' A string without a second part leaves BandID at its earlier value.
        On Error Resume Next
        SectionItemID = aData(0)
        BandID = Val(aData(1))

    End Sub
    ''' <summary>
    ''' The trailing "|" makes Split return a third, empty part, which breakString ignores. The
    ''' output is identical to objectKey's.
    ''' </summary>
    Public Function makeString() As String Implements ORIOverRuleXData.makeString
        Dim b As New System.Text.StringBuilder
        b.Append(SectionItemID)
        b.Append("|")
        b.Append(BandID.ToString)
        b.Append("|")
        Return b.ToString
    End Function
    Public Function objectKey() As String Implements ORIOverRuleXData.objectKey
        Dim b As New System.Text.StringBuilder
        b.Append(SectionItemID)
        b.Append("|")
        b.Append(BandID.ToString)
        b.Append("|")
        Return b.ToString
    End Function
    Public Function bucketKey() As String Implements ORIOverRuleXData.bucketKey
        ' Groups cross sections by item ID alone.
        Return SectionItemID
    End Function
    Public Sub print() Implements ORIOverRuleXData.print

    End Sub
    Public Function partialKey() As String Implements ORIOverRuleXData.partialKey
        Dim b As New System.Text.StringBuilder
        b.Append(SectionItemID)
        b.Append("|")
        Return b.ToString
    End Function
End Class
Public Class clsfrmProfilePipes34Data
    Public txtsLayer As String
    Public txtIDrawingID As Integer
    ''' <summary>
    ''' Stored as text rather than Boolean, so it round-trips through the string unchanged.
    ''' </summary>
    Public chkSHowInside As String 'Boolean
    Public chkShowOutside As String 'Boolean
    Public cboPipeTextStyle As String
    Public cboPipeTextLocation As Integer
    Public cboUpstreamStyle As String
    Public cboDownStreamStyle As String
    Public cboPipeGroup As String
    Public cboStructureLayer As String
    Public chkAddEnds As String 'Boolean

    Public Sub breakString(param As String)
        On Error Resume Next
        Dim aData() As String
        aData = Split(param, "|")

        txtsLayer = aData(1)
        txtIDrawingID = Val(aData(2))
        chkSHowInside = aData(3)
        chkShowOutside = aData(4)
        cboPipeTextStyle = aData(5)
        cboPipeTextLocation = Val(aData(6))
        cboUpstreamStyle = aData(7)
        cboDownStreamStyle = aData(8)
        cboPipeGroup = aData(9)
        cboStructureLayer = aData(10)
        chkAddEnds = aData(11)
    End Sub
    Public Function makeString() As String
        ' The append order matches the indices breakString reads, so the two must change together.
        Dim results As New System.Text.StringBuilder
        appendItem(results, txtsLayer)
        appendItem(results, txtIDrawingID)
        appendItem(results, chkSHowInside)
        appendItem(results, chkShowOutside)
        appendItem(results, cboPipeTextStyle)
        appendItem(results, cboPipeTextLocation)
        appendItem(results, cboUpstreamStyle)
        appendItem(results, cboDownStreamStyle)
        appendItem(results, cboPipeGroup)
        appendItem(results, cboStructureLayer)
        appendItem(results, chkAddEnds)
        Return results.ToString
    End Function
End Class
