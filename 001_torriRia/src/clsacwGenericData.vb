' Settings objects are turned into delimited strings and rebuilt from them. genericData joins 14
' sections with "\G#@", each one produced by a member's own makestring or makeARDString. Its
' breakstring splits on the same marker and hands each piece back by position. Within a section,
' fields are written and read by index, so the order in each makestring must match its breakString
' exactly.
Option Compare Text

Imports ardAssemblyOne.StandardRoutines
Imports csdControls

Public Class clsgenericProfileAnnotations

    Public plotitems As New List(Of headingandstylePROFILEPLOT)
    Public txtdDetailsYAdjustment As Double
    Public cboAltSymbolLeft As String
    Public cboAltSymbolRight As String
    Public txtdmindistToDetailsHor As Double
    Public chkIPOnlyAtGradeBreak As String
    Public cboVCDetailsStyle As String
    Public cboPlusGradeStyle As String
    Public cboMinusGradeStyle As String
    Public cboCommonTPStyle As String
    Public cbochainagelist As String

    Public pointlist As New clsLayoutPoints1

    ''' <summary>
    ''' Builds three parts separated by "^^": the scalar fields, then the plot items each followed
    ''' by "\#@", then the point list.
    ''' </summary>
    Public Function makestring() As String
        Dim sb As New System.Text.StringBuilder

        ' G17 formatting keeps enough digits for the double to survive the round trip through
        ' breakString unchanged.
        appendItem(sb, txtdDetailsYAdjustment.ToString("G17"))
        appendItem(sb, cboAltSymbolLeft)
        appendItem(sb, cboAltSymbolRight)
        appendItem(sb, txtdmindistToDetailsHor.ToString("G17"))
        appendItem(sb, chkIPOnlyAtGradeBreak)
        appendItem(sb, cboVCDetailsStyle)
        appendItem(sb, cboPlusGradeStyle)
        appendItem(sb, cboMinusGradeStyle)
        appendItem(sb, cboCommonTPStyle)
        appendItem(sb, cbochainagelist)
        sb.Append("^^")

        For Each p As headingandstylePROFILEPLOT In plotitems
            sb.Append(p.makeString)
            sb.Append("\#@")
        Next
        sb.Append("^^")



        sb.Append(pointlist.makestring)
        Dim red As String = sb.ToString
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Reads the three "^^" parts by position. Each part is parsed in its own Try, so a failure in
    ''' one part does not stop the parts after it.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim ar() As String = Split(data, "^^")
        Dim bits() As String = Split(ar(0), "|")

        ' The list is cleared before parsing, so a repeated call does not duplicate items. If
        ' ar(1) is missing, the list stays empty.
        plotitems.Clear()
        Dim h As headingandstylePROFILEPLOT

        ' If bits has fewer than 10 entries, the fields before the missing index are assigned. The
        ' remaining fields keep their previous values.
        Try
            txtdDetailsYAdjustment = myUVal(bits(0))
            cboAltSymbolLeft = bits(1)
            cboAltSymbolRight = bits(2)
            txtdmindistToDetailsHor = myUVal(bits(3))
            chkIPOnlyAtGradeBreak = bits(4)
            cboVCDetailsStyle = bits(5)
            cboPlusGradeStyle = bits(6)
            cboMinusGradeStyle = bits(7)
            cboCommonTPStyle = bits(8)
            cbochainagelist = bits(9)

        Catch ex As Exception

        End Try


        Try
            bits = Split(ar(1), "\#@")
            For Each s As String In bits
                ' Skips blank entries, including the empty piece after the trailing "\#@" that
                ' makestring always writes.
                If Trim(s) <> "" Then
                    h = New headingandstylePROFILEPLOT
                    h.breakString(s)
                    plotitems.Add(h)
                End If
            Next

        Catch ex As Exception

        End Try

        Try
            ' A string with no second "^^" throws here, and the point list is left as it was.
            pointlist.breakString(ar(2))
        Catch ex As Exception

        End Try

    End Sub

End Class

Public Class clsGenericMasking
    Public optMaskingOptions As Integer
    Public optPoint1 As Integer
    Public optPoint2 As Integer
    Public cboLeftMaskAlignment As String
    Public cboLeftMaskCode As String
    Public txtdLeftMaskOffset As Double
    Public cborightmaskAlignment As String
    Public cborightmaskcode As String
    Public txtdrightmaskoffset As Double


    ''' <summary>
    ''' Defaults to 1; breakString also forces any value of zero or below back to 1.
    ''' </summary>
    Public optPlotOptions As Integer = 1

    Public Function makestring() As String
        Dim sb As New System.Text.StringBuilder

        appendItem(sb, CStr(optMaskingOptions))
        appendItem(sb, CStr(optPoint1))
        appendItem(sb, CStr(optPoint2))
        appendItem(sb, cboLeftMaskAlignment)
        appendItem(sb, cboLeftMaskCode)
        appendItem(sb, txtdLeftMaskOffset.ToString("G17"))
        appendItem(sb, cborightmaskAlignment)
        appendItem(sb, cborightmaskcode)
        appendItem(sb, txtdrightmaskoffset.ToString("G17"))
        appendItem(sb, CStr(optPlotOptions))

        Return sb.ToString
    End Function

    ''' <summary>
    ''' There is no Try here, so fewer than 10 "|" fields throws IndexOutOfRangeException. Inside
    ''' genericData.breakstring that exception is caught, and it stops the sections after masking.
    ''' Val gives 0 for non-numeric text. CInt rounds, so "2.7" becomes 3.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim bits() As String = Split(data, "|")
        optMaskingOptions = CInt(Val(bits(0)))
        optPoint1 = CInt(Val(bits(1)))
        optPoint2 = CInt(Val(bits(2)))
        cboLeftMaskAlignment = bits(3)
        cboLeftMaskCode = bits(4)
        txtdLeftMaskOffset = myUVal(bits(5))
        cborightmaskAlignment = bits(6)
        cborightmaskcode = bits(7)
        txtdrightmaskoffset = myUVal(bits(8))
        optPlotOptions = CInt(Val(bits(9)))
        ' For example, a blank, "0" or "-1" tenth field becomes 1.
        If optPlotOptions <= 0 Then optPlotOptions = 1
    End Sub


