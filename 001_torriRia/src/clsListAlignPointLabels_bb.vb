' Holds the label texts for each kind of alignment intersection point and moves them between a
' pipe-delimited record, a settings grid and other copies of the object. makeARDString and
' breakString are a matched pair: the writer puts fID in slot 0 and eight DEL placeholders in
' slots 12 to 19, and the reader skips exactly those slots. setUpForGrid lists the item names that
' readBack, lookUp and lookHeading switch on, so a new label must be added to all of them and to
' both string methods. Option Compare Text makes those name matches ignore case.
Option Compare Text
Public Class clsListAlignPointLabels_bb 'used for anquip intersects
    ''' <summary>
    ''' Backs RoadNumber; it is neither written to the record nor copied by deepcopy.
    ''' </summary>
    Private _roadNumber As Integer
    'this class is used to lookup characteriscs for each menu item
    Public txtsName As String
    Public txtsStartStation As String
    Public txtsEndSTation As String
    Public txtsArcTangent As String
    'references to BMG file blocks
    Public txtsArcArc As String 'CircularArc@CircleCircle Intersection
    Public txtsTangentArc As String 'CircularArc@TangentCircle Intersection
    Public txtsTangentToSpiral As String 'Spiral@TangentSpiral Intersection
    Public txtsSpiralToTangent As String 'Spiral@TangentSpiral Intersection
    Public txtsArcSpiral As String 'Spiral@ArcSpiral Intersection
    Public txtsSpiralArc As String 'Spiral@SpiralArc Intersection
    Public txtsTangentTangent As String 'CircularArc@TangentTangent Intersection
    Public txtsSpiralSpiral As String 'Spiral@SpiralSpiral Intersection
    ''' <summary>
    ''' Reads a record built by makeARDString; slot 0 (the fID tag) is never read and its value is
    ''' not checked.
    ''' </summary>
    Public Sub breakString(param As String)
        Dim ss() As String
        ss = Split(param, "|")
        ' With Resume Next, a short record just stops overwriting: each missing index throws, the
        ' assignment is skipped, and the field keeps its earlier value, such as the constructor
        ' default. For a record of 8 slots, ss(1) to ss(7) are read, and txtsSpiralToTangent
        ' onward stay unchanged.
        On Error Resume Next
        txtsName = ss(1) 'marker
        txtsStartStation = ss(2)
        txtsEndSTation = ss(3)
        txtsArcTangent = ss(4)
        'references to BMG file blocks
        txtsArcArc = ss(5)
        txtsTangentArc = ss(6)
        txtsTangentToSpiral = ss(7)
        txtsSpiralToTangent = ss(8)
        txtsArcSpiral = ss(9)
        txtsSpiralArc = ss(10)
        txtsTangentTangent = ss(11)
        ' Slots 12 to 19 hold the DEL placeholders from makeARDString; they are read into xx and
        ' discarded, so only slot 20 feeds txtsSpiralSpiral.
        Dim xx As String
        xx = ss(12)
        xx = ss(13)
        xx = ss(14)
        xx = ss(15)
        xx = ss(16)
        xx = ss(17)
        xx = ss(18)
        xx = ss(19)
        txtsSpiralSpiral = ss(20)



    End Sub
    ''' <summary>
    ''' Builds the record that breakString reads: 21 pipe-terminated fields, so Split sees 22 items
    ''' with an empty last one. Labels must not contain a pipe, since no escaping is done and a pipe
    ''' would shift every later slot when the record is split.
    ''' </summary>
    Public Function makeARDString() As String
        Dim avar As String = fID & "|"
        avar = avar & txtsName & "|"
        avar = avar & txtsStartStation & "|"
        avar = avar & txtsEndSTation & "|"
        avar = avar & txtsArcTangent & "|"
        avar = avar & txtsArcArc & "|" 'CircularArc@CircleCircle Intersection
        avar = avar & txtsTangentArc & "|" 'CircularArc@TangentCircle Intersection
        avar = avar & txtsTangentToSpiral & "|"
        avar = avar & txtsSpiralToTangent & "|"
        avar = avar & txtsArcSpiral & "|"
        avar = avar & txtsSpiralArc & "|"
        avar = avar & txtsTangentTangent & "|"
        ' Exactly eight DEL fields fill slots 12 to 19, which breakString skips; changing their
        ' count moves txtsSpiralSpiral off slot 20.
        avar = avar & "DEL|"
        avar = avar & "DEL|"
        avar = avar & "DEL|"
        avar = avar & "DEL|"
        avar = avar & "DEL|"
        avar = avar & "DEL|"
        avar = avar & "DEL|"
        avar = avar & "DEL|"
        avar = avar & txtsSpiralSpiral & "|"

        Return avar
    End Function
    ''' <summary>
    ''' Constant tag written as slot 0 of the record.
    ''' </summary>
    ReadOnly Property fID As String
        Get
            Return "alElStyle"
        End Get
    End Property
    ''' <summary>
    ''' Copies every label except txtsName onto dobj, so dobj keeps its own txtsName and RoadNumber;
    ''' dobj must already exist because its members are set through With.
    ''' </summary>
    Public Sub deepcopy(ByRef dobj As clsListAlignPointLabels_bb)
        With dobj
            .txtsStartStation = txtsStartStation
            .txtsEndSTation = txtsEndSTation
            .txtsArcTangent = txtsArcTangent
            .txtsArcArc = txtsArcArc 'CircularArc@CircleCircle Intersection
            .txtsTangentArc = txtsTangentArc 'CircularArc@TangentCircle Intersection
            .txtsTangentToSpiral = txtsTangentToSpiral
            .txtsSpiralToTangent = txtsSpiralToTangent
            .txtsArcSpiral = txtsArcSpiral
            .txtsSpiralArc = txtsSpiralArc
            .txtsSpiralSpiral = txtsSpiralSpiral
            .txtsTangentTangent = txtsTangentTangent
        End With

    End Sub
    ''' <summary>
    ''' Sets one label by its grid item name; unknown names, including hNames and txtsName, leave
    ''' everything unchanged.
    ''' </summary>
    Public Sub readBack(ByVal itemName As String, data As String)

        Select Case itemName

            Case "txtsStartStation" : txtsStartStation = data
            Case "txtsEndSTation" : txtsEndSTation = data
            Case "txtsArcTangent" : txtsArcTangent = data
            Case "txtsArcArc" : txtsArcArc = data 'CircularArc@CircleCircle Intersection
            Case "txtsTangentArc" : txtsTangentArc = data 'CircularArc@TangentCircle Intersection
            Case "txtsTangentToSpiral" : txtsTangentToSpiral = data
            Case "txtsSpiralToTangent" : txtsSpiralToTangent = data
            Case "txtsArcSpiral" : txtsArcSpiral = data
            Case "txtsSpiralArc" : txtsSpiralArc = data
            Case "txtsSpiralSpiral" : txtsSpiralSpiral = data
            Case "txtsTangentTangent" : txtsTangentTangent = data
            Case Else
        End Select


    End Sub
    Public Sub createCombos(ByRef cdata() As clsDataType, rowNum As Integer, ByVal grid As DataGridView)

        Dim mname As Object = cdata(rowNum).itemName

    End Sub
    Public Sub createCheck(ByRef cdata() As clsDataType, rowNum As Integer, ByVal grid As DataGridView)

        Dim iitem As String = cdata(rowNum).itemName

    End Sub
    ''' <summary>
    ''' Returns the caption for a grid row; the result is set to "" first, so unknown names return
    ''' "".
    ''' </summary>
    Public Function lookHeading(itemName As String) As String
        lookHeading = ""
        Select Case itemName

            Case "hNames" : lookHeading = "Alignment Items"

            Case "txtsStartStation" : lookHeading = "Start Chainage"
            Case "txtsEndSTation" : lookHeading = "End Chainage"
            Case "txtsArcTangent" : lookHeading = "Arc to Tangent"
            Case "txtsArcArc" : lookHeading = "Arc to Arc" 'CircularArc@CircleCircle Intersection
            Case "txtsTangentArc" : lookHeading = "Tangent to Arc" 'CircularArc@TangentCircle Intersection
            Case "txtsTangentToSpiral" : lookHeading = "Tangent to SPiral"
            Case "txtsSpiralToTangent" : lookHeading = "Spiral to Tangent"
            Case "txtsArcSpiral" : lookHeading = "Arc to Spiral"
            Case "txtsSpiralArc" : lookHeading = "Spiral to Arc"
            Case "txtsSpiralSpiral" : lookHeading = "Spiral to Spiral"
            Case "txtsTangentTangent" : lookHeading = "Tangent to Tangent"
            Case Else
        End Select
    End Function
    ''' <summary>
    ''' Returns the current label for a grid item name, or "" for the heading row and for unknown
    ''' names.
    ''' </summary>
    Public Function lookUp(itemName As String) As String
        Select Case itemName

            Case "txtsStartStation" : Return txtsStartStation
            Case "txtsEndSTation" : Return txtsEndSTation
            Case "txtsArcTangent" : Return txtsArcTangent
            Case "txtsArcArc" : Return txtsArcArc 'CircularArc@CircleCircle Intersection
            Case "txtsTangentArc" : Return txtsTangentArc 'CircularArc@TangentCircle Intersection
            Case "txtsTangentToSpiral" : Return txtsTangentToSpiral
            Case "txtsSpiralToTangent" : Return txtsSpiralToTangent
            Case "txtsArcSpiral" : Return txtsArcSpiral
            Case "txtsSpiralArc" : Return txtsSpiralArc
            Case "txtsSpiralSpiral" : Return txtsSpiralSpiral
            Case "txtsTangentTangent" : Return txtsTangentTangent
            Case Else
                Return ""
        End Select




    End Function
    ''' <summary>
    ''' Replaces cdata with a fresh array: row 0 is the hNames heading and the next rows hold the
    ''' eleven label item names in grid order. That order differs from makeARDString, where
    ''' tangent-to-tangent comes before spiral-to-spiral, because rows are matched by name, not by
    ''' position.
    ''' </summary>
    Public Sub setUpForGrid(ByRef cdata() As clsDataType)

        ' ReDim discards whatever array the caller passed and makes 13 slots, each then given a
        ' new clsDataType.
        ReDim cdata(12)
        For ii As Integer = 0 To UBound(cdata)
            cdata(ii) = New clsDataType
        Next
        ' bb starts at -1 and is incremented before each row, so the first row lands at index 0.
        Dim bb As Integer = -1
        bb = bb + 1
        cdata(bb).isHeading = True
        cdata(bb).itemName = "hNames"
        bb = bb + 1
        cdata(bb).isHeading = False
        cdata(bb).itemName = "txtsStartStation"
        bb = bb + 1
        cdata(bb).isHeading = False
        cdata(bb).itemName = "txtsEndSTation"
        bb = bb + 1
        cdata(bb).isHeading = False
        cdata(bb).itemName = "txtsArcTangent"
        bb = bb + 1
        cdata(bb).isHeading = False
        cdata(bb).itemName = "txtsArcArc"
        bb = bb + 1
        cdata(bb).isHeading = False
        cdata(bb).itemName = "txtsTangentArc"
        bb = bb + 1
        cdata(bb).isHeading = False
        cdata(bb).itemName = "txtsTangentToSpiral"
        bb = bb + 1
        cdata(bb).isHeading = False
        cdata(bb).itemName = "txtsSpiralToTangent"
        bb = bb + 1
        cdata(bb).isHeading = False
        cdata(bb).itemName = "txtsArcSpiral"
        bb = bb + 1
        cdata(bb).isHeading = False
        cdata(bb).itemName = "txtsSpiralArc"
        bb = bb + 1
        cdata(bb).isHeading = False
        cdata(bb).itemName = "txtsSpiralSpiral"
        bb = bb + 1
        cdata(bb).isHeading = False
        cdata(bb).itemName = "txtsTangentTangent"


    End Sub
    Public Property RoadNumber() As Integer
        Get
            Return _roadNumber
        End Get
        Set(value As Integer)
            _roadNumber = value
        End Set
    End Property

    ''' <summary>
    ''' These short point codes are what remains when no record is read, or when breakString meets a
    ''' short record; txtsName gets no default.
    ''' </summary>
    Public Sub New()


        txtsStartStation = "Start"
        txtsEndSTation = "End"
        txtsArcTangent = "TP"
        'references to BMG file blocks
        txtsArcArc = "TP" 'CircularArc@CircleCircle Intersection
        txtsTangentArc = "TP" 'CircularArc@TangentCircle Intersection
        txtsTangentToSpiral = "TS"
        txtsSpiralToTangent = "ST"
        txtsArcSpiral = "CS"
        txtsSpiralArc = "SC" 'Spiral@SpiralArc Intersection
        txtsSpiralSpiral = "SS" 'Spiral@SpiralSpiral Intersection
        txtsTangentTangent = "TP" 'CircularArc@TangentTangent Intersection
    End Sub

End Class
