''' <summary>
''' Everything inside this module is declared at module level. The structures can be used anywhere
''' in the namespace without naming the module.
''' </summary>
Public Module modStructFromRoads

#Region "Module CDS"
    Structure Type_CDS_T_Road

        Dim CLChn As Double 'Value of chainage or Label for CL which CDS radiates from
        Dim AppWidth As Double 'width of road approaches to the CDS - the dual carriageway along side which the cds is in one side or being plotted at the other
        Dim DepWidth As Double 'total width of departure  lanes of the road  which leads into the CDS
        Dim CDS1Width As Double 'width of departure road 1 and not neceaaarily CDS1
        Dim CDS2Width As Double
        Dim CDS3Width As Double
        Dim CDS4Width As Double
        Dim Dep1Length As Double 'if the departure lanes are different from these lengths
        Dim Dep2Length As Double
        Dim RadA As Double
        Dim RadB As Double
        Dim RadC As Double
        Dim RadD As Double
        Dim RadE As Double
        Dim RadF As Double
        Dim cbcdsTReverse As Boolean

        ''' <summary>
        ''' Appends exactly one line to output. The line is the tag 3121, the fifteen doubles in
        ''' declaration order from CLChn to RadF, then the reverse flag as 1 or 0, making 17 items.
        ''' Reordering the appendItem calls changes the position of every later field on the line.
        ''' </summary>
        Sub makestring(ByVal output As List(Of String))
            'setup to write data to a file
            Dim temp As New System.Text.StringBuilder
            ' Each makestring in this region starts with its own tag from 3120 to 3125, and no two
            ' structures share one. A new saved structure needs a number not already used here.
            appendItem(temp, 3121)
            ' "G17" writes up to 17 significant digits, which is enough for a Double to parse back
            ' to the identical value. The default format on .NET Framework gives only 15 digits
            ' and can drop the last bits. For example, 0.1 + 0.2 prints as 0.3 with 15 digits but
            ' as 0.30000000000000004 with G17.
            appendItem(temp, CLChn.ToString("G17"))
            appendItem(temp, AppWidth.ToString("G17"))
            appendItem(temp, DepWidth.ToString("G17"))
            appendItem(temp, CDS1Width.ToString("G17"))
            appendItem(temp, CDS2Width.ToString("G17"))
            appendItem(temp, CDS3Width.ToString("G17"))
            appendItem(temp, CDS4Width.ToString("G17"))
            appendItem(temp, Dep1Length.ToString("G17"))
            appendItem(temp, Dep2Length.ToString("G17"))
            appendItem(temp, RadA.ToString("G17"))
            appendItem(temp, RadB.ToString("G17"))
            appendItem(temp, RadC.ToString("G17"))
            appendItem(temp, RadD.ToString("G17"))
            appendItem(temp, RadE.ToString("G17"))
            appendItem(temp, RadF.ToString("G17"))
            ' Written as 1 or 0 rather than as the text True or False, so a default structure
            ' writes 0.
            If cbcdsTReverse Then
                appendItem(temp, 1)
            Else
                appendItem(temp, 0)
            End If
            ' The whole record becomes a single entry. output must already exist, because calling
            ' Add on Nothing throws a NullReferenceException.
            output.Add(temp.ToString)
        End Sub


    End Structure 'CDS for multi lane divided roads Not used at present?

    Structure Type_CDS_Y_Road

        Dim Chn1 As Double 'these two used for Y shape CDS
        Dim Chn2 As Double
        Dim Ang1 As Double
        Dim Ang2 As Double
        Dim Ang1Degrees As Double
        Dim Ang2Degrees As Double
        Dim off1 As Double
        Dim off2 As Double
        Dim Off3 As Double
        Dim Len4 As Double
        Dim Len5 As Double
        Dim Off6 As Double
        Dim Off7 As Double
        Dim Off8 As Double
        Dim RadA As Double
        Dim RadB As Double
        Dim RadC As Double
        Dim RadD As Double
        Dim RadE As Double
        Dim RadF As Double
        Dim RadG As Double
        Dim cbcdsYReverse As Boolean

        ''' <summary>
        ''' Appends one line. It holds the tag 3122, the 21 doubles from Chn1 to RadG in declaration
        ''' order, then the reverse flag as 1 or 0, making 23 items.
        ''' </summary>
        Sub makeString(ByVal output As List(Of String))
            'setup to write data to a file
            Dim temp As New System.Text.StringBuilder
            appendItem(temp, 3122)
            appendItem(temp, Chn1.ToString("G17"))
            appendItem(temp, Chn2.ToString("G17"))
            appendItem(temp, Ang1.ToString("G17")) 'these two are radians
            appendItem(temp, Ang2.ToString("G17"))
            ' Both the radian pair and the degree pair are written exactly as stored. Nothing in
            ' this structure derives one from the other, so code that sets Ang1 must also set
            ' Ang1Degrees if the saved line is to agree. For example, π/2 goes with 90.
            appendItem(temp, Ang1Degrees.ToString("G17")) 'same as last two but degrees
            appendItem(temp, Ang2Degrees.ToString("G17"))
            appendItem(temp, off1.ToString("G17"))
            appendItem(temp, off2.ToString("G17"))
            appendItem(temp, Off3.ToString("G17"))
            appendItem(temp, Len4.ToString("G17"))
            appendItem(temp, Len5.ToString("G17"))
            appendItem(temp, Off6.ToString("G17"))
            appendItem(temp, Off7.ToString("G17"))
            appendItem(temp, Off8.ToString("G17"))
            appendItem(temp, RadA.ToString("G17"))
            appendItem(temp, RadB.ToString("G17"))
            appendItem(temp, RadC.ToString("G17"))
            appendItem(temp, RadD.ToString("G17"))
            appendItem(temp, RadE.ToString("G17"))
            appendItem(temp, RadF.ToString("G17"))
            appendItem(temp, RadG.ToString("G17"))
            ' Same 1-or-0 encoding as the other flags, placed last on the line after RadG.
            If cbcdsYReverse Then
                appendItem(temp, 1)
            Else
                appendItem(temp, 0)
            End If
            output.Add(temp.ToString)
        End Sub

    End Structure 'CDS for Y shaped roads not used at present?

    Structure type_cds_centre_road

        Dim centreX As Double
        Dim centreY As Double
        Dim radius1 As Double
        Dim radius2 As Double
        Dim radius3 As Double
        Dim tangent1 As Double
        Dim tangent2 As Double
        ''' <summary>
        ''' Appends one line: the tag 3123 followed by the seven doubles in declaration order. There
        ''' is no flag.
        ''' </summary>
        Sub makeString(ByVal output As List(Of String))
            'setup to write data to a file
            Dim temp As New System.Text.StringBuilder
            appendItem(temp, 3123)
            appendItem(temp, centreX.ToString("G17"))
            appendItem(temp, centreY.ToString("G17"))
            appendItem(temp, radius1.ToString("G17"))
            appendItem(temp, radius2.ToString("G17"))
            appendItem(temp, radius3.ToString("G17"))
            appendItem(temp, tangent1.ToString("G17"))
            appendItem(temp, tangent2.ToString("G17"))
            output.Add(temp.ToString)
        End Sub


    End Structure 'CDS type for non CL CDSs not used at present?

    Structure type_cds_clubfoot_road

        Dim centreX As Double
        Dim centreY As Double
        Dim radius As Double

        ''' <summary>
        ''' Appends one line: the tag 3124, then centreX, centreY and radius, making four items.
        ''' </summary>
        Sub makestring(ByVal output As List(Of String))
            'setup to write data to a file
            Dim temp As New System.Text.StringBuilder
            appendItem(temp, 3124)
            appendItem(temp, centreX.ToString("G17"))
            appendItem(temp, centreY.ToString("G17"))
            appendItem(temp, radius.ToString("G17"))
            output.Add(temp.ToString)
        End Sub


    End Structure 'CDS type for (invovlutes) auto insert U area CDS ends
    ' Geometric points defining the limits of the cuttings CDS bowl region

    Structure cdsGeometricPointsTYPE_Road

        Dim startChainageOnIncoming As Double
        Dim endChainageOnIncoming As Double
        Dim startOffsetFromIncoming As Double
        Dim endOffsetFromIncoming As Double

        Dim startx As Double
        Dim startY As Double
        Dim endX As Double
        Dim endY As Double
        Dim length As Double
        Dim midPointX As Double
        Dim midPointY As Double

        Dim bowlCentreX As Double
        Dim bowlCentreY As Double
        Dim bowlOffset As Double
        Dim bowlChainageOnMain As Double

        ''' <summary>
        ''' Appends one line: the tag 3125 followed by 15 doubles, from startChainageOnIncoming to
        ''' bowlChainageOnMain in declaration order.
        ''' </summary>
        Sub makeString(ByVal output As List(Of String))
            'setup to write data to a file
            Dim temp As New System.Text.StringBuilder
            appendItem(temp, 3125)
            appendItem(temp, startChainageOnIncoming.ToString("G17"))
            appendItem(temp, endChainageOnIncoming.ToString("G17"))
            appendItem(temp, startOffsetFromIncoming.ToString("G17"))
            appendItem(temp, endOffsetFromIncoming.ToString("G17"))
            ' The field is named startx in lower case. The other coordinates use a capital letter,
            ' so search for this one by its exact spelling.
            appendItem(temp, startx.ToString("G17"))
            appendItem(temp, startY.ToString("G17"))
            appendItem(temp, endX.ToString("G17"))
            appendItem(temp, endY.ToString("G17"))
            appendItem(temp, length.ToString("G17"))
            appendItem(temp, midPointX.ToString("G17"))
            appendItem(temp, midPointY.ToString("G17"))
            appendItem(temp, bowlCentreX.ToString("G17"))
            appendItem(temp, bowlCentreY.ToString("G17"))
            appendItem(temp, bowlOffset.ToString("G17"))
            appendItem(temp, bowlChainageOnMain.ToString("G17"))
            output.Add(temp.ToString)
        End Sub


    End Structure 'stored results from choose the type of CDS 

    ''' <summary>
    ''' Holds the settings of one cul-de-sac, plus the five sub-structures that are saved with it.
    ''' It is a Structure, so assigning it to another variable copies every nested structure field
    ''' by value. Changing the copy's CDST or cdsGeometry does not change the original.
    ''' </summary>
    Structure constructCDSTYPE_Road
        Dim CulDeSacName As String
        Dim incomingAlignment As String
        Dim firstRadius As Double
        Dim secondRadius As Double
        Dim thirdRadius As Double
        Dim asymRadius1 As Double
        Dim asymRadius2 As Double
        Dim asymStartChainage As Double
        Dim asymPassThruX As Double
        Dim asymPassThruY As Double
        Dim useAsymPassThru As Boolean
        Dim cdsTYPE As String
        Dim startChainage As Double
        Dim bowlOffset As Double
        Dim whichEnd As String
        Dim finalBearing As Double
        Dim passThroughX As Double
        Dim passThroughY As Double
        Dim usePassThrough As Boolean
        Dim roadNameUnused As String 'name of the CL of the road used as the reference
        Dim matchPoint As String
        Dim bowlSide As String
        '***************************************
        Dim CDST As Type_CDS_T_Road
        Dim CDSY As Type_CDS_Y_Road
        Dim CDS_Centre As type_cds_centre_road
        Dim CDS_ClubFoot As type_cds_clubfoot_road
        Dim cdsGeometry As cdsGeometricPointsTYPE_Road
        Dim isReadOnly As Boolean
        '***************************************
        Function makestring(ByVal output As List(Of String))
            'setup to write data to a file
            Dim temp As New System.Text.StringBuilder
            ' The line layout is 3120, CulDeSacName, incomingAlignment, eight doubles from
            ' firstRadius to asymPassThruY, the asym flag, cdsTYPE, startChainage, bowlOffset,
            ' whichEnd, finalBearing, passThroughX, passThroughY, the pass-through flag, then
            ' three strings. That is 24 items in all. isReadOnly is not among them.
            appendItem(temp, 3120)
            ' The three String fields of a new structure are Nothing until assigned. They are
            ' passed to appendItem as they stand.
            appendItem(temp, CulDeSacName)
            appendItem(temp, incomingAlignment)
            appendItem(temp, firstRadius.ToString("G17"))
            appendItem(temp, secondRadius.ToString("G17"))
            appendItem(temp, thirdRadius.ToString("G17"))
            appendItem(temp, asymRadius1.ToString("G17"))
            appendItem(temp, asymRadius2.ToString("G17"))
            appendItem(temp, asymStartChainage.ToString("G17"))
            appendItem(temp, asymPassThruX.ToString("G17"))
            appendItem(temp, asymPassThruY.ToString("G17"))
            ' The Booleans are stored as 1 for True and 0 for False, so a structure left at its
            ' default writes 0 here. The same applies to usePassThrough below.
            If useAsymPassThru Then
                appendItem(temp, 1)
            Else
                appendItem(temp, 0)
            End If
            appendItem(temp, cdsTYPE)
            appendItem(temp, startChainage.ToString("G17"))
            appendItem(temp, bowlOffset.ToString("G17"))
            appendItem(temp, whichEnd)
            appendItem(temp, finalBearing.ToString("G17"))
            appendItem(temp, passThroughX.ToString("G17"))
            appendItem(temp, passThroughY.ToString("G17"))
            If usePassThrough Then
                appendItem(temp, 1)
            Else
                appendItem(temp, 0)
            End If
            ' This field is written even though its name says unused. Dropping it would shift
            ' matchPoint and bowlSide one place to the left on the line.
            appendItem(temp, roadNameUnused)
            appendItem(temp, matchPoint)
            appendItem(temp, bowlSide)
            output.Add(temp.ToString)

            ' The four sub-record calls below must follow this one in this order. Moving a call
            ' changes the sequence of lines in output, not just the content of one line.
            cdsGeometry.makeString(output)
            CDST.makestring(output)
            CDSY.makeString(output)
            CDS_Centre.makeString(output)
            CDS_ClubFoot.makestring(output)


        End Function


    End Structure 'cds CDS types for T intersections
    ' and plots a culdesac

#End Region
#Region "Module Volumes"


    ''' <summary>
    ''' The four List fields start as Nothing, because a Structure field gets no initializer.
    ''' Copying the structure copies the list references, not the lists. A copy and the original
    ''' therefore add to and clear the same centroid lists.
    ''' </summary>
    Public Structure VolumesTemp_Road
        Dim TotalStripVolume As Double
        Dim StripVolume As Double ' volume for the strip beihg proxcessed
        Dim StripArea As Double
        Dim BackStripArea As Double ' Area of previous strip
        Dim FirstProc As Integer 'flag checking this is the first  one being processed in which case 
        'must only set back values and not do anymore
        Dim cutArea As Double 'area in cut
        Dim fillArea As Double 'area in fill
        Dim InChain As Double 'chainage for this cross section
        Dim BackCutArea As Double 'area in cut for strip back
        Dim BackFillArea As Double
        Dim BackChain As Double 'chainage for previous cross section
        Dim cutVol As Double 'volume in cut between this chainage and back 
        Dim fillVol As Double
        Dim TotalCut As Double
        Dim TotalFill As Double
        Dim backCentroids As List(Of clsVolCentroid)
        Dim thisCentroids As List(Of clsVolCentroid)
        Dim stripCentroid As List(Of clsVolCentroid)
        Dim backStripCentroid As List(Of clsVolCentroid)

        ''' <summary>
        ''' Requires stripCentroid to be non-Nothing, since Clear is called on it directly.
        ''' setbackstriptostrip creates it if needed. After this call the list always holds exactly
        ''' one centroid.
        ''' </summary>
        Sub addStripCentroid(ByVal xright As Double, ByVal xleft As Double, ByVal depth As Double)
            stripCentroid.Clear()
            Dim centroid As New clsVolCentroid
            ' The centroid sits midway between the two edges. For example, xleft 2, xright 6 and
            ' depth 0.5 give x = 4 and area = 2.
            centroid.x = (xleft + xright) * 0.5
            ' The area keeps its sign. If xright is less than xleft, or depth is negative, the
            ' area comes out negative rather than being forced positive.
            centroid.area = (xright - xleft) * depth
            stripCentroid.Add(centroid)
        End Sub

        ''' <summary>
        ''' Moves the current strip centroid into the back slot. It creates either list first if it
        ''' is Nothing, so it is safe to call as the first step on a fresh structure. An empty strip
        ''' list leaves the back list empty. Only the first centroid is carried over.
        ''' </summary>
        Sub setbackstriptostrip()
            ' This is a Structure, so any list created here is stored only in the variable the
            ' method was called on. Calling it through a temporary copy, such as an item read from
            ' a List(Of VolumesTemp_Road), creates lists that are then lost.
            If backStripCentroid Is Nothing Then
                backStripCentroid = New List(Of clsVolCentroid)
            End If
            backStripCentroid.Clear()
            If stripCentroid Is Nothing Then
                stripCentroid = New List(Of clsVolCentroid)
            End If
            If stripCentroid.Count > 0 Then
                ' A new object is built here instead of adding stripCentroid(0) itself. This way
                ' the back entry does not change when the strip entry is later altered or
                ' replaced.
                Dim newcentroid As New clsVolCentroid
                newcentroid.x = stripCentroid(0).x
                newcentroid.area = stripCentroid(0).area
                backStripCentroid.Add(newcentroid)
            End If
        End Sub
    End Structure

    ''' <summary>
    ''' Each instance builds its own centroids list at construction, so addCentroid can be called
    ''' straight away without a Nothing check.
    ''' </summary>
    Public Class clsVolumesTemp_Road
        Public cutArea As Double = 0
        Public fillArea As Double = 0
        Public InChain As Double 'chainage for this cross section
        Public centroids As New List(Of clsVolCentroid)

        ''' <summary>
        ''' Note the argument order: the right offset comes before the left. The list is cleared
        ''' first, so at most one centroid remains. For example, right 5, left -3 and depth 0.2 give
        ''' area 1.6, x = 1 and y = 0.
        ''' </summary>
        Sub addCentroid(rightOffset As Double, leftOffset As Double, depth As Double)
            centroids.Clear()
            Dim centroid As New clsVolCentroid
            ' A negative result is kept when rightOffset is less than leftOffset, as in
            ' addStripCentroid.
            centroid.area = depth * (rightOffset - leftOffset)
            centroid.x = (rightOffset + leftOffset) * 0.5
            centroid.y = 0.0
            centroids.Add(centroid)
        End Sub

    End Class

    ''' <summary>
    ''' backData and thisData are created once for each instance, so two totals objects never share
    ''' section data. firstTime starts False because it has no initializer.
    ''' </summary>
    Public Class clsVolumesTemp_Road_Totals


        Public backData As New clsVolumesTemp_Road
        Public thisData As New clsVolumesTemp_Road
        ''' <summary>
        ''' All four totals start at 0 for each new instance.
        ''' </summary>
        Public cutVol As Double = 0
        Public fillVol As Double = 0
        Public TotalCut As Double = 0
        Public TotalFill As Double = 0
        Public firstTime As Boolean



    End Class

