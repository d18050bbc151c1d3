' Holds one viewport's paper-space size, corner position, twist, scale and model middle point,
' plus the ids that tie it to a layout, road, profile and band line. The paper-space centre and
' edges are derived from the user corner plus half the width or height, and the fill methods write
' those edges into line objects. makeString writes the state as a delimited row that breakString
' reads back by position. The delta functions report a change since their previous call.
' addpointsForPtInPoly must build ptInPoly before otherPolyOverlaps can test two viewports.
Option Compare Text

Imports Teigha.Geometry

Public Class clsARDViewport
    Public Property WidthDrawingUnits As Double

    Public Property HeightDrawingUnits As Double
    Private _twistAngle As Double
    Public scaleP As Double
    Public drawingXModelMiddle As Double
    Public drawingYModelMiddle As Double
    Public computedOK As Boolean
    Public minPt As Point3d
    Public maxPt As Point3d
    Public isMoved As Boolean
    Public originalyoFFSET As Double
    Public location As String
    Public viewPortHandle6 As Long
    ''' <summary>
    ''' Each new instance gets its own GUID when it is constructed; breakString replaces it with the
    ''' stored one.
    ''' </summary>
    Public csdInternlVPGUID As String = Guid.NewGuid.ToString
    ''' <summary>
    ''' Stays -1 until it is set or loaded from a stored row.
    ''' </summary>
    Public csdLayerNumber7 As Integer = -1
    Public vpInternalID8 As Integer
    Public IDNumberOfPlottingClassNOTUSED As Integer
    Public viewportType4 As viewportType
    Public viewportSource5 As plotSource
    Public poly As clsAutocadPolyLine
    Public ptInPoly As clsPoly
    Private _layoutName As String
    Public layoutHandle9 As Long
    Public destination As drawLocation
    Public roadID1 As Integer
    Public profileNum2 As Integer
    Public bandLineNo3 As Integer
    Public xoffset As Double
    Public yoffset As Double
    Public vpcentrex As Double
    Public vpcentrey As Double
    Public userxshiftNOGOOD As Double
    Public userYShiftNOGOOD As Double
    Public clonedLayoutVPLocation As clsARDViewport
    Public userSpecifiedLayoutNaME As String
    Public HORIZONTALoFFSET As Double
    Public verticalOffset As Double
    Public userOffsetXNOTUSED As Double
    Public userOffsetYNOTUSED As Double
    Public cornerCalc As viewportSetUp
    Public USERmultiOffsetCornerx As Double
    Public USERmultiOffsetCornerY As Double
    Public vpCreateCalledOnThisVP As Boolean
    Public lastVPHeightNOTUSED As Double
    Public lastVPWidthNOTUSED As Double
    Public lastVPTwistAngleNOTUSED As Double
    Private _lastCentreX As Double
    Private _lastCentreY As Double

    ''' <summary>
    ''' Draws a closed copy of poly under the key "VPPOLY&lt;roadID1&gt;-&lt;profileNum2&gt;", for
    ''' example "VPPOLY3-2" for road 3 and profile 2. It then deletes the cached entities that
    ''' matched that search but were not redrawn.
    ''' </summary>
    Public Sub drawPolyLineInModel()
        Dim myCache = zdat.myCache
        Dim c As New List(Of clsMyObjectCollection)
        Dim localDB As String
        Dim searchString As String = "VPPOLY" & roadID1 & "-" & profileNum2
        Dim entitiesFound As Dictionary(Of String, clsAutocadARDApplication) = myCache.matchKeyListAlignAnnotate(searchString)
        Dim newe As New clsMyObjectCollection
        newe.setOutXData = searchString
        newe.updatePolyLines = True
        Dim polyLine As New clsAutocadPolyLine
        ' The copy, not poly itself, is passed to forceclose and to the draw list.
        poly.clone(polyLine)
        polyLine.forceclose()
        newe.polylines.Add(polyLine)
        c.Add(newe)

        For Each e As clsMyObjectCollection In c
            ' The key comes from the dictionary data when there is any, else from the XData
            ' string. A blank key never removes anything from entitiesFound.
            If e.dictionaryData IsNot Nothing Then localDB = e.dictionaryData.makeKey() Else localDB = e.setOutXData
            If Trim(localDB) = "" Then 'nothing so skip
            Else
                ' Removing a redrawn key keeps that entity out of the deleteKey call below.
                ' Drawing comes first, then the leftover matches are deleted as stale.
                If entitiesFound.ContainsKey(localDB) Then
                    entitiesFound.Remove(localDB)
                End If
            End If
        Next
        myCache.drawSetOutObjects(c)
        myCache.deleteKey(entitiesFound)

    End Sub
    ''' <summary>
    ''' Appends a readable block for one viewport, led by two blank lines to separate it from
    ''' earlier output.
    ''' </summary>
    Public Sub checkingList(output As List(Of String))
        output.Add("")
        output.Add("")
        output.Add("layout      " & LayoutName10)
        output.Add("lay handle  " & layoutHandle9)
        output.Add("")
        output.Add("VP handle   " & viewPortHandle6)
        output.Add("")
        output.Add("Road and profile (design object)  " & roadID1)
        output.Add("Profile (sub item no)  " & profileNum2)
        output.Add("")
        output.Add("Width  " & myutilities.fPbFormat(WidthDrawingUnits, 10, 3))
        output.Add("Height  " & myutilities.fPbFormat(HeightDrawingUnits, 10, 3))
        output.Add("CornerX " & myutilities.fPbFormat(USERmultiOffsetCornerx, 10, 3))
        output.Add("CornerY " & myutilities.fPbFormat(USERmultiOffsetCornerY, 10, 3))
        output.Add("")
        output.Add("VP Internal " & vpInternalID8)
        output.Add("VP GUID " & csdInternlVPGUID)
        output.Add("VP csdLayer " & csdLayerNumber7)
        output.Add("VP Plot Class ID " & IDNumberOfPlottingClassNOTUSED)
        output.Add("VP Type " & viewportType4)
        output.Add("VP Source " & viewportSource5)
        output.Add("VP Destination " & destination)


    End Sub
    ''' <summary>
    ''' The corner is the lower-left of the viewport on paper. For example, a corner x of 10 and a
    ''' width of 200 give a centre x of 110.
    ''' </summary>
    Public Function cenxOnPaper() As Double
        Dim returnMe As Double
        returnMe = Me.USERmultiOffsetCornerx + WidthDrawingUnits * 0.5
        Return returnMe
    End Function

    Public Function cenyOnPaper() As Double
        Dim returnMe As Double
        returnMe = Me.USERmultiOffsetCornerY + HeightDrawingUnits * 0.5
        Return returnMe
    End Function
    ''' <summary>
    ''' Returns the height change since the previous call and records the current height. With
    ''' LastDataHeight 100 and height 150 it returns 50; a second call with no change returns 0.
    ''' </summary>
    Public Function deltaH() As Double
        Dim returnMe As Double
        returnMe = HeightDrawingUnits - LastDataHeight
        LastDataHeight = HeightDrawingUnits
        Return returnMe
    End Function
    Public Function deltaW() As Double
        Dim returnMe As Double
        returnMe = WidthDrawingUnits - LastDataWidth
        LastDataWidth = WidthDrawingUnits
        Return returnMe
    End Function
    Public Property LastDataHeight As Double
    Public Property LastDataWidth As Double
    Public Property TwistAngle() As Double
        Get
            Return _twistAngle
        End Get
        Set(ByVal value As Double)
            _twistAngle = value
        End Set
    End Property

    Public Property LastDataTwistAngle As Double
    Public Property LastCornerX As Double
    Public Property LastCornerY As Double
    Public renumbered As Boolean
    ''' <summary>
    ''' The value is always stored. The check only prints a trace, and only in debug builds, when
    ''' the name is blank or PLOTPREVIEW.
    ''' </summary>
    Public Property LayoutName10() As String
        Get
            Return _layoutName
        End Get
        Set(ByVal value As String)
            _layoutName = value
            If Trim(UCase(value)) = "PLOTPREVIEW" Or Trim(value) = "" Then
                Debug.Print("here")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Works like deltaH. For example, a twist going from 0.5 to 0.8 returns 0.3 once, and later
    ''' calls return 0 until the twist changes again.
    ''' </summary>
    Public Function deltaTwist() As Double
        Dim returnMe As Double
        returnMe = TwistAngle - LastDataTwistAngle
        LastDataTwistAngle = TwistAngle
        Return returnMe
    End Function

    ''' <summary>
    ''' Rebuilds ptInPoly from poly's vertices with z set to 0, then closes it. Both viewports need
    ''' this before otherPolyOverlaps, which reads otherVP.ptInPoly directly.
    ''' </summary>
    Public Sub addpointsForPtInPoly()

        ptInPoly = New clsPoly
        For pnt As Integer = 0 To poly.coords.Count - 1
            ptInPoly.AddPoints(poly.coords.Item(pnt).X, poly.coords.Item(pnt).Y, 0, "")
        Next
        Me.ptInPoly.forceClose()
    End Sub
    ''' <summary>
    ''' The centre minus half the width is just the corner x. With corner (10,20) and height 100
    ''' this gives the line (10,20)-(10,120).
    ''' </summary>
    Public Sub fillLeftLine(ByVal line As clsAutocadLine)

        With line
            .x1 = Me.cenxOnPaper - (0.5 * Me.WidthDrawingUnits)
            .y1 = Me.cenyOnPaper - (0.5 * Me.HeightDrawingUnits)
            .x2 = .x1
            .y2 = .y1 + Me.HeightDrawingUnits
        End With

    End Sub
    ''' <summary>
    ''' Same as the left edge but at corner x plus width. With corner (10,20), width 200 and height
    ''' 100 it gives (210,20)-(210,120).
    ''' </summary>
    Public Sub fillRightLine(ByVal line As clsAutocadLine)

        With line
            .x1 = Me.cenxOnPaper + (0.5 * Me.WidthDrawingUnits)
            .y1 = Me.cenyOnPaper - (0.5 * Me.HeightDrawingUnits)
            .x2 = .x1
            .y2 = .y1 + Me.HeightDrawingUnits
        End With

    End Sub
    ''' <summary>
    ''' With corner (10,20), width 200 and height 100 this gives (10,120)-(210,120).
    ''' </summary>
    Public Sub fillTopLine(ByVal line As clsAutocadLine)

        With line
            .x1 = Me.cenxOnPaper - (0.5 * Me.WidthDrawingUnits)
            .y1 = Me.cenyOnPaper + (0.5 * Me.HeightDrawingUnits)
            .x2 = .x1 + Me.WidthDrawingUnits
            .y2 = .y1
        End With

    End Sub
    ''' <summary>
    ''' Runs along the corner y. With the same example values it gives (10,20)-(210,20).
    ''' </summary>
    Public Sub fillBottomLine(ByVal line As clsAutocadLine)

        With line
            .x1 = Me.cenxOnPaper - (0.5 * Me.WidthDrawingUnits)
            .y1 = Me.cenyOnPaper - (0.5 * Me.HeightDrawingUnits)
            .x2 = .x1 + Me.WidthDrawingUnits
            .y2 = .y1
        End With

    End Sub
    ''' <summary>
    ''' Field order here must match the indices that breakString reads. The first two fields are the
    ''' derived centre, which breakString skips, so the centre is recomputed from the loaded corner.
    ''' G17 keeps enough digits for doubles to read back exactly.
    ''' </summary>
    Public Function makeString() As String

        Dim theRow As New Text.StringBuilder

        appendItem(theRow, cenxOnPaper.ToString("G17"))
        appendItem(theRow, cenyOnPaper.ToString("G17"))
        appendItem(theRow, WidthDrawingUnits.ToString("G17"))
        appendItem(theRow, HeightDrawingUnits.ToString("G17"))
        appendItem(theRow, TwistAngle.ToString("G17")) '5
        appendItem(theRow, scaleP.ToString("G17")) '6
        appendItem(theRow, drawingXModelMiddle.ToString("G17")) '7
        appendItem(theRow, drawingYModelMiddle.ToString("G17")) '8
        appendItem(theRow, location) '9
        appendItem(theRow, viewPortHandle6)
        appendItem(theRow, csdInternlVPGUID)
        appendItem(theRow, csdLayerNumber7)
        appendItem(theRow, LayoutName10)
        appendItem(theRow, destination)
        appendItem(theRow, viewportType4)
        appendItem(theRow, roadID1)
        appendItem(theRow, profileNum2)
        appendItem(theRow, vpInternalID8)
        appendItem(theRow, userxshiftNOGOOD.ToString("G17"))
        appendItem(theRow, userYShiftNOGOOD.ToString("G17"))
        appendItem(theRow, viewportSource5)
        appendItem(theRow, IDNumberOfPlottingClassNOTUSED)
        appendItem(theRow, layoutHandle9)
        appendItem(theRow, lastVPHeightNOTUSED)
        appendItem(theRow, lastVPWidthNOTUSED)
        appendItem(theRow, lastVPTwistAngleNOTUSED)
        appendItem(theRow, LastDataHeight.ToString("G17"))
        appendItem(theRow, LastDataWidth.ToString("G17"))
        appendItem(theRow, LastDataTwistAngle.ToString("G17"))
        appendItem(theRow, LastCornerX.ToString("G17"))
        appendItem(theRow, LastCornerY.ToString("G17"))
        appendItem(theRow, USERmultiOffsetCornerx.ToString("G17"))
        appendItem(theRow, USERmultiOffsetCornerY.ToString("G17"))
        appendItem(theRow, bandLineNo3)
        Return theRow.ToString

    End Function
    ''' <summary>
    ''' Reads a row written by makeString. Index 1, the centre y, is skipped too, since the corner
    ''' fields restore it.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim testMe() As String = Split(data, "|")
        'testMe(0) ignore as not needed
        On Error Resume Next
        WidthDrawingUnits = myUVal(testMe(2))
        HeightDrawingUnits = myUVal(testMe(3))
        TwistAngle = myUVal(testMe(4))
        scaleP = myUVal(testMe(5))
        drawingXModelMiddle = myUVal(testMe(6))
        drawingYModelMiddle = myUVal(testMe(7))
        location = (testMe(8))
        ' These text fields convert implicitly to the Long, Integer or enum type of their target.
        viewPortHandle6 = (testMe(9))
        csdInternlVPGUID = (testMe(10))
        csdLayerNumber7 = (testMe(11))
        ' Goes through the property setter, so the layout-name check runs on load as well.
        LayoutName10 = (testMe(12))
        destination = (testMe(13))
        viewportType4 = (testMe(14))
        roadID1 = (testMe(15))
        profileNum2 = (testMe(16))
        vpInternalID8 = (testMe(17))
        userxshiftNOGOOD = myUVal(testMe(18))
        userYShiftNOGOOD = myUVal(testMe(19))
        viewportSource5 = (testMe(20))
        IDNumberOfPlottingClassNOTUSED = Val(testMe(21))
        layoutHandle9 = Val(testMe(22))
        lastVPHeightNOTUSED = myUVal(testMe(23))
        lastVPWidthNOTUSED = myUVal(testMe(24))
        lastVPTwistAngleNOTUSED = myUVal(testMe(25))
        LastDataHeight = myUVal(testMe(26))
        LastDataWidth = myUVal(testMe(27))
        LastDataTwistAngle = myUVal(testMe(28))
        LastCornerX = myUVal(testMe(29))
        LastCornerY = myUVal(testMe(30))
        USERmultiOffsetCornerx = myUVal(testMe(31))
        USERmultiOffsetCornerY = myUVal(testMe(32))
        bandLineNo3 = Val(testMe(33))

    End Sub

    Public cloneThisVP As Boolean

    ''' <summary>
    ''' Returns True when any vertex of either polygon lies inside the other. It returns False when
    ''' this viewport has no ptInPoly and True when otherVP is Nothing.
    ''' </summary>
    Public Function otherPolyOverlaps(otherVP As clsARDViewport) As Boolean
        If Me.ptInPoly Is Nothing Then
            Return False
        Else
            If otherVP Is Nothing Then
                Return True
            End If
        End If
        ' Both directions are tested because one polygon can sit wholly inside the other. Only the
        ' smaller polygon's vertices then fall inside the larger, so one direction alone would
        ' miss it.
        Dim tpoints As List(Of clsXYPoint) = otherVP.ptInPoly.returnPointList()
        For Each toMe As clsXYPoint In tpoints
            If ptInPoly.InPoly(toMe.x, toMe.y) Then
                Return True
            End If
        Next

        ' Reached only when none of the other viewport's vertices lie inside this polygon.
        For Each fromMe As clsXYPoint In ptInPoly.returnPointList
            If otherVP.ptInPoly.InPoly(fromMe.x, fromMe.y) Then
                Return True
            End If
        Next
        Return False
    End Function
End Class
