' Describes one pipe or box-culvert size and computes its hydraulics. Text fields are filled from
' a comma-separated catalogue record by breakString or breakBoxString, or from a clsOldService by
' passInService, which also sets numeric cover, clearance and section sizes. The calculation
' methods read only isBox and the numeric txtD fields, so those must be set first. DRFindFrSlope
' gives friction slope by Colebrook-White iteration, manningDepthCalculation bisects for part-full
' depth, and ManningPipe and DrFindCapacityFromSlope give full-bore capacity. Option Compare Text
' makes string comparisons in this file case-insensitive.
Option Compare Text
Public Class oldipeIndividualSettings
    Public pipeClass As String 'which set of pipes
    Public ID As String 'which size in the set
    Public nominalSizeMMStr As String
    Public outerDiameterMM As String
    Public internalDiameterMM As String
    Public coverMM As String
    Public clearanceTopMM As String
    Public clearanceBottomMM As String 'iis actually potential gap at bottom. NOt a constatant clearance below pipe
    Public clearanceSideMM As String ' not used yet
    Public mannings As String
    Public roughness As String 'in mm
    Public minslope As Double
    'numeric form for quick access
    Public txtDouterDiameter As Double
    Public txtDinternalDiameter As Double
    Public txtDwallthickness As Double
    Public txtDcover As Double
    Public txtDclearanceTop As Double
    Public txtDclearanceBottom As Double
    Public txtDClearanceSide As Double
    Public txtDmannings As Double 'N.B. this is not roughness, it is mannings N
    Public txtDroughness As Double 'in mm
    'box amendments. None are always ; but checked by isBox before use
    Public isBox As Boolean
    Public txtDBoxInsideHeight As Double
    Public txtDBoxInsideWidth As Double
    Public txtDBoxOutsideHeight As Double
    Public txtDBoxOutSideWidth As Double
    Public boxInsideHeightMM As String
    Public boxInsideWidthMM As String
    Public boxOutsideHeightMM As String
    Public boxOutSideWidthMM As String
    ''' <summary>
    ''' Read from the catalogue record and divided by zdat.drDepthCOnvert, like the other depth-type
    ''' values; blockagePercent is kept as read.
    ''' </summary>
    Public sideDepthVolumes As Double
    Public bottomDepthVolumes As Double
    Public multiSeparation As Double
    Public blockagePercent As Double
    ''' <summary>
    ''' Wall thickness is half of outside minus inside size, using heights for a box; e.g. outside
    ''' height 1.4 and inside 1.2 give 0.1. The numeric sizes must already be set.
    ''' </summary>
    Public Sub calcWallThickness()
        If isBox = True Then
            txtDwallthickness = (txtDBoxOutsideHeight - txtDBoxInsideHeight) / 2
        Else
            txtDwallthickness = (txtDouterDiameter - txtDinternalDiameter) / 2
        End If
    End Sub
    ''' <summary>
    ''' Upper-cases both parts and joins them with one space, so a class and size give the same key
    ''' whatever case the source used.
    ''' </summary>
    Public Function makeKey() As String
        Return UCase(pipeClass) & " " & UCase(ID)
    End Function
    ''' <summary>
    ''' Reads a round-pipe record of fifteen comma-separated fields: ID, nominal size, internal
    ''' diameter, outer diameter, cover, top, bottom and side clearance, roughness, Manning's n,
    ''' minimum slope, side and bottom depth volumes, separation and blockage. Only minslope and the
    ''' last four become numbers here; the txtD sizes used by the calculations are left as they
    ''' were.
    ''' </summary>
    Public Sub breakString(ByRef param As String)
        Dim parts() As String = Split(param, ",")
        ' A record with fewer fields raises an index error on the first missing part; that
        ' statement and each later one are skipped, so the remaining fields keep their previous
        ' values.
        On Error Resume Next
        ID = Trim(parts(0))
        nominalSizeMMStr = Trim(parts(1))
        internalDiameterMM = Trim(parts(2))
        outerDiameterMM = Trim(parts(3))
        coverMM = Trim(parts(4))
        clearanceTopMM = Trim(parts(5))
        clearanceBottomMM = Trim(parts(6))
        clearanceSideMM = Trim(parts(7))
        roughness = Trim(parts(8))
        mannings = Trim(parts(9))
        ' Minimum slope is given in percent, so 0.5 becomes 0.005; Val returns 0 for text that
        ' does not start with a number.
        minslope = Val(parts(10)) / 100
        sideDepthVolumes = Val(parts(11)) / zdat.drDepthCOnvert ''takes secondary inverts into account
        bottomDepthVolumes = Val(parts(12)) / zdat.drDepthCOnvert
        multiSeparation = Val(parts(13)) / zdat.drDepthCOnvert
        blockagePercent = Val(parts(14))
    End Sub
    ''' <summary>
    ''' Box record of seventeen fields: ID, nominal size, inside width, outside width, inside
    ''' height, outside height, then the same cover-to-blockage fields as breakString. isBox is set
    ''' before parsing, so even a short record marks the entry as a box.
    ''' </summary>
    Public Sub breakBoxString(ByRef param As String)
        Dim parts() As String = Split(param, ",")
        On Error Resume Next
        isBox = True
        ID = Trim(parts(0))
        nominalSizeMMStr = Trim(parts(1))
        boxInsideWidthMM = Trim(parts(2))
        boxOutSideWidthMM = Trim(parts(3))
        boxInsideHeightMM = Trim(parts(4))
        boxOutsideHeightMM = Trim(parts(5))
        'compatability items for non-box functions
        internalDiameterMM = boxInsideHeightMM
        outerDiameterMM = boxOutsideHeightMM
        coverMM = Trim(parts(6)) ' Measured to top of pipe 
        clearanceTopMM = Trim(parts(7))
        clearanceBottomMM = Trim(parts(8))
        clearanceSideMM = Trim(parts(9))
        roughness = Trim(parts(10))
        mannings = Trim(parts(11))
        minslope = Val(parts(12)) / 100
        sideDepthVolumes = Val(parts(13)) / zdat.drDepthCOnvert
        bottomDepthVolumes = Val(parts(14)) / zdat.drDepthCOnvert
        multiSeparation = Val(parts(15)) / zdat.drDepthCOnvert
        blockagePercent = Val(parts(16))
    End Sub
    ''' <summary>
    ''' Copies a service's sizes into this entry. Type 1 is circular and type 2 rectangular; for any
    ''' other type no shape or ID field changes, but the cover and clearance numbers at the end are
    ''' still recomputed from the current strings.
    ''' </summary>
    Public Sub passInService(ByRef service As clsOldService)
        With service
            Select Case .optServiceType
                Case 1
                    isBox = False
                    ID = .cboServiceName
                    ' The Double diameter is converted to text implicitly; inside and outside are
                    ' equal because the service has no wall, so calcWallThickness would give zero.
                    nominalSizeMMStr = .txtDCircleDiameterMM
                    boxInsideWidthMM = ""
                    boxOutSideWidthMM = ""
                    boxInsideHeightMM = ""
                    boxOutsideHeightMM = ""
                    internalDiameterMM = .txtDCircleDiameterMM
                    outerDiameterMM = .txtDCircleDiameterMM
                    txtDouterDiameter = Val(internalDiameterMM) / zdat.drDepthCOnvert
                    txtDinternalDiameter = txtDouterDiameter
                    coverMM = .txtSServiceCoverMM
                    clearanceTopMM = .txtSServiceTopClearanceMM
                    clearanceBottomMM = .txtSServiceBottomClearanceMM
                    clearanceSideMM = .txtSServiceSideClearanceMM
                    ' Only the text roughness and Manning's values are set; the numeric
                    ' txtDroughness and txtDmannings used by the calculations keep their previous
                    ' values.
                    roughness = "0.1"
                    mannings = "0.01"
                    minslope = -1000000
                Case 2
                    isBox = True
                    ID = .cboServiceName
                    nominalSizeMMStr = .txtDRectangleHeightMM
                    boxInsideWidthMM = .txtDRectangleWidthMM
                    boxOutSideWidthMM = .txtDRectangleWidthMM
                    boxInsideHeightMM = .txtDRectangleHeightMM
                    boxOutsideHeightMM = .txtDRectangleHeightMM
                    'compatability items for non-box functions
                    internalDiameterMM = .txtDRectangleHeightMM
                    outerDiameterMM = .txtDRectangleHeightMM
                    coverMM = .txtSServiceCoverMM
                    clearanceTopMM = .txtSServiceTopClearanceMM
                    clearanceBottomMM = .txtSServiceBottomClearanceMM
                    clearanceSideMM = .txtSServiceSideClearanceMM
                    roughness = "0.1"
                    mannings = "0.01"
                    minslope = -1000000
                    ' Numeric box sizes are the string dimensions divided by zdat.drDepthCOnvert;
                    ' the diameter fields then take the inside height, matching what
                    ' breakBoxString stores in the text fields.
                    txtDBoxInsideHeight = Val(boxInsideHeightMM) / zdat.drDepthCOnvert
                    txtDBoxInsideWidth = Val(boxInsideWidthMM) / zdat.drDepthCOnvert
                    txtDBoxOutsideHeight = Val(boxInsideHeightMM) / zdat.drDepthCOnvert
                    txtDBoxOutSideWidth = Val(boxInsideWidthMM) / zdat.drDepthCOnvert
                    txtDouterDiameter = txtDBoxInsideHeight
                    txtDinternalDiameter = txtDBoxInsideHeight
            End Select
        End With
        ' Runs for every service type; Val of an empty or non-numeric string gives 0.
        txtDcover = Val(coverMM) / zdat.drDepthCOnvert
        txtDclearanceTop = Val(clearanceTopMM) / zdat.drDepthCOnvert
        txtDclearanceBottom = Val(clearanceBottomMM) / zdat.drDepthCOnvert
        txtDClearanceSide = Val(clearanceSideMM) / zdat.drDepthCOnvert
    End Sub
    ''' <summary>
    ''' Returns through the ByRef arguments the plan inside and outside size: the box widths, or the
    ''' two diameters for a round pipe.
    ''' </summary>
    Public Sub planInandOut(ByRef insideDiam As Double, ByRef outsideDiam As Double)
        If isBox = True Then
            insideDiam = txtDBoxInsideWidth
            outsideDiam = txtDBoxOutSideWidth
        Else
            insideDiam = txtDinternalDiameter
            outsideDiam = txtDouterDiameter
        End If
    End Sub
    ''' <summary>
    ''' Returns the friction slope for flow Q by Darcy-Weisbach, and also returns velocity, velocity
    ''' head and flow area through ByRef; diameter itself is not changed. Flows of 0.0001 or less
    ''' give zero for everything except area.
    ''' </summary>
    Public Function DRFindFrSlope(ByRef diameter As Double, ByRef Q As Double, ByRef v As Double, ByRef VelHead As Double, ByRef area As Double) As Double
        Const G As Double = 9.81 ' m/s/s
        Dim d As Double
        d = diameter
        area = Math.PI * d * d / 4.0#
        DRFindFrSlope = 0 ' default no flow
        If (Q <= 0.0001) Then
            DRFindFrSlope = 0
            v = 0#
            VelHead = 0#
            Exit Function
        End If
        Dim resistance0, resistancE As Double
        Dim RN As Double ' reynolds number =ru/
        Dim Ks As Double
        Dim sr As Double
        Dim i As Integer
        Dim f As Double
        Dim fl1 As Double ' not a mywstake for 1 but for al one . "l"
        Dim F2 As Double ' Forst go ffriction factor guess

        Dim Zbox As Boolean = False
        Dim b1 As Double, b2 As Double, P1 As Double, B12 As Double
        If isBox = True Then
            ' calculations are exuctly the same as for a pipe but use depth and width instead of A and R
            With Me
                Zbox = True
                b1 = .txtDBoxInsideHeight
                b2 = .txtDBoxInsideWidth
                P1 = b1 * b2
                ' B12 is the hydraulic radius, area over wetted perimeter, and four times it is
                ' the hydraulic diameter used in place of d; e.g. a 1.2 by 0.6 box gives area
                ' 0.72, radius 0.72/3.6 = 0.2 and d = 0.8.
                B12 = P1 / (2 * (b1 + b2))
            End With
            area = P1
            d = 4 * B12
        End If

        v = Q / area
        ' 2/ln10 squared and inverted is about 1.3255: with natural logs the form 1/sqrt(f) = -2
        ' log10(x) becomes f = 1.3255/ln(x)^2, which is why 1.325 appears in the loop.
        f = 2 / Math.Log(10.0#)
        f = 1 / (f * f)
        ' 19.6 stands for 2g, so this is v^2/2g in metres.
        VelHead = v * v / 19.6

        ' Kinematic viscosity comes from the shared drainage settings text; the Reynolds number
        ' below is v*d/kv.
        Dim kv As Double = Val(zdat.oldDrainage.txtSKinematicVisc)

        RN = v * d / kv
        ' Roughness in mm is converted to metres and divided by 3.7 times the diameter.
        Ks = (txtDroughness / 1000#) / (3.7 * d)
        ' Explicit starting friction factor in the Swamee-Jain form, refined by the
        ' Colebrook-White loop below.
        resistance0 = f / (Math.Log(Ks + 5.74 / RN ^ 0.9) ^ 2)
        i = 0
        Do
            fl1 = resistance0
            ' Each pass feeds the previous friction factor back into Colebrook-White; the loop
            ' stops when successive values differ by at most 5e-8.
            resistance0 = 1.325 / (Math.Log(Ks + 2.51 / (RN * Math.Sqrt(resistance0))) ^ 2)
            i = i + 1
            ' After 50 passes without settling the factor is set to zero, so the function returns
            ' a zero friction slope.
            If i > 50 Then
                resistance0 = 0
                Exit Do
            End If
        Loop Until Math.Abs(fl1 - resistance0) <= 0.00000005
        ' Darcy-Weisbach: friction factor times velocity head over diameter, which is the
        ' hydraulic diameter for a box.
        DRFindFrSlope = resistance0 * VelHead * (1 / d)

    End Function
    ''' <summary>
    ''' Finds the flow depth for tempFlow by Manning's equation and returns through ByRef the full
    ''' capacity, full and part velocities and whether the section runs full. For a round pipe the
    ''' caller must supply fullArea; for a box it is computed and written back. A flow above
    ''' capacity returns the full height with bFull True.
    ''' </summary>
    Public Function manningDepthCalculation(ByRef diameter As Double, ByRef fullArea As Double, ByRef tempFlow As Double, ByRef tslope As Double, ByRef partVelocityManning As Double, ByRef FullVelocity As Double, ByRef manningFullFlowCapacity As Double, ByRef bFull As Boolean) As Double
        Dim absSlope As Double
        Dim ik As Integer
        Dim ii, depth, area, tempFlow2, d, percentage, radius, wetType As Double

        Dim oldflow As Double
        Dim partThetaRadians, thetarad2, wettedArea, wettedperimeter, top, bottom As Single
        Dim manningsSpecies As Double
        Dim Mannings As DepthGUESS
        Dim lowGuess As DepthGUESS, highGuess As DepthGUESS
        Dim diam As Double 'temporary diameter

        Dim insideInvert As Double, fullflowdepth As Double, pipeInvertHigh As Double, pipeInvertLow As Double
        Const twothird As Double = 2 / 3.0#

        Const IeeP_pid As Double = Math.PI

        Dim fullSectionArea As Double
        'triangle and other work area items
        'circle flow items
        Dim prdepth, theta As Double
        Dim ikblah As Integer
        Dim partTheta As Double, area20 As Double
        Dim partArea As Double

        ' The slope's sign is ignored, so an adverse grade is treated as the same fall.
        absSlope = Math.Abs(tslope)

        tempFlow2 = tempFlow
        partVelocityManning = 0
        FullVelocity = 0
        manningFullFlowCapacity = 0
        ' Flows below 0.0001 return depth zero with the outputs zeroed; bFull is left unchanged.
        If tempFlow2 < 0.0001 Then
            manningFullFlowCapacity = 0
            Return 0
        End If

        ii = twothird
        manningsSpecies = txtDmannings
        ' A missing or non-positive n falls back to 0.013.
        If manningsSpecies <= 0 Then manningsSpecies = 0.013

        If isBox Then
            With Me
                Dim L1, B1, A1, R1 As Double
                L1 = .txtDBoxInsideHeight
                B1 = .txtDBoxInsideWidth
                fullArea = L1 * B1
                R1 = fullArea / (2 * L1 + 2 * B1)
                ' Full box capacity uses the hydraulic radius over the whole perimeter: two sides
                ' plus top and bottom.
                manningFullFlowCapacity = 1 / manningsSpecies * fullArea * Math.Sqrt(absSlope) * R1 ^ ii
                'end flow calc
                'computes flow and depth

                If (tempFlow > manningFullFlowCapacity) Then
                    manningDepthCalculation = L1
                    FullVelocity = tempFlow / fullArea
                    partVelocityManning = FullVelocity
                    bFull = True
                    Exit Function
                End If
                oldflow = 0.0
                Dim boxFlowArea, wettedPerimeter2 As Double
                lowGuess.flow = 0.0
                lowGuess.angle = 0.0
                highGuess.flow = manningFullFlowCapacity
                ' For the box, the angle field of DepthGUESS holds a depth, bisected between zero
                ' and the inside height.
                highGuess.angle = L1
                ' search for the proper depth between the minimum/maximum depth
                Do
                    Mannings.angle = (lowGuess.angle + highGuess.angle) / 2
                    boxFlowArea = Mannings.angle * B1
                    ' This is the hydraulic radius: flow area over two wetted sides plus the base.
                    wettedPerimeter2 = boxFlowArea / (2 * Mannings.angle + B1)
                    oldflow = 1 / manningsSpecies * boxFlowArea * Math.Sqrt(absSlope) * (wettedPerimeter2) ^ ii
                    ' Bisection ends only when the computed flow is within 0.0001 of the target; a
                    ' higher flow moves the upper bound down, a lower one moves the lower bound
                    ' up.
                    If (Math.Abs(tempFlow - oldflow) <= 0.0001) Then
                        Exit Do
                    End If
                    ik = ik + 1
                    If (oldflow > tempFlow) Then
                        highGuess = Mannings
                    Else
                        lowGuess = Mannings
                    End If
                Loop
                partArea = boxFlowArea
                depth = Mannings.angle
            End With
        Else

            With Me
                diam = diameter
                ' Full round-pipe capacity with hydraulic radius D/4; e.g. D 0.3 m, n 0.013, slope
                ' 0.01 and fullArea 0.0707 give about 76.9 x 0.0707 x 0.1 x 0.178 = 0.097 m3/s.
                manningFullFlowCapacity = 1 / manningsSpecies * fullArea * Math.Sqrt(absSlope) * (0.25 * diam) ^ ii 'assumes there is a satisfactory n stored

                If tempFlow > manningFullFlowCapacity Then
                    manningDepthCalculation = diam
                    FullVelocity = tempFlow / fullArea
                    partVelocityManning = FullVelocity
                    bFull = True
                    Exit Function
                End If
                bFull = False
            End With
            ' its not full so go find the angle by using theta
            Dim low_theta1, theta1, theta2 As Double
            low_theta1 = 0.0001
            theta1 = 0.0
            theta2 = 0.0
            oldflow = 0.0
            lowGuess.angle = 0.0
            lowGuess.flow = 0.0
            ' The search variable is the half-angle subtended by the water surface at the pipe
            ' centre, searched between 0 and 2 pi.
            highGuess.angle = (Math.PI * 2)
            highGuess.flow = manningFullFlowCapacity
            ' search for the proper depth between the minimum/maximum depth
            Do
                Mannings.angle = (lowGuess.angle + highGuess.angle) / 2
                theta1 = Mannings.angle
                If theta1 <= Math.PI / 2 Then
                    ' Segment area d^2(theta - sin theta cos theta)/4 and wetted perimeter
                    ' d*theta; at theta = pi/2 with D 0.3 the area is 0.0353, half the full
                    ' 0.0707.
                    partArea = diam * diam * (theta1 - (System.Math.Sin(theta1) * System.Math.Cos(theta1))) / 4
                    wettedperimeter = diam * theta1
                    radius = partArea / wettedperimeter
                    oldflow = partArea * radius ^ ii * Math.Sqrt(absSlope) / manningsSpecies
                Else
                    ' find the depth corresponding to Q/Qfull = theta
                    theta2 = Math.PI - theta1
                    ' Past pi/2 the same area and perimeter are written with theta2 = pi - theta,
                    ' since sin(theta)cos(theta) = -sin(theta2)cos(theta2).
                    partArea = (diam * diam * 0.25) * (theta1 + (System.Math.Sin(theta2) * System.Math.Cos(theta2)))
                    wettedperimeter = diam * (Math.PI - theta2)
                    radius = partArea / wettedperimeter
                    oldflow = partArea * radius ^ ii * Math.Sqrt(absSlope) / manningsSpecies
                End If

                If (Math.Abs(tempFlow - oldflow) <= 0.0001) Then
                    Exit Do
                End If
                ik = ik + 1
                If oldflow > tempFlow Then
                    highGuess = Mannings
                Else
                    lowGuess = Mannings
                End If
            Loop
            ' compute the depth
            If tempFlow > 0.0 Then
                ' Depth from the half-angle is 0.5D(1 - cos theta), so theta = pi/2 gives half the
                ' diameter; past pi the depth is capped at the full diameter.
                If theta1 <= Math.PI / 2 Then
                    depth = 0.5 * diam * (1 - System.Math.Cos(theta1))
                Else
                    If theta1 <= Math.PI Then 'find the depth corresponding to Q/Qfull = theta
                        depth = 0.5 * diam * (1 + System.Math.Cos(theta2))
                    Else
                        depth = diam
                    End If
                End If
            Else
                depth = 0.0
            End If

        End If

        ' A zero area is replaced by 0.0001 so the velocity division cannot fail.
        If partArea = 0 Then
            partArea = 0.0001
        End If
        partVelocityManning = tempFlow / partArea
        FullVelocity = tempFlow / fullArea

        Return depth
    End Function
    ''' <summary>
    ''' Full-bore Manning capacity for the slope's magnitude, with velocity Q/area returned through
    ''' Vel. It uses txtDinternalDiameter for a round pipe and the inside box sizes for a box.
    ''' </summary>
    Public Function ManningPipe(ByRef tslope As Double, ByRef Vel As Double) As Double
        Dim slope, area, n, R, V As Double
        Dim i As Integer
        Dim Zbox As Boolean, h, w As Double, P As Double
        slope = Math.Abs(tslope) 'estimage and cater for bad data
        n = txtDmannings
        If n <= 0 Then n = 0.013
        area = txtDinternalDiameter * txtDinternalDiameter * Math.PI / 4 'pipe area
        V = 2 / 3
        R = txtDinternalDiameter
        ' Because slope is already absolute, only a zero slope reaches this branch, giving zero
        ' flow and velocity.
        If slope <= 0.0# Then 'negative slope so do not bother with hydraulic computations
            slope = 0#
            ManningPipe = 0
            Vel = 0
        Else
            Zbox = isBox
            If Zbox = True Then ' replace P12 with actual depth and width and calculate accordingly
                With Me
                    h = .txtDBoxInsideHeight
                    w = .txtDBoxInsideWidth
                    area = h * w
                    ' Full-perimeter hydraulic radius, the same form as manningDepthCalculation's
                    ' full box capacity.
                    P = area / (2 * h + 2 * w)
                    ManningPipe = 1 / n * area * Math.Sqrt(slope) * P ^ V
                End With
            Else
                ManningPipe = 1 / n * area * Math.Sqrt(slope) * (0.25 * R) ^ V
            End If
            If area <> 0.0# Then
                Vel = ManningPipe / area
            Else
                Vel = 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Full-bore capacity for a slope: Manning's equation for a box, and for a round pipe a
    ''' Colebrook-White velocity times area. Slopes of 1e-6 or less and diameters under 1 mm return
    ''' zero.
    ''' </summary>
    Public Function DrFindCapacityFromSlope(ByRef diameter As Double, ByRef dummy1 As Double, ByRef dummy2 As Double, ByRef dummy3 As Double, ByRef tslope As Double) As Double

        With Me
            Dim slope As Double = Math.Abs(tslope)
            If slope <= 0.000001 Or diameter < 0.001 Then ' negligible slope.....no flow
                DrFindCapacityFromSlope = 0.0#
            Else
                Dim n As Double = .txtDmannings
                If n <= 0 Then n = 0.013

                Dim ks As Double = .txtDroughness / 1000 'convert to metres
                ' CDbl(True) is -1 in VB, so any nonzero value means a box.
                Dim sectionType As Double = CDbl(.isBox)
                If sectionType <> 0 Then
                    '' resiced to general channel flow equasions
                    Dim L1, B1, A1, r1 As Double
                    L1 = .txtDBoxInsideHeight
                    B1 = .txtDBoxInsideWidth
                    A1 = L1 * B1
                    ' Wetted perimeter here is two walls plus the base, the open-channel form,
                    ' rather than the full closed perimeter used in ManningPipe.
                    r1 = A1 / (2 * L1 + B1)
                    Dim c As Double = 2.0# / 3.0
                    DrFindCapacityFromSlope = 1 / n * A1 * Math.Sqrt(slope) * r1 ^ c
                Else
                    Dim kv As Double = Val(zdat.oldDrainage.txtSKinematicVisc)
                    Dim DIAM As Double = diameter
                    Dim f2OLOG10 As Double = 2.0# / Math.Log(10.0#)
                    ' v here is sqrt(2gDS); multiplying it by -2 log10(ks/3.7D + 2.51 kv/(D v))
                    ' gives the Colebrook-White mean velocity, with 2/ln10 turning the natural log
                    ' into log10.
                    Dim v As Double = Math.Sqrt(2.0# * 9.8 * DIAM * slope)
                    Dim CV As Double = -f2OLOG10 * v * Math.Log(ks / (3.7 * DIAM) + 2.51 * kv / (DIAM * v))
                    ' Flow is that velocity times the full circular area pi D^2/4.
                    DrFindCapacityFromSlope = CV * (3.14159265358979 / 4.0#) * DIAM ^ 2
                End If
            End If
        End With
    End Function

    ''' <summary>
    ''' finds pipe area given the box as an option - msut have a box item to call it
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function pipeArea() As Double
        ' Inside cross-section: box height times width, or pi D^2/4 from the internal diameter.
        If Me.isBox Then ' replace P12 with actual depthand midth and calculate accordingly
            Return txtDBoxInsideHeight * txtDBoxInsideWidth
        Else
            Return txtDinternalDiameter * txtDinternalDiameter * Math.PI / 4 'pipe area
        End If
    End Function
End Class
