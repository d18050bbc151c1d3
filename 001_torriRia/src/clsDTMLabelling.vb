' Serializable settings for building and labelling a terrain surface: input layers, layer naming,
' colours, shading and arrow options, and contour intervals. Contour intervals and draw flags are
' not separate fields. They live in contourSpecification, where entry 0 is the major contour and
' entry 1 the minor, and in contourLabelling, where entries 0, 1 and 2 are the major, minor and
' user labels. The interval properties and layer-name functions index those lists directly.
' returnContourLists turns the intervals into level lists for a height range, and setUpMaxMin must
' run after the txtMin/txtMax strings change so pointInRange filters against current limits.
Option Compare Text
Imports RoadsDrainsCommunicator

<Serializable()>
Public Class clsDTMLabelling
    Public INPUTcboInitialSUrface As String
    Public INPUTcboSurfaceToAdd As String
    Public useStringer As Boolean

    Public txtMinorContourLabelPrefix1 As String
    Public txtMinorContourLabelSuffix As String
    Public minorContourLabelColour As myColourRec
    Public txtLowContLevel As String
    Public txtHighContLevel As String
    Public txtMajorLayerPrefix2 As String
    Public txtMajorLayerSuffix As String
    Public txtMinorLayerPrefix3 As String
    Public txtMinorLayerSuffix As String
    Public txtTextLayerNamePrefix4 As String
    Public txtTextLayerNameSuffix5 As String
    Public cboLabelFont As String
    Public chkAddSurfaceNameCont As Boolean
    Public chkDeleteLayerContentsContours As Boolean

    Public txtLabelHeight As Double
    Public txtLabelSpacing As Double
    Public txtLabelScale As Double
    Dim _txtMaxSideLength As String
    Public txtDMaximumArrowLength As Double
    Public txtDMinimumArrowLength As Double
    Public txtDArrowPercentage As Double
    Public txtDTipAngle As Double
    Public txtDTipAsPercentOfLength As Double

    Public minorColour As myColourRec
    Public majorColour As myColourRec
    Public textColour As myColourRec

    Public chkApplybdy As Boolean

    Public chkDrawContoursOLD As Boolean
    Public chkImportTriangles As Boolean

    Public txtMeshLayerPrefix6 As String
    Public txtMeshLayerSuffix As String
    Public chkAddNameMesh As Boolean
    Public chkDeleteMeshLayer As Boolean
    Public importCOlour As myColourRec
    Public startVisible As Integer
    Public BaseStyle As String
    Public copiedFromSurface As String
    Public copyHeightAdjustment As Double
    '-- inputs
    Public INPUTbreakLayer As List(Of String)
    Public INPUTpointLayer As List(Of String)
    Public INPUTbdyPoly As clsDTMBDYPoly1
    Public INPUTcontLines As clsDTMContLines1
    Public INPUTfacesLayer As List(Of String)

    Public INPUTacFlexModelManager1 As List(Of ITrimming)
    Public INPUTPointFileList As List(Of String)
    Public INPUTspecifiedContours As List(Of String)
    Public slopeShading As List(Of String)
    Public INPUTheightShading As List(Of String)
    Public directionShading As List(Of String)
    Public slopeArrow As List(Of String)
    Public INPUTacFlexEditLines1 As List(Of String)
    Public INPUTlineTriangleDeletes As List(Of String)
    Public extent2dPrefix As String
    Public extent2dSuffix As String
    Public extent3DPrefix As String
    Public extent3dSuffix As String
    Public chkShowExtents As Boolean
    Public extents2dColour As myColourRec
    Public extents3dColour As myColourRec

    Public chkShowSpecifiedContours As Boolean
    Public chkLinesForContours As Boolean
    Public chkSlopeShading As Boolean
    Public chkHeightShading As Boolean
    Public chkDirectionShading As Boolean
    Public chkSlopeArrows As Boolean


    Public txtDHeightAdjustment As Double
    Public txtmaxCuts As Integer
    Public txtmaxHeightDiff As Double
    Public contourSpecification As List(Of clsContourSpecification)
    Public contourLabelling As List(Of clsContourLabellingSpecification)

    Public analTables As New List(Of clsDTMTablesSettings)
    Public builtFrom As String
    ''' <summary>
    ''' Creates every input list so callers can add to them without null checks, and sets the layer
    ''' prefixes. Seeds two contour specifications (major interval 5, minor interval 1) and three
    ''' labelling entries, with minor and user labels switched off by chkDraw "0". The major label
    ''' entry keeps the chkDraw value that the labelling class gives it by default.
    ''' </summary>
    Public Sub New()
        INPUTbreakLayer = New List(Of String)
        INPUTpointLayer = New List(Of String)
        INPUTbdyPoly = New clsDTMBDYPoly1
        INPUTcontLines = New clsDTMContLines1
        INPUTfacesLayer = New List(Of String)
        INPUTacFlexModelManager1 = New List(Of ITrimming)
        INPUTPointFileList = New List(Of String)
        INPUTspecifiedContours = New List(Of String)
        slopeShading = New List(Of String)
        INPUTheightShading = New List(Of String)
        directionShading = New List(Of String)
        slopeArrow = New List(Of String)
        INPUTacFlexEditLines1 = New List(Of String)
        INPUTlineTriangleDeletes = New List(Of String)

        builtFrom = "DTMFORM"
        txtMinorContourLabelPrefix1 = "IxviRia"
        txtMajorLayerPrefix2 = "IxviRia"
        txtMinorLayerPrefix3 = "IxviRia"
        txtTextLayerNamePrefix4 = "IxviRia"
        txtMeshLayerPrefix6 = clsACW.lookupLayer("IxviRia")


        txtMinorContourLabelSuffix = ""

        makeWhite(minorContourLabelColour)


        chkAddNameMesh = True


        chkAddSurfaceNameCont = True


        contourSpecification = New List(Of clsContourSpecification)

        Dim aa As New clsContourSpecification
        aa.value = 5
        makeYellow(aa.colour)
        aa.layerPrefix = "ARD-Major-"
        contourSpecification.Add(aa)

        aa = New clsContourSpecification
        aa.value = 1
        makecyan(aa.colour)
        aa.layerPrefix = "ARD-Minor-"
        contourSpecification.Add(aa)

        contourLabelling = New List(Of clsContourLabellingSpecification)
        Dim bb As New clsContourLabellingSpecification
        bb.layerPrefix = "ARD-Major-Label-"
        makeYellow(bb.colour)
        contourLabelling.Add(bb)


        bb = New clsContourLabellingSpecification
        bb.layerPrefix = "ARD-Minor-Label-"
        bb.chkDraw = "0"
        makecyan(bb.colour)
        contourLabelling.Add(bb)

        bb = New clsContourLabellingSpecification
        bb.layerPrefix = "ARD-User-Label-"
        bb.chkDraw = "0"
        makeGreen(bb.colour)

        ' Maximum cuts and height difference are copied from zdat only when both zdat and its
        ' myDefaults exist; otherwise they stay 0.
        If zdatDefaultsOK() = True Then
            txtmaxCuts = zdat.myDefaults.txtmaxCuts
            txtmaxHeightDiff = zdat.myDefaults.txtmaxHeightDiff
        End If

        ' The user-label entry is appended last so it sits at index 2, after the major and minor
        ' labels.
        contourLabelling.Add(bb)
    End Sub
    ''' <summary>
    ''' Guard used before reading zdat.myDefaults, since either zdat or myDefaults may be Nothing.
    ''' </summary>
    Public Function zdatDefaultsOK() As Boolean
        If zdat Is Nothing Then Return False
        If zdat.myDefaults Is Nothing Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Builds ascending levels from the first multiple of the minor interval at or above
    ''' minimumValue, stepping by the minor interval until past maximumValue, and sends each level
    ''' to majorList or minorList according to contourisMajor. Example: minor 1, min 12.3, max 17.8
    ''' gives 13, 14, 15, 16, 17, and the step to 18 ends the loop. All three ByRef lists are
    ''' replaced with new ones. specifiedList gets the user-specified strings parsed with Val, with
    ''' blank entries skipped.
    ''' </summary>
    Public Sub returnContourLists(minimumValue As Double, maximumValue As Double, ByRef minorList As List(Of Double), ByRef majorList As List(Of Double), ByRef specifiedList As List(Of Double))
        minorList = New List(Of Double)
        majorList = New List(Of Double)
        specifiedList = New List(Of Double)
        Dim currentValue As Double = txtMinorInt * Math.Floor(minimumValue / txtMinorInt)
        ' Rounding to four places removes floating error from the multiply, so a level meant to
        ' equal a multiple of the interval compares as that multiple.
        currentValue = Math.Round(currentValue, 4)
        Do Until currentValue >= minimumValue
            currentValue += txtMinorInt
        Loop
        Dim doneBoth As Boolean = False
        Dim major As Boolean
        ' The limit check comes after the add, so at least one level is returned even when the
        ' first level already exceeds maximumValue.
        Do Until doneBoth
            major = contourisMajor(currentValue, txtMajorInt)
            If major Then
                majorList.Add(currentValue)
            Else
                minorList.Add(currentValue)
            End If
            currentValue += txtMinorInt
            If currentValue > maximumValue Then doneBoth = True
        Loop
        For Each data As String In INPUTspecifiedContours
            If Trim(data) <> "" Then
                specifiedList.Add(Val(data))
            End If
        Next
    End Sub


    ''' <summary>
    ''' Minor interval, stored as contourSpecification(1).value. checkContourSpec(2) pads the list
    ''' first so index 1 exists. Zero or negative values are stored as 1, which keeps the stepping
    ''' in returnContourLists moving upward.
    ''' </summary>
    Public Property txtMinorInt As Double
        Get
            checkContourSpec(2)
            Return contourSpecification(1).value
        End Get
        Set(value As Double)
            checkContourSpec(2)
            contourSpecification(1).value = value
            If contourSpecification(1).value <= 0 Then contourSpecification(1).value = 1
        End Set
    End Property
    ''' <summary>
    ''' Reading returns only the major entry's draw flag, but setting it writes "1" or "0" to both
    ''' the major and minor entries together.
    ''' </summary>
    Public Property chkDrawContours
        Get
            Return contourSpecification(0).chkDraw
        End Get
        Set(value)
            checkContourSpec(2)
            If value Then
                contourSpecification(0).chkDraw = "1"
                contourSpecification(1).chkDraw = "1"
            Else
                contourSpecification(0).chkDraw = "0"
                contourSpecification(1).chkDraw = "0"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Major interval, stored as contourSpecification(0).value, with the same padding and the same
    ''' clamp of non-positive values to 1.
    ''' </summary>
    Public Property txtMajorInt As Double
        Get
            checkContourSpec(1)
            Return contourSpecification(0).value
        End Get
        Set(value As Double)
            checkContourSpec(1)
            contourSpecification(0).value = value
            If contourSpecification(0).value <= 0 Then contourSpecification(0).value = 1
        End Set
    End Property
    ''' <summary>
    ''' Appends entries with value 1 and drawing off until the list holds at least number entries;
    ''' it never removes any.
    ''' </summary>
    Public Sub checkContourSpec(number As Integer)
        If contourSpecification.Count < number Then
            While contourSpecification.Count < number
                Dim bb As New clsContourSpecification
                contourSpecification.Add(bb)
                bb.value = 1
                bb.chkDraw = "0"
            End While
        End If
    End Sub
    ''' <summary>
    ''' Highest contour index to inspect, capped at 2. Two entries give 1 and five give 2. An empty
    ''' list gives -1, so needToDrawContours loops zero times and returns False.
    ''' </summary>
    Public Function numberOfContourGridEntries() As Integer
        Dim ret As Integer = contourSpecification.Count - 1
        If ret > 2 Then ret = 2
        Return ret
    End Function
    Public Function needToDrawContours() As Boolean
        Dim finishCount As Integer = numberOfContourGridEntries()
        For count = 0 To finishCount
            If contourSpecification(count).chkDraw = "1" Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' True when any labelling entry, including the user-label entry, has chkDraw "1".
    ''' </summary>
    Public Function contourLabelsNeeded() As Boolean
        For Each aa In contourLabelling
            If aa.chkDraw = "1" Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Each of the four layer-name functions passes its entry's prefix and suffix to
    ''' DTMLayerNameMaker, plus a flag that is set only when chkAddName is "1". Line layers read
    ''' contourSpecification and text layers read contourLabelling, with index 0 for major and 1 for
    ''' minor.
    ''' </summary>
    Public Function minorContourLineLayer(surfaceName As String) As String
        Dim addName As Boolean
        If contourSpecification(1).chkAddName = "1" Then addName = True
        Return DTMLayerNameMaker(surfaceName, contourSpecification(1).layerPrefix, contourSpecification(1).layerSuffix, addName)
    End Function
    Public Function majorContourLineLayer(surfaceName As String) As String
        Dim addName As Boolean
        If contourSpecification(0).chkAddName = "1" Then addName = True
        Return DTMLayerNameMaker(surfaceName, contourSpecification(0).layerPrefix, contourSpecification(0).layerSuffix, addName)
    End Function
    Public Function minorContourLineLayerText(surfaceName As String) As String
        Dim addName As Boolean
        If contourLabelling(1).chkAddName = "1" Then addName = True
        Return DTMLayerNameMaker(surfaceName, contourLabelling(1).layerPrefix, contourLabelling(1).layerSuffix, addName)
    End Function
    Public Function majorContourLineLayerText(surfaceName As String) As String
        Dim addName As Boolean
        If contourLabelling(0).chkAddName = "1" Then addName = True
        Return DTMLayerNameMaker(surfaceName, contourLabelling(0).layerPrefix, contourLabelling(0).layerSuffix, addName)
    End Function

    ''' <summary>
    ''' Active range limits. They default to ±1E+30 so every point passes until setUpMaxMin reads
    ''' tighter values.
    ''' </summary>
    Dim xmin As Double = -1.0E+30
    Dim ymin As Double = -1.0E+30
    Dim xMax As Double = 1.0E+30
    Dim yMax As Double = 1.0E+30
    Dim zmin As Double = -1.0E+30
    Dim zmax As Double = 1.0E+30

    ''' <summary>
    ''' Converts each txtMin/txtMax string with Val. A blank or whitespace-only string reopens that
    ''' side to ±1E+30, but non-numeric text gives 0 from Val rather than an open bound.
    ''' </summary>
    Public Sub setUpMaxMin()
        If Trim(txtMinX) <> "" Then
            xmin = Val(txtMinX)
        Else
            xmin = -1.0E+30
        End If
        If Trim(txtMaxX) <> "" Then
            xMax = Val(txtMaxX)
        Else
            xMax = 1.0E+30
        End If
        If Trim(txtMinY) <> "" Then
            ymin = Val(txtMinY)
        Else
            ymin = -1.0E+30
        End If
        If Trim(txtMaxY) <> "" Then
            yMax = Val(txtMaxY)
        Else
            yMax = 1.0E+30
        End If
        If Trim(txtMinZ) <> "" Then
            zmin = Val(txtMinZ)
        Else
            zmin = -1.0E+30
        End If
        If Trim(txtMaxZ) <> "" Then
            zmax = Val(txtMaxZ)
        Else
            zmax = 1.0E+30
        End If
    End Sub
    Public txtMinX As String
    Public txtMaxX As String
    Public txtMinY As String
    Public txtMaxY As String
    Public txtMinZ As String
    Public txtMaxZ As String
    ''' <summary>
    ''' Tests each coordinate against the limits from the last setUpMaxMin call, using a 0.001
    ''' tolerance; failing on any axis returns False.
    ''' </summary>
    Public Function pointInRange(x As Double, y As Double, z As Double) As Boolean
        If Not inBetweenWithTolerance(x, xmin, xMax, 0.001) Then Return False
        If Not inBetweenWithTolerance(y, ymin, yMax, 0.001) Then Return False
        If Not inBetweenWithTolerance(z, zmin, zmax, 0.001) Then Return False
        Return True
    End Function
    Public Property txtMaxSideLength As String
        Get
            Return _txtMaxSideLength
        End Get
        Set(value As String)
            _txtMaxSideLength = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the two column widths and the style for one table by indexing analTables with the
    ''' enum value. analTables starts empty, so its entries must be loaded before this is called.
    ''' </summary>
    Public Sub TABLESETTINGS(TABLE As analTablesValues, ByRef C1W As String, ByRef C2W As String, ByRef TABST As String)
        C1W = analTables(TABLE).col1Width
        C2W = analTables(TABLE).col2width
        TABST = analTables(TABLE).style
    End Sub

End Class
