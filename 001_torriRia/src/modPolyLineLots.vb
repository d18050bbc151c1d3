' Stores lot points placed along a polyline, each of which gets its elevation from an
' IPolyLotRelate object that polylotClassFactory chooses from a DataID. A point starts with a
' specified-elevation relation of 200. computezval asks the relation for z at the point's x and y,
' and leaves a -1e30 sentinel when that fails so addToPolyline can reject the point. makestring
' writes the point as one pipe-delimited line followed by the relation's own lines, and
' breakString reads the point line back by field position, so both must keep the same order.
' fillPlotItems turns a computed point into named plot values, and CompareTo sorts points by
' chainage.
Option Compare Text
Imports System.Text
Imports RoadsDrainsCommunicator

Public Module modPolyLineLots
    ''' <summary>
    ''' Where a point's location came from; fillPlotItems only emits values for these five, so the
    ''' default 0 produces no plot items.
    ''' </summary>
    Enum polyLotType
        polyPoints1 = 1 'from the points defining a one plate polyline
        sideOne2 = 2 'points on side one
        sideTwo3 = 3 'points on side two
        onside4 = 4 'points on the given side of the polyline
        random5 = 5 'points randomly scattered close to the polyline
    End Enum

    ''' <summary>
    ''' Maps a one-plate DataID to a new elevation-relation object; an id with no case shows a
    ''' message box with its number and returns Nothing.
    ''' </summary>
    Function polylotClassFactory(id As DataID) As IPolyLotRelate
        Select Case id
            Case DataID.onePlateSpecifiedZ3105
                Dim sz As New clsLotSpecifiedHt
                Return sz
            Case DataID.onePlateRoadOffset3106
                Dim sz As New clsLotRoadOffset
                Return sz
            Case DataID.onePlateRoadCode3107
                Dim sz As New clsLotRoadCode
                Return sz
            Case DataID.onePlateSurface3108
                Dim sz As New clsLotSurface
                Return sz
            Case DataID.onePlateSurfaceXY3109
                Dim sz As New clsLotSurfaceXY
                Return sz
            Case DataID.onePlateFromFront3110
                Dim sz As New clsLotFront
                Return sz
            Case DataID.onePlateFromBack3111
                Dim sz As New clsLotBack
                Return sz
            Case DataID.onePlateFromPlate3112
                Dim sz As New clsLotPlate
                Return sz
            Case DataID.onePlateFromFrontBack3114
                Dim sz As New clsLotFrontANDback
                Return sz
            Case DataID.onePlateNoHeight3115
                Dim sz As New clsLotNoElevation
                Return sz
            Case DataID.onePlateRoadChainageAndCode3116
                Dim sz As New clsLotRoadChainageAndCode
                Return sz
            Case DataID.onePlateRoadChainageAndOffset3117
                Dim sz As New clsLotRoadChainageAndOffset
                Return sz
            Case Else
                MsgBox("Missing " & CInt(id))
                Return Nothing
        End Select

    End Function
End Module

