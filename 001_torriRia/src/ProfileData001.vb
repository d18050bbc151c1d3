' Holds plotting records for profile bands and their headings, and each record can write itself as
' a pipe-delimited text line and rebuild itself from one. The VC item classes each supply a code,
' a form heading and a group, and clsItemFactory turns a stored code back into a new instance.
' clsProfileTempBands1 keeps band location records, reorders them bottom, middle, top and searches
' them for profile manager entries. clsPlottingDrawHeading adds a band's outline and heading text
' to its scaledPlot collection. clsPlottingID gives out numbers for section, profile and mixed
' keys that persist across runs, and Option Compare Text makes the Select Case and = string tests
' here ignore case.
Option Compare Text

#Region "Imports"

Imports ardAssemblyOne
Imports System.IO
Imports System.Text
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Labels
Imports ardAssemblyOne.modStandardRoutines
Imports ardAssemblyOne.modAutoRegister

Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.Runtime
Imports Bricscad.Runtime

#End Region

''' <summary>
''' VC item whose code "PVCE" is the one clsItemFactory.findClass maps back to this class; like the
''' other VC items it belongs to group "V".
''' </summary>
Public Class clsPlanPlotVCEnd
    Inherits clsPlotTextProfileItemsBASE
    Public Sub New()
    End Sub
    Public Overrides Function FID() As String
        Return "PVCE"
    End Function
    Public Overrides Function formheading() As String
        Return "VC End"
    End Function
    Public Overrides Function groupType() As String
        Return "V"
    End Function
End Class

''' <summary>
''' VC item stored under code "PVCD", which findClass turns back into this class.
''' </summary>
Public Class clsPlanPlotVCDetails
    Inherits clsPlotTextProfileItemsBASE
    Public Sub New()
    End Sub
    Public Overrides Function FID() As String
        Return "PVCD"
    End Function
    Public Overrides Function formheading() As String
        Return "VC Details"
    End Function
    Public Overrides Function groupType() As String
        Return "V"
    End Function
End Class

''' <summary>
''' VC item stored under code "PVCIP", which findClass turns back into this class.
''' </summary>
Public Class clsPlanPlotVCIP
    Inherits clsPlotTextProfileItemsBASE
    Public Sub New()
    End Sub
    Public Overrides Function FID() As String
        Return "PVCIP"
    End Function
    Public Overrides Function formheading() As String
        Return "VC IP"
    End Function
    Public Overrides Function groupType() As String
        Return "V"
    End Function
End Class

''' <summary>
''' VC item stored under code "PVCHL", which findClass turns back into this class.
''' </summary>
Public Class clsPlanPlotVCHiLo
    Inherits clsPlotTextProfileItemsBASE
    Public Sub New()
    End Sub
    Public Overrides Function FID() As String
        Return "PVCHL"
    End Function
    Public Overrides Function formheading() As String
        Return "VC High/Low"
    End Function
    Public Overrides Function groupType() As String
        Return "V"
    End Function
End Class

''' <summary>
''' VC item stored under code "PVCT", which findClass turns back into this class.
''' </summary>
Public Class clsPlanPlotVCTangent
    Inherits clsPlotTextProfileItemsBASE
    Public Sub New()
    End Sub
    Public Overrides Function FID() As String
        Return "PVCT"
    End Function
    Public Overrides Function formheading() As String
        Return "VC Tangent"
    End Function
    Public Overrides Function groupType() As String
        Return "V"
    End Function
End Class

