' Spacing styles decide where set-out chainages fall along an alignment. clsSetOutSpacingStyle0
' keeps one style's settings, turns them into a pipe-separated line and back, and builds a sorted
' chainage list for a named alignment. The collection class stores styles by upper-cased name,
' loads and saves them as SpacingStyles.txt in the common folder, and feeds their names to combo
' lists. It raises spacingStylesChanged when a style is added or deleted. readSetOutSpacingStyles
' loads only on its first call, so lookups depend on it having run.
Option Compare Text
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports rendaRo.FileInputOutput
Imports rendaRo.StringManipulation

Public Class clsSetOutSpacingStyle0
    Public cboSpacingStyleName As String
    Public txtDTangentSpacing As Double
    Public txtDFractionValue As Double
    Public txtDEqualSpacing As Double
    Public txtdSwitchOverLength As Double
    Public optMethod As Integer

    ''' <summary>
    ''' Field 0 is the SpacingStyle tag, so breakString reads values from index 1. Numbers are
    ''' written in the invariant culture so that Val reads the dot decimal back.
    ''' </summary>
    Public Function makeString() As String
        Dim sb As New StringBuilder
        sb.Append("SpacingStyle|")
        sb.Append(cboSpacingStyleName)
        sb.Append("|")
        sb.Append(txtDTangentSpacing.ToString(CultureInfo.InvariantCulture))
        sb.Append("|")
        sb.Append(txtDFractionValue.ToString(CultureInfo.InvariantCulture))
        sb.Append("|")
        sb.Append(txtDEqualSpacing.ToString(CultureInfo.InvariantCulture))
        sb.Append("|")
        sb.Append(txtdSwitchOverLength.ToString(CultureInfo.InvariantCulture))
        sb.Append("|")
        sb.Append(optMethod.ToString)
        sb.Append("|")
        Return sb.ToString
    End Function
    Public Sub breakString(ByVal data As String)
        Dim arr() As String
        arr = Split(data, "|")
        ' On a short line each failing index is skipped, leaving those fields at their earlier
        ' values.
        On Error Resume Next
        cboSpacingStyleName = arr(1)
        txtDTangentSpacing = Val(arr(2))
        txtDFractionValue = Val(arr(3))
        txtDEqualSpacing = Val(arr(4))
        txtdSwitchOverLength = Val(arr(5))
        optMethod = Val(arr(6))
    End Sub
    ''' <summary>
    ''' Both spacings are forced to at least 1 so the step counts stay finite. Every segment's start
    ''' and end chainage goes into the list, plus the steps between them. Keys formatted to three
    ''' decimals drop repeats, and the sorted values fill chList from index 1, leaving index 0
    ''' unused.
    ''' </summary>
    Public Sub makeList(ByVal alignmentName As String, ByRef chList() As modStructures.makeChainageListTYPE)
        Dim blnProceed As Boolean
        Dim alNum As Integer = myalign.findAlignment(alignmentName)
        Dim setUpSpacing As Double
        Dim setOutSpacing As Double
        Dim step1 As Double
        Dim j As Integer
        Dim n As Integer
        Dim alSeg As myAlignmentSegmentTYPE
        Dim CL As New Dictionary(Of String, Double)
        Dim strn As String
        Dim newListy As List(Of Double)
        If txtDTangentSpacing < 1 Then txtDTangentSpacing = 1
        If txtDEqualSpacing < 1 Then txtDEqualSpacing = 1
        ' get curves and tangents
        n = myalign.numSegs(alNum)
        For i As Integer = 0 To n
            blnProceed = False
            myalign.returnElement(alNum, i, alSeg)
            ' Segments whose start or end chainage exceeds 100000000 in magnitude are left out
            ' entirely.
            If Math.Abs(alSeg.startChain) > 100000000.0# Then Continue For
            If Math.Abs(alSeg.endChain) > 100000000.0# Then Continue For
            Dim isSwitch As Boolean = False
            strn = Format(alSeg.startChain, "#####0.000")
            If Not CL.ContainsKey(strn) Then CL.Add(strn, alSeg.startChain)

            strn = Format(alSeg.endChain, "#####0.000")
            If Not CL.ContainsKey(strn) Then CL.Add(strn, alSeg.endChain)

            ' Types A and C use the equal spacing; under method 1, a curve shorter than the
            ' switch-over length is split by the fraction instead. Types T, L and S use the
            ' tangent spacing.
            Select Case alSeg.curveType
                Case "A", "C"
                    If optMethod = 1 Then
                        If alSeg.endChain - alSeg.startChain < txtdSwitchOverLength Then
                            isSwitch = True
                        Else
                            setOutSpacing = txtDEqualSpacing
                        End If
                    Else
                        setOutSpacing = txtDEqualSpacing
                    End If
                    blnProceed = True
                Case "T", "L"

                    setOutSpacing = txtDTangentSpacing
                Case "S"

                    setOutSpacing = txtDTangentSpacing
            End Select
            ' In the switch case, a fraction below 0.005 becomes 0.25, so a 40-long curve steps by
            ' 10 from its start. Otherwise the base is the multiple of the spacing at or below the
            ' start: start 105, end 170 and spacing 20 give base 100, then 120, 140 and 160 are
            ' added, and 180 stops the loop.
            If isSwitch Then
                If txtDFractionValue < 0.005 Then txtDFractionValue = 0.25
                setOutSpacing = (alSeg.endChain - alSeg.startChain) * txtDFractionValue
                setUpSpacing = alSeg.startChain
                j = 3 + Int((alSeg.endChain - alSeg.startChain) / setOutSpacing)

            Else
                j = 3 + Int((alSeg.endChain - alSeg.startChain) / setOutSpacing)
                setUpSpacing = Int(alSeg.startChain / setOutSpacing) * setOutSpacing
            End If
            ' Pulls the base back one step when it sits on the start, so the first step lands on
            ' the start itself rather than one step past it. With start 100 and spacing 20, the
            ' base becomes 80 and the loop reaches 100 first.
            If setUpSpacing + 0.0001 > alSeg.startChain Then
                setUpSpacing = setUpSpacing - setOutSpacing
            End If
            For k As Integer = 1 To j
                setUpSpacing = setUpSpacing + setOutSpacing
                If setUpSpacing >= alSeg.endChain Then Exit For
                If setUpSpacing + 0.0001 >= alSeg.startChain Then
                    strn = Format(setUpSpacing, "#####0.000")
                    If Not CL.ContainsKey(strn) Then CL.Add(strn, setUpSpacing)
                End If

            Next k

        Next
        newListy = New List(Of Double)
        For Each item As KeyValuePair(Of String, Double) In CL
            newListy.Add(item.Value)
        Next
        newListy.Sort()
        ReDim chList(newListy.Count)
        For i As Integer = 0 To newListy.Count - 1
            chList(i + 1).chainage = newListy(i)
        Next

    End Sub

