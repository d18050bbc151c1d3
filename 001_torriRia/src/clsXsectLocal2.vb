Option Compare Text
Imports System.Xml.Serialization

Public Class clsXsectLocal2
#Region "XML ELEMENTS"

    ''' <summary>
    ''' Current chainage being plotted
    ''' </summary>
    Public chainage As Double
    Public roadNum As Integer
    Public roadName As String
    Public drivewayspacing As Double
    Public rowNum As Integer
    Public columnNum As Integer

    ''' <summary>
    ''' Stores all the data for a column. multiple columns are reused
    ''' </summary>
    ''' <remarks></remarks>
    Public column As clsXsectColumn3 'stores as a holder
    Public pageNum As Integer ' current page NUMBER....INDEX is pagenum-1  as based at 1

    Public lastRow As Boolean ' true if last row of sections
    Public lastColumn As Boolean ' true if last column of sections
    Public sheetforxy As clsXsectSheetTemp
    ' title block name = cboTitleBlockXsect
    Public xoffset As Double ' xoffset to used to offset all plotting in the USGrid. Value is the distance from the bottom left of page. Is progressively incremented by onaxis band information whilst pre plotting settings and is used to create positions of large bands And alertboxes for plotting. when plotting  titleblock this is set to the top left
    Public yoffset As Double  ' yoffset to used to offset all plotting in the USGrid
    Public nextYOffset As Double
    Public datumlevelWorld As Double ' Datum level in world values
    Public highDrawy As Double ' height in world to draw highest row of drawing
    Public onTopHighValue As Double ' world datum= datupos. Is the height to draw onaxixband
    Public lowYValuePlot As Double ' in world values
    Public midBandTotalClearance As Double ' Total amount of space left inbetween the ont top background band. AND the pipe diameter band.
    Public midbandDatumClearance As Double ' amount of space above the datum that can be used for plotting information
    Public positionOfTopLine As Double ' stores the yoffset of the first heading  position line
    Public lowestXValueWorld As Double
    Public highestXValueWorld As Double
    Public lowestYValueWorld As Double
    Public highestYValueWorld As Double
    Public maximumPlottedWidthFromCrank As Double
    Public maximumPlottedHeight As Double ' '' Box titled UNGRid and is used for calculating plotting settings= sheet width times sheet widtch
    ' Box titled MainBox , lower left corner is onaxis and upper right corner is off axis the drawing of A sheet..used to calculate the scale height at chainage
    Public USGridUnpadded1 As clsPlotBox
    Public USGridBox2 As clsPlotBox
    Public USBorderBox3 As clsPlotBox
    Public leftColumnOffset As Double
    Public xleftDrawText As clsPlottedPoint ' clsPlottedPoints are points in userscale coordinates, the check for if too far is applied at draw level
    Public xrightDrawText As clsPlottedPoint
    Public xleftDrawLines As clsPlottedPoint
    Public xrightdrawlines As clsPlottedPoint ' is used as the right most value for drawing articulated lines
    Public offsetListPlot As List(Of clsfrmprofilePlotChainagePosition) ' defined in initialisersplit
    Public layoutname As String
    Public xOffsetProfileUS As Double

    Private _formatting As String
    ''' <summary>
    ''' Index order is fixed by the constructor: 0 is Global and i is Group i. Every lookup below
    ''' relies on this order.
    ''' </summary>
    Private offsetGroups As List(Of clsOffsetGroup) ' has 11 items, 1 being global, plus 10 groups of offsets
    Public sectionCliplist As clsSectionsAtChainage
    Public roadPlotID As Integer
    Public profileNumber As Integer
    ''' <summary>
    ''' Lists only the groups whose cranking holds items. The names use the same "Global"/"GroupN"
    ''' form as groupName, so they can be passed back to the group lookups. Returns an empty list
    ''' when no group has cranking items.
    ''' </summary>
    Public Function returnCrankLists() As List(Of String)
        Dim myreturnList As New List(Of String)
        If offsetGroups(0).cranking.Items.Count > 0 Then
            myreturnList.Add("Global")
        End If

        For i = 1 To 10
            If offsetGroups(i).cranking.Items.Count > 0 Then myreturnList.Add("Group" & i.ToString)

        Next
        Return myreturnList
    End Function
    ''' <summary>
    ''' Scans the global group only; the numbered groups are not included. With an empty dictionary
    ''' the result stays at -1.0E+30, so callers must treat that value as "nothing plotted".
    ''' </summary>
    Public Function maximumPlottedYValue() As Double
        Dim maxval As Double = -1.0E+30
        For Each kvp As KeyValuePair(Of String, clsfrmprofilePlotChainagePosition) In plotOffsetsSearchSortedDict()
            maxval = Math.Max(maxval, kvp.Value.maximumScaledYValue)
        Next
        Return maxval
    End Function

    ''' <summary>
    ''' For clases XsectLocal1 and glboals 1
    ''' </summary>
    Function plotOffsetsSearchSortedDict() As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        Return offsetGroups(0).offsetGroup 'dont need to return a new instance
    End Function
    ''' <summary>
    ''' Clears the global group only. Groups 1 to 10 keep their entries.
    ''' </summary>
    Function plotOffsetsSearchSortedDictClear()
        offsetGroups(0).offsetGroup.Clear()
    End Function
    ''' <summary>
    ''' Uses the SortedDictionary indexer, so a key not in the global group throws
    ''' KeyNotFoundException.
    ''' </summary>
    Function plotOffsetsSearchSortedDict(key As String) As clsfrmprofilePlotChainagePosition
        Return offsetGroups(0).offsetGroup(key)
    End Function
    ''' <summary>
    ''' The name is upper-cased and trimmed before matching. A blank, "GLOBAL" or unrecognised name
    ''' falls back to the global dictionary, so a mistyped group silently plots into Global.
    ''' Matching is exact, so "GROUP10" cannot be taken for "GROUP1".
    ''' </summary>
    Function plotOffsetsSearchSortedDict(GroupName As String, multigroup As Boolean) As SortedDictionary(Of String, clsfrmprofilePlotChainagePosition)
        GroupName = UCase(GroupName)
        Dim groupname2 As String = Trim(GroupName)
        If groupname2 = "" OrElse groupname2 = "GLOBAL" Then
            Return offsetGroups(0).offsetGroup
        ElseIf groupname2 = "GROUP1" Then
            Return offsetGroups(1).offsetGroup
        ElseIf groupname2 = "GROUP2" Then
            Return offsetGroups(2).offsetGroup
        ElseIf groupname2 = "GROUP3" Then
            Return offsetGroups(3).offsetGroup
        ElseIf groupname2 = "GROUP4" Then
            Return offsetGroups(4).offsetGroup
        ElseIf groupname2 = "GROUP5" Then
            Return offsetGroups(5).offsetGroup
        ElseIf groupname2 = "GROUP6" Then
            Return offsetGroups(6).offsetGroup
        ElseIf groupname2 = "GROUP7" Then
            Return offsetGroups(7).offsetGroup
        ElseIf groupname2 = "GROUP8" Then
            Return offsetGroups(8).offsetGroup
        ElseIf groupname2 = "GROUP9" Then
            Return offsetGroups(9).offsetGroup
        ElseIf groupname2 = "GROUP10" Then
            Return offsetGroups(10).offsetGroup

        End If
        Return offsetGroups(0).offsetGroup
    End Function
    ''' <summary>
    ''' Returns the whole group, cranking settings included, not just its dictionary. The name is
    ''' trimmed but not upper-cased. Option Compare Text still makes these = tests case-insensitive,
    ''' so "group3" matches. Unrecognised names fall back to Global.
    ''' </summary>
    Function plotOffsetsSearchSortedDict(GroupName As String, funnynumber As Integer) As clsOffsetGroup
        Dim groupname2 As String = Trim(GroupName)
        If groupname2 = "" OrElse groupname2 = "Global" Then
            Return offsetGroups(0)
        ElseIf groupname2 = "Group1" Then
            Return offsetGroups(1)
        ElseIf groupname2 = "Group2" Then
            Return offsetGroups(2)
        ElseIf groupname2 = "Group3" Then
            Return offsetGroups(3)
        ElseIf groupname2 = "Group4" Then
            Return offsetGroups(4)
        ElseIf groupname2 = "Group5" Then
            Return offsetGroups(5)
        ElseIf groupname2 = "Group6" Then
            Return offsetGroups(6)
        ElseIf groupname2 = "Group7" Then
            Return offsetGroups(7)
        ElseIf groupname2 = "Group8" Then
            Return offsetGroups(8)
        ElseIf groupname2 = "Group9" Then
            Return offsetGroups(9)
        ElseIf groupname2 = "Group10" Then
            Return offsetGroups(10)
        End If
        Return offsetGroups(0)
    End Function