Public Class clsPolylineLotsPoint0
    Implements IComparable
    Public pointNo As String
    Public guid As String
    Public x As Double
    Public y As Double
    Public z As Double
    Public chainage As Double
    Public offset As Double
    Private _relation As IPolyLotRelate
    Public pointSource As String
    Public sideText As String
    Public locationSetting As Integer
    Public frontBackPtNum As Integer
    Public chkIgnoreElevation As String
    Public distanceFrom As Double
    Private isDefault As String
    Public rowNumber As Integer
    Public dataType As polyLotType
    Public hasBeenComputed As Boolean
    Public surface1 As Integer
    Public surface2 As Integer
    Public alignNo As Integer
    Public maxOffset As Double
    Public alignmentName As String
    Public parentPoly As clsPolylineLotsOnePoly1
    Public previousRelations As New Dictionary(Of DataID, IPolyLotRelate)
    ''' <summary>
    ''' Neighbouring points used by computeSwaleBuildXY, which does nothing unless both are set.
    ''' </summary>
    Public frontPoint As clsPolylineLotsPoint0
    Public backPoint As clsPolylineLotsPoint0
    ''' <summary>
    ''' Other end of the line drawn by drawToOtherCaclPt; values below -1e29 in both mean there is
    ''' none.
    ''' </summary>
    Public fromX As Double
    Public fromY As Double

    Public zValueCalculateError As Boolean
    ''' <summary>
    ''' Only codes 1 to 8 are appended as error text by formString.
    ''' </summary>
    Public zerror As ERRORENUMS

    Public Sub computeSwaleBuildXY()

        If backPoint Is Nothing Or frontPoint Is Nothing Then Exit Sub

        Dim isSwale As Boolean = False
        ' The match ignores case. Side text containing Swale measures distanceFrom from the back
        ' point toward the front one, and any other side measures from the front point toward the
        ' back one, with x and y of this point passed to receive the result.
        If InStr(Me.sideText, "Swale", CompareMethod.Text) > 0 Then isSwale = True
        Dim bearing As Double

        If isSwale Then
            bearing = myutilities.calcbearing(backPoint.x, backPoint.y, frontPoint.x, frontPoint.y)
            myutilities.sPBBandD(backPoint.x, backPoint.y, bearing, distanceFrom, Me.x, Me.y)
        Else
            bearing = myutilities.calcbearing(frontPoint.x, frontPoint.y, backPoint.x, backPoint.y)
            myutilities.sPBBandD(frontPoint.x, frontPoint.y, bearing, distanceFrom, Me.x, Me.y)
        End If

    End Sub


    ''' <summary>
    ''' A point joins the polyline only if it has a relation that supplies a height and is not
    ''' flagged to ignore elevation. Its z must also be above -100000, which rejects the -1e30 left
    ''' by a failed computezval.
    ''' </summary>
    Public Function addToPolyline() As Boolean
        If Me.Relation Is Nothing Then Return False
        If TypeOf Me.Relation Is clsLotNoElevation Then Return False
        If chkIgnoreElevation = "1" Then Return False
        If Me.z < -100000 Then Return False
        Return True
    End Function

    Public Sub fillPlotItems(ByVal plotObj As clsObjectPlotVariables)
        Dim plts As clsPlotDrawAllItems
        plts = New clsPlotDrawAllItems
        plotObj.plotVar = plts.plotVar

        Select Case dataType
            Case polyLotType.polyPoints1, polyLotType.sideOne2, polyLotType.sideTwo3, polyLotType.onside4, polyLotType.random5
                With plts
                    .addToPlotVarDouble("plsX1", x)
                    .addToPlotVarDouble("plsY2", y)
                    Dim level3 As Double
                    Dim level4 As Double
                    ' "[*Z]" in the parent collection's surface choice means use the point's own z
                    ' instead of sampling a surface; e.g. surface 1 as "[*Z]" with z 12.5 and
                    ' surface 2 at 11.0 gives depth, cut and fill all 1.5.
                    If Me.parentPoly.parentCollection.cboSurface1 = "[*Z]" Then
                        level3 = Me.z
                    Else
                        level3 = zdat.mysurface.getHeight(surface1, x, y)
                    End If
                    .addToPlotVarDouble("plslevel3", level3)

                    If Me.parentPoly.parentCollection.cboSurface2 = "[*Z]" Then
                        level4 = Me.z
                    Else
                        level4 = zdat.mysurface.getHeight(surface2, x, y)
                    End If
                    .addToPlotVarDouble("plslevel4", level4)
                    ' Slope values are written only when the surface returns a slope; a zero slope
                    ' gives "Flat" instead of dividing by zero, and 0.02 gives 2 percent and 1 in
                    ' 50.
                    Dim slope As clsSurfaceSlope = zdat.mysurface.getSlope(surface1, x, y)
                    .addToPlotVarDouble("plsdepth5", level3 - level4)
                    .addToPlotVarDouble("pls-cut-6", level3 - level4)
                    .addToPlotVarDouble("pls-fill-7", level3 - level4)
                    .addToPlotVarString("plItem", Me.pointNo)
                    If slope IsNot Nothing Then
                        .addToPlotVarDouble("plsSlope%-8", slope.slopeCal * 100)
                        If slope.slopeCal = 0 Then
                            .addToPlotVarString("plsSlope1in-9", "Flat")
                        Else
                            .addToPlotVarDouble("plsSlope1in-9", 1 / slope.slopeCal)
                        End If
                    End If

                    .addToPlotVarString("plText1", "")
                    .addToPlotVarString("plText2", "")

                    Dim ALCH, ALOFF As Double
                    Dim OFFrr As Double


                    ' Station and offset stay 0 when there is no alignment or the lookup throws,
                    ' so the plot still gets both keys.
                    Try
                        If Me.alignNo > 0 Then
                            myalign.stationOffset(alignNo, Me.x, Me.y, ALCH, ALOFF, OFFrr)
                        End If
                    Catch ex As Exception

                    End Try
                    .addToPlotVarDouble("plALCH", ALCH)
                    .addToPlotVarDouble("plALOFF", ALOFF)
                    .addToPlotVarString("plALName", Me.alignmentName)
                    .addToPlotVarString("plBlank", "")
                    If slope IsNot Nothing Then
                        .addToPlotVarDouble("plsSlopeBear-10", slope.textangle)
                    End If

                End With
        End Select
    End Sub

    ''' <summary>
    ''' Matches the relation's fid text against each DataID's numeric string, because CStr of an
    ''' enum gives its number; a relation with no case here, such as a surface one, returns Nothing.
    ''' </summary>
    Public Function editText() As String
        If Me.Relation Is Nothing Then Return ""
        Dim rel As String = Me.Relation.fid
        Select Case rel
            Case CStr(DataID.onePlateSpecifiedZ3105)
                editText = GETTEXT(-9999, "Edit specified elevation")
            Case CStr(DataID.onePlateRoadOffset3106)
                editText = GETTEXT(-9999, "Edit road offset")
            Case CStr(DataID.onePlateRoadCode3107)
                editText = GETTEXT(-9999, "Edit road code")
            Case CStr(DataID.onePlateFromFront3110)
                editText = GETTEXT(-9999, "Edit from front")
            Case CStr(DataID.onePlateFromBack3111)
                editText = GETTEXT(-9999, "Edit from back")
            Case CStr(DataID.onePlateFromPlate3112)
                editText = GETTEXT(-9999, "Edit from plate")
            Case CStr(DataID.onePlateFromFrontBack3114)
                editText = GETTEXT(-9999, "Edit from front and back")
            Case CStr(DataID.onePlateNoHeight3115)
                editText = GETTEXT(-9999, "Edit no elevation")
            Case CStr(DataID.onePlateRoadChainageAndCode3116)
                editText = GETTEXT(-9999, "Edit road station and code")
            Case CStr(DataID.onePlateRoadChainageAndOffset3117)
                editText = GETTEXT(-9999, "Edit road station and offset")
            Case Else

        End Select
    End Function
    Public Function currentRelation() As DataID
        ' Nothing as an enum return is its zero value; otherwise the relation's fid text is
        ' converted to the enum.
        If Me.Relation Is Nothing Then Return Nothing
        Return Me.Relation.fid
    End Function
    Public Property defaultflag As String
        Get
            Return isDefault
        End Get
        Set(value As String)
            isDefault = value
        End Set
    End Property

    ''' <summary>
    ''' Every new point starts with a specified elevation of 200.0, so Relation is set until
    ''' something replaces it.
    ''' </summary>
    Public Sub New()
        Dim ele As New clsLotSpecifiedHt
        ele.txtSpecifiedElevation.setTextAndCompute("200.0", 200)
        Me.Relation = ele
    End Sub
    Private dispText As String
    Public Property defaultDisplayText As String
        Get
            Return dispText
        End Get
        Set(value As String)
            dispText = value
        End Set
    End Property

    Public Property Relation As IPolyLotRelate
        Get
            Return _relation
        End Get
        Set(value As IPolyLotRelate)
            _relation = value
        End Set
    End Property
    ''' <summary>
    ''' Writes the point's own line first, field 0 being its fid 3101, then lets the relation add
    ''' its lines. breakString reads the fields back by these positions, so the order here must
    ''' match. G17 keeps x, y and distanceFrom round-trippable.
    ''' </summary>
    Public Sub makestring(output As List(Of String))
        Dim sec As New StringBuilder
        appendItem(sec, Me.fid)
        appendItem(sec, pointNo)
        appendItem(sec, guid)
        appendItem(sec, x.ToString("G17"))
        appendItem(sec, y.ToString("G17"))
        appendItem(sec, pointSource)
        appendItem(sec, sideText)
        appendItem(sec, chkIgnoreElevation)
        appendItem(sec, distanceFrom.ToString("G17"))
        appendItem(sec, isDefault)
        appendItem(sec, CStr(locationSetting))
        appendItem(sec, CStr(frontBackPtNum))
        output.Add(sec.ToString)
        If Me.Relation IsNot Nothing Then
            Me.Relation.makestring(output)
        End If
    End Sub

    Public Sub breakString(data As String)
        ' Splits on the pipe and skips field 0, the fid. A short line throws partway, and the
        ' catch keeps the fields read so far and leaves the rest unchanged; the relation is not
        ' rebuilt here.
        Dim vals() As String = Split(data, "|", , CompareMethod.Text)
        Try
            Me.pointNo = vals(1)
            Me.guid = vals(2)

            Me.x = myUVal(vals(3))
            Me.y = myUVal(vals(4))
            Me.pointSource = vals(5)
            Me.sideText = vals(6)
            Me.chkIgnoreElevation = vals(7)
            Me.distanceFrom = myUVal(vals(8))
            Me.isDefault = vals(9)
            Me.locationSetting = myUVal(vals(10))
            Me.frontBackPtNum = myUVal(vals(11))
        Catch ex As Exception
        End Try
    End Sub

    Public Function fid() As String
        Return CStr(3101)
    End Function
    Public Function computezval() As Boolean
        ' Relation must be set before this is called. Exponent binds before the minus, so this is
        ' -1e30, a sentinel that stays when the relation reports failure and that addToPolyline
        ' rejects.
        z = -10 ^ 30
        Dim lz As Double
        Dim ok As Boolean = Me.Relation.zval(x, y, lz, Me)
        If ok Then z = lz
        Return ok
    End Function
    Public Function formString() As String
        If Me.Relation IsNot Nothing Then
            Dim tref As String = Me.Relation.formString
            If zerror > 0 And zerror < 9 Then
                tref = tref & " " & enumerrors.errors(zerror)
            End If
            Return tref
        Else
            Return ""
        End If
    End Function

    Public Sub drawToOtherCaclPt(lineCollect As List(Of clsAutocadLine))
        ' Skipped only when both coordinates hold the sentinel; one valid coordinate still draws a
        ' line from this point.
        If fromX < -10 ^ 29 And fromY < -10 ^ 29 Then Exit Sub
        Dim lna As New clsAutocadLine(x, y, fromX, fromY)
        lineCollect.Add(lna)
    End Sub

    ''' <summary>
    ''' Orders points by ascending chainage. A Nothing argument sorts after this point, and equal
    ''' chainages return 0.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then Return -1
        ' DirectCast throws for an object that is not a point, so sorted lists must hold only this
        ' type.
        Dim p1 As clsPolylineLotsPoint0 = DirectCast(obj, clsPolylineLotsPoint0)
        If Me.chainage < p1.chainage Then Return -1
        If Me.chainage = p1.chainage Then Return 0
        Return 1
    End Function
End Class
