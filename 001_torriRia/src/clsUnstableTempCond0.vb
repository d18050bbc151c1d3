' Reads the unstable-ground template file and picks a template for a given slope.
' clsUnstableTempCond1 parses the file section by section into named clsUnstableTemplate1 layer
' lists, slope-range conditions, and a pair of cut and fill codes. It then links each condition to
' its cut and fill templates by name. findcondition returns the first condition whose range takes
' the slope, and the last two classes turn chosen results into report lines.
Option Compare Text
Public Class clsUnstableTempCond0
    Implements IMakeBreak

    Public slope1 As Double
    Public slope2 As Double
    Public unstableTemplateNameCUT As String = ""
    Public unstableTemplateNameFILL As String
    Public unstableTemplateCUT As clsUnstableTemplate1 = Nothing
    Public unstableTemplateFILL As clsUnstableTemplate1
    Public startChainage As Double
    Public endChainage As Double



    Public Sub breakString(ByVal data As String) Implements IMakeBreak.breakString
        Dim aa() As String
        aa = Split(data, ",", , 1)
        ' With Resume Next, a missing field leaves its member at its previous value. For example,
        ' '5,10,SOFT' sets both slopes and the cut name but leaves the fill name unchanged.
        On Error Resume Next
        slope1 = Val(aa(0))
        slope2 = Val(aa(1))
        If slope1 > slope2 Then swapDouble(slope1, slope2)
        ' Names are upper-cased and trimmed so they line up with the upper-cased template names
        ' that findTemplate searches.
        unstableTemplateNameCUT = Trim(UCase(aa(2)))
        unstableTemplateNameFILL = Trim(UCase(aa(3)))
    End Sub

    ''' <summary>
    ''' Reads a chainage range instead of slopes, and the single template name in field 2 serves for
    ''' both cut and fill.
    ''' </summary>
    Public Sub breakRoadString(ByVal data As String)
        Dim aa() As String
        aa = Split(data, ",", , 1)
        On Error Resume Next
        startChainage = Val(aa(0))
        endChainage = Val(aa(1))
        unstableTemplateNameCUT = Trim(UCase(aa(2)))
        unstableTemplateNameFILL = unstableTemplateNameCUT

    End Sub

    Public Function makeKey() As String Implements IMakeBreak.makeKey

    End Function

    Public Property ObjectHandle As String Implements IMakeBreak.ObjectHandle
        Get

        End Get
        Set(value As String)

        End Set
    End Property

    Public Function makeARDString() As String Implements IMakeBreak.makeARDString
    End Function