''' <summary>
''' VC item stored under code "PVCUT", which findClass turns back into this class.
''' </summary>
Public Class clsPlanPlotVCTangentUpHill
    Inherits clsPlotTextProfileItemsBASE
    Public Sub New()
    End Sub
    Public Overrides Function FID() As String
        Return "PVCUT"
    End Function
    Public Overrides Function formheading() As String
        Return "VC Tangent UpHill"
    End Function
    Public Overrides Function groupType() As String
        Return "V"
    End Function
End Class

Public Class clsItemFactory
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Each case string matches the FID that the created class returns, so a saved code gives back
    ''' a new item of the same kind. Because of Option Compare Text, "pvcip" also gives a
    ''' clsPlanPlotVCIP. Any unknown code returns Nothing, so callers must check for it.
    ''' </summary>
    Public Shared Function findClass(itemName As String) As clsPlotTextProfileItemsBASE
        Select Case itemName
            Case "PVCB"
                Return New clsPlanPlotVCBegin
            Case "PVCE"
                Return New clsPlanPlotVCEnd
            Case "PVCD"
                Return New clsPlanPlotVCDetails
            Case "PVCIP"
                Return New clsPlanPlotVCIP
            Case "PVCHL"
                Return New clsPlanPlotVCHiLo
            Case "PVCT"
                Return New clsPlanPlotVCTangent
            Case "PVCUT"
                Return New clsPlanPlotVCTangentUpHill
            Case Else
                Return Nothing
        End Select
    End Function
End Class

Public Class clsPlottingData0
    Public label As String
    Public a, b, c, d, rescale As Double

    ''' <summary>
    ''' Fields are written in a fixed order after the record tag 3034, and breakString reads them
    ''' back by position. "G17" writes each Double with enough digits to round-trip exactly.
    ''' </summary>
    Public Function makestring() As String
        Dim sb As New StringBuilder
        appendItem(sb, 3034)
        appendItem(sb, Me.label)
        appendItem(sb, Me.a.ToString("G17"))
        appendItem(sb, Me.b.ToString("G17"))
        appendItem(sb, Me.c.ToString("G17"))
        appendItem(sb, Me.d.ToString("G17"))
        appendItem(sb, Me.rescale.ToString("G17"))
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The tag written first sits in field 0, so reading starts at index 1. A line with fewer than
    ''' seven fields throws an index error, because no field is checked before it is used.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim parts() As String
        parts = Split(data, "|", , vbTextCompare)
        Me.label = parts(1)
        Me.a = myUVal(parts(2))
        Me.b = myUVal(parts(3))
        Me.c = myUVal(parts(4))
        Me.d = myUVal(parts(5))
        Me.rescale = myUVal(parts(6))
    End Sub

End Class

Public Class clsPlottingData1
    Public profData As New List(Of clsPlottingData0)
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Appends one line per stored record, in list order, to the caller's output list.
    ''' </summary>
    Public Sub makestring(output As List(Of String))
        For Each item In Me.profData
            output.Add(item.makestring)
        Next
    End Sub
    ''' <summary>
    ''' Each call parses a single line and appends it as a new record. Lines are never merged or
    ''' checked for duplicates.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim item As New clsPlottingData0
        item.breakString(data)
        Me.profData.Add(item)
    End Sub
End Class

Public Class clsPlotSpecAndData
    Implements IPlotBand

    Public lineData As clsCSDPlotLine = Nothing
    Public label As String
    Public dataLookUpKey As String
    Public formPlotInformation As IPlotBandLocation

    ''' <summary>
    ''' Gives back whatever the wrapped location object reports for plotLines. formPlotInformation
    ''' must be set first, or this throws.
    ''' </summary>
    Public Function drawlines() As Boolean Implements IPlotBand.drawlines
        If Me.formPlotInformation.plotLines = True Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Band drawing follows the location object's plotBand result.
    ''' </summary>
    Public Function drawBand() As Boolean Implements IPlotBand.drawBand
        If Me.formPlotInformation.plotBand = "1" Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Goes through the interface, so for clsFRMBandData0 the normalised value is returned, with
    ''' blank becoming "B".
    ''' </summary>
    Public Function bandLocation() As String Implements IPlotBand.bandLocation
        Dim x = Me.formPlotInformation
        Return x.bandLocation
    End Function

End Class

