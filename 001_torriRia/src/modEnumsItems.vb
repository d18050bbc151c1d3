''' <summary>
''' The rest of modEnums: codes of label key fields, plotted items, pipe report items and record
''' tags.
''' </summary>
Partial Public Module modEnums

    ''' <summary>The fields of a label key (clsDictionaryDraw), numbered as the fields are.</summary>
    Public Enum deleteKeyComponents
        _labelID1 = 1
        _plotSOurceType2 = 2
        _plotSOurceID3 = 3
        _planObjectType4 = 4
        _networkID5 = 5
        _profileID6 = 6
        _RoadID7 = 7
        _ObjectPlanListID8 = 8
        _drawingElement9 = 9
        _bandItem10 = 10
        _classID11 = 11
        _labelStyleID12 = 12
        _roadName13 = 13
        _offset14 = 14
        _Chainage15 = 15
        _Code16 = 16
        _vcIdNumber17 = 17
        _vcENtityType18 = 18
        _pipeNumber19 = 19
        _structureNumber20 = 20
        _randomLabelItemNumber21 = 21
        _VPLayerID22 = 22
        _spareItemNo23 = 23
        _spareItemNo24 = 24
        _labelStyleENtityNo25 = 25
    End Enum

    ''' <summary>Which extreme of a set of offsets is kept.</summary>
    Public Enum maxMinoffset
        min = 1
        max = 2
        maxxoffset = 3
        minxOffset = 4
    End Enum

    ''' <summary>The kind of drainage entity a label belongs to: pipes and culverts, or pits.</summary>
    Public Enum VCenumPipeEntity
        Circular_pipe = 1
        box_Culvert = 2
        arch_Culvert = 3
        Circular_Pit = 4
        Rectangular_pit = 5
    End Enum

    ''' <summary>The item a plan label shows.</summary>
    Public Enum plotObjectItemType
        PipeNumber = 1
        posNumber = 2
        offSetFromLimit = 3
        slopeText = 4
    End Enum

    ''' <summary>The item a profile label shows.</summary>
    Public Enum profileObjectItemType
        UserProfileText = 1
        ProfileMH_Pipe_Plate = 2
        ProfileSlope = 3
    End Enum

    ''' <summary>How an IP added to an alignment gets its level: noZ, none.</summary>
    Public Enum prologation
        noZ = 0
    End Enum

    ''' <summary>Record tags of a network's files: 5 a pipe, 7 a pipe's alignment.</summary>
    Public Enum networkTypes
        pipe = 5
    End Enum
    Public Enum alignmentsType
        alignment = 7
    End Enum

    ''' <summary>
    ''' A pipe report item, by its code in the report settings: most carry their number in the
    ''' name; the EPANET results and the momentum follow from 40.
    ''' </summary>
    Public Enum pipedesc
        usSumpPit1 = 1
        usNodeX3 = 3
        usNodeY4 = 4
        FlowLength5 = 5
        pID6 = 6
        Length7 = 7
        Time7 = 7
        Area8 = 8
        CFactor9 = 9
        CatRoughness10 = 10
        pipeSizeFamily10 = 10
        RF11 = 11
        pipeSizeSize11 = 11
        nomcover12 = 12
        pipestructures12 = 12
        PipeNomDiameter17 = 17
        PipeActualDiameter18 = 18
        Slope19Percent = 19
        grading1n20 = 20
        Node21 = 21
        USK223 = 23
        DSK224 = 24
        nomcover25 = 25
        PipeHGLfromDS4Values26 = 26
        DSNodeX27 = 27
        DSNodeY28 = 28
        dsSumpPit28 = 28
        UNOID32 = 32
        TopLevel33 = 33
        Bottomlevel34 = 34
        ONID35 = 35
        TopLevel36 = 36
        Bottomlevel37 = 37
        usSurfaceLevel38 = 38
        dsSurfaceLevel39 = 39
        flow = 40
        flowvelocityep = 41
        headloss = 42
        pressureep = 43
        Momentum = 44
        level91 = 91
    End Enum
    ''' <summary>The pipe report items, as their codes in the report settings (0 is no item).</summary>
    Public Enum PipeDia
        PipeUSNo = 1
        PipeDSNo
        PipeName
        PipeUSX
        PipeUSY
        PipeDSX
        PipeDSY
        PipeFLEN
        PipeFSlope
        PipeTime
        PipeArea
        PipeCFactor
        PipeCatRoughness
        PipeRF
        PipeStructures
        PipeLength
        PipeSlope
        PipeNomDia
        PipeDia
        PipeClass
        PipeID
        PipeFlow
        PipeDSInvert
        PipeUSInvert
        PipeVelocity
        PipeHGL
    End Enum
End Module
