' Holds one pipe of an existing drainage network: its end pits and their numbers, invert and
' obvert levels, size, slope, flow, chainages and plotting settings, along with the library pipe
' settings in libPipe. extents and bearing work from the two linked pit positions.
' addvaluesforLabelling fills a clsPlotDrawAllItems with named values for pipe labels, combining
' these fields with surface heights, pit levels, library sizes and the road details of the end
' pits. baseData, dsPit, usPit and libPipe are not set here; clsOldPipe1.addPitstOpIPES links
' them, and the methods that read them need that done first. Option Compare Text makes string
' comparisons in this file case-insensitive.
Option Compare Text
Public Class clsOldPipe0

    ''' <summary>
    ''' Owning drainage data. Its default design and existing surface names choose which surfaces
    ''' addvaluesforLabelling samples.
    ''' </summary>
    Public baseData As clsOLDDrainage
    Public libPipe As oldipeIndividualSettings

    Public readOnlyData As Boolean
    Public internalPipeNumber As Integer
    Public drainsID As Integer
    Public usPitNo As Integer
    Public dsPitNo As Integer
    ''' <summary>
    ''' End pit objects matching dsPitNo and usPitNo; their x, y, topLevel and sumpLevel feed
    ''' extents, bearing and the labels.
    ''' </summary>
    Public dsPit As clsOldPit0
    Public usPit As clsOldPit0

    Public profileUSPitNo As Integer
    Public profileDSPitNo As Integer

    Public dsInvertLevel As Double
    Public dsObvertLevel As Double
    Public _usinvertlevel As Double
    Public usObvertLevel As Double

    Public pipeClass As String
    Public pipeID As String  'libid
    Public pipeNetworkTYPE As String
    Public nominalDiameterMMStr As String
    Public actualDiameter As Double
    Public chordLength As Double
    Public ArcLength As Double
    Public radius As Double
    Public arcSide As String
    Public pipeName As String
    Public networkNo As Integer
    Public pipeLabel As String
    Public pipeLength As Double
    Public minCover As Double
    Public USSetLevelFlag As Integer
    Public DSSetLevelFlag As Integer
    Public diamSet As Integer
    Public NumOfPipes As Integer
    Public flow As Double
    Public usGround As Double
    Public dsGround As Double
    Public DSCoverLev As Double
    Public USCoverLev As Double
    Public _HGLDs As Double
    Public slope As Double
    Public optDesignExisting As Integer
    Public optDSSetting As Integer
    Public optUSSetting As Integer
    Public usInvertdepthFromPitTop As Double
    Public dsInvertdepthFromPitTop As Double
    Public usObvertdepthFromPitTop As Double
    Public dsObvertdepthFromPitTop As Double
    Public txtDInvertDepthFromSurfaceUS As Double
    Public txtDObvertDepthFromSurfaceUS As Double
    Public txtDInvertDepthFromSurfaceDS As Double
    Public txtDObvertDepthFromSurfaceDS As Double
    Public cboSpecifiedSURFACE As String
    Public angle As Double
    Public DSchainage As Double
    Public uSchainage As Double
    Public highestChainageForReach As Double
    Public locked As Integer
    Public plottedLabel As String
    Public slopeSetFlag As Integer
    Public slopeSetValue As Double
    Public oldStartWidth As Double
    Public oldEndwidth As Double

    Public plotLineNumber As Integer
    Public chainageLowestForLine As Double
    Public chainageHighestForLine As Double
    Public onCurrentBranchUSSlopeAsjustment As Boolean

    ''' <summary>
    ''' Builds a clsMaxMin from the two pit positions, then applies offset through fixoff before
    ''' returning it.
    ''' </summary>
    Function extents(ByVal offset As Double) As clsMaxMin
        Dim em As New clsMaxMin

        em.checkxy(dsPit.x, dsPit.y)
        em.checkxy(usPit.x, usPit.y)
        em.fixoff(offset)

        Return em
    End Function

    ''' <summary>
    ''' Four level holders, each pointed back at this pipe by New.
    ''' </summary>
    Public ds1PipeLevels As New clsLevelsPIPE
    Public us2PipeLevels As New clsLevelsPIPE

    Public dsPlotData As New clsLevelsPIPE
    Public usPlotData As New clsLevelsPIPE
    Public Sub New()
        ds1PipeLevels.pipe = Me
        us2PipeLevels.pipe = Me
        dsPlotData.pipe = Me
        usPlotData.pipe = Me

        ds1PipeLevels.pipe = Me
        us2PipeLevels.pipe = Me
        dsPlotData.pipe = Me
        usPlotData.pipe = Me
    End Sub

    ''' <summary>
    ''' Bearing from the pit numbered fromNodeNo to the other end, found through
    ''' myUtility.calcbearing. Any number other than dsPitNo is taken as the upstream end.
    ''' </summary>
    Function bearing(ByVal fromNodeNo As Integer) As Double
        If fromNodeNo = dsPitNo Then
            Return myUtility.calcbearing(dsPit.x, dsPit.y, usPit.x, usPit.y)
        Else
            Return myUtility.calcbearing(usPit.x, usPit.y, dsPit.x, dsPit.y)
        End If
    End Function
    ''' <summary>
    ''' Clears pipeStyle and refills it with label values keyed by name. The design and existing
    ''' surfaces are found by the default names in baseData. Each end pit's road details are added
    ''' when that pit has entries in the current drawing's pitRoadOffsets.
    ''' </summary>
    Public Sub addvaluesforLabelling(pipeStyle As clsPlotDrawAllItems)

        pipeStyle.clearData()

        Dim x As Integer
        x = zdat.mysurface.findSurface(baseData.defaultDesignSurface)

        Dim ex As Integer
        ex = zdat.mysurface.findSurface(baseData.defaultExistingSurface)

        pipeStyle.addToPlotVarString("plDiam1", pipeID)
        ' The class label skips the first two characters of pipeClass.
        pipeStyle.addToPlotVarString("plClass2", Mid(pipeClass, 3))
        pipeStyle.addToPlotVarDouble("plLength", pipeLength)
        pipeStyle.addToPlotVarDouble("plFlow3", flow)
        ' Keys ending in L repeat a value times 1000, so flow 0.25 gives 250. Slope is shown times
        ' 100, so 0.02 gives 2.
        pipeStyle.addToPlotVarDouble("plFlow3L", flow * 1000)
        pipeStyle.addToPlotVarDouble("plSlope4", slope * 100)

        ' Called before any wall thickness is read from libPipe; it is called again before the
        ' depth values.
        libPipe.calcWallThickness()

        pipeStyle.addToPlotVarDouble("plCover13", minCover) '' This is Minimum pipe cover for the pipe

        Dim s0 As Double

        ' A zero slope gives the text Flat, which also avoids dividing by zero. Otherwise the
        ' value is 1/slope, so slope 0.02 gives 50.
        If slope = 0 Then
            pipeStyle.addToPlotVarString("plSlope1In5", "Flat")
        Else
            s0 = 1 / slope
            pipeStyle.addToPlotVarDouble("plSlope1In5", s0)
        End If

        Dim v As Double
        Dim v0 As Double, v1 As Double

        ' Only the velocity v returned through ByRef is used here.
        libPipe.DRFindFrSlope(actualDiameter, flow, v, v0, v1)

        pipeStyle.addToPlotVarDouble("plVelocity6", v)
        pipeStyle.addToPlotVarInteger("plNumber7", NumOfPipes)
        pipeStyle.addToPlotVarString("plLabel8", pipeLabel)
        pipeStyle.addToPlotVarDouble("plUSInvt9", _usinvertlevel)
        pipeStyle.addToPlotVarDouble("plDSInvt10", dsInvertLevel)
        pipeStyle.addToPlotVarDouble("plUSObvt11", usObvertLevel)
        pipeStyle.addToPlotVarDouble("plDSObvt12", dsObvertLevel)

        Dim a As Double, b As Double, c As Double, d As Double

        ' Inside this block, members starting with a dot belong to the upstream pit; downstream
        ' pit values are reached through dsPit.
        With usPit
            ' Surface heights: a and b come from the existing surface at the upstream and
            ' downstream pits, c and d from the design surface. A failed lookup is swallowed and
            ' leaves that height at 0.
            Try
                a = zdat.mysurface.getHeight(ex, .x, .y)
            Catch ex1 As Exception
            End Try

            Try
                b = zdat.mysurface.getHeight(ex, dsPit.x, dsPit.y)
            Catch ex2 As Exception

            End Try


            Try
                c = zdat.mysurface.getHeight(x, .x, .y)
            Catch ex3 As Exception
            End Try

            Try
                d = zdat.mysurface.getHeight(x, dsPit.x, dsPit.y)
            Catch ex4 As Exception

            End Try


            libPipe.calcWallThickness()

            ' Depths below a surface subtract the level from the surface height, with the wall
            ' thickness added or taken away. For example, design height 100.5, obvert 99.0 and
            ' wall 0.05 give 1.55, 1.5 and 1.45 for the upstream obvert keys.
            pipeStyle.addToPlotVarDouble("plDesDepthToObvt22US", c - usObvertLevel + libPipe.txtDwallthickness)
            pipeStyle.addToPlotVarDouble("plDesDepthToObvt23US", c - usObvertLevel)
            pipeStyle.addToPlotVarDouble("plDesDepthToInvt24US", c - _usinvertlevel)
            pipeStyle.addToPlotVarDouble("plDesDepthToObvt25US", c - usObvertLevel - libPipe.txtDwallthickness)

            pipeStyle.addToPlotVarDouble("pExDepthToObvt26US", a - usObvertLevel + libPipe.txtDwallthickness)
            pipeStyle.addToPlotVarDouble("plExDepthToObvt27US", a - usObvertLevel)
            pipeStyle.addToPlotVarDouble("plExDepthToInvtUS", a - _usinvertlevel)
            pipeStyle.addToPlotVarDouble("plExDepthToObvtUS", a - _usinvertlevel - libPipe.txtDwallthickness)

            pipeStyle.addToPlotVarDouble("plDesDepthToObvt22DS", d - dsObvertLevel + libPipe.txtDwallthickness)
            pipeStyle.addToPlotVarDouble("plDesDepthToObvt23DS", d - dsObvertLevel)
            pipeStyle.addToPlotVarDouble("plDesDepthToInvt24DS", d - dsInvertLevel)
            pipeStyle.addToPlotVarDouble("plDesDepthToObvt25DS", d - dsInvertLevel - libPipe.txtDwallthickness)

            pipeStyle.addToPlotVarDouble("pExDepthToObvt26DS", b - dsObvertLevel + libPipe.txtDwallthickness)
            pipeStyle.addToPlotVarDouble("plExDepthToObvt27DS", b - dsObvertLevel)
            pipeStyle.addToPlotVarDouble("plExDepthToInvtDS", b - dsInvertLevel)
            pipeStyle.addToPlotVarDouble("plExDepthToObvtDS", b - dsInvertLevel - libPipe.txtDwallthickness)

            '' pit bits here
            pipeStyle.addToPlotVarDouble("plPitDepthToInvertDS30", dsPit.topLevel - dsInvertLevel)
            ' Pit depths measure from the pit's topLevel down to the pipe invert or obvert, and
            ' pit height runs from topLevel down to sumpLevel.
            pipeStyle.addToPlotVarDouble("plPitDepthToObvertDS31", dsPit.topLevel - dsObvertLevel)
            pipeStyle.addToPlotVarDouble("plPitHeightDS32", dsPit.topLevel - dsPit.sumpLevel)

            pipeStyle.addToPlotVarDouble("plPitDepthToInvertUS33", .topLevel - _usinvertlevel)
            pipeStyle.addToPlotVarDouble("plPitDepthToObvertUS34", .topLevel - usObvertLevel)
            pipeStyle.addToPlotVarDouble("plPitHeightUS35", .topLevel - .sumpLevel)
            '' pit bits here


            If libPipe.isBox Then
                ' Box sections report inside and outside width and height; round pipes report the
                ' internal and outer diameter for both width and height.
                pipeStyle.addToPlotVarDouble("plInnerWidth36", libPipe.txtDBoxInsideWidth)
                pipeStyle.addToPlotVarDouble("plInnerHeight37", libPipe.txtDBoxInsideHeight)
                pipeStyle.addToPlotVarDouble("plOuterWidth38", libPipe.txtDBoxOutSideWidth)
                pipeStyle.addToPlotVarDouble("plOuterHeight39", libPipe.txtDBoxOutsideHeight)

            Else
                pipeStyle.addToPlotVarDouble("plInnerWidth36", libPipe.txtDinternalDiameter)
                pipeStyle.addToPlotVarDouble("plInnerHeight37", libPipe.txtDinternalDiameter)
                pipeStyle.addToPlotVarDouble("plOuterWidth38", libPipe.txtDouterDiameter)
                pipeStyle.addToPlotVarDouble("plOuterHeight39", libPipe.txtDouterDiameter)

            End If

            ''pipe bits here 
            pipeStyle.addToPlotVarDouble("plUSTop40", usObvertLevel + libPipe.txtDwallthickness)
            ' The outer bottom sits one wall thickness below the invert, and the outer top one
            ' wall thickness above the obvert.
            pipeStyle.addToPlotVarDouble("plUSBottom41", _usinvertlevel - libPipe.txtDwallthickness)
            pipeStyle.addToPlotVarDouble("plDSTop42", dsObvertLevel + libPipe.txtDwallthickness)
            pipeStyle.addToPlotVarDouble("plDSBottom43", dsInvertLevel - libPipe.txtDwallthickness)

            pipeStyle.addToPlotVarDouble("plUSx44", .x)
            pipeStyle.addToPlotVarDouble("plUSY45", .y)

            pipeStyle.addToPlotVarDouble("plDSx46", dsPit.x)
            pipeStyle.addToPlotVarDouble("plDSy47", dsPit.y)

            pipeStyle.addToPlotVarDouble("plDesignFlow48", flow)
            pipeStyle.addToPlotVarDouble("plDesignFlow48L", flow * 1000)

            Dim capacity As Double
            Dim manningVelocity As Double

            ' ManningPipe returns the capacity at the pipe's slope; the velocity it sets through
            ' ByRef is not labelled.
            capacity = libPipe.ManningPipe(slope, manningVelocity)

            pipeStyle.addToPlotVarDouble("plManningCap49", capacity)
            pipeStyle.addToPlotVarDouble("plManningCap49L", capacity * 1000)
        End With

        ' Gives an empty value under plBlank.
        pipeStyle.addToPlotVarString("plBlank", "")


        Dim myNum As Integer
        myNum = 0

        Dim zd As clsALLData
        ' Road details come from the drawing returned by returnCurrentDrawing, not from baseData.
        zd = returnCurrentDrawing()

        With zd
            Dim usPRN As clsUSPitRoadNames
            usPRN = Nothing
            Dim dsPRN As clsUSPitRoadNames
            dsPRN = Nothing
            ' A pit's road entry is fetched through addPit only when pitDict already holds that
            ' pit number. Otherwise it stays Nothing and none of that end's road keys are added.
            If .pitRoadOffsets.pitDict.ContainsKey(usPitNo) Then
                usPRN = .pitRoadOffsets.addPit(usPitNo)
            End If

            If .pitRoadOffsets.pitDict.ContainsKey(dsPitNo) Then
                dsPRN = .pitRoadOffsets.addPit(dsPitNo)
            End If

            ' The first road also supplies the CL, INVT and EB values; later roads add only name,
            ' chainage, offsets and side. Each road's block is skipped when its name is blank or
            ' NULL. roads(0) to roads(3) are indexed directly, so each entry must hold at least
            ' four roads.
            If Not usPRN Is Nothing Then
                If Me.nameUsed(usPRN.roads(0).roadName) Then
                    With usPRN.roads(0)
                        pipeStyle.addToPlotVarString("pl1USRoadName50", .roadName)
                        pipeStyle.addToPlotVarDouble("pl1USChainage51", .chainage)
                        pipeStyle.addToPlotVarDouble("pl1USOffset52", .unsignedOffset)
                        pipeStyle.addToPlotVarString("pl1USSide53", .side)
                        pipeStyle.addToPlotVarDouble("pl1USOffset52U", .offset)
                        pipeStyle.addToPlotVarDouble("pl1USCL53", .roadCL)
                        pipeStyle.addToPlotVarDouble("pl1USInvert53", .roadINVT)
                        pipeStyle.addToPlotVarDouble("pl1USEB53", .roadEB)
                    End With
                End If
            End If

            If Not dsPRN Is Nothing Then
                If Me.nameUsed(dsPRN.roads(0).roadName) Then

                    With dsPRN.roads(0)
                        pipeStyle.addToPlotVarString("pl1DSRoadName54", .roadName)
                        pipeStyle.addToPlotVarDouble("pl1DSChainage55", .chainage)
                        pipeStyle.addToPlotVarDouble("pl1DSOffset56", .unsignedOffset)
                        pipeStyle.addToPlotVarString("pl1DSSide57", .side)
                        pipeStyle.addToPlotVarDouble("pl1DSOffset56U", .offset)
                        pipeStyle.addToPlotVarDouble("pl1DSCL57", .roadCL)
                        pipeStyle.addToPlotVarDouble("pl1DSInvert57", .roadINVT)
                        pipeStyle.addToPlotVarDouble("pl1DSEB57", .roadEB)

                    End With
                End If
            End If
            myNum = 1
            If Not usPRN Is Nothing Then
                If Me.nameUsed(usPRN.roads(1).roadName) Then
                    With usPRN.roads(1)
                        pipeStyle.addToPlotVarString("pl2USRoadName58", .roadName)
                        pipeStyle.addToPlotVarDouble("pl2USChainage59", .chainage)
                        pipeStyle.addToPlotVarDouble("pl2USOffset60", .unsignedOffset)
                        pipeStyle.addToPlotVarString("pl2USSide61", .side)
                        pipeStyle.addToPlotVarDouble("pl2USOffset60U", .offset)

                    End With
                End If
            End If

            If Not dsPRN Is Nothing Then
                If Me.nameUsed(dsPRN.roads(1).roadName) Then

                    With dsPRN.roads(1)
                        pipeStyle.addToPlotVarString("pl2DSRoadName62", .roadName)
                        pipeStyle.addToPlotVarDouble("pl2DSChainage63", .chainage)
                        pipeStyle.addToPlotVarDouble("pl2DSOffset64", .unsignedOffset)
                        pipeStyle.addToPlotVarString("pl2DSSide65", .side)
                        pipeStyle.addToPlotVarDouble("pl2DSOffset64U", .offset)

                    End With
                End If
            End If

            If Not usPRN Is Nothing Then
                If Me.nameUsed(usPRN.roads(2).roadName) Then
                    With usPRN.roads(2)
                        pipeStyle.addToPlotVarString("pl3USRoadName70", .roadName)
                        pipeStyle.addToPlotVarDouble("pl3USChainage71", .chainage)
                        pipeStyle.addToPlotVarDouble("pl3USOffset72", .offset)
                        pipeStyle.addToPlotVarDouble("pl3USOffset72U", .unsignedOffset)
                        pipeStyle.addToPlotVarString("pl3USSide73", .side)
                    End With
                End If
            End If

            If Not dsPRN Is Nothing Then
                If Me.nameUsed(dsPRN.roads(2).roadName) Then
                    With dsPRN.roads(2)
                        pipeStyle.addToPlotVarString("pl3DSRoadName74", .roadName)
                        pipeStyle.addToPlotVarDouble("pl3DSChainage75", .chainage)
                        pipeStyle.addToPlotVarDouble("pl3DSOffset76", .offset)
                        pipeStyle.addToPlotVarDouble("pl3DSOffset76U", .unsignedOffset)
                        pipeStyle.addToPlotVarString("pl3DSSide77", .side)
                    End With
                End If
            End If

            If Not usPRN Is Nothing Then
                If Me.nameUsed(usPRN.roads(3).roadName) Then


                    With usPRN.roads(3)
                        pipeStyle.addToPlotVarString("pl4USRoadName78", .roadName)
                        pipeStyle.addToPlotVarDouble("pl4USChainage79", .chainage)
                        pipeStyle.addToPlotVarDouble("pl4USOffset80", .offset)
                        pipeStyle.addToPlotVarDouble("pl4USOffset80U", .unsignedOffset)
                        pipeStyle.addToPlotVarString("pl4USSide81", .side)
                    End With
                End If

            End If

            If Not dsPRN Is Nothing Then
                If Me.nameUsed(dsPRN.roads(3).roadName) Then
                    With dsPRN.roads(3)
                        pipeStyle.addToPlotVarString("pl4DSRoadName82", .roadName)
                        pipeStyle.addToPlotVarDouble("pl4DSChainage83", .chainage)
                        pipeStyle.addToPlotVarDouble("pl4DSOffset84", .offset)
                        pipeStyle.addToPlotVarDouble("pl4DSOffset84U", .unsignedOffset)
                        pipeStyle.addToPlotVarString("pl4DSSide85", .side)
                    End With
                End If

            End If

            ' Box walls are half the difference between the outside and inside sizes, so outside
            ' width 1.5 and inside width 1.2 give 0.15. Round pipes use one wall thickness for all
            ' three walls.
            If Me.libPipe.isBox Then
                Dim wt As Double = 0.5 * (libPipe.txtDBoxOutSideWidth - libPipe.txtDBoxInsideWidth)
                pipeStyle.addToPlotVarDouble("plPipeSideWall66", wt)

                wt = 0.5 * (libPipe.txtDBoxOutsideHeight - libPipe.txtDBoxInsideHeight)
                pipeStyle.addToPlotVarDouble("plPipeTopWall67", wt)
                pipeStyle.addToPlotVarDouble("plPipeBottomWall68", wt)
            Else
                pipeStyle.addToPlotVarDouble("plPipeSideWall66", libPipe.txtDwallthickness)
                pipeStyle.addToPlotVarDouble("plPipeTopWall67", libPipe.txtDwallthickness)
                pipeStyle.addToPlotVarDouble("plPipeBottomWall68", libPipe.txtDwallthickness)
            End If

        End With
    End Sub

    ''' <summary>
    ''' Returns False for a blank or whitespace-only name, or for NULL in any letter case, so such
    ''' road names get no labels.
    ''' </summary>
    Function nameUsed(ByVal name As String) As Boolean
        If Trim(name) = "" Then
            Return False
        End If
        If Trim(UCase(name)) = "NULL" Then
            Return False
        End If
        Return True

    End Function

End Class