Public Class clsFRMBandData0
    Implements IPlotBandLocation

    Public label As String

    ''' <summary>
    ''' Each flag is held as the text "1" or "0" and not as a Boolean, so it passes unchanged
    ''' through makeString and breakString.
    ''' </summary>
    Public chkPlotLine, lineLayer, chkAddBand, bandLineLayer, bandLayerText As String 'first line layer, next band
    Public bandLocation As String

    ''' <summary>
    ''' Record tag 3035 is written first, and the seven fields follow in the order breakString reads
    ''' them.
    ''' </summary>
    Public Function makeString() As String Implements IPlotBandLocation.makeString
        Dim sb As New StringBuilder
        appendItem(sb, 3035)
        appendItem(sb, Me.label)
        appendItem(sb, Me.chkPlotLine) '1 plot line 0 not plot line
        appendItem(sb, Me.lineLayer)
        appendItem(sb, Me.chkAddBand) '1 plot band /0 no plot band
        appendItem(sb, Me.bandLineLayer) 'line layer
        appendItem(sb, Me.bandLayerText) 'where on band 1, 2,3
        appendItem(sb, Me.bandLocation)
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Field 0 holds the tag, so label starts at index 1. The line needs at least eight fields.
    ''' </summary>
    Public Sub breakString(data As String) Implements IPlotBandLocation.breakString
        Dim parts() As String
        parts = Split(data, "|", , vbTextCompare)
        Me.label = parts(1)
        Me.chkPlotLine = parts(2) '1 plot line 0 not plot line
        Me.lineLayer = parts(3)
        Me.chkAddBand = parts(4)
        Me.bandLineLayer = parts(5) 'line layer
        Me.bandLayerText = parts(6) 'where on band 1, 2,3
        Me.bandLocation = parts(7)
    End Sub

    ''' <summary>
    ''' Trims and upper-cases the stored location and writes it back to the field, then turns a
    ''' blank into "B". For example, " t " becomes "T", and "" becomes "B", which
    ''' orderListByLocation treats as bottom.
    ''' </summary>
    Public Function IPlotBandLocation_bandLocation() As String Implements IPlotBandLocation.bandLocation
        Me.bandLocation = Trim(UCase(Me.bandLocation))
        If Me.bandLocation = "" Then Me.bandLocation = "B"
        Return Me.bandLocation
    End Function

    ''' <summary>
    ''' fid is "A", so Val gives 0 here. findItem can therefore match this record only against an ID
    ''' of 0, and the 3045 profile manager checks always skip it.
    ''' </summary>
    Public Function fid() As String Implements IPlotBandLocation.fid
        Return "A"
    End Function

    Public Function formString() As String Implements IPlotBandLocation.formString
        Return "Plotting " & Me.fid
    End Function

    ''' <summary>
    ''' Returns False whatever chkPlotLine holds, so a clsPlotSpecAndData wrapping this record
    ''' reports no line drawing.
    ''' </summary>
    Public Function plotLines() As Boolean Implements IPlotBandLocation.plotLines
        Return False
    End Function

    ''' <summary>
    ''' Returns False whatever chkAddBand holds.
    ''' </summary>
    Public Function plotBand() As Boolean Implements IPlotBandLocation.plotBand
        Return False
    End Function

    ''' <summary>
    ''' False sends this record through the single-line path in clsProfileTempBands1.makestring.
    ''' </summary>
    Public Function multiLine() As Boolean Implements IPlotBandLocation.multiLine
        Return False
    End Function

    Public Function profileName() As String Implements IPlotBandLocation.profileName
        Return ""
    End Function

    Public Sub drawBandData(data As clsBandPlotHolder) Implements IPlotBandLocation.drawBandData
    End Sub

    Public Function returnBandSpec() As clsPlottingDrawHeading Implements IPlotBandLocation.returnBandSpec
        Return Nothing
    End Function

    Public Function returnGUID() As String Implements IPlotBandLocation.returnGUID
        Return ""
    End Function

End Class