End Class
Public Class clsSetOutSpacingStyleCollection1
    Dim spacingStyles As New Dictionary(Of String, clsSetOutSpacingStyle0)

    Dim dataRead As Boolean
    Public Event spacingStylesChanged()
    ''' <summary>
    ''' Writes one line per style in dictionary order, replacing the whole file.
    ''' </summary>
    Public Sub saveSetOutSpacingStyles()
        Dim space As New List(Of String)
        For Each sty As KeyValuePair(Of String, clsSetOutSpacingStyle0) In spacingStyles
            space.Add(sty.Value.makeString)

        Next

        File.WriteAllLines(pbFixed(zdat.filePaths.commonFolder) & "SpacingStyles.txt", space.ToArray)
    End Sub
    Public Sub readSetOutSpacingStyles()
        ' The flag is set before reading, so a missing file or a bad line is never retried. Any
        ' exception, including a repeated name in Dictionary.Add, ends loading silently and keeps
        ' the styles read so far.
        If dataRead Then Exit Sub
        dataRead = True
        Dim space() As String
        Dim name1 As String
        Try
            space = File.ReadAllLines(pbFixed(zdat.filePaths.commonFolder) & "SpacingStyles.txt")
            For Each dat As String In space
                Dim ss As New clsSetOutSpacingStyle0
                ss.breakString(dat)
                name1 = ss.cboSpacingStyleName.ToUpper
                spacingStyles.Add(name1, ss)
            Next
        Catch ex As Exception

        End Try
    End Sub
    Public Function styleExists(ByVal name As String) As Boolean
        ' Keys are upper-cased because the Dictionary compares case-sensitively; Option Compare
        ' Text does not change that.
        If spacingStyles.ContainsKey(name.ToUpper) Then Return True
        Return False
    End Function
    Public Function findStyle(ByVal name As String) As clsSetOutSpacingStyle0
        Dim styleName As String = name.ToUpper
        If spacingStyles.ContainsKey(styleName) Then Return spacingStyles(styleName)
        Return Nothing
    End Function
    Public Sub addStyle(aSpace As clsSetOutSpacingStyle0)
        Dim spaceyName As String = aSpace.cboSpacingStyleName.ToUpper
        If spacingStyles.ContainsKey(spaceyName) Then spacingStyles.Remove(spaceyName)
        spacingStyles.Add(spaceyName, aSpace)
        RaiseEvent spacingStylesChanged()
    End Sub
    ''' <summary>
    ''' The fixed choices and the separator come first, then the style names sorted on their own, so
    ''' the fixed entries stay at the top.
    ''' </summary>
    Public Sub fillCombo(cbo As List(Of String))
        cbo.Add("")
        cbo.Add("Chainages")
        cbo.Add("Left Setout")
        cbo.Add("Right Setout")
        cbo.Add("Ch File")
        cbo.Add("Ch & Number File")
        cbo.Add("--------")
        Dim sacey As New List(Of String)
        For Each spas As KeyValuePair(Of String, clsSetOutSpacingStyle0) In spacingStyles
            sacey.Add(spas.Value.cboSpacingStyleName)
        Next
        sacey.Sort()
        cbo.AddRange(sacey)

    End Sub
    Public Sub fillCombo(cbo As ComboBox)
        cbo.Items.Clear()
        cbo.Sorted = True
        For Each spas As KeyValuePair(Of String, clsSetOutSpacingStyle0) In spacingStyles
            cbo.Items.Add(spas.Value.cboSpacingStyleName)
        Next

    End Sub
    Public Sub fillComboStuff(combostuff As clsComboOptions)

        For Each spas As KeyValuePair(Of String, clsSetOutSpacingStyle0) In spacingStyles
            combostuff.addTRX1(spas.Value.cboSpacingStyleName)
        Next

    End Sub
    Public Sub deleteStyle(name As String)
        Dim spaceyName As String = name.ToUpper
        If spacingStyles.ContainsKey(spaceyName) Then spacingStyles.Remove(spaceyName)
        ' The event is raised even when no style of that name existed.
        RaiseEvent spacingStylesChanged()
    End Sub

End Class
