' Holds shared helper routines: builders for plotting name strings, a character-by-character
' numeric check, a factory that maps an objectDraw value to a new plotting object, and the
' translated-text lookup chain. Translation works in two tiers: gettext (in the module or in a
' clsTextGet instance) builds a clsTranslate1 on its first call and keeps it. If that table is
' empty, the text comes from moduleGetTxt.GETTEXT; otherwise gettextTRANS searches it by number
' and then by the default text. Option Compare Text makes every String "=" comparison here
' case-insensitive.
Option Compare Text

Imports ardAssemblyOne

Partial Public Module modStandardRoutines

#Region "routines"


    ''' <summary>
    ''' When readonlyData is False, the bare prefix is returned and no GUID lookup happens;
    ''' otherwise the drawing ID found for networkGUID is appended after "Q", so a lookup whose data
    ''' is "12" gives "XR-S7Q12". The four functions below follow the same pattern with their own
    ''' prefixes.
    ''' </summary>
    Public Function RandPlotStructure(networkGUID As String, readonlyData As Boolean) As String
        If readonlyData = False Then RandPlotStructure = "XR-S7" : Exit Function
        Dim data As clsKeyAndData = zdat.guidList.returnDrawingIDfromGUID(networkGUID, sourceForDictionary.pipenetwork1, True)
        RandPlotStructure = "XR-S7Q" & data.data

    End Function

    Public Function RandPlotHouse(networkGUID As String, readonlyData As Boolean) As String
        If readonlyData = False Then RandPlotHouse = "XR-H1" : Exit Function
        Dim data As clsKeyAndData = zdat.guidList.returnDrawingIDfromGUID(networkGUID, sourceForDictionary.pipenetwork1, True)
        RandPlotHouse = "XR-H1Q" & data.data

    End Function

    Public Function RandPlotPipes(networkGUID As String, readonlyData As Boolean) As String
        If readonlyData = False Then RandPlotPipes = "XR-P6" : Exit Function
        Dim data As clsKeyAndData = zdat.guidList.returnDrawingIDfromGUID(networkGUID, sourceForDictionary.pipenetwork1, True)
        RandPlotPipes = "XR-P6Q" & data.data

    End Function

    Public Function RandPlotPipesUS(networkGUID As String, readonlyData As Boolean) As String
        If readonlyData = False Then RandPlotPipesUS = "XR-US" : Exit Function
        Dim data As clsKeyAndData = zdat.guidList.returnDrawingIDfromGUID(networkGUID, sourceForDictionary.pipenetwork1, True)
        RandPlotPipesUS = "XR-USQ" & data.data

    End Function

    Public Function RandPlotPipesDS(networkGUID As String, readonlyData As Boolean) As String
        If readonlyData = False Then RandPlotPipesDS = "XR-DS" : Exit Function
        Dim data As clsKeyAndData = zdat.guidList.returnDrawingIDfromGUID(networkGUID, sourceForDictionary.pipenetwork1, True)
        RandPlotPipesDS = "XR-DSQ" & data.data

    End Function

    ''' <summary>
    ''' Accepts only digits and the characters with codes 43 to 46 ('+', ',', '-', '.'). A sign must
    ''' be the first character, and at most one ',' or '.' may appear in total. So "-12.5" passes
    ''' and "1,2.3" fails on the second separator. An empty or all-blank string returns True because
    ''' the loop never runs, and so does a lone "+" or ".".
    ''' </summary>
    Public Function myIsNumeric(data As String) As Boolean
        data = Trim(data)
        Dim id As Integer
        Dim plusCount As Integer = 0
        Dim negCount As Integer = 0
        Dim commaCOunt As Integer = 0
        ' data.Count counts the characters of the trimmed string, so i walks every position once.
        For i As Integer = 0 To data.Count - 1
            id = Asc(data.Substring(i, 1))
            ' Any character outside the accepted set ends the check at once, before the sign and
            ' separator rules are applied.
            If asciiNumber(id) = False Then Return False
            Select Case id
                Case 43
                    If i > 0 Then Return False
                    plusCount += 1
                Case 45
                    If i > 0 Then Return False
                    negCount += 1
                Case 44, 46
                    commaCOunt += 1

            End Select

            ' Only commaCOunt can really exceed 1 here, because a second sign would already have
            ' failed the position test above.
            If plusCount > 1 Or negCount > 1 Or commaCOunt > 1 Then Return False

        Next
        Return True


    End Function


    ''' <summary>
    ''' Compares each one-character slice to onech. Under Option Compare Text this ignores case, so
    ''' countCh("aA", "a") returns 2.
    ''' </summary>
    Public Function countCh(data As String, onech As String) As Integer
        Dim count As Integer = 0
        For i As Integer = 0 To data.Count - 1
            If data.Substring(i, 1) = onech Then count += 1
        Next
        Return count
    End Function
    ''' <summary>
    ''' 47 ('/') falls between the two ranges and is rejected, so the accepted set is exactly the
    ''' digits plus '+', ',', '-', '.'.
    ''' </summary>
    Public Function asciiNumber(id As Integer) As Boolean
        If id >= 48 And id <= 57 Then Return True
        If id >= 43 And id <= 46 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' bigTrans is built only on the first call. If setUpTranslation gives Nothing, an empty
    ''' clsTranslate1 on the data folder is stored instead, so later calls never run setup again.
    ''' </summary>
    Private Function gettext(ByVal number As Integer, deftext As String) As String
        'function changes the moduleVariables once and then never does again.
        'change can only work for functions not remaining in the same project.
        If bigTrans Is Nothing Then
            bigTrans = setUpTranslation("torriria.modstandard,")
            If bigTrans Is Nothing Then bigTrans = New clsTranslate1(zdat.filePaths.datafolder)
        End If

        ' An empty table sends the request to the legacy message path instead of gettextTRANS,
        ' which would otherwise just hand back deftext.
        If bigTrans.lookup.Count = 0 Then
            Return moduleGetTxt.GETTEXT(number, deftext)
        End If
        Return gettextTRANS(number, deftext, bigTrans)


    End Function

    ''' <summary>
    ''' Whitespace-only text counts as blank. Because VB's Trim turns Nothing into "", Nothing also
    ''' yields DefaultV. Non-blank input is returned untrimmed.
    ''' </summary>
    Public Function useDefaultIfBlank(selectedItem As String, DefaultV As String) As String
        If Trim(selectedItem) = "" Then Return DefaultV
        Return selectedItem

    End Function

    ''' <summary>
    ''' Each call creates a new instance. For most cases the second constructor argument equals the
    ''' enum's number, but profilepipes34 and USprofilePoles_3025 use different constructors.
    ''' </summary>
    Public Function findObjectProfileclass(id As objectDraw) As IMultiPlotting

        Select Case id
            Case objectDraw.xsectdesign1
                Return New clsObjProfileDesign1(True, 1)
            Case objectDraw.xsectexist2
                Return New clsObjProfileExist2(True, 2)
            Case objectDraw.grid3
                Return New clsObjProfileGrid3(False, 3)
            Case objectDraw.scales4
                Return New clsObjProfileScales4(False, 4)
            Case objectDraw.settings5
                Return New clsObjProfileSettings5(False, 5)
            Case objectDraw.anySUrface6
                Return New clsObjProfileAnySurface6(False, 6)
            Case objectDraw.offsetProfile7
                Return New clsObjProfileOffset7(False, 7)
            Case objectDraw.profilepipes34
                Return New clsfrmProfilePipes34(True)
            Case objectDraw.profilerandomChainages9
                Return New clsobjRandomChain9(False, 9)


            Case objectDraw.viewports10
                Return New clsAssignProfileLayout10(True, 10)
            Case objectDraw.profileChainageRanges200
                Return New clsObjProfilesChainages200(True, 200)
            Case objectDraw.profileStyles201
                Return New clsObjProfileStyles201(False, 201)
            Case objectDraw.USprofilePoles_3025
                Return New DATfrmUSProfileChainage

            ' An unmatched value shows a message box and the function returns Nothing, so callers
            ' receive no object.
            Case Else
                MsgBox("error missing case clsObjInsert.findclass " & id)

        End Select

    End Function