Public Class clsProfileTempBands1
    Public formBandlist As New List(Of IPlotBandLocation)
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Only records that are not multi-line are written, one line each. Multi-line records add
    ''' nothing to the output.
    ''' </summary>
    Public Sub makestring(output As List(Of String))
        For Each item In Me.formBandlist
            If item.multiLine = True Then
                Dim fid As String = item.fid
                Select Case fid
                    Case 3039
                        MsgBox("fix 3039")
                End Select
            Else
                output.Add(item.makeString)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Every loaded line becomes a clsFRMBandData0, whatever kind of record first wrote it.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim div As New clsFRMBandData0
        div.breakString(data)
        Me.formBandlist.Add(div)
    End Sub

    ''' <summary>
    ''' Rebuilds formBandlist in the order bottom, middle, top. Records keep their relative order
    ''' within each group. Any location other than "T" or "M", including the default "B", counts as
    ''' bottom.
    ''' </summary>
    Public Sub orderListByLocation()
        Dim top As New List(Of IPlotBandLocation)
        Dim mid As New List(Of IPlotBandLocation)
        Dim bottom As New List(Of IPlotBandLocation)
        For Each item In Me.formBandlist
            Select Case item.bandLocation
                Case "T"
                    top.Add(item)
                Case "M"
                    mid.Add(item)
                Case Else
                    bottom.Add(item)
            End Select
        Next
        Me.formBandlist.Clear()
        For Each item In bottom
            formBandlist.Add(item)
        Next
        For Each item In mid
            formBandlist.Add(item)
        Next
        For Each item In top
            formBandlist.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' Compares the numeric value of each fid with ID and returns the first match. A fid with no
    ''' leading digits gives 0.
    ''' </summary>
    Public Function findItem(ID As modUtilStandard.DataID) As IPlotBandLocation
        Dim temp As Double
        For Each item In formBandlist
            temp = Val(item.fid)
            If temp = ID Then Return item
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns True if any other profile manager record (fid 3045) already has checkName as its
    ''' profile name, ignoring case. The record being edited is skipped by reference, so its own
    ''' name never counts as a duplicate.
    ''' </summary>
    Public Function duplicateProfileManagerName(checkName As String, dataClass As DATfrmProfileManagerSimple) As Boolean
        For Each item In formBandlist
            If item Is dataClass Then
                'do not check this one
            Else
                If Val(item.fid) = 3045 Then
                    Dim man As DATfrmProfileManagerSimple = item
                    If man.txtsProfileName.text.Equals(checkName, StringComparison.CurrentCultureIgnoreCase) = True Then
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same search as duplicateProfileManagerName, but it compares the code combo text with
    ''' checkName.
    ''' </summary>
    Public Function duplicateCodeCodeProfile(checkName As String, dataClass As DATfrmProfileManagerSimple) As Boolean
        For Each item In formBandlist
            If item Is dataClass Then
                'do not check this one
            Else
                If Val(item.fid) = 3045 Then
                    Dim man As DATfrmProfileManagerSimple = item
                    If man.cboCode.text.Equals(checkName, StringComparison.CurrentCultureIgnoreCase) = True Then
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Adds one combo option for each profile manager record, pairing its GUID text with its
    ''' profile name, in list order.
    ''' </summary>
    Public Function fillProfileManagerCombo() As clsComboOptions
        Dim rval As New clsComboOptions
        For Each item In formBandlist
            If Val(item.fid) = 3045 Then
                Dim man As DATfrmProfileManagerSimple = item
                rval.addTRX2(man.GUID.text, man.txtsProfileName.text)
            End If
        Next
        Return rval
    End Function

    ''' <summary>
    ''' Each option's key is built from the road name plus the record's code, so the same code under
    ''' two roads gives two different keys.
    ''' </summary>
    Public Function useProfileListsCombo(roadname As String) As clsComboOptions
        Dim rval As New clsComboOptions
        For Each item In formBandlist
            If Val(item.fid) = 3045 Then
                Dim man As DATfrmProfileManagerSimple = item
                Dim key As New clsProfileKeyCode(roadname, man.cboCode.text)
                rval.addTRX2(key.makestring, man.txtsProfileName.text)
            End If
        Next
        Return rval
    End Function

    ''' <summary>
    ''' Returns the first record whose GUID matches, ignoring case, or Nothing.
    ''' </summary>
    Public Function returnProfileManagerItem(guid As String) As IPlotBandLocation
        For Each item In formBandlist
            If item.returnGUID.Equals(guid, StringComparison.CurrentCultureIgnoreCase) Then
                Return item
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Looks up a record by its profile name, ignoring case, and returns its GUID, or "" when no
    ''' record matches.
    ''' </summary>
    Public Function getGUIDFromUserName(username As String) As String
        For Each item In formBandlist
            If item.profileName.Equals(username, StringComparison.CurrentCultureIgnoreCase) Then
                Return item.returnGUID
            End If
        Next
        Return ""
    End Function

End Class

''' <summary>
''' Band heading box: (xleft, yleft) is the lower-left corner and (xright, yright) the upper-right,
''' as the drawing code uses them. scaledPlot must be created before either draw method runs,
''' because both only add to it.
''' </summary>
Public Class clsPlottingDrawHeading
    Public xleft, yleft, xright, yright As Double
    Public headings As List(Of String)

    Public lineList As List(Of clsDrawLineSegment)
    Public headingTextLayer, headingStyle As String 'code for a text style
    Public headingwidth, headingGap, headingsHeight As Double
    Public justification As String '0,1,2 left, center, right
    Public chlist As List(Of Double)
    Public dataOpts As Integer
    Public code As String
    Public offset As Double
    Public alignment As String
    Public surface As String
    Public savedProfile As String
    Public chainageList As String
    Public labelStyle As String


    Public localV As clsLocalData
    Public globalV As clsGlobalData


    Public scaledPlot As List(Of clsMyObjectCollection) 'this will contain the plotting when the band has been added.
    Public bandLineHeadTop As String
    Public bandLineHeadBottom As String
    Public bandLineHeadLeft As String
    Public bandLineHeadRight As String

    Public chkLineControl As String
    Public bandLineTop As String
    Public bandLineBottom As String
    Public bandLineLeft As String
    Public bandLineRight As String

    Public parent As clsObjPlotItems1
    Public vanillaDict As clsDictionaryDraw

    ''' <summary>
    ''' Replaces headings with up to two trimmed, non-blank entries. For example, ("  Chainage ",
    ''' "") gives just ["Chainage"]. The add methods need this to run first, because they read
    ''' headings.Count.
    ''' </summary>
    Public Sub addheadingtext(head1 As String, head2 As String)
        Me.headings = New List(Of String)
        Dim head As New List(Of String)
        head.Add(Trim(head1))
        head.Add(Trim(head2))
        For Each item In head
            If item <> "" Then
                Me.headings.Add(item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' When chkLineControl is "1", each side is drawn only if its own flag is "1". Otherwise all
    ''' four sides are drawn, clockwise from the lower-left corner. Every line goes on linelayer,
    ''' and the lines are added to scaledPlot as one collection.
    ''' </summary>
    Public Sub drawHeading(linelayer As String)

        Dim myLine As clsAutocadLine
        Dim lineList As New List(Of clsAutocadLine)
        If Me.chkLineControl = "1" Then
            If Me.bandLineHeadLeft = "1" Then
                myLine = New clsAutocadLine(Me.xleft, Me.yleft, Me.xleft, Me.yright)
                lineList.Add(myLine)
            End If

            If Me.bandLineHeadTop = "1" Then
                myLine = New clsAutocadLine(Me.xleft, Me.yright, Me.xright, Me.yright)
                lineList.Add(myLine)
            End If

            If Me.bandLineHeadRight = "1" Then
                myLine = New clsAutocadLine(Me.xright, Me.yright, Me.xright, Me.yleft)
                lineList.Add(myLine)
            End If

            If Me.bandLineHeadBottom = "1" Then
                myLine = New clsAutocadLine(Me.xright, Me.yleft, Me.xleft, Me.yleft)
                lineList.Add(myLine)
            End If
        Else
            myLine = New clsAutocadLine(Me.xleft, Me.yleft, Me.xleft, Me.yright)
            lineList.Add(myLine)
            myLine = New clsAutocadLine(Me.xleft, Me.yright, Me.xright, Me.yright)
            lineList.Add(myLine)
            myLine = New clsAutocadLine(Me.xright, Me.yright, Me.xright, Me.yleft)
            lineList.Add(myLine)
            myLine = New clsAutocadLine(Me.xright, Me.yleft, Me.xleft, Me.yleft)
            lineList.Add(myLine)
        End If
        For Each myline In lineList
            myline.lineLayer = linelayer
        Next
        Dim newItem As New clsMyObjectCollection
        newItem.updateLines = True
        newItem.updatePolyLines = True
        newItem.updateText = True
        newItem.lines.AddRange(lineList)
        newItem.dictionaryData = Me.vanillaDict
        Me.scaledPlot.Add(newItem)
    End Sub

    ''' <summary>
    ''' If a label style name is given, the style draws the headings and the built-in layout is
    ''' skipped. A name that getstyle cannot find adds nothing at all.
    ''' </summary>
    Public Sub addHeadingsAsText(labelStyle As String, dictHeadLABEL As clsDictionaryDraw)
        If Trim(labelStyle) <> "" Then
            Dim ps As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(labelStyle)
            If ps IsNot Nothing Then

                Dim labelData As New RoadsDrainsCommunicator.clsPlotSettings99
                ' Clearing the style first stops values from an earlier band carrying over. Only
                ' as many head variables are set as there are headings.
                ps.clearData()
                If Me.headings.Count >= 1 Then
                    ps.addToPlotVarString("head1", Me.headings(0))
                End If
                If Me.headings.Count >= 2 Then
                    ps.addToPlotVarString("head2", Me.headings(1))
                End If


                ' The label is anchored at the box's lower-right corner.
                Dim x As Double = Me.xright
                Dim y As Double = Me.yleft

                Dim HoldInfo As New List(Of clsMyObjectCollection)
                ps.addLabel(HoldInfo, x, y, 0.0, 1.0, dictHeadLABEL, parent.globals2.mycurrentCache, labelData)
                Me.scaledPlot.AddRange(HoldInfo)

            End If
        Else
            ' Splits the spare height into equal gaps, one more than the number of headings. For
            ' example, yleft 0, yright 10 and two headings of height 2 give space (10-4)/3 = 2.
            ' That puts texts at y 2 and 6 and leaves a gap of 2 above the top one.
            Dim space As Double = Me.yright - Me.yleft - Me.headings.Count * Me.headingsHeight
            space /= (Me.headings.Count + 1)

            Dim texty As Double = Me.yleft + space
            Dim newItem As New clsMyObjectCollection
            newItem.updateLines = True
            newItem.updatePolyLines = True
            newItem.updateText = True
            newItem.dictionaryData = Me.vanillaDict
            For j = 0 To Me.headings.Count - 1
                Dim myText As New clsAutocadText
                myText.y = texty
                myText.text = Me.headings(j)
                myText.textLayer = Me.headingTextLayer
                myText.textStyle = Me.headingStyle
                Select Case Me.justification
                    ' Left and right placement both keep an inset of one text height from the box
                    ' edge. Centre placement uses the box midpoint.
                    Case "0"
                        'left
                        myText.x = Me.xleft + Me.headingsHeight
                        myText.horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextLeft
                    Case "1"
                        myText.x = (Me.xleft + Me.xright) / 2
                        myText.horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextCenter
                    Case "2"
                        myText.x = Me.xright - Me.headingsHeight
                        myText.horizontalMode = Teigha.DatabaseServices.TextHorizontalMode.TextRight
                End Select
                myText.textAngle = 0.0
                ' Bottom vertical mode makes texty the bottom of each text, which the spacing
                ' above relies on.
                myText.verticalMode = Teigha.DatabaseServices.TextVerticalMode.TextBottom
                myText.textSize = Me.headingsHeight
                newItem.text.Add(myText)

                ' Moves up one text height plus one gap for the next heading.
                texty = texty + Me.headingsHeight + space

            Next
            Me.scaledPlot.Add(newItem)
        End If
    End Sub

End Class

Public Class clsPlottingID
    ''' <summary>
    ''' lastNum is the highest number issued so far. findNUM maps "TYPE|guid" keys to numbers.
    ''' getName indexes findName by number.
    ''' </summary>
    Private lastNum As Integer = 0
    Private findNUM As Dictionary(Of String, Integer)
    Private findName As List(Of String)

    ''' <summary>
    ''' Loads saved numbers at construction, so numbers given out in earlier runs are reused.
    ''' </summary>
    Public Sub New()
        readData()
    End Sub

    ''' <summary>
    ''' Returns blanks for 0, for negative numbers and for numbers past the end of findName.
    ''' Otherwise it splits the stored key into its type and its name.
    ''' </summary>
    Public Sub getName(number As Integer, ByRef name As String, ByRef plotType As String)
        If number < 1 Or number > findName.Count - 1 Then
            name = ""
            plotType = ""
        Else
            Dim parts() As String
            parts = Split(findName(number), "|", , vbTextCompare)
            plotType = parts(0)
            name = parts(1)
        End If
    End Sub

    ''' <summary>
    ''' An existing "XSECT|" key returns its number. A new key takes lastNum + 1 and rewrites the
    ''' file at once. For example, with lastNum 4 a new road gets 5. Dictionary keys are compared
    ''' case-sensitively, whatever Option Compare is set to.
    ''' </summary>
    Public Function getSectionNumber(roadGUID As String) As Integer
        Dim temp As String = "XSECT|" & roadGUID
        If findNUM.ContainsKey(temp) = True Then
            Return findNUM(temp)
        Else
            lastNum += 1
            findNUM.Add(temp, lastNum)
            findName.Add(temp)
            Me.saveData()
            Return lastNum
        End If
    End Function

    ''' <summary>
    ''' Same as getSectionNumber, but with "PROF|" keys. All three key types share one counter, so
    ''' numbers never repeat across types.
    ''' </summary>
    Public Function getprofileNumber(roadGUID As String) As Integer
        Dim temp As String = "PROF|" & roadGUID
        If findNUM.ContainsKey(temp) = True Then
            Return findNUM(temp)
        Else
            lastNum += 1
            findNUM.Add(temp, lastNum)
            findName.Add(temp)
            Me.saveData()
            Return lastNum
        End If
    End Function

    ''' <summary>
    ''' Same scheme, with "MIXED|" keys.
    ''' </summary>
    Public Function getMixedNumber(mixedGUID As String) As Integer
        Dim temp As String = "MIXED|" & mixedGUID
        If findNUM.ContainsKey(temp) = True Then
            Return findNUM(temp)
        Else
            lastNum += 1
            findNUM.Add(temp, lastNum)
            findName.Add(temp)
            Me.saveData()
            Return lastNum
        End If
    End Function

    ''' <summary>
    ''' The first line holds lastNum, and each later line holds the number followed by its key.
    ''' Because the key already contains a "|", each line has three fields, which readData expects.
    ''' </summary>
    Public Sub saveData()
        Dim output As New List(Of String)
        output.Add(lastNum)
        For Each item In findNUM
            Dim sb As New StringBuilder
            appendItem(sb, item.Value)
            appendItem(sb, item.Key)
            output.Add(sb.ToString)
        Next
        File.WriteAllLines(filename, output.ToArray)
    End Sub

    ''' <summary>
    ''' Position 0 of findName is filled with a blank, so the first loaded key lands at index 1.
    ''' With no file present, the lists stay empty and numbering starts from 0.
    ''' </summary>
    Private Sub readData()
        findNUM = New Dictionary(Of String, Integer)
        findName = New List(Of String)
        findName.Add("")
        Dim temp() As String
        Dim parts() As String
        Dim tempNUM As Integer
        Dim tempKey As String

        If PBFileExists(filename) = False Then
            Exit Sub
        End If
        temp = File.ReadAllLines(filename)
        lastNum = Val(temp(0))
        findName.Capacity = UBound(temp, 1) + 10
        For j = 1 To UBound(temp, 1)
            parts = Split(temp(j), "|", , vbTextCompare)
            tempNUM = Val(parts(0))
            ' Rebuilds the key from the type and name fields, trimming each, so that it matches
            ' the keys the get methods build.
            tempKey = Trim(parts(1)) & "|" & Trim(parts(2))
            findName.Add(tempKey)
            findNUM.Add(tempKey, tempNUM)
        Next
    End Sub

    Private Function filename() As String
        Dim rval As String = pbFixed(zdat.filePaths.datafolder) & "plottingID.plotid"
        Return rval
    End Function

End Class

Public Class clsPlottingScales
    Public xscale, yscale As Double

    ''' <summary>
    ''' Writes the two scales, x then y, as one line between &lt;Scales&gt; tags. breakstring takes
    ''' only that inner line.
    ''' </summary>
    Public Sub save(output As List(Of String))
        Dim sb As New StringBuilder
        output.Add("<Scales>")
        appendItem(sb, Me.xscale.ToString("G17"))
        appendItem(sb, Me.yscale.ToString("G17"))
        output.Add(sb.ToString)
        output.Add("</Scales>")
    End Sub

    Public Sub breakstring(data As String)
        Dim temp() As String = Split(data, "|", , vbTextCompare)
        Me.xscale = myUVal(temp(0))
        Me.yscale = myUVal(temp(1))
    End Sub

End Class

Public Class clsBandRange0
    Public lowerLine As Double  'bottom
    Public upperline As Double  'top
    Public bandID As Integer

    ''' <summary>
    ''' Writes lower, upper and band ID in the same order that breakString and clsBandRange1.addBand
    ''' read them.
    ''' </summary>
    Public Function makeString() As String
        Dim sb As New StringBuilder
        appendItem(sb, Me.lowerLine.ToString("G17"))
        appendItem(sb, Me.upperline.ToString("G17"))
        appendItem(sb, Me.bandID)
        Return sb.ToString
    End Function

    Public Sub breakString(data As String)
        Dim parts() As String
        parts = Split(data, "|", , vbTextCompare)
        Me.lowerLine = myUVal(parts(0))
        Me.upperline = myUVal(parts(1))
        ' Val gives 0 for a non-numeric ID, and it does not raise an error.
        Me.bandID = Val(parts(2))
    End Sub

End Class

Public Class clsBandRange1
    Public bandlist As New List(Of clsBandRange0)
    Public Sub New()
    End Sub

    Public Sub save(output As List(Of String))
        output.Add("<Bands>")
        For Each item In Me.bandlist
            output.Add(item.makeString)
        Next
        output.Add("</Bands>")
    End Sub

    Public Sub addBand(dlowerline As Double, dupperline As Double, dbandid As Integer)
        Dim item As New clsBandRange0
        With item
            .lowerLine = dlowerline
            .upperline = dupperline
            .bandID = dbandid
        End With
        Me.bandlist.Add(item)
    End Sub

    ''' <summary>
    ''' Parses the same three-field layout as clsBandRange0.breakString and appends the result as a
    ''' new band.
    ''' </summary>
    Public Sub addBand(data As String)
        Dim item As New clsBandRange0
        Dim parts() As String = Split(data, "|", , vbTextCompare)
        With item
            .lowerLine = myUVal(parts(0))
            .upperline = myUVal(parts(1))
            .bandID = Val(parts(2))
        End With
        Me.bandlist.Add(item)
    End Sub

End Class

Public Class clsPlottingRanges0
    Public startCh, endCh, positionOfTopLine, datumlevelWorld As Double
    Public xoffset As Double

    Public Sub New()
    End Sub

    Public Function makestring() As String
        'code to save as string and not binary
        Dim sb As New StringBuilder
        appendItem(sb, Me.startCh.ToString("G17"))
        appendItem(sb, Me.endCh.ToString("G17"))
        appendItem(sb, Me.positionOfTopLine.ToString("G17"))
        appendItem(sb, Me.datumlevelWorld.ToString("G17"))
        appendItem(sb, Me.xoffset.ToString("G17"))
        Return sb.ToString
    End Function

    ''' <summary>
    ''' On Error Resume Next lets a short line load partly. For example, a four-field line sets the
    ''' first four values and leaves xoffset at its current value, which is 0 on a new object.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim d() As String
        d = Split(data, "|", , vbTextCompare)
        On Error Resume Next
        Me.startCh = myUVal(d(0))
        Me.endCh = myUVal(d(1))
        Me.positionOfTopLine = myUVal(d(2))
        Me.datumlevelWorld = myUVal(d(3))
        Me.xoffset = myUVal(d(4))

    End Sub

End Class
