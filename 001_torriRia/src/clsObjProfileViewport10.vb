' Holds the settings of a plan and profile viewport layout for the IMultiPlotting family but draws
' no band, so its band height stays at zero and most interface members are empty. The constructor
' creates every form value as a clsDataStorage, lists them in formvar in a fixed order, and seeds
' vpsetting with two viewport entries. makeString writes the formvar texts and then each viewport
' entry, and breakString reads that text back into formvar by position and rebuilds vpsetting, so
' the order of formvar is the storage format. createLayoutName1 and createLayoutName2 build layout
' names from ten selector and text pairs each, and getOriginForExisting places a new layout beside
' the extents of an existing one.
Option Compare Text
Imports System
Imports System.Text
Imports TD_Mgd_10_0
Imports grassedAreas
Imports rendaRo
Imports NetTopologySuite.Densify

Public Class clsObjProfileViewport10
    Implements IMultiPlotting




    ''' <summary>
    ''' Picks the insertion offset for a new layout from the origin choice in cboOrigin and the
    ''' extents of what is already drawn, writing the result into the ByRef xoff and yoff.
    ''' </summary>
    Public Sub getOriginForExisting(existMaxmin As clsMaxMin, ByRef xoff As Double, ByRef yoff As Double)
        Dim myorigin As viewportSetUp

        ' Val turns the combo text into the enum value, so a blank or non-numeric origin gives 0.
        myorigin = Val(cboOrigin.text)

        ' The gap between the existing extents and the new layout comes from the stored defaults,
        ' so it is the same for every call.
        Dim bandgap As Double = zdat.myDefaults.defaultDub(25, 1)

        ' Worked example with xmax 420, ymax 297 and a gap of 10: BottomRight gives (430, 0),
        ' TopLeft gives (0, 307) and TopRight gives (430, 297), with no gap added upward. Any
        ' other origin value matches no case and leaves xoff and yoff as the caller passed them.
        Select Case myorigin
            Case viewportSetUp.BottomRight15
                xoff = existMaxmin.xmax + bandgap
                yoff = 0
            Case viewportSetUp.TopLeft13
                xoff = 0
                yoff = existMaxmin.ymax + bandgap
            Case viewportSetUp.TopRight14
                xoff = existMaxmin.xmax + bandgap
                yoff = existMaxmin.ymax
        End Select

    End Sub

    Private _bandHeight As Double
    ''' <summary>
    ''' The getter always returns 0 and the setter stores 0 whatever value it is given, because this
    ''' object defines a layout and owns no band.
    ''' </summary>
    Public Property bandHeight() As Double Implements IMultiPlotting.bandHeight
        Get
            Return 0
        End Get
        Set(ByVal Value As Double)
            _bandHeight = 0
        End Set
    End Property


    ''' <summary>
    ''' Starts True and nothing in this class changes it, so noband always reports that there is no
    ''' band.
    ''' </summary>
    Private _noBand As Boolean = True
    Public ReadOnly Property noband() As Boolean
        Get
            Return _noBand
        End Get
    End Property

    ''' <summary>
    ''' Creates the storage objects before adding them to formvar and then builds the default
    ''' viewports. The order of the formvar.Add calls below fixes the index of each value in saved
    ''' strings.
    ''' </summary>
    Sub New(ByVal bandsetting As Boolean, ByVal setID As Integer)
        'DOES NOT CREATE A BAND
        'JUST USED FOR DEFINING A LAYOUT
        If noband Then
            _bandHeight = 0
        End If

        ' FID returns this value, and makeString writes it at the front of the saved string.
        _PlotTypeID = 10

        'Viewport setup on form - variables
        chkLayoutNaming = New clsDataStorage("chkLayoutNaming", "", controltype.check)
        cboDecimals = New clsDataStorage("cboDecimals", "", controltype.combo)


        chkUseLay1 = New clsDataStorage("chkUseLay1", "", controltype.check)

        ' The ten selector slots for the first layout name have no form control name, so they are
        ' stored as non-form items. Each slot holds a numeric viewportSetUp code that
        ' createLayoutName1 reads.
        lay1sel1 = New clsDataStorage("", "", controltype.nonformItem)
        lay1sel2 = New clsDataStorage("", "", controltype.nonformItem)
        lay1sel3 = New clsDataStorage("", "", controltype.nonformItem)
        lay1sel4 = New clsDataStorage("", "", controltype.nonformItem)
        lay1sel5 = New clsDataStorage("", "", controltype.nonformItem)
        lay1sel6 = New clsDataStorage("", "", controltype.nonformItem)
        lay1sel7 = New clsDataStorage("", "", controltype.nonformItem)
        lay1sel8 = New clsDataStorage("", "", controltype.nonformItem)
        lay1sel9 = New clsDataStorage("", "", controltype.nonformItem)
        lay1sel10 = New clsDataStorage("", "", controltype.nonformItem)

        ' Free text for the first name, paired with lay1sel of the same number. createLayoutName1
        ' reaches it at the selector's formvar index plus 10.
        lay1Val1 = New clsDataStorage("", "", controltype.nonformItem)
        lay1Val2 = New clsDataStorage("", "", controltype.nonformItem)
        lay1Val3 = New clsDataStorage("", "", controltype.nonformItem)
        lay1Val4 = New clsDataStorage("", "", controltype.nonformItem)
        lay1Val5 = New clsDataStorage("", "", controltype.nonformItem)
        lay1Val6 = New clsDataStorage("", "", controltype.nonformItem)
        lay1Val7 = New clsDataStorage("", "", controltype.nonformItem)
        lay1Val8 = New clsDataStorage("", "", controltype.nonformItem)
        lay1Val9 = New clsDataStorage("", "", controltype.nonformItem)
        lay1Val10 = New clsDataStorage("", "", controltype.nonformItem)

        ' Selector slots for the second layout name, which createLayoutName2 reads.
        lay2sel1 = New clsDataStorage("", "", controltype.nonformItem)
        lay2sel2 = New clsDataStorage("", "", controltype.nonformItem)
        lay2sel3 = New clsDataStorage("", "", controltype.nonformItem)
        lay2sel4 = New clsDataStorage("", "", controltype.nonformItem)
        lay2sel5 = New clsDataStorage("", "", controltype.nonformItem)
        lay2sel6 = New clsDataStorage("", "", controltype.nonformItem)
        lay2sel7 = New clsDataStorage("", "", controltype.nonformItem)
        lay2sel8 = New clsDataStorage("", "", controltype.nonformItem)
        lay2sel9 = New clsDataStorage("", "", controltype.nonformItem)
        lay2sel10 = New clsDataStorage("", "", controltype.nonformItem)

        ' Free text for the second name, paired with lay2sel of the same number, 10 formvar
        ' positions after its selector.
        lay2Val1 = New clsDataStorage("", "", controltype.nonformItem)
        lay2Val2 = New clsDataStorage("", "", controltype.nonformItem)
        lay2Val3 = New clsDataStorage("", "", controltype.nonformItem)
        lay2Val4 = New clsDataStorage("", "", controltype.nonformItem)
        lay2Val5 = New clsDataStorage("", "", controltype.nonformItem)
        lay2Val6 = New clsDataStorage("", "", controltype.nonformItem)
        lay2Val7 = New clsDataStorage("", "", controltype.nonformItem)
        lay2Val8 = New clsDataStorage("", "", controltype.nonformItem)
        lay2Val9 = New clsDataStorage("", "", controltype.nonformItem)
        lay2Val10 = New clsDataStorage("", "", controltype.nonformItem)

        cboOrigin = New clsDataStorage("cboOrigin", "", controltype.combo)
        cboLeftWidth = New clsDataStorage("cboLeftWidth", "", controltype.combo)
        cboRightWidth = New clsDataStorage("cboRightWidth", "", controltype.combo)
        txtdLeftWidth = New clsDataStorage("txtdLeftWidth", "", controltype.textbox)
        txtdrightWidth = New clsDataStorage("txtdrightWidth", "", controltype.textbox)
        cboPlanProfileAlignment = New clsDataStorage("cboPlanProfileAlignment", "", controltype.combo)

        ' Holds the drawing ID exposed through drawingID, so that ID is saved as the first formvar
        ' entry.
        bandID = New clsDataStorage("", "", controltype.nonformItem)

        ' Index map used by the name builders and by breakString: 0 bandID, 1 chkLayoutNaming, 2
        ' cboDecimals, 3 chkUseLay1, 4 to 13 lay1sel1 to 10, 14 to 23 lay1Val1 to 10, 24 to 33
        ' lay2sel1 to 10, 34 to 43 lay2Val1 to 10, then 44 to 49 the origin, width and alignment
        ' values. Inserting or reordering entries shifts every saved value and breaks the idx
        ' loops and the idx plus 10 offsets.
        formvar = New List(Of clsDataStorage)
        formvar.Add(bandID)
        formvar.Add(chkLayoutNaming)
        formvar.Add(cboDecimals)
        formvar.Add(chkUseLay1)

        formvar.Add(lay1sel1)
        formvar.Add(lay1sel2)
        formvar.Add(lay1sel3)
        formvar.Add(lay1sel4)
        formvar.Add(lay1sel5)
        formvar.Add(lay1sel6)
        formvar.Add(lay1sel7)
        formvar.Add(lay1sel8)
        formvar.Add(lay1sel9)
        formvar.Add(lay1sel10)

        formvar.Add(lay1Val1)
        formvar.Add(lay1Val2)
        formvar.Add(lay1Val3)
        formvar.Add(lay1Val4)
        formvar.Add(lay1Val5)
        formvar.Add(lay1Val6)
        formvar.Add(lay1Val7)
        formvar.Add(lay1Val8)
        formvar.Add(lay1Val9)
        formvar.Add(lay1Val10)


        formvar.Add(lay2sel1)
        formvar.Add(lay2sel2)
        formvar.Add(lay2sel3)
        formvar.Add(lay2sel4)
        formvar.Add(lay2sel5)
        formvar.Add(lay2sel6)
        formvar.Add(lay2sel7)
        formvar.Add(lay2sel8)
        formvar.Add(lay2sel9)
        formvar.Add(lay2sel10)

        formvar.Add(lay2Val1)
        formvar.Add(lay2Val2)
        formvar.Add(lay2Val3)
        formvar.Add(lay2Val4)
        formvar.Add(lay2Val5)
        formvar.Add(lay2Val6)
        formvar.Add(lay2Val7)
        formvar.Add(lay2Val8)
        formvar.Add(lay2Val9)
        formvar.Add(lay2Val10)

        formvar.Add(cboOrigin)
        formvar.Add(cboLeftWidth)
        formvar.Add(cboRightWidth)
        formvar.Add(txtdLeftWidth)
        formvar.Add(txtdrightWidth)
        formvar.Add(cboPlanProfileAlignment)

        ' Default viewports: the first shows the profile placed relative to a corner with zero
        ' offsets, and the second shows the plan placed relative to the previous viewport. Later
        ' code indexes entries 0 and 1 directly.
        vpsetting = New List(Of clsObjProfileVP0)
        Dim item As New clsObjProfileVP0
        item.selection = viewportSetUp.showProfile1
        item.location = viewportSetUp.relativetocorner4
        item.xv = 0
        item.yv = 0
        vpsetting.Add(item)
        item = New clsObjProfileVP0
        item.selection = viewportSetUp.showplan2
        item.location = viewportSetUp.relativetoprevious3
        item.xv = 0
        item.yv = 0
        vpsetting.Add(item)

    End Sub


    Private _PlotTypeID As Integer

    ''' <summary>
    ''' Returns what the viewport at position shows and how it is placed. Position must be a valid
    ''' vpsetting index, or the List indexer throws.
    ''' </summary>
    Public Sub returnSelections(ByVal position As Integer, ByRef selectedItem As viewportSetUp, ByRef location As viewportSetUp)

        selectedItem = vpsetting(position).selection
        location = vpsetting(position).location

    End Sub


    ''' <summary>
    ''' Returns the x and y offsets of the viewport at position, and returns its location mode in
    ''' selection rather than what it shows.
    ''' </summary>
    Public Sub setCorners(ByVal position As Integer, ByRef xoffset As Double, ByRef yOffset As Double, ByRef selection As viewportSetUp)

        xoffset = vpsetting(position).xv
        yOffset = vpsetting(position).yv
        selection = vpsetting(position).location

    End Sub

    ''' <summary>
    ''' Builds the first layout name by walking the ten lay1sel slots in order and appending the
    ''' piece each selector code names, each followed by a space, so the result has a trailing
    ''' space. A selector with an unknown or zero code adds nothing. usesChainages reports whether a
    ''' start or end chainage went in. Example: slots 6, 8 and 0 with the road name Main give
    ''' "Main", a space, the formatted start chainage and a space.
    ''' </summary>
    Function createLayoutName1(ByVal startch As Double, ByVal endch As Double, ByVal roadID As Integer, ByVal profileID As Integer, ByVal roadname As String, ByRef usesChainages As Boolean) As String

        Dim ln As New StringBuilder


        ' Val of non-numeric decimal text gives 0 decimals, while blank text falls back to 3.
        Dim num As Integer = Val(cboDecimals.text)
        If Trim(cboDecimals.text) = "" Then num = 3

        usesChainages = False

        ' Indexes 4 to 13 are lay1sel1 to lay1sel10 in formvar.
        For idx As Integer = 4 To 13
            Select Case Val(formvar(idx).text)
                Case viewportSetUp.addRoadName6
                    ln.Append(roadname)
                    ln.Append(" ")
                Case viewportSetUp.addtext7
                    ' idx plus 10 reaches the matching lay1Val slot; for example, selector 4 reads
                    ' text from 14.
                    ln.Append(Trim(formvar(idx + 10).text))
                    ln.Append(" ")
                Case viewportSetUp.addstartCh8
                    ln.Append(Trim(myUtility.fPbFormat(startch, 10, num)))
                    ln.Append(" ")
                    usesChainages = True
                Case viewportSetUp.addendCH9
                    ln.Append(Trim(myUtility.fPbFormat(endch, 10, num)))
                    usesChainages = True
                    ln.Append(" ")
                Case viewportSetUp.plotteditems10

                    ' Names the first viewport's content, and then the second viewport's content
                    ' after a slash. With the default viewports this gives "Profile/Plan".
                    If vpsetting(0).selection = viewportSetUp.showplan2 Then
                        ln.Append("Plan")
                    ElseIf vpsetting(0).selection = viewportSetUp.showProfile1 Then
                        ln.Append("Profile")
                    End If

                    ' The enum is tested as a Boolean, so any nonzero selection counts as set and
                    ' a zero value adds no second part.
                    If vpsetting(1).selection Then
                        If vpsetting(1).selection = viewportSetUp.showplan2 Then
                            ln.Append("/")
                            ln.Append("Plan")
                        ElseIf vpsetting(1).selection = viewportSetUp.showProfile1 Then
                            ln.Append("/")
                            ln.Append("Profile")
                        End If
                    End If
                    ln.Append(" ")
                Case viewportSetUp.addprofileNumber11
                    ln.Append(profileID)
                    ln.Append(" ")
                Case viewportSetUp.addroadID12
                    ln.Append(roadID)
                    ln.Append(" ")
            End Select
        Next
        Return ln.ToString
    End Function

    ''' <summary>
    ''' Builds the second layout name in the same way as createLayoutName1 from the lay2 slots. Its
    ''' plotted-items piece names only the second viewport's content.
    ''' </summary>
    Function createLayoutName2(ByVal startch As Double, ByVal endch As Double, ByVal roadID As Integer, ByVal profileID As Integer, ByVal roadname As String, ByRef usesChainages As Boolean) As String
        Dim ln As New StringBuilder


        Dim num As Integer = Val(cboDecimals.text)
        If Trim(cboDecimals.text) = "" Then num = 3

        usesChainages = False

        ' Indexes 24 to 33 are lay2sel1 to lay2sel10 in formvar.
        For idx As Integer = 24 To 33
            Select Case Val(formvar(idx).text)
                Case viewportSetUp.addRoadName6
                    ln.Append(roadname)
                    ln.Append(" ")
                Case viewportSetUp.addtext7
                    ' idx plus 10 reaches the matching lay2Val slot at 34 to 43.
                    ln.Append(Trim(formvar(idx + 10).text))
                    ln.Append(" ")
                Case viewportSetUp.addstartCh8
                    ln.Append(Trim(myUtility.fPbFormat(startch, 10, num)))
                    ln.Append(" ")
                    usesChainages = True
                Case viewportSetUp.addendCH9
                    ln.Append(Trim(myUtility.fPbFormat(endch, 10, num)))
                    usesChainages = True
                    ln.Append(" ")
                Case viewportSetUp.plotteditems10

                    ' A zero selection on the second viewport appends nothing here except the
                    ' trailing space below.
                    If vpsetting(1).selection Then
                        If vpsetting(1).selection = viewportSetUp.showplan2 Then

                            ln.Append("Plan")
                        ElseIf vpsetting(1).selection = viewportSetUp.showProfile1 Then
                            ln.Append("Profile")
                        End If
                    End If
                    ln.Append(" ")
                Case viewportSetUp.addprofileNumber11
                    ln.Append(profileID)
                    ln.Append(" ")
                Case viewportSetUp.addroadID12
                    ln.Append(roadID)
                    ln.Append(" ")
            End Select
        Next
        Return ln.ToString
    End Function

    Sub plotSections(ByVal plotting As clsMyObjectCollection)

    End Sub

    Function addAlignmentToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addAlignmentToList

    End Function

    Function addLayerToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addLayerToList

    End Function

    Function addSUrfaceToList(ByVal list As Dictionary(Of String, String)) As Boolean Implements IMultiPlotting.addSUrfaceToList

    End Function

    Function addXsectData(ByVal thelist As List(Of IXsectCollect)) As Integer Implements IMultiPlotting.addXsectData

    End Function

    Function alignmentUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.alignmentUsed

    End Function

    Private _bandLocation As Integer
    Public Property bandLocation() As Integer Implements IMultiPlotting.bandLocation
        Get
            Return _bandLocation
        End Get
        Set(ByVal Value As Integer)
            _bandLocation = Value
        End Set
    End Property

    Function bandVerticalTextHeight() As Double Implements IMultiPlotting.bandVerticalTextHeight

    End Function

    ''' <summary>
    ''' Restores the state written by makeString. The part before "\G#@" holds the formvar texts
    ''' split by "|" and assigned by position, and the part after holds one viewport entry per "\#@"
    ''' segment.
    ''' </summary>
    Public Sub breakString(ByVal param As String) Implements IMultiPlotting.breakString

        Dim abreaks() As String, aVals() As String


        abreaks = Split(param, "\G#@")

        Try
            aVals = Split(abreaks(0), "|")

            ' Blank segments are skipped, so the matching formvar value keeps its current text
            ' rather than being cleared.
            For idx As Integer = 0 To UBound(aVals)
                If Trim(aVals(idx)) <> "" Then
                    ' Segments beyond the end of formvar are ignored, which lets a longer saved
                    ' string load without error.
                    If idx < formvar.Count Then
                        formvar(idx).setTextAndCompute(aVals(idx), 0)
                    End If

                End If

            Next

        Catch ex As Exception

        End Try

        Try
            ' With no "\G#@" in param, abreaks(1) throws before the Clear below, and the catch
            ' leaves the existing vpsetting untouched.
            aVals = Split(abreaks(1), "\#@")
            ' Once a second part exists, the saved entries replace all current viewports,
            ' including the constructor defaults.
            vpsetting.Clear()
            For idx As Integer = 0 To UBound(aVals)
                If Trim(aVals(idx)) <> "" Then
                    Dim item As New clsObjProfileVP0
                    ' Entries start at noselection0 so that any field the entry's own breakstring
                    ' does not set stays unselected.
                    item.selection = viewportSetUp.noselection0
                    item.location = viewportSetUp.noselection0
                    item.breakstring(aVals(idx))
                    vpsetting.Add(item)
                End If
            Next

        Catch ex As Exception

        End Try


        ' Pads the list to at least two entries, each unselected and relative to a corner, because
        ' createLayoutName1, createLayoutName2 and makeFormString read vpsetting(0) and
        ' vpsetting(1) directly. For example, a string holding one viewport gets one padding
        ' entry.
        If vpsetting.Count < 2 Then
            For idx As Integer = 1 To 2 - vpsetting.Count
                Dim item As New clsObjProfileVP0
                item.selection = viewportSetUp.noselection0
                item.location = viewportSetUp.relativetocorner4
                vpsetting.Add(item)
            Next
        End If

    End Sub

    Public Sub computeHeadingTextWidth() Implements IMultiPlotting.computeHeadingTextWidth

    End Sub

    Public Sub computeRowPositions() Implements IMultiPlotting.computeRowPositions

    End Sub

    Public Function computeVCGradeAndLengPositions(ByVal lastDistanceFromDatum As Double) As Double Implements IMultiPlotting.computeVCGradeAndLengPositions

    End Function

    Public Sub createDefaultLabelStyles() Implements IMultiPlotting.createDefaultLabelStyles


    End Sub

    Public Property CurrentUsage As String Implements IMultiPlotting.CurrentUsage

    Private _dateTimeofEdit As String
    Public Property dateTimeofEdit() As String Implements IMultiPlotting.dateTimeofEdit
        Get
            Return _dateTimeofEdit
        End Get
        Set(ByVal Value As String)
            _dateTimeofEdit = Value
        End Set
    End Property

    Private _distanceAboveDatum As Double
    Public Property distanceAboveDatum() As Double Implements IMultiPlotting.distanceAboveDatum
        Get
            Return _distanceAboveDatum
        End Get
        Set(ByVal Value As Double)
            _distanceAboveDatum = Value
        End Set
    End Property


    ''' <summary>
    ''' Backed by bandID's text, so it is saved and restored as formvar entry 0. Val turns
    ''' non-numeric text into 0.
    ''' </summary>
    Public Property drawingID As Integer Implements IMultiPlotting.drawingID
        Get
            Return Val(bandID.text)
        End Get
        Set(value As Integer)
            bandID.text = value
        End Set
    End Property

    Public Sub drawTheDataNow(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection), ByVal drawtitleblock As Boolean, ByVal cornerAdjustments As clsFrmOriginAdjustments) Implements IMultiPlotting.drawTheDataNow

    End Sub


    Private _drawTopDownLeaders As Boolean
    Public Property drawTopDownLeaders() As Boolean Implements IMultiPlotting.drawTopDownLeaders
        Get
            Return _drawTopDownLeaders
        End Get
        Set(ByVal Value As Boolean)
            _drawTopDownLeaders = Value
        End Set
    End Property


    ''' <summary>
    ''' Returns the plot type ID 10 converted to the string "10".
    ''' </summary>
    Public ReadOnly Property FID As String Implements IMultiPlotting.FID

        Get
            Return _PlotTypeID
        End Get
    End Property


    Private _firstPlotted As Boolean
    Public Property firstPlotted() As Boolean Implements IMultiPlotting.firstPlotted
        Get
            Return _firstPlotted
        End Get
        Set(ByVal Value As Boolean)
            _firstPlotted = Value
        End Set
    End Property


    Public Sub gatherProfileAndLevelDataDRIVEWAYS(ByVal vc As clsVCCopy, ByVal profLines As clsProfilePlotOnePt1) Implements IMultiPlotting.gatherProfileAndLevelDataDRIVEWAYS

    End Sub

    Public Property HeadingTextWidthValue As Double Implements IMultiPlotting.HeadingTextWidthValue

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

    ''' <summary>
    ''' Always reports this object as active by returning 1.
    ''' </summary>
    Public Function isActive() As Integer Implements IMultiPlotting.isActive
        Return 1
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


    Private _lastPlotted As Boolean
    Public Property lastPlotted() As Boolean Implements IMultiPlotting.lastPlotted
        Get
            Return _lastPlotted
        End Get
        Set(ByVal Value As Boolean)
            _lastPlotted = Value
        End Set
    End Property

    Public Function layerUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.layerUsed

    End Function

    ''' <summary>
    ''' Builds the one-line summary shown for this item: the translated word for Viewport followed
    ''' by the names of what the two viewports show.
    ''' </summary>
    Public Function makeFormString() As String Implements IMultiPlotting.makeFormString

        Dim astr As String = GETTEXT(-9999, "Viewport")
        Dim typelist As New clsComboOptions
        ' Code 0 maps to a blank label, so an unselected viewport adds nothing visible after
        ' trimming.
        typelist.addTRX2(0, " ")
        typelist.addTRX2(viewportSetUp.showplan2, "Show Plan")
        typelist.addTRX2(viewportSetUp.showProfile1, "Show Profile")


        ' Adding a space before Trim also turns a Nothing result from translatedText into an empty
        ' string instead of failing.
        astr = astr & " " & Trim(" " & typelist.translatedText(vpsetting(0).selection))
        astr = astr & " " & Trim(" " & typelist.translatedText(vpsetting(1).selection))


        Return astr
    End Function

    ''' <summary>
    ''' Writes the plot type ID, then every formvar text in formvar order, then each viewport entry
    ''' followed by "\#@". The order must match what breakString reads back.
    ''' </summary>
    Public Function makeString() As String Implements IMultiPlotting.makeString

        Dim sbuf As New StringBuilder
        sbuf.Append(FID)
        sbuf.Append("/*\")
        For Each pitem As clsDataStorage In formvar
            appendItem(sbuf, pitem.text)
        Next pitem

        ' This marker separates the form values from the viewport list. breakString splits on it
        ' to find the two parts.
        sbuf.Append("\G#@")
        For Each Aitem As clsObjProfileVP0 In vpsetting
            sbuf.Append(Aitem.makeString)
            ' Every entry, including the last, ends with the separator, which leaves an empty
            ' final segment that breakString skips as blank.
            sbuf.Append("\#@")
        Next Aitem
        Return sbuf.ToString
    End Function

    Public Sub maximumYatChainagePositions(ByVal position As clsfrmprofilePlotChainagePosition, ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.maximumYatChainagePositions

    End Sub

    Public Sub passInSectionClasses(ByVal formBasics As clsfrmProfBasics, ByVal section As clsSection2, ByVal xsectGlobals As clsXsectGlobals1, ByVal xsectlocal As clsXsectLocal2, ByVal sectionlist As clsSectionsAtChainage) Implements IMultiPlotting.passInSectionClasses

    End Sub

    Public Sub plotHeadingsAndHorFrame() Implements IMultiPlotting.plotHeadingsAndHorFrame

    End Sub

    Public Sub plotHeadingsAndHorFrameSection() Implements IMultiPlotting.plotHeadingsAndHorFrameSection

    End Sub

    Public Sub plotMidBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotMidBand

    End Sub

    Public Sub plotProfileLine() Implements IMultiPlotting.plotProfileLine

    End Sub

    Public Sub plotSectionLine() Implements IMultiPlotting.plotSectionLine

    End Sub


    Public ReadOnly Property plottedInBands As Boolean Implements IMultiPlotting.plottedInBands

        Get

        End Get
    End Property


    Public Sub plotTopBand(ByVal drivewayID As Integer, ByVal xoffset As Double, ByVal yoffset As Double, ByVal plotting As List(Of clsMyObjectCollection)) Implements IMultiPlotting.plotTopBand

    End Sub


    Public Sub plotVerticalFrameAndText() Implements IMultiPlotting.plotVerticalFrameAndText

    End Sub

    Public Sub plotVerticalFrameAndTextSection() Implements IMultiPlotting.plotVerticalFrameAndTextSection

    End Sub

    Public Function returnDatum(ByVal minx As Double, ByVal maxx As Double, ByRef miny As Double, ByVal setting As String) As Boolean Implements IMultiPlotting.returnDatum

    End Function

    Public Function returnLayers() As List(Of String) Implements IMultiPlotting.returnLayers

    End Function

    Public Function returnMaxMinVals(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinVals

    End Function

    Public Function returnMaxMinValsScaled(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double) As Boolean Implements IMultiPlotting.returnMaxMinValsScaled

    End Function

    Public Sub returnOffsets(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.returnOffsets

    End Sub


    Public Sub returnOffsets(ByVal localSettings As clsXsectLocal2, ByVal specifiedOffsets As Boolean) Implements IMultiPlotting.returnOffsets

    End Sub


    Private _bottomYValue As Double
    Public Property RowPositionBottom() As Double Implements IMultiPlotting.RowPositionBottom
        Get
            Debug.Print("here")
            Return _bottomYValue
        End Get
        Set(ByVal Value As Double)
            Debug.Print("here")
            _bottomYValue = Value
        End Set
    End Property


    Public Property RowPositionTop() As Double Implements IMultiPlotting.RowPositionTop
        Get
            Debug.Print("here")
            Return _bottomYValue
        End Get
        Set(ByVal Value As Double)
            Debug.Print("here")
            _bottomYValue = Value
        End Set
    End Property

    Public Sub setCommonSettings(ByVal commonSettings As clsFrmProfilePlotCommonData) Implements IMultiPlotting.setCommonSettings

    End Sub

    ''' <summary>
    ''' Ignores the requested height, since this layout has no band and bandHeight stays at zero.
    ''' </summary>
    Public Sub setdefaultbandheight(ByVal bandHeight As Double) Implements IMultiPlotting.setdefaultbandheight
        'NO BANDS
    End Sub

    Public Sub setUpData() Implements IMultiPlotting.setUpData
        Debug.Print("here")
    End Sub

    Function surfaceUsed(ByVal surfaceName As String) As Boolean Implements IMultiPlotting.surfaceUsed

    End Function

    Public Sub setUpClone(dataEntryObjectPassedIn As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone

    End Sub

    'Form Variables
    Public chkLayoutNaming As clsDataStorage

    Public cboDecimals As clsDataStorage
    Public chkUseLay1 As clsDataStorage

    Public lay1sel1 As clsDataStorage
    Public lay1sel2 As clsDataStorage
    Public lay1sel3 As clsDataStorage
    Public lay1sel4 As clsDataStorage
    Public lay1sel5 As clsDataStorage
    Public lay1sel6 As clsDataStorage
    Public lay1sel7 As clsDataStorage
    Public lay1sel8 As clsDataStorage
    Public lay1sel9 As clsDataStorage
    Public lay1sel10 As clsDataStorage


    Public lay1Val1 As clsDataStorage
    Public lay1Val2 As clsDataStorage
    Public lay1Val3 As clsDataStorage
    Public lay1Val4 As clsDataStorage
    Public lay1Val5 As clsDataStorage
    Public lay1Val6 As clsDataStorage
    Public lay1Val7 As clsDataStorage
    Public lay1Val8 As clsDataStorage
    Public lay1Val9 As clsDataStorage
    Public lay1Val10 As clsDataStorage


    Public lay2sel1 As clsDataStorage
    Public lay2sel2 As clsDataStorage
    Public lay2sel3 As clsDataStorage
    Public lay2sel4 As clsDataStorage
    Public lay2sel5 As clsDataStorage
    Public lay2sel6 As clsDataStorage
    Public lay2sel7 As clsDataStorage
    Public lay2sel8 As clsDataStorage
    Public lay2sel9 As clsDataStorage
    Public lay2sel10 As clsDataStorage

    Public lay2Val1 As clsDataStorage
    Public lay2Val2 As clsDataStorage
    Public lay2Val3 As clsDataStorage
    Public lay2Val4 As clsDataStorage
    Public lay2Val5 As clsDataStorage
    Public lay2Val6 As clsDataStorage
    Public lay2Val7 As clsDataStorage
    Public lay2Val8 As clsDataStorage
    Public lay2Val9 As clsDataStorage
    Public lay2Val10 As clsDataStorage

    Public cboOrigin As clsDataStorage
    Public cboLeftWidth As clsDataStorage
    Public cboRightWidth As clsDataStorage
    Public txtdLeftWidth As clsDataStorage
    Public txtdrightWidth As clsDataStorage
    Public cboPlanProfileAlignment As clsDataStorage

    Public bandID As clsDataStorage

    ''' <summary>
    ''' All form values in the fixed index order set in the constructor. This list, not the named
    ''' fields, is what gets saved and restored.
    ''' </summary>
    Public formvar As List(Of clsDataStorage)
    Public parent As clsObjPlotItems1



    Public dataEntryObject As clsObjProfileViewport10


    ''' <summary>
    ''' Viewport entries in display order. The constructor creates two, and after breakString there
    ''' are always at least two, since several methods index entries 0 and 1.
    ''' </summary>
    Public vpsetting As List(Of clsObjProfileVP0)

    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists

    End Sub

    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName

    End Function
End Class
