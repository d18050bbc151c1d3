' Describes a top-band entry for a cross-section plot that names heading blocks and a heading
' layer, and saves those settings as one pipe-delimited record. makeString writes the identifier,
' then the drawing ID, the first and later heading block names, the heading layer, the spacing,
' the fixed option and the draw-down-leaders flag. breakString reads them back in the same order
' and clears the first and last plotted flags. Because plottedInBands is always False, the band
' routines and heading-width calculation return at once, and the band height is forced to zero.
' The constructor creates default settings objects, which passInSectionClasses later replaces with
' the caller's.
Option Compare Text

Imports torriRia.clsObjPlotItems1

Public Class clsfrmxsectplottopband31
    Implements IMultiPlotting


    ''' <summary>
    ''' Settings references created empty in New, so they are never Nothing before
    ''' passInSectionClasses swaps in the caller's objects.
    ''' </summary>
    Public basicSettingSection As clsfrmProfBasics
    Public globalSettingsSection As clsXsectGlobals1
    Public localSettingsSection As clsXsectLocal2
 
    ''' <summary>
    ''' Heading width, zeroed by computeHeadingTextWidth because this item is never plotted in
    ''' bands.
    ''' </summary>
    Private headingWidth As Double
    Private basicSettings As clsFrmProfilePlotCommonData
    ''' <summary>
    ''' Band height, set to zero by setdefaultbandheight and read by computeRowPositions.
    ''' </summary>
    Private _bandHeight As Double
    Private _datumLevel As Double
    ''' <summary>
    ''' Row positions: the bottom is set from outside, and computeRowPositions derives the top from
    ''' it.
    ''' </summary>
    Private bottomLineY As Double
    Private topLineY As Double
    Private datum As Double
    Public plotobjects As clsMyObjectCollection
    ''' <summary>
    ''' Starts from the shared profile heading clearance value.
    ''' </summary>
    Private headingCLearance As Double = profilePlotHeadingClearance
    Private _firstPlotted As Boolean
    Private _lastPlotted As Boolean


    ''' <summary>
    ''' Persisted settings written by makeString and filled by breakString.
    ''' </summary>
    Public data As New clsfrmxsectplottopband31Data
    Public section As clsSection2
    Public viewportData As clsARDViewport
    Private _editDateTime As String
    Private _bandLocation As Integer

    ''' <summary>
    ''' Builds the saved record, for example "sectionPlotTop31|7|HB1|HB2|HEAD|2.5|1|1|". Unlike the
    ''' vertical-line record, the drawing ID comes second. The order must match breakString.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString
        Dim line As String = FID & "|"
        line = line & (data.txtIDrawingID) & "|"
        line = line & data.cboHeadingBlockFirst & "|"
        line = line & data.cboHeadingBlockRest & "|"
        line = line & data.cboHeadingLayer & "|"
        ' "G17" keeps up to 17 significant digits, so the spacing is not cut to a shorter display
        ' form when saved.
        line = line & data.txtdSpacing.ToString("G17") & "|"
        line = line & data.optFixed & "|"
        line = line & data.chkDrawDownLeaders & "|"

        Return line
    End Function
    ''' <summary>
    ''' Reads a record made by makeString. Element 0, the identifier, is skipped.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString
        Dim parts As String() = Split(param, "|")
        ' From here on, a failing statement is skipped. With a short record, for example only four
        ' fields, any field whose index is missing keeps its previous value instead of raising an
        ' error.
        On Error Resume Next
        data.txtIDrawingID = Val(parts(1))
        data.cboHeadingBlockFirst = parts(2)
        data.cboHeadingBlockRest = parts(3)
        data.cboHeadingLayer = parts(4)
        data.txtdSpacing = myUVal(parts(5))
        ' Val reads a leading number, and anything non-numeric becomes 0.
        data.optFixed = Val(parts(6))
        data.chkDrawDownLeaders = parts(7)

        ' Loading a record always resets the first and last plotted flags, whatever their previous
        ' state.
        _firstPlotted = False
        _lastPlotted = False
    End Sub

    ''' <summary>
    ''' Record identifier written as the first field of makeString.
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID
        Get
            FID = "sectionPlotTop31"
        End Get
    End Property

    ''' <summary>
    ''' Form label built from the first heading block name. For example, "HB1" gives "Top items
    ''' follow HB1  ", with two trailing spaces.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString
        Dim line As String = ("Top items follow ")
        line = line & data.cboHeadingBlockFirst & "  "
        makeFormString = line
    End Function
    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText
        ' plottedInBands is always False, so this returns immediately.
        If Not plottedInBands Then Return

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame
        ' Returns immediately for the same reason: the item is not plotted in bands.
        If Not plottedInBands Then Return

    End Sub
    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    ''' <summary>
    ''' Top of this item's row, normally derived by computeRowPositions.
    ''' </summary>
    Public Property RowPositionTop As Double Implements IMultiPlotting.RowPositionTop
        Get
            Return topLineY
        End Get
        Set(ByVal value As Double)
            topLineY = value
        End Set
    End Property

    Public Property RowPositionBottom As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Return bottomLineY
        End Get
        Set(ByVal value As Double)
            bottomLineY = value
        End Set
    End Property

    Public Sub setUpData() Implements IMultiPlotting.setUpData
      
    End Sub

    ''' <summary>
    ''' Creates the plot collection with line and text updating on, and gives the three settings
    ''' references fresh default objects.
    ''' </summary>
    Public Sub New()

        plotobjects = New clsMyObjectCollection
        plotobjects.updateLines = True
        plotobjects.updateText = True
        basicSettingSection = New clsfrmProfBasics
        globalSettingsSection = New clsXsectGlobals1
        localSettingsSection = New clsXsectLocal2("")

    End Sub

    Public Function addAlignmentToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList


    End Function

    Public Function addLayerToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList


    End Function

    Public Function addSUrfaceToList(list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList


    End Function

    Public Function alignmentUsed(surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed


    End Function

    Public Function layerUsed(surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed


    End Function

    Public Function surfaceUsed(surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed


    End Function
    ''' <summary>
    ''' Returns False and leaves the caller's ByRef bounds as they were, so this item adds no
    ''' extent.
    ''' </summary>
    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double,
                                        ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals
        Return False
    End Function
    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double,
                                           ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled
        Return False
    End Function

    ''' <summary>
    ''' Keeps a reference to the profile-plot common settings passed in by the caller.
    ''' </summary>
    Public Sub setCommonSettings(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings
        basicSettings = commonSettings
    End Sub

    ''' <summary>
    ''' Maps directly onto data.txtIDrawingID, the second field of the saved record.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            drawingID = data.txtIDrawingID
        End Get
        Set(ByVal value As Integer)

            data.txtIDrawingID = value
        End Set
    End Property

    ''' <summary>
    ''' Always sets the band height to zero, whatever argument is passed. A following
    ''' computeRowPositions then places the top on the bottom line.
    ''' </summary>
    Public Sub setdefaultbandheight(bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
   
            _bandHeight = 0#

    End Sub

    ''' <summary>
    ''' Because plottedInBands is False, this always sets the width to zero and exits.
    ''' </summary>
    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth
        If Not plottedInBands Then
            headingWidth = 0#
            Exit Sub
        End If
        Dim us, uaa, uab As Double
      
    End Sub
    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue
        Get

            HeadingTextWidthValue = headingWidth
        End Get
        Set(ByVal value As Double)
            headingWidth = value
        End Set
    End Property

    Public Sub gatherProfileAndLevelDataDRIVEWAYS(vc As clsVCCopy, profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS
    End Sub


    ''' <summary>
    ''' Any value set here is used by computeRowPositions, including one set after
    ''' setdefaultbandheight has zeroed it.
    ''' </summary>
    Public Property bandHeight As Double Implements IMultiPlotting.bandHeight
        Get

            bandHeight = _bandHeight
        End Get
        Set(ByVal value As Double)

            _bandHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Derives the top from the bottom and band height. For example, a bottom of 12 with a height
    ''' of 0 gives 12, and with a height of 3 gives 15.
    ''' </summary>
    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

        ' Heights below 0.002 are treated as zero.
        If _bandHeight < 0.002 Then
            topLineY = bottomLineY
        Else
            topLineY = bottomLineY + _bandHeight
        End If

     

    End Sub

    ''' <summary>
    ''' Takes no space in the grade and length layout, so it returns the incoming position
    ''' unchanged.
    ''' </summary>
    Public Function computeVCGradeAndLengPositions(lastPosition As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions
        Return lastPosition
    End Function

 

    ''' <summary>
    ''' Cleared by breakString whenever a record is loaded.
    ''' </summary>
    Public Property firstPlotted As Boolean Implements IMultiPlotting.firstPlotted
        Get
            firstPlotted = _firstPlotted
        End Get
        Set(ByVal value As Boolean)
         
            _firstPlotted = value

        End Set
    End Property

    Public Property lastPlotted As Boolean Implements IMultiPlotting.lastPlotted
        Get
            lastPlotted = _lastPlotted
        End Get
        Set(ByVal value As Boolean)
       
            _lastPlotted = value

        End Set
    End Property

    ''' <summary>
    ''' Always False. plotVerticalFrameAndText, plotHeadingsAndHorFrame and computeHeadingTextWidth
    ''' all check this and stop early.
    ''' </summary>
    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands
        Get

            plottedInBands = False
        End Get
    End Property

    Public Sub returnOffsets(commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub
     Public Sub maximumYatChainagePositions(chainage As clsfrmprofilePlotChainagePosition, commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    Public Sub drawTheDataNow(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection), drawTitleBlock As Boolean, cornerAdjust As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

    End Sub

    ''' <summary>
    ''' Always reads as 0. Assigned values are not stored.
    ''' </summary>
    Public Property distanceAboveDatum As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return 0#
        End Get
        Set(value As Double)

        End Set
    End Property

    Public Sub plotMidBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotTopBand(drivewayID As Integer, xoffset As Double, yoffset As Double, plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub

    ''' <summary>
    ''' This item contributes no vertical text height.
    ''' </summary>
    Public Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight
        Return 0#
    End Function

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub

    Public Sub returnOffsets(localSettings As clsXsectLocal2, specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    ''' <summary>
    ''' Replaces the defaults created in New with the caller's objects. References are stored, not
    ''' copied.
    ''' </summary>
    Public Sub passInSectionClasses(formBasics As clsfrmProfBasics, section As clsSection2, xsectGlobals As clsXsectGlobals1, xsectlocal As clsXsectLocal2, sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses
        Me.section = section
        globalSettingsSection = xsectGlobals
        localSettingsSection = xsectlocal
        basicSettingSection = formBasics
    End Sub

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage
    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers


    End Function


    ''' <summary>
    ''' Edit time stored and returned as given, with no parsing.
    ''' </summary>
    Public Property dateTimeofEdit As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _editDateTime
        End Get
        Set(value As String)
            _editDateTime = value
        End Set
    End Property

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles

    End Sub

    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    Public Property bandLocation As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(value As Integer)
            _bandLocation = value
        End Set
    End Property

    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function

    Public Function imultiFunction11() As Integer Implements IMultiPlotting.imultiFunction11

    End Function

    Public Function imultiFunction12() As Integer Implements IMultiPlotting.imultiFunction12

    End Function

    Public Function imultiFunction13() As Integer Implements IMultiPlotting.imultiFunction13

    End Function

    Public Function imultiFunction14() As Integer Implements IMultiPlotting.imultiFunction14

    End Function

    Public Function imultiFunction15() As Integer Implements IMultiPlotting.imultiFunction15

    End Function

    Public Function imultiFunction16() As Integer Implements IMultiPlotting.imultiFunction16

    End Function

    Public Function imultiFunction17() As Integer Implements IMultiPlotting.imultiFunction17

    End Function

    Public Function imultiFunction18() As Integer Implements IMultiPlotting.imultiFunction18

    End Function

    Public Function imultiFunction19() As Integer Implements IMultiPlotting.imultiFunction19

    End Function

    Private _drawDownTopLeaders As Boolean

    ''' <summary>
    ''' This in-memory flag is separate from data.chkDrawDownLeaders. Only the data field is written
    ''' by makeString.
    ''' </summary>
    Public Property drawTopDownLeaders As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawDownTopLeaders
        End Get
        Set(value As Boolean)
            _drawDownTopLeaders = value
        End Set
    End Property

    Public Function isActive() As Integer Implements IMultiPlotting.isActive

    End Function

  
    Public Function imultiFunction3() As Integer Implements IMultiPlotting.imultiFunction3

    End Function

    Public Function imultiFunction4() As Integer Implements IMultiPlotting.imultiFunction4

    End Function

    Public Function imultiFunction5() As Integer Implements IMultiPlotting.imultiFunction5

    End Function

    Public Function imultiFunction6() As Integer Implements IMultiPlotting.imultiFunction6

    End Function

    Public Function imultiFunction7() As Integer Implements IMultiPlotting.imultiFunction7

    End Function

    Public Function imultiFunction8() As Integer Implements IMultiPlotting.imultiFunction8

    End Function

    Public Function imultiFunction9() As Integer Implements IMultiPlotting.imultiFunction9

    End Function

    Public Sub setUpClone(dataEntryObject As IMultiPlotting, ByVal parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class