End Class
Public Class clsUnstableTempCond1
    Public unstableConditionsList As New List(Of clsUnstableTempCond0)
    Public unstableTemplates As clsUnstableTemplate2
    Public cutCode As String = ""
    Public fillCode As String = ""
    ''' <summary>
    ''' Construction reads the file at once, so a new instance reflects the file as it stands at
    ''' that moment.
    ''' </summary>
    Public Sub New()
        readinthelist()
    End Sub

    Public Function filename() As String
        Return zdat.filePaths.datafolder & "Unstable.Templates"
    End Function

    Public Sub readinthelist()
        Dim entries() As String
        Dim ca As clsUnstableTemplate1 = Nothing
        Dim lc As clsUnstableTempCond0 = Nothing
        Dim type As Integer = -1
        Dim line As String
        Dim cleanline As String

        unstableConditionsList = New List(Of clsUnstableTempCond0)
        unstableTemplates = New clsUnstableTemplate2

        ' With no file, both lists stay empty and findcondition returns Nothing for any slope.
        If Not PBFileExists(filename) Then Exit Sub

        entries = IO.File.ReadAllLines(filename)
        For Each line In entries
            ' Lines are upper-cased before parsing, so tags, names and codes are all matched and
            ' stored in upper case.
            cleanline = UCase(Trim(line))
            If cleanline = "" Then Continue For
            If Mid(cleanline, 1, 1) = "#" Then Continue For

            ' A closing tag ends the current section. Data lines after it and before the next
            ' opening tag are ignored because type is -1.
            If Mid(cleanline, 1, 2) = "</" Then
                ca = Nothing
                lc = Nothing
                type = -1
            ElseIf InStr(cleanline, "<NAME>", CompareMethod.Text) > 0 Then
                type = 0
                ca = New clsUnstableTemplate1
                ' The template name is whatever remains of the line once the tag is removed, so
                ' '<NAME> Soft Clay' becomes 'SOFT CLAY'.
                ca.name = Trim(Replace(cleanline, "<NAME>", "", , , CompareMethod.Text))
                unstableTemplates.unstableList.Add(ca)
            ElseIf InStr(cleanline, "<CODECUTFILL>", CompareMethod.Text) > 0 Then
                type = 2
            ElseIf InStr(cleanline, "<SELECTION>", CompareMethod.Text) > 0 Then
                type = 1
            Else
                ' Type 0 is only ever set together with a new template in ca, so every layer row
                ' has a template to join.
                Select Case type
                    Case 0
                        Dim t7 As New clsUnstableTemplate0
                        t7.breakString(cleanline)
                        ca.unstable.Add(t7)
                    Case 1
                        lc = New clsUnstableTempCond0
                        lc.breakString(cleanline)
                        unstableConditionsList.Add(lc)
                    Case 2
                        ' Only the last <CODECUTFILL> line counts. A line with a single field sets
                        ' cutCode, and the caught error leaves fillCode as it was.
                        Dim aa() As String = Split(cleanline, ",", , 1)
                        Try
                            cutCode = aa(0)
                            fillCode = aa(1)
                        Catch ex As Exception

                        End Try

                End Select
            End If
        Next line
        ' Names are resolved only after the whole file is read, so a selection may name a template
        ' defined further down. An unknown name leaves the link as Nothing.
        For Each t In unstableConditionsList
            t.unstableTemplateCUT = unstableTemplates.findTemplate(t.unstableTemplateNameCUT)
            t.unstableTemplateFILL = unstableTemplates.findTemplate(t.unstableTemplateNameFILL)
        Next t
    End Sub

    ''' <summary>
    ''' Conditions are tried in file order, so where ranges overlap the earlier one wins. The test
    ''' uses inBetweenWithTolerance with a tolerance of 0.001.
    ''' </summary>
    Public Function findcondition(ByVal slope As Double) As clsUnstableTempCond0
        For Each tt In unstableConditionsList
            If inBetweenWithTolerance(slope, tt.slope1, tt.slope2, 0.001) Then
                findcondition = tt
                Exit Function
            End If
        Next tt

        Return Nothing
    End Function
End Class
Public Class clsunstableChainageSelection
    Public startCh As Double
    Public endCh As Double
    Public selection As clsUnstableTempCond0
    Public cllevel As Double
    Public offset As Double
    Public offsetlevel As Double
    Public slope As Double
    Public isCut As Boolean
    ''' <summary>
    ''' Each number goes through myUtility.fPbFormat, the slope with one decimal and the rest with
    ''' three. The cut or fill template name is then chosen by isCut, so selection must be set.
    ''' </summary>
    Public Function makestringOneCh() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append(myUtility.fPbFormat(startCh, 12, 3))
        sb.Append(myUtility.fPbFormat(cllevel, 12, 3))
        sb.Append(myUtility.fPbFormat(offset, 12, 3))
        sb.Append(myUtility.fPbFormat(offsetlevel, 12, 3))
        sb.Append(myUtility.fPbFormat(slope, 12, 1))
        sb.Append("%  ")
        If isCut Then
            sb.Append(selection.unstableTemplateNameCUT)
        Else
            sb.Append(selection.unstableTemplateNameFILL)
        End If

        makestringOneCh = sb.ToString
    End Function
End Class
Public Class clsUnstableResults0
    Public chainage As Double
    Public UnstableName As String
    Public Function makestring() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append(Trim(myUtility.fPbFormat(chainage, 12, 3)))
        sb.Append("  ,  ")
        sb.Append(UnstableName)
        Return sb.ToString
    End Function


End Class