#End Region
    Private Class vcdetailsAllData

        Public stylename As String
        Public referencelabel As String
        Public source As String

        Public insertionpoint As clsXYPoint
    End Class

End Module
''' <summary>
''' A plain carrier of plot settings with no behaviour. Every field starts at its type's default
''' (Nothing, 0 or False) until a caller fills it.
''' </summary>
Public Class clsOffsetPlotTransfer
    Public asection As clsSection1
    Public htDiffInterpolation As clsSection1
    Public isHeightDiff As Boolean
    Public takeAbsValues As Boolean
    Public optoffsetstouse As Integer
    Public chkApplyLabelStyle As String
    Public cboAddToGroup As String
    Public txtIDrawingID As Integer
    Public txtdcrankdistance As Double
    Public cboCrankSettings As String
    Public txtSTextPrefix As String
    Public txtSTextSuffix As String
    Public numdec As Integer
    Public section As clsSection2
    Public chkRemoveTrailingZeros As String
    Public chkRemoveTrailingDecimal As String
    Public bandLines As clsgenericBandLines
    Public localOffsetList As List(Of clsfrmprofilePlotChainagePosition)
    Public interpolationIsMeaningful As Boolean
    Public isOffsetsSelection As Boolean
    Public takeAbsValueOfOffsets As Boolean
    Public isCodes As Boolean
    Public isLayer As Boolean
    Public layerData As clsSectionWidth
    Public codeLookUp As clsMXCodePair1
    Public isDesign As Boolean
    Public isCSDSurface As Boolean
    Public profileChainageOffset As Double
    Public plotEngineType As plotEngineType