#End Region
#Region "Module Longsection"

    ''' <summary>
    ''' The arrays marked VBFixedArray are Nothing until Initialize runs. The attribute fixes their
    ''' length only for Visual Basic file I/O such as FileGet and FilePut. It does not allocate
    ''' them, and it does not stop ReDim from changing their size.
    ''' </summary>
    Structure LongScales_Road
        Dim xOffset As Double 'from user input for left hand X for drawing area
        Dim yOffset As Double 'from user input for bottomleft hand y
        Dim XShiftCm As Double 'shift in cm to get to the correct position for the left border x
        Dim YShiftCm As Double ' same for y

        Dim TitleBlock As String
        Dim tlowLeftX As Double
        Dim tlowLefty As Double
        Dim tuprx As Double
        Dim tupry As Double
        Dim tTitleX As Double
        Dim tTitleY As Double
        Dim DatumDistance As Double
        Dim LowLevel As Double
        Dim datUmLevel As Double
        Dim HighestOrdinate As Double
        Dim NewPage As Boolean
        Dim ChTextBeforeChainage As String
        Dim ChTextAfterChainage As String
        Dim ChPosition As String
        Dim chKmorMetres As String
        Dim chDecimalPlaces As Integer
        Dim chTrailingZeroes As String
        Dim chTrailingDecimal As String
        Dim ChXOffset As Double
        Dim ChYOffset As Double
        Dim ChCHaracterHeight As Single
        Dim chCharacterWidth As Single
        Dim chFOnt As String
        Dim chColour As Integer

        Dim datumTextBeforeDatum As String
        Dim datumTextAfterDatum As String
        Dim datumPosition As String
        Dim datumDatumSelection As String
        Dim datumDecimalPlaces As Integer
        Dim datumTrailingZeroes As String
        Dim datumTrailingDecimal As String
        Dim DatumRounding As Double
        Dim datumMinimumDistance As Double
        Dim datumCharacterHeight As Single
        Dim datumCharacterWidth As Single
        Dim datumFont As String
        Dim datumColour As Integer
        Dim datumSetDatum As Double
        Dim datumUse As String

        Dim xfMaximumSlope As Single
        Dim xfTrailingZeroes As String
        Dim xfTrailingDecimal As String
        Dim xfNumberofDecimals As Integer
        Dim xfCharacterHeight As Single
        Dim xfCharacterWidth As Single
        Dim xfFont As String
        Dim xfColour As Integer
        Dim xfShowCrossfalls As String
        Dim offTrailingZeroes As String
        Dim offTrailingDecimal As String

        Dim offNumberofDecimals As Integer
        Dim offCharacterHeight As Single
        Dim offCharacterWidth As Single
        Dim offFont As String
        Dim offColour As Integer
        Dim volCharacterHeight As Single
        Dim volCharacterWidth As Single
        Dim volDecimalPlaces As Integer
        Dim volFont As String
        Dim volColour As Integer
        Dim volShowVolumes As String
        ''' <summary>
        ''' The bound 10 is an upper bound. Indexes 0 to 10 make 11 elements, and the same holds for
        ''' codeOffsets.
        ''' </summary>
        <VBFixedArray(10)> Dim AddOffsets() As Single
        Dim AddOffsetsUse As String
        <VBFixedArray(10)> Dim codeOffsets() As String
        Dim CodeOffsetsUse As String

        Dim mfLineSpacing As Single
        Dim mfMinTextSpacing As Single
        Dim mfStartChainage As Double
        Dim mfEndChainage As Double
        Dim mfFormat As String
        Dim xsectType As Integer
        Dim mfTitleBlock As String
        Dim mfLabelsOption As String
        Dim mfFixedRowSpacing As Single
        Dim mfRowLayout As String 'grid, strip or overall
        Dim xScale As Double
        Dim yScale As Double
        Dim xpSheetSize As String
        Dim PageHeight As Double
        Dim PageWidth As Double
        Dim leftMargin As Double
        Dim rightMargin As Double
        Dim bottomMargin As Double
        Dim topMargin As Double
        Dim CopiedToFlex As Integer
        Dim ColumnSpacing As Double
        Dim rowSpacing As Double
        Dim xpLeftLineWidth As Single
        Dim xpRightLineWidth As Single
        Dim xpLeftTextWidth As Single
        Dim xpRightTextWidth As Single
        ''' <summary>
        ''' The upper bound of 20 gives 21 rows, indexed 0 to 20.
        ''' </summary>
        <VBFixedArray(20)> Dim rowInfo() As LongRows_Road
        Dim Netstatus As Integer
        ''' <summary>
        ''' ReDim without Preserve throws away any existing contents. Calling Initialize on a filled
        ''' structure therefore resets the offsets, the codes and every row to their defaults. Each
        ''' new LongRows_Road has Nothing strings and zero numbers.
        ''' </summary>
        Sub Initialize()
            ReDim AddOffsets(10)
            ReDim codeOffsets(10)
            ReDim rowInfo(20)
        End Sub

    End Structure


    ''' <summary>
    ''' Both arrays stay Nothing until Initialize. After it runs, each holds nine values, indexed 0
    ''' to 8.
    ''' </summary>
    Public Structure zbypassFromList
        Dim fromPit As Integer
        <VBFixedArray(8)> Dim PITamount() As Double
        <VBFixedArray(8)> Dim pipeAMOUNT() As Double

        Sub Initialize()
            ReDim PITamount(8)
            ReDim pipeAMOUNT(8)
        End Sub
    End Structure


    ''' <summary>
    ''' byPassData has nine entries, indexed 0 to 8, once Initialize has run. Before that, indexing
    ''' it throws.
    ''' </summary>
    Public Structure bypassList
        Dim toPit As Integer
        <VBFixedArray(8)> Dim byPassData() As byPassFromPitTYPE

        Sub Initialize()
            ReDim byPassData(8)
        End Sub

    End Structure


    ''' <summary>
    ''' The three arrays are parallel: db(i), st(i) and li(i) describe the same item. Initialize
    ''' gives each 21 slots, indexed 0 to 20.
    ''' </summary>
    Public Structure dStrTYPE
        <VBFixedArray(20)> Dim db() As Double 'values
        <VBFixedArray(20)> Dim st() As String 'labels
        <VBFixedArray(20)> Dim li() As Integer 'plot or not

        Sub Initialize()
            ReDim db(20)
            ReDim st(20)
            ReDim li(20)
        End Sub
    End Structure


    ''' <summary>
    ''' This has the same layout as LongScales_Road, plus two column fields. rowInfo here is
    ''' XsectRows with 9 entries, not LongRows_Road with 21.
    ''' </summary>
    Public Structure Plotscales
        Dim xOffset As Double 'from user input for left hand X for drawing area
        Dim yOffset As Double 'from user input for bottomleft hand y
        Dim XShiftCm As Double 'shift in cm to get to the correct position for the left border x
        Dim YShiftCm As Double ' same for y
        Dim TitleBlock As String
        Dim tlowLeftX As Double
        Dim tlowLefty As Double
        Dim tuprx As Double
        Dim tupry As Double
        Dim tTitleX As Double
        Dim tTitleY As Double
        Dim DatumDistance As Double
        Dim LowLevel As Double
        Dim datUmLevel As Double
        Dim HighestOrdinate As Double
        Dim NewPage As Boolean
        Dim ChTextBeforeChainage As String
        Dim ChTextAfterChainage As String
        Dim ChPosition As String
        Dim chKmorMetres As String
        Dim chDecimalPlaces As Integer
        Dim chTrailingZeroes As String
        Dim chTrailingDecimal As String
        Dim ChXOffset As Double
        Dim ChYOffset As Double
        Dim ChCHaracterHeight As Single
        Dim chCharacterWidth As Single
        Dim chFOnt As String
        Dim chColour As Integer

        Dim datumTextBeforeDatum As String
        Dim datumTextAfterDatum As String
        Dim datumPosition As String
        Dim datumDatumSelection As String
        Dim datumDecimalPlaces As Integer
        Dim datumTrailingZeroes As String
        Dim datumTrailingDecimal As String
        Dim DatumRounding As Double
        Dim datumMinimumDistance As Double
        Dim datumCharacterHeight As Single
        Dim datumCharacterWidth As Single
        Dim datumFont As String
        Dim datumColour As Integer
        Dim datumSetDatum As Double
        Dim datumUse As String

        Dim xfMaximumSlope As Single
        Dim xfTrailingZeroes As String
        Dim xfTrailingDecimal As String
        Dim xfNumberofDecimals As Integer
        Dim xfCharacterHeight As Single
        Dim xfCharacterWidth As Single
        Dim xfFont As String
        Dim xfColour As Integer
        Dim xfShowCrossfalls As String
        Dim offTrailingZeroes As String
        Dim offTrailingDecimal As String

        Dim offNumberofDecimals As Integer
        Dim offCharacterHeight As Single
        Dim offCharacterWidth As Single
        Dim offFont As String
        Dim offColour As Integer
        Dim volCharacterHeight As Single
        Dim volCharacterWidth As Single
        Dim volDecimalPlaces As Integer
        Dim volFont As String
        Dim volColour As Integer
        Dim volShowVolumes As String
        <VBFixedArray(10)> Dim AddOffsets() As Single
        Dim AddOffsetsUse As String
        <VBFixedArray(10)> Dim codeOffsets() As String
        Dim CodeOffsetsUse As String

        Dim mfLineSpacing As Single
        Dim mfMinTextSpacing As Single
        Dim mfStartChainage As Double
        Dim mfEndChainage As Double
        Dim mfFormat As String
        Dim xsectType As Integer
        Dim mfTitleBlock As String
        Dim mfLabelsOption As String
        Dim mfFixedRowSpacing As Single
        Dim mfRowLayout As String 'grid, strip or overall
        Dim xScale As Double
        Dim yScale As Double
        Dim xpSheetSize As String
        Dim PageHeight As Double
        Dim PageWidth As Double
        Dim leftMargin As Double
        Dim rightMargin As Double
        Dim bottomMargin As Double
        Dim topMargin As Double
        Dim CopiedToFlex As Integer
        Dim ColumnSpacing As Double
        Dim rowSpacing As Double
        Dim xpLeftLineWidth As Single
        Dim xpRightLineWidth As Single
        Dim xpLeftTextWidth As Single
        Dim xpRightTextWidth As Single
        Dim maxiMumColumnOverlap As Double
        Dim columnSpacingMethod As String
        <VBFixedArray(8)> Dim rowInfo() As XsectRows
        Dim Netstatus As Integer
        ''' <summary>
        ''' ReDim without Preserve clears whatever the arrays held. rowInfo gets indexes 0 to 8.
        ''' </summary>
        Sub Initialize()
            ReDim AddOffsets(10)
            ReDim codeOffsets(10)
            ReDim rowInfo(8)
        End Sub

    End Structure

    Public Structure ARDRoadPipeTYPE
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim usinvert As Double
        Dim dsinvert As Double
        Dim USObvert As Double
        Dim DSObvert As Double
        Dim ClassT As stringTYPE
        Dim nominalD As Integer
        Dim status As Byte
        Dim thickness As Double
        Dim clearance As Double
        Dim description As stringTYPE

    End Structure