#End Region
    ''' <summary>
    ''' Always builds exactly 11 groups, Global first, so the index-based lookups above can never go
    ''' out of range. The three plot boxes are only created when formatting is "1"; otherwise they
    ''' stay Nothing, and setXoffSetProfile checks for that. The four plotted points are always
    ''' created.
    ''' </summary>
    Sub New(formatting As String)
        sheetforxy = New clsXsectSheetTemp
        offsetGroups = New List(Of clsOffsetGroup)
        Dim newgroup0 As New clsOffsetGroup
        newgroup0.groupName = "Global"
        offsetGroups.Add(newgroup0)
        For i As Integer = 1 To 10
            Dim newgroup As New clsOffsetGroup
            newgroup.groupName = "Group" & CStr(i)
            offsetGroups.Add(newgroup)

        Next
        _formatting = formatting
        If formatting = "1" Then
            USGridUnpadded1 = New clsPlotBox
            USGridBox2 = New clsPlotBox
            USBorderBox3 = New clsPlotBox

        End If

        xleftDrawText = New clsPlottedPoint
        xrightDrawText = New clsPlottedPoint
        xleftDrawLines = New clsPlottedPoint
        xrightdrawlines = New clsPlottedPoint
    End Sub
    ''' <summary>
    ''' Copies the value into each plot box that exists at the time of the call. A box assigned
    ''' afterwards keeps its own value until this is called again.
    ''' </summary>
    Sub setXoffSetProfile(_xOffsetProfile As Double)
        xOffsetProfileUS = _xOffsetProfile

        If USGridUnpadded1 IsNot Nothing Then
            USGridUnpadded1.xOffsetProfileUS = xOffsetProfileUS
        End If
        If USGridBox2 IsNot Nothing Then
            USGridBox2.xOffsetProfileUS = xOffsetProfileUS
        End If
        If USBorderBox3 IsNot Nothing Then
            USBorderBox3.xOffsetProfileUS = xOffsetProfileUS
        End If


    End Sub

End Class