End Class
''' <summary>
''' Each field is created once when the module is first used and is then shared by every caller. A
''' change made through one reference is therefore seen everywhere.
''' </summary>
Public Module stringConstants
    Public cboTsDistance As cboTsDistanceCode = New cboTsDistanceCode
    Public cboTsSet As cboTsSetCode = New cboTsSetCode
    Public cboTsBoth As cboTsBothCode = New cboTsBothCode
    Public cboTsFullPosition As cboTsFullPositionCode = New cboTsFullPositionCode
    Public cboTsCivil3dSuper As cboTsCivil3dSuperCode = New cboTsCivil3dSuperCode
    Public cboTsBefore As cboTsBeforeCode = New cboTsBeforeCode
    Public cboTsCHangeOffsetAndLevel As cboTsCHangeOffsetAndLevelCode = New cboTsCHangeOffsetAndLevelCode
    Public cboTsHoldOffsetAndLevel As cboTsHoldOffsetAndLevelCode = New cboTsHoldOffsetAndLevelCode
    Public cboTsSlope As cboTsSlopeCode = New cboTsSlopeCode
    Public cboTsOnce As cboTsOnceCode = New cboTsOnceCode
    Public cboTsTableDrain As cboTsTableDrainCode = New cboTsTableDrainCode
    Public cboTsBeforeAfter As cboTsBeforeAfterCode = New cboTsBeforeAfterCode
    Public cboTsChooseOffset As cboTsChooseOffsetCode = New cboTsChooseOffsetCode
    Public cboTsConditionalDelete As cboTsConditionalDeleteCode = New cboTsConditionalDeleteCode
    Public cboTsCOnditionalLogic As cboTsCOnditionalLogicCode = New cboTsCOnditionalLogicCode
    Public cboTsErrors As cboTsErrorsCode = New cboTsErrorsCode
    Public cboTsEaseSettings As cboTsEaseSettingsCode = New cboTsEaseSettingsCode
    Public cboTsCorridorCompute As cboTsCorridorComputeCode = New cboTsCorridorComputeCode
    Public cboTsCorridorSUbgrade As cboTsCorridorSUbgradeCode = New cboTsCorridorSUbgradeCode
    Public cboTsFillOnly As cboTsFillOnlyCode = New cboTsFillOnlyCode
    Public cboTsSubgradeMethods As cboTsSubgradeMethodsCode = New cboTsSubgradeMethodsCode
    Public cboTsXsectColumns As cboTsXsectColumnsCode = New cboTsXsectColumnsCode
    Public cboTsXsectLabels As cboTsXsectLabelsCode = New cboTsXsectLabelsCode
    Public cboTsXsectRowOptions As cboTsXsectRowOptionsCode = New cboTsXsectRowOptionsCode
    Public cboTsXsectMasking As cboTsXsectMaskingCode = New cboTsXsectMaskingCode
    Public cboTsMultiLineLogic As cboTsMultiLineLogicCode = New cboTsMultiLineLogicCode
    Public cboTsMultiLineOffset As cboTsMultiLineOffsetCode = New cboTsMultiLineOffsetCode
    Public cboTsMultiLineSlopes As cboTsMultiLineSlopesCode = New cboTsMultiLineSlopesCode
    Public cboTsMultiLineExit As cboTsMultiLineExitCode = New cboTsMultiLineExitCode
    Public cboTsCBDepthCheck As cboTsCBDepthCheckCode = New cboTsCBDepthCheckCode
    Public cboTsCBAccept As cboTsCBAcceptCode = New cboTsCBAcceptCode
    Public cboTsProfileKmDisplay As cboTsProfileKmDisplayCode = New cboTsProfileKmDisplayCode
    Public cboTsKerbSettings As cboTsKerbSettingsCode = New cboTsKerbSettingsCode
    Public cboTsVergesEnds As cboTsVergesEndsCode = New cboTsVergesEndsCode
    Public cboTsVCDisplay As cboTsVCDisplayCode = New cboTsVCDisplayCode
    Public cboTsPlotText As cboTsPlotTextCode = New cboTsPlotTextCode
    Public cboTsBattersList As cboTsBattersListCode = New cboTsBattersListCode
    Public cboTsDatumAdjust As cboTsDatumAdjustCode = New cboTsDatumAdjustCode
    Public cboTsLayerStyle As cboTsLayerStyleCode = New cboTsLayerStyleCode
    Public cboTsXplotSurface As cboTsXplotSurfaceCode = New cboTsXplotSurfaceCode
    Public cboTsShoulderSuper As cboTsShoulderSuperCode = New cboTsShoulderSuperCode
    Public cboTsSuperFile As cboTsSuperFileCode = New cboTsSuperFileCode
    Public cboTsPlotUnits As cboTsPlotUnitsCode = New cboTsPlotUnitsCode
    Public cboTsPlotCutFill As cboTsPlotCutFillCode = New cboTsPlotCutFillCode
    Public cboTsUseExisting As cboTsUseExistingCode = New cboTsUseExistingCode
    Public cboTsMultiConditions As cboTsMultiConditionsCode = New cboTsMultiConditionsCode
    Public cboTsNothing As cboTsNothingCode = New cboTsNothingCode
    Public cboTsAcceptBatterLeg As cboTsAcceptBatterLegCode = New cboTsAcceptBatterLegCode
    Public cboTsAboveBelow As cboTsAboveBelowCode = New cboTsAboveBelowCode
    Public cboTsXFalls As cboTsXFallsCode = New cboTsXFallsCode
    Public cboTsLabelPosition As cboTsLabelPositionCode = New cboTsLabelPositionCode
    Public cboTsXsectPlotFormat As cboTsXsectPlotFormatCode = New cboTsXsectPlotFormatCode
    Public cboTsNoTest As cboTsNoTestCode = New cboTsNoTestCode
    Public cboTsArrows As cboTsArrowsCode = New cboTsArrowsCode
    Public cboTSRoadType As cboTSRoadTypeCode = New cboTSRoadTypeCode
    Public cboTsXsectList As cboTsXsectListingCode = New cboTsXsectListingCode
    Public cboTsSeparatorPunc As cboTsSeparatorPuncCode = New cboTsSeparatorPuncCode
    Public cboTSProfileIntersectionItems As cboTSProfileIntersectionItemsCode = New cboTSProfileIntersectionItemsCode

