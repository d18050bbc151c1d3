' Builds identifier strings, each made of a short code, usually followed by a | separator and then
' a number, guid or name. Many codes come as overload pairs, where the shorter overload returns
' text that the longer overloads begin with, so the short form can serve as a match for the whole
' family. The functions are Shared and keep no state. The four-character codes such as D001 and
' RSSS carry no separator or suffix.
Imports System.Text.RegularExpressions
Imports Drawing = System.Drawing

Public Class garsaTor


    ''' <summary>
    ''' "AF|" is the leading text of both alignmentFrameID(n) and the "AF|T" from
    ''' alignmentFrameTemp.
    ''' </summary>
    Public Shared Function alignmentFrameID() As String
        alignmentFrameID = "AF|"
    End Function
    ''' <summary>
    ''' Example: 12 gives "AF|12".
    ''' </summary>
    Public Shared Function alignmentFrameID(ByVal alignnumber As Integer) As String
        alignmentFrameID = "AF|" & Trim(alignnumber.ToString())

    End Function
    Public Shared Function alignmentFrameTemp() As String
        alignmentFrameTemp = "AF|T"

    End Function

    Public Shared Function alignmentID() As String
        alignmentID = "A|"
    End Function


    ''' <summary>
    ''' When alignNumber equals 99999999 the guid takes the number's place. Example: (7, g) gives
    ''' "A|7", and (99999999, "abc") gives "A|abc".
    ''' </summary>
    Public Shared Function alignmentID(ByVal alignNumber As Integer, ByVal GUID As String) As String
        If alignNumber = 99999999 Then
            alignmentID = "A|" & GUID
        Else
            alignmentID = "A|" & Trim(alignNumber.ToString())
        End If

    End Function
    ''' <summary>
    ''' "A|T" starts with the short alignmentID form "A|", so matching on "A|" also catches this
    ''' temporary identifier.
    ''' </summary>
    Public Shared Function alignmentIDTemp() As String
        alignmentIDTemp = "A|T"

    End Function

    Public Shared Function alignmentIDAnnotate() As String
        alignmentIDAnnotate = "T|"
    End Function


    ''' <summary>
    ''' Follows the same rule as alignmentID under the "T|" code: 99999999 switches to the guid.
    ''' </summary>
    Public Shared Function alignmentIDAnnotate(ByVal alignNumber As Integer, ByVal guid As String) As String
        If alignNumber = 99999999 Then
            alignmentIDAnnotate = "T|" & guid
        Else
            alignmentIDAnnotate = "T|" & Trim(alignNumber.ToString())
        End If

    End Function

    Public Shared Function xsectLinesRoad() As String
        xsectLinesRoad = "XLRD|"

    End Function
    ''' <summary>
    ''' Example: road 3 gives "XLRD|3".
    ''' </summary>
    Public Shared Function xsectLinesRoad(ByVal roadNumber As Integer) As String
        xsectLinesRoad = "XLRD|" & Trim(roadNumber.ToString())

    End Function

    Public Shared Function xsectLinesRoadInsert() As String
        xsectLinesRoadInsert = "XINS|"

    End Function
    Public Shared Function xsectLinesRoadInsert(ByVal roadNumber As Integer) As String
        xsectLinesRoadInsert = "XINS|" & Trim(roadNumber.ToString())

    End Function
    Public Shared Function xsectHighLightID() As String
        xsectHighLightID = "XTEMP|"
    End Function


    ''' <summary>
    ''' 99999999 again selects the guid over roadNumber, giving "XTEMP|" followed by the guid.
    ''' </summary>
    Public Shared Function xsectHighLightID(ByVal roadNumber As Integer, ByVal guid As String) As String
        If roadNumber = 99999999 Then
            xsectHighLightID = "XTEMP|" & guid
        Else
            xsectHighLightID = "XTEMP|" & Trim(roadNumber.ToString())
        End If
    End Function

    Public Shared Function ddfAlignmentHighlight() As String
        'plots DDF files in 2D viewports
        ddfAlignmentHighlight = "XDDF|"
    End Function

    ''' <summary>
    ''' The guid-only form ends in |, so it is the leading text of each node-numbered form for that
    ''' guid: "WXP|g|" versus "WXP|g|4". The | after the code also means "WXP|" does not match
    ''' "WXPT|" identifiers.
    ''' </summary>
    Public Shared Function waterSupplyPipeBlock(ByVal guid As String) As String
        waterSupplyPipeBlock = "WXP|" & guid & "|"
    End Function


    Public Shared Function waterSupplyPipeBlock(ByVal guid As String, ByVal nodeNo As Integer) As String
        waterSupplyPipeBlock = "WXP|" & guid & "|" & nodeNo
    End Function


    ''' <summary>
    ''' Node counterpart under the "WXS|" code; the one-argument form is again the leading text of
    ''' the two-argument form.
    ''' </summary>
    Public Shared Function waterSupplyNodeBlock(ByVal guid As String) As String
        waterSupplyNodeBlock = "WXS|" & guid & "|"
    End Function


    Public Shared Function waterSupplyNodeBlock(ByVal guid As String, ByVal nodeNo As Integer) As String
        waterSupplyNodeBlock = "WXS|" & guid & "|" & nodeNo
    End Function


    Public Shared Function waterSupplyPipeText(ByVal guid As String) As String
        waterSupplyPipeText = "WXPT|" & guid & "|"
    End Function


    Public Shared Function waterSupplyPipeText(ByVal guid As String, ByVal nodeNo As Integer) As String
        waterSupplyPipeText = "WXPT|" & guid & "|" & nodeNo
    End Function


    Public Shared Function waterSupplyNodeText(ByVal guid As String) As String
        waterSupplyNodeText = "WXST|" & guid & "|"
    End Function


    Public Shared Function waterSupplyNodeText(ByVal guid As String, ByVal nodeNo As Integer) As String
        waterSupplyNodeText = "WXST|" & guid & "|" & nodeNo
    End Function


    Public Shared Function polyLine2d() As String
        'plots DDF files in 2D viewports
        polyLine2d = "XP2D|"
    End Function


    ''' <summary>
    ''' roadName follows the code with no closing separator.
    ''' </summary>
    Public Shared Function polyLine2d(ByVal roadName As String) As String
        'plots DDF files in 2D viewports
        polyLine2d = "XP2D|" & roadName
    End Function


    Public Shared Function polyLine3d() As String
        'plots DDF files in 3D
        polyLine3d = "XP3D|"
    End Function


    Public Shared Function polyLine3d(ByVal roadName As String) As String
        'plots DDF files in 3D
        polyLine3d = "XP3D|" & roadName
    End Function


    ''' <summary>
    ''' Fixed four-character codes with no separator; each call returns the same text.
    ''' </summary>
    Public Shared Function triangleDisplayOR() As String
        triangleDisplayOR = "D001"

    End Function
    Public Shared Function contourDisplayOR() As String

        contourDisplayOR = "D002"

    End Function


    Public Shared Function roadLinesOR() As String
        roadLinesOR = "RSSS"

    End Function
    Public Shared Function roadModelOR() As String
        roadModelOR = "RMOD"

    End Function


    Public Shared Function roadTramTracks() As String
        roadTramTracks = "TRAK"
    End Function


    Public Shared Function enquireObjects() As String

        enquireObjects = "ENQ|"
    End Function


    ''' <summary>
    ''' Example: 5 gives "ENQ|5".
    ''' </summary>
    Public Shared Function enquireObjects(ByVal num As Integer) As String

        enquireObjects = "ENQ|"
        enquireObjects = enquireObjects & num.ToString()

    End Function


    Public Shared Function enquireBuildModel() As String
        enquireBuildModel = "XBUI|"
    End Function


    Public Shared Function enquireXsectLines() As String

        enquireXsectLines = "XENQ|"
    End Function


    Public Shared Function enquireXsectLines(ByVal ID As Integer) As String

        enquireXsectLines = "XENQ|" & ID.ToString()
    End Function


    Public Shared Function randomEntries(ByVal prefix As String, ByVal Group As String, ByVal plotID As String, ByVal dataKey As String,
                                         ByVal SpecificData As String) As String

        randomEntries = UCase(prefix) & "|" & Group & "|" & dataKey & "|" & plotID & "|\G#@" & SpecificData
    End Function


    ''' <summary>
    ''' Matches the five-argument form up to and including the | after plotID, so its result is the
    ''' leading text of any five-argument result built from the same values.
    ''' </summary>
    Public Shared Function randomEntries(ByVal prefix As String, ByVal Group As String, ByVal plotID As String, ByVal dataKey As String) As String

        randomEntries = UCase(prefix) & "|" & Group & "|" & dataKey & "|" & plotID & "|"
    End Function


    ''' <summary>
    ''' Stops after Group, so it is the leading text of both randomEntries forms for that prefix and
    ''' group.
    ''' </summary>
    Public Shared Function randomEntriesPartial(ByVal prefix As String, ByVal Group As String) As String
        randomEntriesPartial = UCase(prefix) & "|" & Group & "|"
    End Function

    ''' <summary>
    ''' roadname fills the slot where randomEntries puts dataKey, with no closing |.
    ''' </summary>
    Public Shared Function randomEntriesPartial(ByVal prefix As String, ByVal Group As String, ByVal roadname As String) As String
        randomEntriesPartial = UCase(prefix) & "|" & Group & "|" & roadname
    End Function



    Public Shared Function setOut() As String
        setOut = "SET|"
    End Function

    Public Shared Function setOut(ByVal pageID As Integer, ByVal roadname As String, ByVal label As String, ByVal chainage As Double, ByVal surface As String) As Object

    End Function


    Public Shared Function arcTableID(ByVal alignmentName As String) As String
        arcTableID = "XARCTABLE|" & alignmentName
    End Function


    ''' <summary>
    ''' The label functions use CT codes, the others use CM codes, and the 3d ones use CMI3D, CMA3D
    ''' or CMU3D. Each returns its code followed directly by surfaceName.
    ''' </summary>
    Public Shared Function contourIDLabelsMajor(ByVal surfaceName As String) As String
        contourIDLabelsMajor = "CTMAJ|" & surfaceName
    End Function

    Public Shared Function contourIDLabelsMinor(ByVal surfaceName As String) As String
        contourIDLabelsMinor = "CTMIN|" & surfaceName
    End Function
    Public Shared Function contourIDLabelsUser(ByVal surfaceName As String) As String
        contourIDLabelsUser = "CTUSE|" & surfaceName
    End Function
    Public Shared Function contourIDMinor(ByVal surfaceName As String) As String
        contourIDMinor = "CMMIN|" & surfaceName
    End Function
    Public Shared Function contourIDMajor(ByVal surfaceName As String) As String
        contourIDMajor = "CMMAJ|" & surfaceName
    End Function
    Public Shared Function contourIDUser(ByVal surfaceName As String) As String
        contourIDUser = "CMUSE|" & surfaceName
    End Function
    Public Shared Function contourIDMinor3d(ByVal surfaceName As String) As String
        contourIDMinor3d = "CMI3D|" & surfaceName
    End Function
    Public Shared Function contourIDMajor3d(ByVal surfaceName As String) As String
        contourIDMajor3d = "CMA3D|" & surfaceName
    End Function
    Public Shared Function contourIDUser3d(ByVal surfaceName As String) As String
        contourIDUser3d = "CMU3D|" & surfaceName
    End Function


    Public Shared Function roadXsectPlotID() As String
        roadXsectPlotID = "XXXP"
    End Function


    Public Shared Function vgeMarker(ByVal alignmentName As String) As String
        vgeMarker = "XVGE|" & alignmentName
    End Function


    Public Shared Function sectionPlot() As String
        sectionPlot = "ORX9"

    End Function
    ''' <summary>
    ''' Returns "XDR|" followed by mainBranchID, typed as Object.
    ''' </summary>
    Public Shared Function drainageNodeID(ByVal mainBranchID As String) As Object
        drainageNodeID = "XDR|" & mainBranchID

    End Function

End Class