End Class

''' <summary>
''' Holds a plain string list and delegates its encoding to clsACW.
''' </summary>
Public Class clsMergeTheseBands
    Public flexMergeItems As New List(Of String)

    Public Function makestring() As String
        Return clsACW.makeStringfromList(flexMergeItems)
    End Function

    Public Sub breakString(data As String)
        ' Assigns the list returned by clsACW, so code still holding the previous list does not
        ' see the parsed items.
        flexMergeItems = clsACW.breakStringFromList(data)
    End Sub
End Class

Public Class clsFlexAddTo
    Public flexAddTo As New List(Of String)
    Public Function makestring() As String
        Return clsACW.makeStringfromList(flexAddTo)
    End Function

    Public Sub breakString(data As String)
        flexAddTo = clsACW.breakStringFromList(data)
    End Sub
End Class

Public Class clsFlexUseFrom
    Public flexUseFrom As New List(Of String)
    Public Function makestring() As String
        Return clsACW.makeStringfromList(flexUseFrom)
    End Function

    Public Sub breakString(data As String)
        flexUseFrom = clsACW.breakStringFromList(data)
    End Sub
End Class


Public Class genericData

    Public baseSettings As New clsgenericDataBasicSettings
    Public filter As New clsgenericFilter
    Public bandLines As New clsgenericBandLines
    Public labelStyles As New clsgenericLabelStyles
    Public xfall As New clsgenericXFalls
    Public masking As New clsGenericMasking

    Public merge As New clsMergeTheseBands
    Public addToOffsetList As New clsFlexAddTo
    Public useOffsetList As New clsFlexUseFrom
    Public htDiff As New clsgenericHtDiff

    Public dLayers As New clsGenericLayers
    Public dSUrface As New clsGenericCSDSurface

    Public dRoadIndex As New clsGenericRoadIndex

    Public dProfileAnnotations As New clsgenericProfileAnnotations


    ''' <summary>
    ''' Section order here fixes the index each section gets in breakstring. The final "\G#@" gives
    ''' Split a 15th, empty piece that is never read.
    ''' </summary>
    Public Function makestring() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append(baseSettings.makestring)
        sb.Append("\G#@")
        sb.Append(filter.makestring)
        sb.Append("\G#@")
        sb.Append(bandLines.makeString)
        sb.Append("\G#@")
        sb.Append(labelStyles.makestring)
        sb.Append("\G#@")
        sb.Append(xfall.makestring)
        sb.Append("\G#@")
        sb.Append(masking.makestring)
        sb.Append("\G#@")
        sb.Append(merge.makestring)
        sb.Append("\G#@")
        sb.Append(addToOffsetList.makestring)
        sb.Append("\G#@")
        sb.Append(useOffsetList.makestring)
        sb.Append("\G#@")
        sb.Append(htDiff.makeARDString())

        sb.Append("\G#@")
        sb.Append(dLayers.makeARDString)


        sb.Append("\G#@")
        sb.Append(dSUrface.makeARDString)


        sb.Append("\G#@")
        sb.Append(dRoadIndex.makeARDString)

        sb.Append("\G#@")
        sb.Append(dProfileAnnotations.makestring)

        sb.Append("\G#@")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' One Try covers every section, so an exception in section k leaves section k and all later
    ''' ones unparsed. For example, a string with only 10 sections fills bits(0) to bits(9).
    ''' bits(10) then throws, and dLayers, dSUrface, dRoadIndex and dProfileAnnotations keep their
    ''' current values.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim bits() As String = Split(data, "\G#@")

        Try
            baseSettings.breakString(bits(0))
            filter.breakString(bits(1))
            bandLines.breakString(bits(2))
            labelStyles.breakString(bits(3))
            xfall.breakString(bits(4))
            masking.breakString(bits(5))
            merge.breakString(bits(6))
            addToOffsetList.breakString(bits(7))
            useOffsetList.breakString(bits(8))
            htDiff.breakString(bits(9))
            dLayers.breakString(bits(10))
            dSUrface.breakString(bits(11))
            dRoadIndex.breakString(bits(12))
            dProfileAnnotations.breakString(bits(13))
        Catch ex As Exception

        End Try

    End Sub