#End Region
#Region "Module Utilities"

    Structure AddedTextTYPERoad
        Dim text As stringTYPE
        Dim chainage As Double
        Dim angle As Double
        Dim xPos As Double
        Dim yPos As Double
        Dim ChainX As Double
        Dim ChainY As Double
        Dim SelX As Double
        Dim SelY As Double
        Dim startx As Double
        Dim startY As Double
        Dim ScSelX As Double
        Dim ScSelY As Double
        Dim ScStartX As Double
        Dim ScStartY As Double
        Dim lType As Integer
        Dim AddType As stringTYPE
        Dim deleted As Boolean

    End Structure

    Structure AlignArrayTYPE_Roads
        Dim name As String
        Dim station As Double
        Dim offset As Double
        Dim Closed As Boolean

    End Structure

    Structure AlignmentPtTYP
        Dim sequenceCode As String  'string S,IP,BC,EC,OS,CS,SC,CC,SS or EOF
        Dim plotCode As String     'used to plot the alignment
        Dim Coding As Integer       'number of numeric equivalent
        Dim CurveInSpiral As Double
        Dim CurveOutSpiral As Double
        Dim curveRadius As Double   'value of curve radius
        Dim inTangentLengthSpiral As Double 'LENGTH OF THE Inspiral or the intangent length of the inbound straight
        Dim outTangentLengthSpiral As Double 'LENGTH OF THE outspiral or the outtangent length of the inbound straight
        Dim IpX As Double           'location of the IP
        Dim IpY As Double           'location of the IP
        Dim startChainage As Double 'length from start of alignement or distance from st to ip
        Dim startcurveChainage As Double
        Dim StartOutSpiralChainage As Double
        Dim EndChainage As Double   'Arc distance around the curve
        Dim CurveCentrex As Double  'Centre of curve X
        Dim CurveCentreY As Double  'centre of curve Y
        Dim InBearingToCentre As Double 'in bearing to centrepoint
        Dim OutBearingToCentre As Double 'out bearing to centre point
        Dim InBearing As Double     'in bearing from the start of the alignment
        Dim OutBearing As Double    'out bearing eastof north from the Start 
        Dim IntersectAngle As Double 'angle change through the IP
        Dim MinorIntAngle As Double
        Dim iHand As Integer
        Dim InTanX As Double        'X and Y coordinatse of the start of the curve or the end of the straight
        Dim InTanY As Double        'location of the IP
        Dim StartCveX As Double     'X and Y coordinatse of the ends of the curve
        Dim StartCveY As Double     'location of the IP
        Dim EndCveX As Double     'X and Y coordinatse of the end of the curve
        Dim EndCveY As Double     'location of the IP
        Dim OutTanX As Double       ' X coordinatse of the end of the straight and start of the curve
        Dim OutTanY As Double       'location of the IP
        Dim lowX As Double          'maximum and min values of the road coordinates
        Dim lowY As Double
        Dim hiX As Double
        Dim hiY As Double
        Dim elementCounter As Integer 'counter to identify each seument of the alignment
        Dim ipCounter As Integer    'counter to identify IP
        Dim ipNUM As Integer        'actual number typed by the user
    End Structure

    Structure AlignmentSegmentType

        Dim xTP1 As Double
        Dim xTP2 As Double
        Dim xChain1 As Double
        Dim xChain2 As Double
        Dim yTP1 As Double
        Dim yTP2 As Double
        Dim xCen As Double
        Dim yCen As Double
        Dim radius As Double
        Dim length As Double
        Dim startOffset As Double
        Dim startChain As Double
        Dim startName As String
        Dim endOffset As Double
        Dim endChain As Double
        Dim EndName As Double
    End Structure

    Structure ArcTYPE
        Dim tp1 As Integer 'first point number
        Dim tp2 As Integer 'second point number
        Dim CentrePoint As Integer 'corresponding centre point
        Dim Rad As Double 'radius
        Dim status As Byte 'status
        Dim PtID As Integer 'Id number
        Dim ClockWise As Integer

    End Structure


    Public Structure ClashPointTYPE
        Dim chainage As Double
        Dim offset As Double
        Dim Low As Double
        Dim High As Double

    End Structure


    ''' <summary>
    ''' This has the same two fields as colorTableTYPE, where RGB is named RGB_Renamed. The two
    ''' types are distinct, so one cannot be assigned to the other.
    ''' </summary>
    Structure ColourChart
        Dim acadNum As Integer 'acad number for a real colour
        Dim RGB As Integer 'corresponding RGB colour MS colour

    End Structure

    'Displays the left and right chainages and offsets of cul de sac to be built

    Structure CulDeSacTYPERoad

        Dim mainRoadName As String
        Dim leftTPChain As Double
        Dim rightTPChain As Double
        Dim leftOffset As Double
        Dim rightOffset As Double
        Dim cdsPosition As String  'defines which side and direction of T piece the cds is Values can be (L, R, F ,B)
        Dim startTransferChainage As Double
        Dim endTransferChainage As Double
        Dim CentrePointChain As Double 'these two used only by the 180 turn around cds
        Dim CentrePTX As Double
        Dim CentrePTY As Double
        Dim CentrePtNum As Integer
        Dim StopChainage As Double
        Dim StopX As Double
        Dim StopY As Double
        Dim StopLevel As Double
        Dim bDoesIntersect As Boolean ' if the cds intersects the main road
        Dim IntersectChainage As Double
        Dim interSectLevel As Double
        Dim InterSectX As Double
        Dim InterSectY As Double
        Dim matchPoint As String 'whether the match point of the CDS is the boulb on the pavment line ect
        Dim totalLength As Double 'total length of the cds from centre point to stop point 
        Dim fillSlope As Double
        Dim cutSlope As Double
        Dim fixedWidth As Double
        Dim batterTYPE As String
        Dim vcSpacings As Double
        Dim vcTemplate As String
        Dim slopeToOffsetCentre As Double
        Dim chkOmitInfill As String

    End Structure 'Unused by software


    Structure DRListTYPEHEC
        Dim DSPIT As Integer
        Dim USPIT As Integer
        Dim PipeNo As Integer
        Dim flag As Boolean
        Dim angle As Double
    End Structure


    Structure DRNodeTYPEHEC
        Dim DSPIT As Integer
        Dim DSPipe As Integer
        Dim NumUp As Integer
        ''' <summary>
        ''' USPitList is not allocated by the declaration, and copies of the node share the same
        ''' array.
        ''' </summary>
        Dim USPitList() As DRListTYPEHEC
        Dim bCheck As Boolean
    End Structure


    Structure DepthGUESS
        Dim angle As Double 'record decision to use weir equations
        Dim flow As Double 'flow at which to use weir equations
    End Structure


    Structure DrainsCatchmentTYPE
        Dim name As String
        Dim drainsID As Integer
        Dim AreaHA As String
        Dim PavedPct As String
        Dim GrassedPct As String
        Dim SuppPct As String
        Dim pavedTime As String
        Dim SuppTime As String
        Dim grassTime As String
        Dim PavedLen As String
        Dim GrassedLen As String
        Dim SuppLen As String
        Dim PavedSlope As String
        Dim GrassedSlope As String
        Dim SuppSlope As String
        Dim PavedRough As String
        Dim GrassRough As String
        Dim SuppRough As String
        Dim LagTime As String
        Dim LagFactor As String
        Dim GutterLen As String
        Dim GutSlope As String
        Dim GutQFactor As String
        Dim Xcoord As String
        Dim Ycoord As String
        Dim MaxFlow As String
        Dim detailFlag As Integer

    End Structure


    Structure DrainsServicesTYPE
        Dim name As String
        Dim BottomEl As String
        Dim ServHt As String
        Dim Xcoord As String
        Dim Ycoord As String
    End Structure


    Structure DrainsSurveyTYPE
        Dim name As String
        Dim Elev As String
        Dim Xcoord As String
        Dim Ycoord As String
    End Structure


    Structure Envelope_Road
        Dim StartChn As Double
        Dim EndCHn As Double
        Dim OffsetTYPE As String
        Dim OffsetNCode As Integer
        Dim value As String
        Dim extension As Double
        Dim MinCrossFall As Double
        Dim MaxCrossFall As Double
        ''' <summary>
        ''' active is held as text, not as a Boolean. Checks of it compare strings.
        ''' </summary>
        Dim active As String
        Dim colour As Integer

    End Structure


    Structure GenioTableTYPE_Roads
        Dim MXString As String
        Dim ARDString As String
    End Structure


    Structure HECLinkTYPE
        Dim name As String
        Dim Branch As String
        Dim USPIT As Integer
        Dim DSPIT As Integer
        Dim status As Integer
        Dim NetWorkNo As Integer
    End Structure


    Structure HECOutPutTYPE
        Dim River As String
        Dim Reach As String
        Dim Station As Double
        Dim Flow As Double
        Dim Elevation As Double
        Dim leftOffset As Double
        Dim rightOffset As Double
        Dim leftX As Double
        Dim leftY As Double
        Dim rightX As Double
        Dim rightY As Double

    End Structure


    Structure HECPtsTYPE
        Dim x As Double
        Dim y As Double
        Dim pointNo As Integer
    End Structure


    Structure HECRecordTYPE
        Dim name As String
        Dim Station As String
        Dim Flow As Double
        Dim Elevation As Double
        Dim width As Double
    End Structure


    Structure HECxsect1
        Dim ptCount As Integer 'number of points in the profil for this rode at this chainage
        Dim chainage As Double 'chainage
        Dim OrigDist As Double 'original distance between points
        Dim RepeatCount As Integer
        Dim cenx As Double
        Dim ceny As Double
        Dim Cenz As Double
        Dim bearing As Double
        Dim radius As Double
        Dim LeftProperty As Double
        Dim RightProperty As Double
        Dim label As stringTYPE ' name of surfaces and wether CL or LW or RW and position of wlc 
        ''' <summary>
        ''' SizeConst only sets the element count used when this field is marshalled to unmanaged
        ''' code. In managed code the array is Nothing until it is allocated, and it can be any
        ''' length.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=21)> Dim xsect() As xsect0 'array of points for this section
        '21 because the terminator is 20 in some of the roads
        Dim NumModels As Integer 'number of surfaces for this profile 
        ''' <summary>
        ''' This array has no declared size and starts as Nothing. Copying the structure shares the
        ''' array, so changes made through a copy show in the original.
        ''' </summary>
        Dim XSectPt() As XSectPtTYPE 'array of left, right and centre points - Can have more points than surfaces
        'such as NS, SURFC Surface = ground surface
        'references to surface under which this cross section will be plotted
        Dim sType As stringTYPE
        Dim Netstatus As Integer
        Dim XsectMaxMin As maxMinTYPE
    End Structure


    Structure HecNetTYPE
        Dim NumPipes As Integer
        Dim NumPits As Integer
        ''' <summary>
        ''' The four arrays are Nothing until created, and they are not sized from NumPipes or
        ''' NumPits.
        ''' </summary>
        Dim Pipes() As HECLinkTYPE
        Dim Pits() As PitListTYPEHEC
        Dim Pts() As HECPtsTYPE
        Dim Nodes() As DRNodeTYPEHEC
        Dim Net As NetWorkTYPEHEC
    End Structure


    Structure KeepExistingTYPE_Roads
        Dim startCh As Double
        Dim endCh As Double
        Dim leftAlign As String
        Dim leftOffset As Double
        Dim leftCode As String
        Dim rightAlign As String
        Dim rightOffset As Double
        Dim rightCode As String
        Dim Lift As Double
        Dim active As String
        Dim tag As Integer
    End Structure


    Structure LayerListType
        'Contains the name of the layer with values for the colour and One?
        Dim layer As String
        Dim red As Integer
        Dim blue As Integer
        Dim green As Integer
        Dim transparent As Integer
        Dim lineType As String
    End Structure


    Structure LevelsTYPERoad
        Dim level As Double
        Dim offset As Double
        Dim code As stringTYPE
        Dim chainage As Double
        Dim alignment As stringTYPE
        Dim x As Double
        Dim y As Double

    End Structure


    Structure LongRows_Road

        Dim rowFirstSurface As String
        Dim rowSecondSurface As String
        Dim rowPlotLines As String
        Dim rowLineColour As Integer

        Dim rowPlotFigures As String
        Dim rowShowAllLevels As String
        Dim rowNoOfDecimals As Integer
        Dim rowFigureColour As Integer
        Dim rowFigureFont As String
        Dim rowFigureHeight As Single
        Dim rowFigureWidth As Double
        Dim rowPlotFlag As String
        Dim active As String
        Dim lineType As String
        Dim datumSeparation As Double
    End Structure

    Structure ManualServiceTYPE
        Dim pitNum As Integer
        Dim ServiceType As stringTYPE
        Dim distance As Double
        Dim Invert As Double
        Dim Obvert As Double
        Dim diameter As Integer
        Dim clearance As Double
        Dim Active As stringTYPE
    End Structure


    ''' <summary>
    ''' Both bounds start at 0 on a new value, so an unset pair reads as a zero range.
    ''' </summary>
    Structure MaxMin_Roads
        Dim minVal As Double
        Dim maxval As Double
    End Structure


    Structure MyPoint
        Dim x As Double
        Dim y As Double
    End Structure


    Structure NetWorkTYPEHEC
        Dim NumPipes As Integer
        ''' <summary>
        ''' The attribute does not allocate UPList. It stays Nothing until code creates it, and only
        ''' interop marshalling is bound to the stated count.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16394)> Dim UPList() As DRListTYPEHEC
    End Structure

    Structure NewXsecPlotTYPE_Road
        'Structure of data to hold details of what is to be plotted 
        'stored in the Progid.txt file
        Dim TypicalSection As String 'Typical section detail
        Dim plotPipes As String 'plot the Information about the pipes
        Dim PlotPropertyBdy As String 'plots the singel boundary of a property
        Dim PlotDiam As String ' pot pipe dimeter "Yes" or "No"
        Dim PlotInvert As String 'plot pipe invert level  "Yes" or "No"
        Dim PlotDescription As String 'plot the typical section type "Yes" or "No"
        Dim BDYText As String 'shows if boundar plotted separately or together with the text
        Dim bdyLayer As String 'Name of layer in which to plot the bdy string
        Dim bdyLeft As Double 'offset left
        Dim bdyRight As Double 'offset right


        Dim PlaceTypicalSection As String 'Whether to plot the Text infront back or at end of group of typical sections
        Dim MaskLeft As String 'masking to the left
        Dim MaskRight As String 'Masking to the right
        Dim Dummy8 As String 'Dummy string to expand the size of this structure for later input
        Dim Dummy9 As String 'Dummy string to expand the size of this structure
        Dim dDouble1 As Double 'Dummy string to expand the size of this structure
        Dim dDouble2 As Double 'Dummy string to expand the size of this structure
        Dim dDouble3 As Double 'Dummy string to expand the size of this structure
        Dim dDouble4 As Double 'Dummy string to expand the size of this structure
        Dim dDouble5 As Double 'Dummy string to expand the size of this structure
        Dim dDouble6 As Double 'Dummy string to expand the size of this structure
        Dim dDouble7 As Double 'Dummy string to expand the size of this structure
        Dim dDouble8 As Double 'Dummy string to expand the size of this structure
        Dim dDouble9 As Double 'Dummy string to expand the size of this str
        Dim dDouble10 As Double
        Dim dDouble11 As Double
    End Structure


    Structure NodeTYPEDrains
        Dim ID As Integer
        Dim DRAINSid As String
        Dim name As String
        Dim Type As String
        Dim Family As String
        Dim Size As String
        Dim PondingVol As String
        Dim Ku As String
        Dim SurfaceEl As String
        Dim PondDepth As String
        Dim BaseFlow As String
        Dim BlockFactr As String
        Dim BoltDnLid As String
        Dim MaxHGL As String
        Dim MaxDsHGL As String
        Dim Xcoord As String
        Dim Ycoord As String
    End Structure

    Structure ObsTypeRD
        ''' <summary>
        ''' tempPt has no size and starts as Nothing. Copies of the structure share the array.
        ''' </summary>
        Dim tempPt() As xyzType
        Dim description As stringTYPE 'what is being illuminaqted
        Dim Diameter As Double ' diamater of this item
        Dim identifier As stringTYPE 'message of this item
        Dim ClearAbove As Double 'clearance above pipe
        Dim ClearBelow As Double 'clearance below pipe
        Dim ClearSIde As Double 'clear side of pipe
    End Structure


    Structure OffsetTYPE
        Dim x As Double
        Dim y As Double
    End Structure


    Structure OverBankTYPE
        Dim chainage As Double 'Chainage at which these values applies
        Dim LeftBank As String 'Left boudnary to overbank wherefrom
        'which raod 'if not defined then uses current road
        Dim RightBank As String 'right boundary
        'which raod 'if not defined then uses current road
        Dim ManningLeft As Double 'manning value to use for left overbank
        Dim ManningRight As Double 'manning value to use for right overbank
        Dim ManningCentre As Double 'manning value to use for centre section
        'hopefully if defined will generate 3 sections
    End Structure


    Structure OverFlowRoutesTYPEDrains
        Dim name As String
        Dim DRAINSid As String
        Dim TravelTime As String
        Dim SpillLevel As String
        Dim CrestLen As String
        Dim WeirCoeff As String
        Dim CrossSect As String
        Dim SafeDmajor As String
        Dim SafeDminor As String
        Dim SafeDxV As String
        Dim SlopePercen As String
        Dim percenOfDS_Area As String
        Dim MaxFlow As String
        Dim MaxV As String
        Dim MaxDxV As String
        Dim US_Xcoord As String
        Dim US_Ycoord As String
        Dim DS_Xcoord As String
        Dim DS_Ycoord As String
        Dim usInvert As String
        Dim dsInvert As String
        Dim length As String

    End Structure


    Structure PBParamTYPE
        Dim OKFromForm As Boolean
    End Structure


    Structure PitListTYPEHEC
        Dim pointNumber As Integer
    End Structure


    Structure BelneNia
        Dim X As Double
        Dim Y As Double
    End Structure


    Structure PointTYPE
        Dim x As Double
        Dim y As Double
        Dim name As String 'name for this point
        Dim inuse As Integer 'flag set if used
        Dim regionFlag As String 'holds a listing of the regions that this point is a part of
    End Structure


    Structure ResheetTempTYPERoad
        Dim chainage As Double
        Dim leftOffset As Double
        Dim rightOffset As Double
        Dim LeftCross As Double
        Dim RightCross As Double
        Dim NewRl As Double
        Dim ExistRL As Double
        Dim leftXFALL As Double
        Dim rightXFall As Double
    End Structure


    Structure RoadLineTYPE
        Dim code As String
        Dim colour As Integer
        Dim name As String
        Dim File As String
    End Structure


    Structure SetOutPt
        Dim pointNo As Integer
        Dim noGood As Integer
        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim chain As Double
        Dim bearing As Double
        Dim LeftRightFlag As Integer 'flag to signify the side the points is from the CL of the calculation
        'value can be
        '        = 1 to 4 starting from CL
        '            or the label for a string
        '            or nor given which then we just find the nearest point in the 
        ' case the nearest point being plotted to that side CL or to the nearest string

        Dim code As String
        Dim NearestPt As Integer 'pointer to the nearest point in the Triangle structure.
        Dim distance As Double
        Dim SetOutBearing As Double
        Dim crossFall As Double
    End Structure
    ' contains details to plot x sections


    Structure SpecifiedFlowTYPE
        Dim usPit As Integer
        Dim destination As String
        Dim Flow1 As Double
        Dim Flow2 As Double
        Dim Flow5 As Double
        Dim Flow10 As Double
        Dim Flow20 As Double
        Dim Flow50 As Double
        Dim Flow100 As Double
        Dim Active As String ' yes or no

    End Structure


    Structure StepOffsetListTYPE_Road
        Dim offsetStart As Double
        Dim offsetEnd As Double
    End Structure


    Structure TEnvelopeTYPE
        Dim shiftCH As Double
        Dim Startlev As Double
        Dim offset1 As Double
        Dim offset2 As Double
        Dim dHigh As Double
        Dim dLow As Double
    End Structure


    Structure TitleTYPE
        Dim File As String 'file in which this title block is to be grabed from
        Dim x1 As Double 'bottom left x
        Dim y1 As Double 'bottom left y
        Dim x2 As Double 'bottom right x
        Dim y2 As Double 'bottom right y
        Dim xtop As Double
        Dim ytop As Double

    End Structure


    Structure TypePipeLineTYPE
        Dim dsx As Double
        Dim dsy As Double
        Dim usx As Double
        Dim usy As Double
    End Structure


    Structure UserPreferencesTYPE
        Dim name As String
        Dim font As String
        Dim colour As Integer
        Dim textSize As Double
        Dim lineType As String
        Dim LineWt As Double
        Dim ID As Integer
        Dim plotflag As Integer
        Dim lineColour As Integer
        Dim textLayer As String
        Dim lineLayer As String
    End Structure


    Structure VCCopyType_Roads
        Dim VCIPChain As Double
        Dim VCIPLevel As Double
        Dim VCIPLEngth As Double
        Dim VCIPOffset As Double
        Dim CentreChainage As Double
        Dim centreBear As Double
        Dim centreX As Double
        Dim centreY As Double
        Dim newChainage As Double
        Dim newLevel As Double
        Dim newLength As Double
        Dim newOffset As Double
    End Structure


    Structure WGuess
        Dim flow As Single 'upper limit of flow to test this level
        Dim level As Single 'Level to set for this start height over a datum
    End Structure


    Structure WaterLineTYPE
        ''' <summary>
        ''' WaterLine is Nothing until allocated. Copies of WaterLineTYPE share one point array.
        ''' </summary>
        Dim WaterLine() As xyzType 'array of the profil of the water line

    End Structure

    Structure XYandChainTypeDrain
        Dim x As Double
        Dim y As Double
        Dim offset As Double
        Dim chainage As Double 'distance downstream of the start
    End Structure


    Structure XsectDrain_Roads
        Dim offset As Double
        Dim level As Double
        Dim label As String
        Dim Plot As Integer
        Dim colour As Integer

    End Structure


    Structure XsectLinesTYPE
        ' this describes the lines to be printed for a surface
        ' colour, linepttern, line or dashes, textforlabel
        Dim rowFirstSurface As String
        Dim PlotPreference As String
        Dim PlotNumber As Integer


    End Structure


    Structure XsectList
        Dim ByChainage As Boolean
        Dim ShowCrossFalls As Boolean
        Dim ShowLabels As Boolean
        Dim ShowNS As Boolean
        Dim ShowDes As Boolean
        Dim ShowSubGrade As Boolean
        Dim showCoords As Boolean
        Dim Columns As Integer
        Dim startChain As Double
        Dim endChain As Double
    End Structure


    Structure XsectPlotTYPE
        Dim roadNo As Integer
        Dim chain As Double 'chainage along centreline for this profile
        Dim NumSurfaces As Integer 'number of surfaces for this profile
        Dim OldSectionNo As Integer 'section no and index in Xarray from vroad(roadnum).xsect(chain)
        Dim plotType As Integer 'plot type 1 = straight, 2 = CL, 0 illegal
        Dim xmin As Double
        Dim ymin As Double
        Dim xmax As Double
        Dim ymax As Double
        Dim leftW As Double
        Dim rightW As Double
        Dim PlotSel As PlotSelTYPE
        ''' <summary>
        ''' The MarshalAs size does not create the array. surface is Nothing until allocated, and
        ''' copies of the structure share the same array.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=5)> Dim surface() As xsect1_Roads
        '5 because there can be up to 5 surfaces
    End Structure

    Structure XsectRows

        Dim rowFirstSurface As String
        Dim rowSecondSurface As String
        Dim rowPlotLines As String
        Dim rowLineColour As Integer
        Dim rowPlotFigures As String
        Dim rowShowAllLevels As String
        Dim rowNoOfDecimals As Integer
        Dim rowFigureColour As Integer
        Dim rowFigureFont As String
        Dim rowFigureHeight As Double
        Dim rowFigureWidth As Double
        Dim rowPlotFlag As String
        Dim active As String
    End Structure


    Structure XsectTextRowTYPE
        Dim rowFirstSurface As String
        Dim rowSecondSurface As String
        Dim rowNoOfDecimals As Integer
        Dim rowRounding As Double
        Dim PlotPreference As String
        Dim PlotNumber As Integer
        Dim PlotLabel As String

    End Structure


    Structure autoCDSSectorsTYPE_Road
        Dim x As Double 'coord of location
        Dim y As Double
        Dim z As Double 'reference level for this sector
        Dim xMid As Double
        Dim yMid As Double
        Dim zmid As Double
        Dim offsetFromStart As Double
        Dim startChain As Double 'start chainage
        Dim endChain As Double 'end chainage
    End Structure


    Structure autoWideningTYPE_Road
        Dim widenType As String ' eg "Access", "Pavement", "Kerb" ect
        Dim useVerticalGeometry As Boolean ' used or not
        Dim kerbName As String
        Dim lastKerbNumber As Integer
        Dim roadName As String
        Dim lastRoadNumber As Integer
        Dim lastALignmentNumber As Integer
        Dim stringLabel As String
        Dim laststringPosition As Integer
        Dim lastPosition As Integer
        Dim startChainage As Double
        Dim endChainage As Double
        Dim startchainageOnOtherRoad As Double
        Dim x1 As Double
        Dim y1 As Double
        Dim z1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim z2 As Double
        Dim source As String 'if from alignments or strings
        Dim length As Double
        Dim checkDist As Double
        Dim checkDistIn As Double
        Dim kerbDirection As String 'to or from CL in alignment

    End Structure


    ''' <summary>
    ''' The nine-entry arrays in bypassList hold values of this structure, each starting with all
    ''' four amounts at 0.
    ''' </summary>
    Structure byPassFromPitTYPE
        Dim percent As Double
        Dim fixedAmount As Double
        Dim PITAmount As Double
        Dim pipeAMOUNT As Double
    End Structure


    Structure checkRoadsTYPE_Road
        Dim name As String
        Dim details As String
    End Structure


    Structure clashType

        Dim NumPoints As Integer
        ''' <summary>
        ''' NumPoints is kept separately from point. Nothing in the structure ties the count to the
        ''' array's length, so code that resizes one must update the other.
        ''' </summary>
        Dim point() As ClashPointTYPE
        Dim Invert As Double 'depth of invert below ground at worst point
        Dim Obvert As Double 'height of top of pipe or obstruction
        Dim ClearanceAbove As Double 'amount that pipe is to be placed above ground
        Dim ClearanceSide As Double 'amount that pipe is to be kept clear dimension of side check
        Dim ClearanceBelow As Double ' depth below bottom that pipe is to be placed
        Dim description As stringTYPE 'holds  description of the clash type
        Dim Valid As Integer 'True if this clash is valid
        Dim diameter As Double 'diamaeter  Is not part of the call to check service clashes 
        Dim width As Double ' width of obstruction
        Dim Chain1 As Double
        Dim Chain2 As Double
        Dim serviceLev1 As Double
        Dim serviceLev2 As Double
    End Structure


    Structure codeDataTYPE
        Dim startChain As Double 'chainage of start of this code length
        Dim endChain As Double 'chainage of end of code length
        Dim len2d As Double 'length of code within this length
        Dim len3d As Double 'length of string for this code within the chainage

        Dim offset1 As Double 'left end offset of this code
        Dim offset2 As Double 'right end offset of this code
        Dim z1 As Double ' reduced level at this chainage
        Dim z2 As Double 'reduced level at end chainage
    End Structure


    Structure colorTableTYPE
        Dim acadNum As Integer 'acad number for a real colour
        Dim RGB_Renamed As Integer 'corresponding RGB colour MS colour

    End Structure


    ''' <summary>
    ''' The nested knuckleByCentre and knuckleByOffset structures are copied by value along with
    ''' this record. isReadOnly starts False.
    ''' </summary>
    Structure constructKnuckleTYPE_Road
        Dim KnuckleName As String
        Dim adjacentAlignment As String
        Dim firstRadius As Double
        Dim secondRadius As Double
        Dim thirdRadius As Double
        Dim knuckleTYPE As String 'nature of the  knuckle region
        Dim startChainage As Double
        Dim endChainage As Double 'nature of the  knuckle region
        Dim whichSide As String
        Dim matchPoint As String
        Dim vcTemplate As String
        Dim vcSpacings As Double
        Dim vcStartExtend As Double
        Dim vcEndExtend As Double
        Dim insertMidPoint As Boolean
        Dim reverseSlope As Boolean
        Dim createKnuckleVCDesign As Boolean
        Dim widening_Renamed As String
        '* geometry needed for a shape of knuckle
        Dim startx As Double
        Dim startY As Double
        Dim endX As Double
        Dim endY As Double

        Dim length As Double
        Dim knuckleByCentre As knuckleByCentreTYPE_Road 'used define the geometry of the aXS without centrepoint
        Dim knuckleByOffset As knuckleByOffsetTYPE_Road 'used define the geometry of the aXS wiyh centrepoint
        Dim isReadOnly As Boolean
    End Structure 'Store results from Define Knckle Region



    ''' <summary>
    ''' kerbs and roads are arrays that start as Nothing. A copy of the roundabout record shares
    ''' them with the original.
    ''' </summary>
    Structure constructRoundTYPE_Road
        Dim centreAlignmentName As String
        Dim outerAlignmentName As String
        Dim adjacentAlignment As String
        Dim templateName As String 'template to use for this roundabout
        Dim spacing As Double 'spacing to use
        Dim buildWithModel As Boolean 'if true then will be tied into the model
        'used for inside and outside kerb
        Dim kerbs() As kerbForRoundTYPE_Road
        'used for the outside ring
        Dim roads() As roadForRoundTYPE_Road

    End Structure


    Structure coverLineTYPE_Road
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double


    End Structure


    Structure curvatureCorrectTYPE_Road
        Dim value As Double
        Dim centroidOffset As Double
        Dim radius As Double
        Dim centroidPath As Double
        Dim stripDepth As Double
    End Structure


    Structure datumEntriesTYPE_Road
        Dim Label1 As String
        Dim Label2 As String
        Dim off1 As Double
        Dim off2 As Double
        Dim lev1 As Double
        Dim lev2 As Double
        Dim deleted As Boolean
        Dim isDesign As Boolean ' if this offset is applicable to 

    End Structure


    Structure datumTYPE
        Dim pageNum As Integer
        Dim startChain As Double
        Dim endChain As Double
        Dim setDatum As Double
    End Structure


    Structure depthList
        Dim depth As Double
        Dim template As String

    End Structure

    'Define fields that fall along the depth of a section line at a particular distance along the centreline
    Structure depthListTYPE_Road
        Dim offset As Double
        Dim existLevel As Double
        Dim difference As Double 'difference in depths = subgradelevel - dtm
        Dim TOPsubgradeLevel As Double 'TOP Subgrade level
        Dim BOTsubgradeLevel As Double 'BOTtopmSubgrade level if there is
        Dim thickness As Double 'toptoptom
        Dim pointNo As Integer 'used to idenitify top and bottom Subgrade points
        Dim finalLevel As Double
    End Structure


    Structure designCOnstraintTYPE_Roads
        Dim mainRoadName As String
        Dim stringALignment As String
        Dim Type As String
        Dim name As String
        Dim startCh As Double
        Dim endCh As Double
        Dim roadName As String
        Dim alignment As String
        Dim label As String
        Dim offset As Double
        Dim lowerXFALL As Double
        Dim upperXFALL As Double
        Dim colour As Integer
        Dim active As String 'if yes then plot the design constraint
    End Structure


    Structure designDetailsTYPERoad
        Dim startCurveCh As Double
        Dim endCurveCh As Double
        Dim speed As Double
        Dim maxCamber As Double
        Dim numLanes As Double
        Dim startFactor As String
        Dim endFactor As String
        Dim designDetails As String 'formatted written data for the table of detials giving standard names for parameters
        Dim reqTransitionLength As Double 'transition length required
        Dim actualStartLength As Double 'ACTUAL START TRANSITION LENGTH
        Dim actualEndLength As Double 'Actual end transiton length
    End Structure

    Structure designProfileTYPE_Roads
        Dim name As String
        Dim LabelForCL As String 'label to be used for surface when not designing the CL 
        Dim roadNum As Integer
        Dim startChain As Double
        Dim endChain As Double
    End Structure


    Structure drVolsFiguresTYPE
        Dim excavation As Double
        Dim granularFill As Double
        Dim extraGranularFill As Double
        Dim backFill As Double
        Dim trenchLength As Double

    End Structure


    Structure drVolsSpecifLengthTYPE
        Dim distance1 As Double
        Dim level1 As Double
        Dim distance2 As Double
        Dim level2 As Double
    End Structure


    Structure drVolsTYPE
        Dim pipeNo As Integer
        Dim refPit As Integer 'pit from whitch volumes ommence
        Dim distanceCounter As Integer
        ''' <summary>
        ''' distanceCounter is a separate field from the distances array. Nothing here keeps the two
        ''' in step.
        ''' </summary>
        Dim distances() As drVolsSpecifLengthTYPE
        Dim deleted As Integer

    End Structure


    Structure drainProfileTYPE
        Dim distance As Double
        Dim level As Double
    End Structure


    Structure drainsPipeTypeDrains

        Dim ID As Integer
        Dim name As String
        Dim DRAINSid As String
        Dim length As String
        Dim UpStreamIL As String
        Dim DownStrmIL As String
        Dim SlopePercen As String
        Dim Type As String
        Dim NomDia As String
        Dim roughness As String
        Dim status As String
        Dim numPipes As String
        Dim MaxFlow As String
        Dim MaxV As String
        Dim U_SXcoord As String
        Dim U_SYcoord As String
        Dim D_SXcoord As String
        Dim D_SYcoord As String
        Dim fromNode As String
        Dim toNode As String
    End Structure


    Structure drawParamTYPE_Road

        Dim textStyle As String
        Dim textSize As Double
        Dim textRotate As Double
        Dim textOrigin As Integer
        Dim textOffsetToBaseLine As Double
        Dim textOffsetFromTop As Double
        Dim textOffsetFromBottom As Double
        Dim plotValue As Integer
        Dim plotStyle As Integer
        Dim lineColour As Integer
        Dim lineType_Renamed As String
        Dim textLeft As Double
        Dim textRight As Double
        Dim lineLeft As Double
        Dim lineRight As Double
        Dim headingText As String
        Dim headingStyle As String
        Dim headingSize As Double
        Dim headingWidth As Double
        Dim headingPlotID As Integer
        Dim decimalsPlaces As Integer
        Dim sideLineColour As Integer ' thsi is the actual ACAd colour number
        Dim bottomLineColour As Integer
        Dim rowHeight As Double
        Dim plotWidth As Double
        Dim xScale As Double
        Dim yScale As Double
        Dim xorigin As Double
        Dim yorigin As Double
        Dim spacingBetweenRows As Double
        Dim ColumnSpacing As Double 'spacing between the left righ hand long sectionand the xsecition
        Dim plotType As String 'field height data  or ceiling height data
        Dim xFormat As String 'chainage format 
        Dim mfLabelsOption As String 'label on left as text "CHAINAGE" or in cell
        Dim row As Integer
        Dim column As Integer

        Dim maxLen As Double 'longest text length
        Dim chDecimalPlaces As Integer ' for chainage formatting

        Dim chKmorMetres As String
        Dim chTrailingZeroes As String
        Dim chTrailingDecimal As String
        Dim ChTextBeforeChainage As String
        Dim ChTextAfterChainage As String
        Dim ChXOffset As Double
        Dim ChYOffset As Double
        Dim chColour As Integer
        Dim ChPosition As String
        Dim xfFont As String
        Dim xfMaximumSlope As Double
        Dim xfNumberofDecimals As Integer
        Dim xfTrailingZeroes As String
        Dim xfTrailingDecimal As String
        Dim xfCharacterHeight As Single
        Dim xfColour As Integer
        Dim xfShowCrossfalls As String
        Dim datumFont As String
        Dim datumColour As Integer
        Dim datumDecimalPlaces As Integer
        Dim datumTrailingZeroes As String
        Dim datumTrailingDecimal As String
        Dim datumTextBeforeDatum As String
        Dim datumTextAfterDatum As String
        Dim datumCharacterHeight As Double
        Dim DatumRounding As Double
        Dim datumMinimumDistance As Double
        Dim datumPosition As String
        Dim datumDatumSelection As String
        Dim datumSetDatum As Double
        Dim datumUse As String 'Yes or No text
        Dim datumCharacterWidth As Single
        Dim titleBlockNo As Integer
        Dim mfLineSpacing As Single
        Dim mfMinTextSpacing As Single
        Dim mfStartChainage As Double
        Dim mfEndChainage As Double
        Dim mfFormat As String
        Dim xsectType As Integer
        Dim mfTitleBlock As String
        Dim mfFixedRowSpacing As Single
        Dim mfRowLayout As String
        Dim doNotPlotFiguresInRow As Boolean ' if frue dont plot the figures 
        Dim profilePlotRadius As String
        Dim profileChainageFormat As String
        ''' <summary>
        ''' extraCodes is Nothing on a new structure and is shared by copies.
        ''' </summary>
        Dim extraCodes() As String
        Dim specifiedParameters As String
    End Structure


    Structure extraDrVolsInfo
        ' this structure has been created to carry over the diameter and pipe class
        ' into the drains volumes array so that volumes from oen run do not exist in another line
        Dim pipeClass As String
        Dim Diam As String
        Dim side As Double
        Dim bottom As Double

    End Structure


    Structure extraSpacingsTYPE_Road
        Dim startChain As Double
        Dim endChain As Double
        Dim spacing As Double
        ''' <summary>
        ''' This is a String, not a Boolean, so any test of it depends on the exact text stored.
        ''' </summary>
        Dim showInVge As String
    End Structure


    Structure formTYPE_VCIP
        Dim vcx As Double
        Dim vcy As Double
        Dim vcLength As Double
        Dim g1 As Double
        Dim g2 As Double
        Dim sagK As Double
        Dim crestK As Double
        Dim maxLen As Double
        Dim mode As Integer ' 0 = no VC
        'mode 1 = vc at the start chainage/offset
        'mode 2 = vc at the end chainage/offset
        'Mode 3 = vc at IP
    End Structure

    Structure houseEndTYPE
        Dim x As Double
        Dim y As Double
        Dim invertLevel As Double
        Dim obvertLevel As Double
        Dim distanceFromDSPit As Double
        Dim lotNo As String
        Dim area As String
        Dim networkName As String
        Dim description As String
        Dim pipeNo As Integer
        Dim housePitNo As Integer
        Dim housePipeNo As Integer
        Dim Valid As Boolean
        Dim optReceivingLevel As Integer ' determines whether to use the given level or the invert or obvert
        ' = 1 then use the entered level
        'otherwise it is the value of the pipe invert of ibvert to use as reference
        Dim chkHouseInvert As String 'yes "YES" if use the Pipe Invert for the recieveing pipe for this pipe
        Dim chkHouseObvert As String ' yes "YES" if use the Pipe Invert for the recieveing pipe for this pipe
        Dim houseConnectionName As String 'name as to be inserted

    End Structure

    'Define the pipe at which it connects to the common line and the 
    'LevelS at the start and enD  OF THE HOUSE CONnaction
    Structure housePipeConnectionTYPE
        Dim dsx1 As Double
        Dim dsy1 As Double
        Dim usx2 As Double
        Dim usy2 As Double

        Dim DSz1 As Double
        Dim USz2 As Double
        Dim cover As Double
        Dim minGrade As Double
        Dim drop As Double
        Dim DSstartChainage As Double
        Dim USendChainage As Double
        Dim calculatedSlope As Double 'slope of pipe
        Dim dsPit As Integer
        Dim usPit As Integer
        Dim pipeNo As Integer
        Dim lock As Boolean
        Dim delx As Double
        Dim dely As Double
        Dim length As Double

    End Structure

    Structure offRampTYPE_Road
        Dim OffRampName As String
        Dim rampType As String 'Defines the ramp type eg "simple" or "complex"
        Dim simpleRamp As simpleRampTYPE_Road ' if to use the simple type Ramp
    End Structure


    Structure includeList_Roads
        Dim name As String
        Dim startCh As Double
        Dim endCh As Double
        Dim isStart As Boolean
        Dim isEnd As Boolean
    End Structure


    Structure insertType_Road

        Dim newCode As String
        Dim lrFlag As String
        Dim positionFlag As String
        Dim width As Double
        Dim slope As Double
        Dim oldCode As String
        Dim active As String
    End Structure


    Structure kerbForRoundTYPE_Road
        Dim kerbName As String
        Dim startChainage As Double
        Dim endChainage As Double
    End Structure


    Structure kerbOverLapTYPE_Road
        Dim overlapsStart As Boolean
        Dim oveerLapsEnd As Boolean

    End Structure

    'geometry needed for a shape of knuckle
    Structure knuckleByCentreTYPE_Road
        Dim radius1 As Double
        Dim radius2 As Double
        Dim radius3 As Double
        Dim centreX As Double
        Dim centreY As Double
        Dim tangent1 As Double 'tangent for the first curve
        Dim tangent2 As Double
        Dim side As String
        Dim startStation As Double
        Dim endStation As Double
    End Structure 'temp holder of a ddescription of a design knuckle asymetrical region


    Structure knuckleByOffsetTYPE_Road
        Dim radius1 As Double
        Dim radius2 As Double
        Dim radius3 As Double
        Dim offset As Double
        Dim OffsetStation As Double
        Dim tangent1 As Double
        Dim tangent2 As Double
        Dim MoveOffset As Boolean
        Dim side As String
        Dim startStation As Double
        Dim endStation As Double
    End Structure 'temp holder of a ddescription of a design knuckle symetrical region


    Structure legDefinitionTYPE
        Dim width As Double 'width of this leg 
        Dim height As Double ' height of this label
    End Structure


    Structure lineType
        Dim PtNum1 As Integer 'first point number
        Dim PtNum2 As Integer 'second pointnumber
        Dim status As Byte 'status
        Dim PtID As Integer 'Id Number
        Dim surface As Integer 'Surface ID
        Dim feature As Byte 'line type required
        Dim level As Byte ' line level for plotting
    End Structure

    Structure magicTYPERoad
        Dim okFromForm As Boolean
        Dim surfaceName As String
        Dim makeModel As Boolean
        Dim plotSections As Boolean
        Dim plotProfile As Boolean
        Dim pause As Boolean
        Dim useMagic As Boolean
        Dim repaint As Boolean
    End Structure 'structure to hold variables from mfrmMagic


    Structure modelInclusionsTYPE_Road
        Dim roadName As String
        Dim startChainage As Double
        Dim endChainage As Double
    End Structure


    Structure multiTYPE_Road

        Dim width As Double 'width of lane
        Dim depth As Double 'depth of lan emax
        Dim Logical As Integer ' binary number to represent the 4 logicals -1 not to be used
        Dim LogicalItem As String
        Dim LogicalSetting As Integer
        Dim CutTest As Integer
        Dim CutValue As Double
        Dim TestStatusCUT As Integer 'flag to signify wether to test
        Dim FillTest As Integer
        Dim FillValue As Double 'value to decide to fill to
        Dim TestStatusFILL As Integer
        Dim intercept As Integer ' 0 = no intercept 1 = add 2 IP
        'value of the top level of the subgrade
        'value of the top subframe level
        ' IF Interecpt = 1 then extend these two to the level extrn
        ' if intercept = 2 then go to the intercept point
    End Structure


    ''' <summary>
    ''' Has the same four Integer fields as the colour fields of LayerListType, but it is a separate
    ''' type.
    ''' </summary>
    Structure myColourRec 'colour record to hold red blue and green and transparency
        Dim red As Integer
        Dim blue As Integer
        Dim green As Integer
        Dim transparent As Integer
    End Structure


    Structure networkBackUP
        ''' <summary>
        ''' upList is Nothing until it is allocated. Copying networkBackUP shares the node array
        ''' instead of backing it up.
        ''' </summary>
        Dim upList() As v7Nodes 'array of nodes
        Dim lastPit As Integer
        Dim networkID As Integer
        Dim networkName As String
        Dim txtDDSWaterLevel As Double
        Dim optLevelOption As String
        Dim houseConnect As String

    End Structure


    Structure oldDrainType
        Dim RIndex As Integer
    End Structure


    Structure parallel_Road

        ''' <summary>
        ''' depths, materials and numLayers are separate fields. The structure does not keep the two
        ''' array lengths equal to numLayers.
        ''' </summary>
        Dim depths() As Double 'array of the depths of the parrallel layers
        Dim materials() As String ' array of the materials that the materials will be compleed of
        Dim numLayers As Integer ' number of layers
        Dim Label1 As String 'name of the parrel line for these layers inside this ofsset
        Dim Label2 As String ' Name of the lower parallel offseyt that this is to be bbounded by
        Dim fillTolerance As Double 'minimum to fill by
        Dim cutTolerance As Double 'minimum to cut by
        Dim slopeAdjustment As Double 'degree of slope adjustment allowed under and above the intended
        Dim slopeAdjustmentMethod As String
        Dim advancedOption As String ' "yes" or "no" use the advanced options

    End Structure


    Structure pipeInfoTYPE
        Dim dsPit As Integer 'down stream pit number
        Dim usPit As Integer 'upstream pit number
        Dim pipeNumber As Integer 'pipe number
        Dim pipeDiam As Double
        Dim DSInvert As Double
        Dim USInvert As Double
        Dim DSchainage As Double
        Dim uSchainage As Double
        Dim dsPipeLevelSetting As Integer 'defines the default to use for this pit
        ' = 0 invert
        ' = 1 obvert
        ' = 2 level
        Dim usPipeLevelSetting As Integer
        Dim pipeCover As Double
        Dim pipeClass As String
        Dim pipeID As String
        Dim diamSet As Integer
        Dim numberOfPipes As Integer
        Dim dsSet As Integer
        Dim usSet As Integer
        Dim dsPitFancyName As String
        Dim usPitFancyName As String
    End Structure


    Structure pipeLengthTYPE
        Dim pipeClass As String
        Dim nominalDiam As Integer
        Dim length As Double

    End Structure


    Structure pipeTYPERoad
        Dim x1 As Double 'x coordinate first end
        Dim y1 As Double 'y coordinate first end
        Dim x2 As Double 'x coordinate secondend
        Dim y2 As Double 'y coordinate of second end
        Dim usinvert As Double 'invert of pipe at this end below datum
        Dim dsinvert As Double 'invert of pipe at this end below datum
        Dim USObvert As Double
        Dim DSObvert As Double
        Dim ClassT As stringTYPE 'type of pipe
        Dim nominalD As Integer 'diameter of pipe
        Dim status As Byte 'status
        Dim thickness As Double  'thickness of pipe barrywall in meters
        Dim clearance As Double 'clearance from end of pipe to bottom of the pit measured in meters
        Dim description As stringTYPE 'identification for this pipe (used to identify the last pit)
    End Structure


    Structure pitSortingListTYPE
        Dim counterFromDS As Integer
        Dim counterFromUS As Integer
        Dim lineNumberSort As String
        Dim pitNumberSort As Double
        Dim pitAlpha As String
        Dim PitToWorkWith As Integer
        Dim usPitNo As Integer
        Dim dsPitNo As Integer
        Dim pipeNo As Integer
        Dim chainage As Double
        Dim pitFamily As String
        Dim pitType As String
        Dim pitDepth As Double
        Dim pitHeight As Double
        Dim x As Double
        Dim y As Double
        Dim roadName As String
        Dim roadChainage As Double
    End Structure


    Structure profileIP
        Dim chainage As Double
        Dim level As Double
    End Structure


    Structure profileIntersectsTYPE_Road
        Dim mainRoadName As String
        Dim sideRoadName As String
        Dim mainchainage As Double
        Dim sideChainage As Double
        Dim mainLevel As Double 'level of the main road at the intersection
        Dim intersectTypeMain As String
        Dim intersectTypeSide As String

    End Structure


    Structure profileListTYPE_Road

        Dim name As String 'name of Sfc
        Dim plotType As String ' form label text or levels
        Dim datumSeparation As Double 'amount to move the datum in plotting
        Dim originalNumber As Integer
        Dim designCL As Boolean
        Dim specifiedData As String 'if "Specified level" then there will be text here to give the level and datum

    End Structure


    Structure raggedarrayTYPE
        Dim testSize() As Double

    End Structure


    Structure rangeTYPE
        Dim startCh As Double
        Dim endCh As Double
        Dim shiftStart As Double
        Dim shiftEnd As Double
    End Structure


    Structure resheetTableTYPERoad
        Dim chainage As Double
        Dim leftCrossFall As Double
        Dim rightCrossFall As Double

    End Structure


    Structure roadForRoundTYPE_Road
        Dim roadName As String
        Dim startChainage As Double
        Dim endChainage As Double
        Dim setProfileFromIntersectModel As Boolean
    End Structure


    Structure roundaboutWideningTYPE_Road
        Dim roundaboutName As String
        Dim roundAboutNum As Integer
        Dim alignmentToIntersect As String
        Dim alignmentToIntersectNum As Integer
        Dim alignmentToIntersectRoadNum As Integer
        Dim widenType As String
    End Structure


    Structure sectionForPlotTYPE
        Dim chainage As Double
        Dim leftSet As Boolean
        Dim rightSet As Boolean
        Dim XsectPlot As Boolean
        Dim profilePlot As Boolean
        Dim useInModel As Boolean
        Dim useInVolumes As Boolean
        Dim justAdded As Boolean 'flags the section to say that this is just added and no surfaces have been assigned to it
        Dim THEtype As Integer 'flag to tag the type ARROW is an arrow marking the start or end of
        'and control info about this section
        Dim source As String ' Flags Name of alignment or string or same thing that defined this section
        Dim mark As Integer
    End Structure


    Structure settingsTYPE
        Dim identifier As String ' value against which the setting will be matched. No white spaces 
        Dim defaultOffset As Double ' default offset to use with the string of this label
        Dim defaultDepth As Double 'default depth to use with this option
        ''' <summary>
        ''' Held as a String, so its 0 or 1 is text and not a number.
        ''' </summary>
        Dim inuse As String ' 0/1 = not specified or specified
    End Structure


    Structure sideMainEBIntersectTYPE_Roads
        Dim mainRoadName As String
        Dim sideRoadName As String
        Dim sideChainage As Double
        Dim x As Double
        Dim y As Double
        Dim z As Double
    End Structure


    Structure simpleRampTYPE_Road
        Dim inner As String ' name of the inner road
        Dim InnerLabel As String ' label of the sfc for the inner of the two roads
        Dim maxSuper As Double ' maximum superelevation to transition to
        Dim superStartStation As Double 'station on inner road from which maxsuper will start
        Dim superEndStation As Double ' end of the full maximum super on the inner road
        Dim road1 As String ' first road of the intersecting roads
        Dim road1Label As String ' label of the surface for this road
        Dim road1NoTransfer As Double ' Distance from the start of the rolantransition on this road
        Dim road2 As String ' name of the second pof the intersecting roads
        Dim road2Label As String
        Dim road2NoTransfer As Double
        Dim template As String ' template to build the ramp and the notransfer sections with
        Dim spacing As Double 'spacing element
        Dim road1OffsetChainage As Double 'chainage at which to apply the fixed value from
        Dim road1Offset As Double ' amount to move from to connect
        Dim road2OffsetChainage As Double
        Dim road2Offset As Double
        Dim road1ReferenceLabel As String
        Dim road2ReferenceLabel As String
        Dim road1InnerChainage As Double 'chainage at which the notransfer meets the inner
        Dim road2InnerChainage As Double
        Dim road1CrossFallTable As String 'cross fall table for the road when there is no tranfer zone
        Dim road2CrossFallTable As String
        Dim road1P1 As Double 'Chainage over which the offset moves onto the innerobert
        Dim road1P2 As Double ' chainage at which no transfer starts
        Dim road1P3 As Double 'chainage at which the template is set from
        Dim road2P4 As Double
        Dim road2P5 As Double
        Dim road2P6 As Double
        Dim rampP1 As Double 'start of the vcip
        Dim rampP2 As Double 'end of the vcip
        Dim rampP3 As Double 'end chainage at which ramp template ends
        Dim rampP4 As Double
        Dim rampP5 As Double
        Dim rampP6 As Double
        Dim startSurfaceName As String 'name of surface at start of roadway
        Dim endSurfaceName As String ' name of the surface to specify thr vcip template at the end

    End Structure ' storage of details for Simple on ramp type CDs


    Structure splitDatumChLevel_Roads
        Dim chain As Double
        Dim level As Double
    End Structure


    Structure stringListTYPE
        Dim label As String
        Dim number As Integer

    End Structure


    ''' <summary>
    ''' Wraps a single String. On a new value S is Nothing, not an empty string.
    ''' </summary>
    Structure stringTYPE
        Dim S As String
    End Structure


    Structure subgradeAdvancedTYPE

        Dim outTopExt As Double 'distance to extend the top of the sfc
        Dim outEndSlope As Double ' slope to extend the sfc at
        'flag to determine if the top extension should be defined to the sfc above ie removing a thin layer
        'of the current subgrade layer
        Dim outExtend2Design As Integer ' if 1 then extend this level to the design gradeine
        Dim inTopExt As Double 'distance to go in from the base offset of the band
        Dim inEndSlope As Double 'slope to approach at the inner end
        Dim copy As Integer 'copy existing material when this sfc is turned into an offset
        Dim maxFill As Double 'maximum height of fill to specify going from dtm to design
        Dim minThickness As Double 'minimum thickness of subgrade layer(s) including each parallel layer if defined
        Dim description As String
        Dim newMaterial As String
        Dim ignoreInsideExt As String 'Yes/no to ignore inside ext factors - use ext factors from inside offset band
        Dim ignoreOutsideExt As String ' yes/no No if to be independant of the extension factor onthe outside of the band
        Dim thickFromExist As String ' yes/no ignore minimum thickness yuse existing bandthickness plus used exisat factsors

    End Structure


    Structure subgradeDatumVaryDepthMetresTYPE_Roads
        Dim startDepth As Double
        Dim endDepth As Double

    End Structure


    Structure subgradeDatumVaryDepthTYPE_Roads
        Dim thisLayerNumberMatches As Integer
        Dim previousLayerNumber As Integer
    End Structure


    Structure subgradeDatumVaryTYPE_Roads
        Dim startSlope As Double
        Dim endSlope As Double
        Dim mode As String 'hold the mode of increase of slope and "Linerar" or "Curved"
    End Structure


    Structure subgradeRegionSortTYPE_Roads
        Dim subgradeListPosition As Integer
        Dim outerOffset As Double
        Dim outerLabel As String
    End Structure


    Structure superPlotTYPE_Road
        Public leftXFALL As Double
        Public rightXFall As Double
        Public chainage As Double
    End Structure


    ''' <summary>
    ''' A new value has Index 0 and value 0.
    ''' </summary>
    Structure tagHEC
        Dim Index As Integer
        Dim value As Double
    End Structure


    ''' <summary>
    ''' On a new value, tag 0 and value 0 look the same as a real entry with those numbers.
    ''' </summary>
    Structure tagSORTDoubleType
        Dim value As Double
        Dim tag As Integer

    End Structure


    Structure tempCUlDesacTYPERoad
        Dim chainage As Double
        Dim x As Double
        Dim y As Double
        Dim offsetFromMain As Double 'dithtance to offset from the main road alignment
        Dim chainageOnMain As Double 'chainage at which the alignment meets the original main road

    End Structure


    Structure templateChangeTYPE
        Dim label As String
        Dim slope As Double
        Dim width As Double
        Dim active As String
    End Structure


    Structure testingTYPE
        Dim roadName As String
        Dim startChain As Double
        Dim endChain As Double
        Dim label As String
        Dim insert As String
    End Structure


    Structure tpInformationTYPE
        Dim chainage As Double 'center line chainage is the chainage of the line via which this offset etc is known
        'this is the fixed definition chainage
        Dim chainagePosition As Integer 'position along the road at which this  offset is known is in meters but this just zero reference tp
        Dim offset As Double 'number of meters from CL 
        Dim x As Double 'Coordinate of this point
        Dim y As Double

    End Structure


    Structure v7Branch
        Dim usPit As Integer 'Pit number of start of this run (upstream)
        Dim dsPit As Integer 'Pit nuber at end of this run 'doenstream
        Dim pipeNo As Integer ' list of pits where there are multiple u/s B
        Dim usChain As Double
        Dim dsChain As Double
        Dim xUp As Double
        Dim yUp As Double
        Dim xDn As Double
        Dim yDn As Double

        Dim length As Double 'length of this run

    End Structure


    Structure v7NodeList 'describes a pit connected to this node
        Dim usPitList() As v7Nodes 'array of pits connected to this one
        Dim dsPit As Integer 'datadstream pit
        Dim dspipe As Integer 'pipe between this pit and the DSpit
        Dim NumUp As Integer 'number of pipes conected to this pit (numup) = numlist

    End Structure

    'describes the connectivity of the pits
    Structure v7Nodes
        Dim dsPit As Integer 'downstreampit Index position from which this pit runs to
        Dim usPit As Integer 'Pipe Index from the upstream pit from which this pipe starts
        Dim pipeNo As Integer 'This pipe Index Position 
        Dim dspipe As Integer 'pipe NUMBER OF THE UPSTREAM pipe which runs into this pit
        Dim NumUp As Integer 'number of pit that upstream of this pipe
        Dim flag As Boolean 'set true if finished with node
        Dim angle As Double 'angle of this pipe
        ''' <summary>
        ''' The field holds a reference to the pipe object. Copies of a v7Nodes value all point to
        ''' the same clsOldPipe0 instance.
        ''' </summary>
        Dim thePipe As clsOldPipe0 ' pique at objects with each pipe
    End Structure


    Structure v7UpstreamPipe
        'holds the pipe and upstream pit into the current pit
        Dim pipeNumber As Integer 'pipe flowing into the current pit
        Dim usPit As Integer 'pit flowing from the pipe
    End Structure


    Structure v7pipeTYPE
        Dim xUp As Double
        Dim yUp As Double
        Dim xDn As Double
        Dim yDn As Double
        Dim pitUp As Integer 'Pit at top of the run 
        Dim pitDn As Integer ' downstream pit
        Dim pipeName As String 'Name of this pipe
        Dim pipeNumber As Integer 'number of pipes making up this run
        Dim pipeClass As String ' class of pipe
        Dim diamID As String 'diameter id in string
        Dim flow As Double ' not used) 'flow in this run
        Dim roughness As Double ' not used
        Dim manning As Double ' not used
        Dim invertUp As Double 'invert of this run 
        Dim invertDn As Double 'invert of this run
        Dim status As Integer
    End Structure


    Structure vcCreationParametersTYPE

        Dim lastUpdate As String 'this will be the time that this vc was created
        Dim vcFitCutFactor As Double 'cut factor
        Dim vcFitFillFactor As Double 'Fill Factor
        Dim vcFitSagK As Double 'Sag K
        Dim vcFitCrestK As Double ' Crest K
        Dim vcFitMinVCLEngth As Double 'minimum length vc
        Dim vcFitHeightAdjustment As Double 'height adjustment on the road profile
        Dim referenceRoad As String 'the road used as the reference by coping this temp
        Dim profileToCopy As String ' the road temp for the profile to be copied from
        Dim levelAdjustment As Double 'level to adjust by 
        Dim constantLevel As Double 'new level to set along profile 
        Dim useLevelAdjustment As Boolean ' yes or no
        Dim useCrossFallAdjustment As Boolean
        Dim crossFallToCl As Double 'temporary cross fall to use to rotate onto the leftmost and rightmost string
        Dim crossFallToString As Double
        Dim leftBandAlignment As String
        Dim rightBandAlignment As String
        Dim minCover As Double 'minimum cover to adjust to
        ''' <summary>
        ''' resheetTable and newTable are arrays, so copying the structure shares them. Editing a
        ''' table through one copy also changes the other.
        ''' </summary>
        Dim resheetTable() As resheetTableTYPERoad 'cross fall adjustment table for the upper rbidge
        Dim useResheetTable As Integer ' 1 = use the sheet table
        Dim newCentreAlignment As String ' centre alignment for the new road
        Dim newReferenceAlignment As String ' Reference alignment 
        Dim newOffset As Double 'offset from the reference alignment
        Dim newSurfaceSelection As String ' Top, bottomm of rise fall
        Dim newAdjustHeight As String ' yes or no - whether to adjust the road profile at all
        Dim newHeightDifference As Double 'height offset or adjuustment to the road to be adjusted
        Dim newConstantSlope As Double 'Set new CL slope  as this constant
        Dim newSlopeMethod As String 'method of adjusting slope "REF@CL" or "CL@REF"
        Dim newSlope1Method As String 'Method of adjustment of the mail or the other road
        Dim newSlope1Alignment As String 'name of an alignment when slope 1 method is @ alignement
        Dim newSlope1Offset As Double 'offset of slope1 from centre
        Dim newSlope1Label As String 'label of the offset where slope 1 @ offset
        Dim newSlope2Method As String
        Dim newSlope2Alignment As String
        Dim newSlope2Offset As Double
        Dim newSlope2Label As String
        Dim newTable() As resheetTableTYPERoad 'resheet the profile of this new road
        Dim newReverseSlope As String ' ye sor no reverse slope 
        Dim newReferenceLabel As String ' offset label to reference from
        Dim newReferenceLineIS As String 'whether to reverese slope of this new one relative to reference or just relative

    End Structure


    Structure vcReferenceType_Roads
        Dim mainRoadChainage As Double
        Dim refOffset As Double
        Dim refLevel As Double
        Dim slope As Double
        Dim profileChainage As Double
        Dim profileOffset As Double
        Dim profileLevel As Double
        Dim slope1Level As Double
        Dim slope1Offset As Double
        Dim slope2Level As Double
        Dim slope2Offset As Double

    End Structure


    Structure vcType_Road
        Dim station As Double '   station = distance in profile which ip will be created
        Dim level As Double '    level of the new IP for this vc
        Dim length As Double 'length of vc to be describxed by a new IP

    End Structure


    Structure volumesTYPE_Road
        Dim chainage As Double
        Dim cutArea As Double
        Dim fillArea As Double
        Dim cutVol As Double
        Dim fillVol As Double
        Dim massCurve As Double
    End Structure


    Structure xsect0
        Dim offset As Double
        Dim level As Double
        Dim label As String
        Dim plot As Integer 'flag to set to 0 if not plotted or 1 if plotted 0 and Nocode set
        Dim colour As Integer
    End Structure


    Structure xsect1_Roads
        Dim ptCount As Integer 'number of points in the profil for this rode at this chainage
        Dim chainage As Double 'chainage
        Dim OrigDist As Double 'original distance between points
        Dim RepeatCount As Integer
        Dim cenx As Double
        Dim ceny As Double
        Dim Cenz As Double
        Dim bearing As Double
        Dim radius As Double 'radius at this centrepoint note this is not the radius of the curve sign 
        'it points to the onside not to the icentre
        Dim LeftProperty As Double
        Dim RightProperty As Double
        Dim label As stringTYPE ' name of surfaces and wether CL or LW or RW and position of wlc 
        ''' <summary>
        ''' As in HECxsect1, SizeConst matters only for interop marshalling. The managed array is
        ''' Nothing until it is created, and copying the structure shares it.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=21)> Dim xsect() As sectionTYPEQZ 'array of points for this section
        '21 because the terminator is 20 in some of the roads
        Dim NumModels As Integer 'number of surfaces for this profile 
        Dim XSectPt() As XSectPtTYPE 'array of left, right and centre points - Can have more points than surfaces
        'such as NS, SURFC Surface = ground surface
        'references to surface under which this cross section will be plotted
        Dim sType As stringTYPE
        Dim Netstatus As Integer
        Dim XsectMaxMin As maxMinTYPE
    End Structure


    Structure xsectAddBdyByLayType_Roads
        Dim data As String
        ''' <summary>
        ''' This holds a reference to a BricsCAD selection set. Copying the structure does not
        ''' duplicate the set, so both copies refer to the same one.
        ''' </summary>
        Dim selection As BricscadApp.AcadSelectionSet
    End Structure


    Structure xyCoords
        ' to hold x and Y coordinates for a string
        Dim x As Double
        Dim y As Double
        Dim bDrawn As Boolean
    End Structure


    Structure xyCoordsTriangleBoundary
        ' to hold x and Y coordinates for a string
        Dim x As Double
        Dim y As Double
        Dim PN As Integer ' point number
    End Structure


    Structure xyLineTYPE
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
    End Structure


    Structure xyTYPE_Road
        Dim x As Double
        Dim y As Double
    End Structure


    Structure xyzPNType
        ' to hold x and y and z cooridinatees for a string
        Dim pn As Integer ' the string point number
        Dim x As Double
        Dim y As Double
        Dim z As Double
    End Structure
    'to hold relationshipts between x and y and z and chainage and offset for a string point


    Structure xyzStrType_Road
        Dim x As Double 'the x cooridinate for this strin point
        Dim y As Double 'y coordinate for this string point
        Dim z As Double 'level for this string point
        Dim chainage As Double
        Dim offset As Double
        Dim level As Double
        Dim sectionFlag As Integer
        Dim cutFillFlag As String
        Dim roadPointNo As Integer ' this is the number of the corresponding number in the road profile or less than zero if from a original string
        Dim deleteLink As Integer 'flag 0 =not deleted from this alignment 1 = has been deleted
    End Structure


    Structure xyzStringTYPE_Road
        ' to hold x and y and z cooridinatees for a string
        Dim label As String
        Dim endMatching As Integer 'if = 1 then the last points match the first ones
        Dim stringUsed As Integer 'if 1 then has been used to produce a roadprofile 0 = not used
        ''' <summary>
        ''' sData is Nothing until allocated. Copying the string record shares the point array, not
        ''' the points' values.
        ''' </summary>
        Dim sData() As xyzStrType_Road 'To hold relationships between x and y and chainage and offset for a string point

    End Structure


    Structure xyzType
        Dim x As Double
        Dim y As Double
        Dim z As Double

    End Structure


    Structure zBlockTextTYPE
        ''' <summary>
        ''' The MText and leader fields hold references to drawing objects. Copying the structure
        ''' still points to the same entities.
        ''' </summary>
        Dim mText As BricscadDb.AcadMText
        Dim Leader As BricscadDb.AcadLeader
        Dim identifier As Integer
    End Structure


    Structure zIntermediateLevelsTYPE

        Dim distFromDs As Double
        Dim chainage As Double
        Dim designSurfLevel As Double
        Dim existSurfaceLevel As Double
        Dim pipeInvt As Double
        Dim depthToInvt As Double ' different between the DTM and the pipe invert
        Dim plotX As Double
        Dim plotY As Double
    End Structure


    ''' <summary>
    ''' Public and Dim fields are both public in a Structure, so the Public keyword here changes
    ''' nothing.
    ''' </summary>
    Structure zNewGlobals


        Public plotType As String
        Public bLongSectFinal As Boolean
        Public TestIntegrity As String
        Public Hello As Double
        Public Fred As Integer
        Public plotToFile As Boolean
    End Structure


    Structure zacadElementTYPE
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        Dim radius As Double
    End Structure


    Structure zroadSectionType
        'These need to be bought into line with sectionTyype lo mnger used section Type
        Dim offset As Double
        Dim level As Double
        Dim label As String 'name of surface eg ns, sfc=1, sfc 2 etc
        Dim stringPosition As Integer 'wether it is code 1,2,3,4
        Dim Plot As String 'OFF USED WiTH BOXES  String "yes" do provide a box or polygon
        Dim Colour As Integer 'colour of this mark


    End Structure


    Structure zsectionType
        'structure to be used with fiundpolygon and depth procedures
        Dim offset As Double
        Dim level As Double
        Dim x As Double 'area to be used
        Dim y As Double 'centroid y coordinate
        Dim marker As Integer
        Dim minslope As Double
        Dim lastLeg As Boolean
        Dim internalDropPoint As Boolean
        Dim finalDropPoint As Boolean
        Dim coverRequired As Double ' added 20111022 for purposes of the roadrunner program so that a minimum cover can be reached
        Dim drop As Double '20111129 - this is the amount that the invert is dropping below the minimum invert for flow

    End Structure

#End Region


End Module
