''' <summary>
''' Assigns a colour to each name and builds the list of colour keys with their prompts.
''' clsNameAndCOlour1 remembers each upper-cased name together with the position it was given. It
''' reads that position's colour from a clsColourList built once per instance, so repeated calls for
''' the same name, ignoring case, return the same colour. clsColourVGEItemsKeyPrompt fills a fixed
''' 39-entry array of key and prompt pairs in its constructor. Each prompt comes from
''' clsKeyTranslateText.getKeyText, called with an English default text. clsNameAndColour0 and
''' clsColourPrompt are plain records used by these two.
''' </summary>
Public Class clsNameAndColour0
    Public name As String
    Public colInd As Integer

End Class

Public Class clsNameAndCOlour1
    ''' <summary>
    ''' Keyed by the upper-cased name, so lookups through whatColour ignore case even though the
    ''' dictionary itself compares exactly.
    ''' </summary>
    Private Alist As Dictionary(Of String, clsNameAndColour0)
    ''' <summary>
    ''' Next position to assign; it is kept between 0 and 52, so it always indexes clsColourList
    ''' directly.
    ''' </summary>
    Private colCounter As Integer
    Private colList As clsColourList

    Public Sub New()
        Alist = New Dictionary(Of String, clsNameAndColour0)
        colCounter = 0
        colList = New clsColourList
    End Sub

    ''' <summary>
    ''' A first call for "road" stores "ROAD" at the current position and advances the counter. A
    ''' later call for "Road" finds "ROAD" and returns the same colour. Positions run 0 to 52 and
    ''' then wrap, so the 54th distinct name shares position 0 with the first.
    ''' </summary>
    Public Function whatColour(name As String) As myColourRec
        ' check the name in the Alist. if it is in it takes it colour
        '   otherwise it gives it a colour
        name = name.ToUpper
        Dim r As myColourRec
        If Alist.ContainsKey(name) Then
            ' existing colour
            Dim a As clsNameAndColour0
            a = Alist.Item(name)
            r = colList.colourRec(a.colInd)
        Else
            Dim a As New clsNameAndColour0
            a.name = name
            a.colInd = colCounter
            Alist.Add(name, a)
            colCounter += 1
            ' Once position 52 has been given out, the counter returns to 0. This matches the 53
            ' entries of clsColourList, so colourRec's own wrap is never reached from here.
            If colCounter > 52 Then
                colCounter = 0
            End If
            r = colList.colourRec(a.colInd)
        End If
        Return r
    End Function

End Class
Public Class clsColourPrompt
    Public colourKey As String
    Public prompt As String

End Class