End Class

''' <summary>
''' Only the masking list has encoding code in this class. The other fields are plain values with
''' some defaults set here.
''' </summary>
Public Class clsfrmXsectGeneric50Data

    Public cboDecimals As String
    Public cboHeadingLayer As String
    Public cboHeadingStyle As String
    Public cboTextLayer As String
    Public cboTextStyle As String
    Public txtDHeadingHeight As Double
    Public txtDRowHeight As Double
    Public txtDTextHeight As Double
    Public txtIDrawingID As Integer
    Public txtSHeadingLine1 As String
    Public txtSHeadingLine2 As String
    Public txtSTextPrefix As String
    Public txtSTextSuffix As String
    Public XSECTsurfaceType As String
    Public cboLineLayer As String
    Public chkGradeBreak As String
    Public chkChordOffset As String
    Public chkMinDist As String
    Public txtdGradeBreak As Double
    Public txtdChordOffset As Double
    Public txtdMinimumDistance As Double
    Public chkHeightDifference As String
    Public txtdHeightDifference As Double
    Public cboProcessing As String = "LtoR"
    Public chkApplyLabelStyle As String
    Public cboLabelStyle As String
    Public cboDisplayLocation As String = "InBand"
    Public chkDrawVertical As String = "1"
    Public cboCrankSettings As String = "Default"
    Public txtdcrankdistance As String
    Public cboAddToGroup As String = "Global"
    Public optoffsetstouse As Integer = 2
    Public chkInterpolateLevels As String = "1"
    Public cboDuplicateLabelStyle As String
    Public txtdTextDistFromCrank As Double
    Public cboLeftMostStyle As String
    Public cboLineOnlyStyle As String

    Public masking As New List(Of String)
    Public Function maskingstring() As String
        Dim data As String = ""
        For Each s As String In masking
            data &= s & "\#@"
        Next
        Return data
    End Function
    ''' <summary>
    ''' Builds a fresh list and drops blank or whitespace-only entries. As a result {"a"," ","b"}
    ''' reads back as {"a","b"}.
    ''' </summary>
    Public Sub breakMaskString(data As String)
        Dim entries() As String = Split(data, "\#@")
        masking = New List(Of String)
        For Each s As String In entries
            If Trim(s) <> "" Then masking.Add(s)
        Next
    End Sub

End Class