End Module

''' <summary>
''' A List of these, when sorted, is ordered by radius alone. List.Sort is not stable, so rows with
''' the same radius may come out in any order.
''' </summary>
Public Class USTableTYPE
    Implements IComparable

    Public radius As Integer
    Public super As Double
    ''' <summary>
    ''' Starts as an empty list so values can be added without any setup.
    ''' </summary>
    Public lengths As List(Of Integer) = New List(Of Integer)

    ''' <summary>
    ''' Sorts by radius, lowest first. Equal radii return 0.
    ''' A Nothing argument returns -1, and an object of another type
    ''' makes the CType cast throw.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer _
       Implements IComparable.CompareTo

        If obj Is Nothing Then Return -1

        Dim that = CType(obj, USTableTYPE)

        If radius < that.radius Then
            Return -1
        ElseIf radius = that.radius Then
            Return 0
        Else
            Return 1
        End If

    End Function

End Class

''' <summary>
''' Holds one road entry that can be written to and read from a pipe-separated string. used and
''' isAMadeRoad are not part of that string, so they do not survive a round trip.
''' </summary>
Public Class clsroadAndType
    Public roadname As String
    Public roadtype As String
    Public used As Boolean
    Public isAMadeRoad As Boolean
    Public checked As String

    ''' <summary>
    ''' Produces "&lt;type&gt;|name|checked". breakstring would keep the angle brackets inside
    ''' roadtype, so only makeStringNoBrackets output reads back cleanly.
    ''' </summary>
    Public Function makestring() As String
        Dim data As String = ""

        data = "<" & roadtype & ">" & "|" & Me.roadname & "|" & checked
        Return data

    End Function

    Public Function makeStringNoBrackets() As String
        Dim data As String = ""

        data = roadtype & "|" & Me.roadname & "|" & checked
        Return data

    End Function

    ''' <summary>
    ''' Reads the fields in the order type, name, checked. A name that contains "|" shifts the later
    ''' fields. With fewer than three parts, the error is swallowed: "A|B" sets roadtype and
    ''' roadname, while checked keeps its earlier value. Extra parts are ignored.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim sections() As String = Split(data, "|")
        Try
            roadtype = sections(0)
            roadname = sections(1)
            checked = sections(2)
        Catch ex As Exception

        End Try


    End Sub
End Class
Public Module moduleGetTxt

    ''' <summary>
    ''' With legacy translation off, the default text is always returned. With it on, the numbered
    ''' message is used unless no message set is loaded or the message is empty. The ByRef arguments
    ''' are read but never changed.
    ''' </summary>
    Public Function GETTEXT(ByRef number As Integer, ByRef Default_Renamed As String) As String
        'NEW Function chooses language 19/11/20
        'user can edit messages if numbering is changed or new numbers used.

        If belvetecTrans.TranslationSettings.LegacyTranslationON = True Then
            If myMessages Is Nothing Then
                Return Default_Renamed
            Else
                GETTEXT = myMessages.returnMessage(number)
                If GETTEXT = "" Then GETTEXT = Default_Renamed
            End If
        Else
            GETTEXT = Default_Renamed
        End If

        Exit Function


    End Function
    ''' <summary>
    ''' Looks first for the message number as a key. Failing that, it looks for the trimmed,
    ''' upper-cased default text, so " Save " is looked up as "SAVE". If neither key is found,
    ''' deftext comes back unchanged.
    ''' </summary>
    Public Function gettextTRANS(number As Integer, deftext As String, bigTrans As clsTranslate1) As String
        'NEW Function chooses language 19/11/20
        'user can edit messages as numbering is changed or new numbers used.

        If bigTrans Is Nothing Then
            ' With no table, the request falls through to gettext with the same arguments.
            Return gettext(number, deftext)
        End If

        Dim goalIndex As String

        If bigTrans.lookup.ContainsKey(number) = True Then
            ' goalIndex is a String, so the number is turned into its text form before Item is
            ' read.
            goalIndex = number
            Dim ttext As clsTranslateText = bigTrans.lookup.Item(goalIndex)
            Return ttext.translated.text
        End If

        goalIndex = Trim(UCase(deftext))
        If bigTrans.lookup.ContainsKey(goalIndex) = True Then
            Dim ttext As clsTranslateText = bigTrans.lookup.Item(goalIndex)
            Return ttext.translated.text
        End If

        Return deftext

    End Function


End Module
''' <summary>
''' Works like the module's private gettext, but each instance keeps its own table. That table is
''' set up from the module name given to the constructor.
''' </summary>
Public Class clsTextGet
    Dim bigTrans As clsTranslate1 = Nothing
    Dim moduleName As String

    ''' <summary>
    ''' The table is built on the first call. If setup returns Nothing, an empty table on the data
    ''' folder is stored, so each later call uses the legacy path through moduleGetTxt.GETTEXT.
    ''' </summary>
    Public Function gettext(ByVal number As Integer, deftext As String) As String
        'function changes the moduleVariables once and then never does again.
        'change can only work for functions not remaining in the same project.

        If bigTrans Is Nothing Then
            bigTrans = setUpTranslation(moduleName)
            If bigTrans Is Nothing Then bigTrans = New clsTranslate1(zdat.filePaths.datafolder)
        End If

        If bigTrans.lookup.Count = 0 Then
            Return moduleGetTxt.GETTEXT(number, deftext)
        End If
        Return gettextTRANS(number, deftext, bigTrans)

    End Function
    ''' <summary>
    ''' Only stores the name; setUpTranslation does not run until the first gettext call.
    ''' </summary>
    Public Sub New(dModuleName As String)
        moduleName = dModuleName
    End Sub

End Class


#Region "offset plot"

#End Region


#Region "junctions"

#End Region
#Region "get text"

#End Region

#Region "degrees"

#End Region

#Region "Model space"

#End Region

#Region "block size"

#End Region

#Region "draw block insertion"

#End Region