Public Class clsColourVGEItemsKeyPrompt
    ''' <summary>
    ''' Holds 39 entries, indices 0 to 38; each is created in the constructor before any key is set.
    ''' </summary>
    Dim colours(38) As clsColourPrompt
    Public Sub New()
        For i As Integer = 0 To 38
            colours(i) = New clsColourPrompt
        Next

        ' Each prompt below comes from getKeyText, called with the entry's key and an English
        ' default.
        Dim kt As New clsKeyTranslateText

        ' modify these names to translate each commandtext
        colours(0).colourKey = "vgeDesignText"
        colours(0).prompt = kt.getKeyText("vgeDesignText", "Design Text")

        colours(1).colourKey = "vgeDesignLineTangent"
        colours(1).prompt = kt.getKeyText("vgeDesignLineTangent", "Design Line Tangent")

        colours(2).colourKey = "vgeExistingText"
        colours(2).prompt = kt.getKeyText("vgeExistingText", "Existing Text")

        colours(3).colourKey = "vgeExistingLine"
        colours(3).prompt = kt.getKeyText("vgeExistingLine", "Existing Line")

        colours(4).colourKey = "vgeChainageText"
        colours(4).prompt = kt.getKeyText("vgeChainageText", "Chainage Text")

        colours(5).colourKey = "vgeShiftChainageText"
        colours(5).prompt = kt.getKeyText("vgeShiftChainageText", "Shift Chainage Text")

        colours(6).colourKey = "vgeLevelDifference"
        colours(6).prompt = kt.getKeyText("vgeLevelDifference", "Level Difference Text")


        colours(7).colourKey = "vgeVerticalLeader"
        colours(7).prompt = kt.getKeyText("vgeVerticalLeader", "Vertical Leader Line")

        colours(8).colourKey = "vgeGeometryArc"
        colours(8).prompt = kt.getKeyText("vgeGeometryArc", "Geometry Arc Line")

        colours(9).colourKey = "vgeGeometryTangent"
        colours(9).prompt = kt.getKeyText("vgeGeometryTangent", "Geometry Tangent Line")

        colours(10).colourKey = "vgeGeometrySpiral"
        colours(10).prompt = kt.getKeyText("vgeGeometrySpiral", "Geometry Spiral Line")


        colours(11).colourKey = "vgeVCLengthText"
        colours(11).prompt = kt.getKeyText("vgeVCLengthText", "VC Length Text")

        colours(12).colourKey = "vgeVCGradeText"
        colours(12).prompt = kt.getKeyText("vgeVCGradeText", "VC Grade Text")

        colours(13).colourKey = "vgeBackGroundColour"
        colours(13).prompt = kt.getKeyText("vgeBackGroundColour", "BackGroundColour")

        colours(14).colourKey = "vgeVCIPtoIPLine"
        colours(14).prompt = kt.getKeyText("vgeVCIPtoIPLine", "VC IP to IP Line")

        colours(15).colourKey = "vgeVCGradeLine"
        colours(15).prompt = kt.getKeyText("vgeVCGradeLine", "VC Grade Line")

        colours(16).colourKey = "vgeVCIPVertical"
        colours(16).prompt = kt.getKeyText("vgeVCIPVertical", "VC Vertical Tick at IP")

        colours(17).colourKey = "vgeDesignLineVC"
        colours(17).prompt = kt.getKeyText("vgeDesignLineVC", "Design Line VC")

        colours(18).colourKey = "vgeDesignLineIPMarker"
        colours(18).prompt = kt.getKeyText("vgeDesignLineIPMarker", "Design Line from IP")

        colours(19).colourKey = "vgeLowPoint"
        colours(19).prompt = kt.getKeyText("vgeLowPoint", "VC Low Point Marker")

        colours(20).colourKey = "vgeHighPoint"
        colours(20).prompt = kt.getKeyText("vgeHighPoint", "VC IP Marker")

        ' Entries 21 to 38 use the same 18 keys, spelling included, that clsColourDefinitionXML
        ' adds by default after loading, so a loaded clsColourDefinitionXML holds a record for
        ' each of them.
        colours(21).colourKey = "vgeProtected"
        colours(21).prompt = kt.getKeyText("vgeProtected", "Protected IP")

        colours(22).colourKey = "vgeCarFwdClashMarkers"
        colours(22).prompt = kt.getKeyText("vgeCarFwdClashMarkers", "Forward Clash Marker")

        colours(23).colourKey = "vgeCarRevClashMarkers"
        colours(23).prompt = kt.getKeyText("vgeCarRevClashMarkers", "Reverse Clash Marker")

        colours(24).colourKey = "vgeCarClashVehicleFwd"
        colours(24).prompt = kt.getKeyText("vgeCarClashVehicleFwd", "Forward Clash Vehicle")

        colours(25).colourKey = "vgeCarClashVehicleRev"
        colours(25).prompt = kt.getKeyText("vgeCarClashVehicleRev", "Reverse Clash Vehicle")

        colours(26).colourKey = "vgeCarEnvFwd"
        colours(26).prompt = kt.getKeyText("vgeCarEnvFwd", "Forward Envelope")

        colours(27).colourKey = "vgeCarEnvRev"
        colours(27).prompt = kt.getKeyText("vgeCarEnvRev", "Reverse Envelope")

        colours(28).colourKey = "vgeCarMouseVehicleFwd"
        colours(28).prompt = kt.getKeyText("vgeCarMouseVehicleFwd", "Forward Mouse Vehicle")

        colours(29).colourKey = "vgeCarMouseVehicleRev"
        colours(29).prompt = kt.getKeyText("vgeCarMouseVehicleRev", "Reverse Mouse Vehicle")

        colours(30).colourKey = "vgeCarChainageVehicleFwd"
        colours(30).prompt = kt.getKeyText("vgeCarChainageVehicleFwd", "Forward Vehicle at Chainage")

        colours(31).colourKey = "vgeCarChainageVehicleRev"
        colours(31).prompt = kt.getKeyText("vgeCarChainageVehicleRev", "Reverse Hehicle at Chainage")

        ' The key is spelled with a capital U exactly as clsColourDefinitionXML adds it.
        colours(32).colourKey = "vgeCarTargetSUrface"
        colours(32).prompt = kt.getKeyText("vgeCarTargetSUrface", "Target Surface Colour")

        colours(33).colourKey = "vgeCarSurface1"
        colours(33).prompt = kt.getKeyText("vgeCarSurface1", "Surface 1 Colour")

        colours(34).colourKey = "vgeCarSurface2"
        colours(34).prompt = kt.getKeyText("vgeCarSurface2", "Surface 2 Colour")

        colours(35).colourKey = "vgeCarSurface3"
        colours(35).prompt = kt.getKeyText("vgeCarSurface3", "Surface 3 Colour")

        colours(36).colourKey = "vgeCarSurface4"
        colours(36).prompt = kt.getKeyText("vgeCarSurface4", "Surface 4 Colour")

        colours(37).colourKey = "vgeCarSurface5"
        colours(37).prompt = kt.getKeyText("vgeCarSurface5", "Surface 5 Colour")

        colours(38).colourKey = "vgeCarSurface6"
        colours(38).prompt = kt.getKeyText("vgeCarSurface6", "Surface 6 Colour")


    End Sub

    ''' <summary>
    ''' Returns the array itself, not a copy, so changes a caller makes to its entries are seen by
    ''' this object.
    ''' </summary>
    Public Function colourList() As clsColourPrompt()
        Return colours
    End Function

End Class
