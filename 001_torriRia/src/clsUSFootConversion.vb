' Converts linear values between the Feet2 and USSurveyFeet3 foot settings and rewrites the
' linearUnit attribute of the first Imperial line in a header held as an array of text lines. The
' public fields are shared state: cboUSFUUT is the configured unit, isMetric turns all the work
' off, inputUnit records what an imported file declared, and scaleFactor is the multiplier that
' convertValue applies. Both fixup routines reset scaleFactor to 1 first, so a value set by
' computeScale or computeScaleIN before a fixup call is lost.
Option Compare Text

Public Class clsUSFootConversion
    Public cboUSFUUT As USFUUT
    Public cbofeeetconversions As USFUUTConvert
    Public isMetric As Boolean
    Public scaleFactor As Double
    Public inputUnit As USFUUT

    ''' <summary>
    ''' Sets scaleFactor for writing values held in the cboUSFUUT unit out in outputUnit. It is 1
    ''' when the two units match, 0.999998 going from Feet2 to another unit, and 1.000002000004
    ''' going from USSurveyFeet3; the two ratios are reciprocals. Any other cboUSFUUT leaves
    ''' scaleFactor unchanged. Example: 100 in Feet2 written as USSurveyFeet3 becomes 99.9998.
    ''' </summary>
    Public Sub computeScale(outputUnit As USFUUT)
        Select Case cboUSFUUT
            Case USFUUT.Feet2
                If outputUnit = USFUUT.Feet2 Then
                    scaleFactor = 1.0#
                Else
                    scaleFactor = 0.999998
                End If
            Case USFUUT.USSurveyFeet3
                If outputUnit = USFUUT.USSurveyFeet3 Then
                    scaleFactor = 1.0#
                Else
                    scaleFactor = 1.000002000004
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Mirror of computeScale for reading, so the ratios are swapped because values arrive in
    ''' inputUnit and become the cboUSFUUT unit. Example: 100 read as USSurveyFeet3 with a Feet2
    ''' setting becomes 100.0002000004.
    ''' </summary>
    Public Sub computeScaleIN(inputUnit As USFUUT)
        Select Case cboUSFUUT
            Case USFUUT.Feet2
                If inputUnit = USFUUT.Feet2 Then
                    scaleFactor = 1.0#
                Else
                    scaleFactor = 1.000002000004
                End If
            Case USFUUT.USSurveyFeet3
                If inputUnit = USFUUT.USSurveyFeet3 Then
                    scaleFactor = 1.0#
                Else
                    scaleFactor = 0.999998
                End If
        End Select
    End Sub

    Public Sub fixupImport(data() As String)
        '
        ' now fixup the read file - according to our setting
        '
        scaleFactor = 1.0#
        ' Defaults inputUnit to the setting, so a file with no readable Imperial unit is treated
        ' as already being in it.
        inputUnit = cboUSFUUT
        ' A metric project or an unspecified setting keeps the scale at 1 and the input unit as
        ' configured.
        If isMetric Then Exit Sub
        If cboUSFUUT = USFUUT.notspecified1 Then Exit Sub
        Dim lquote As String = Chr(34)

        For zx = 0 To UBound(data)
            ' Lines are scanned in order and only the first Metric or Imperial line decides. If a
            ' Metric line comes first, the file carries no foot unit and inputUnit keeps the
            ' setting.
            If InStr(data(zx), "<Metric") > 0 Then
                'there is a value in here so cannot do anything
                Exit Sub
            Else
                If InStr(data(zx), "<Imperial") > 0 Then
                    Dim item1 As String = data(zx)
                    ' IndexOf is case-sensitive, so only the exact spelling linearUnit is found.
                    ' The InStr tests are different: they ignore case under Option Compare Text.
                    Dim startPositionOfChaIn As Integer = item1.IndexOf("linearUnit")
                    Dim thestartpositionofthedoublequote1 = 0
                    Dim eqSigns As Integer = 0
                    If startPositionOfChaIn >= 0 Then
                        ' Equals signs and double quotes share one counter, so the third hit is
                        ' normally the closing quote of linearUnit="value": the = counts 1, the
                        ' opening quote 2 and the closing quote 3.
                        For zy = startPositionOfChaIn To item1.Length - 1
                            If item1(zy) = "=" Then
                                eqSigns += 1
                            End If
                            If item1(zy) = lquote Then
                                eqSigns += 1
                                If eqSigns = 3 Then
                                    thestartpositionofthedoublequote1 = zy
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    ' Zero means no closing quote was found, so the unit is only taken from a
                    ' complete attribute.
                    If thestartpositionofthedoublequote1 > 0 Then
                        Dim info1 As String = item1.Substring(startPositionOfChaIn)
                        ' USSurveyFoot is tested first because it also contains Foot, and InStr
                        ' ignores case here, so foot matches too. The text searched runs from
                        ' linearUnit to the end of the line.
                        If InStr(info1, "USSurveyFoot") > 0 Then
                            inputUnit = USFUUT.USSurveyFeet3
                        Else
                            If InStr(info1, "Foot") > 0 Then
                                inputUnit = USFUUT.Feet2
                            End If
                        End If
                    End If
                    'we got an imperial section
                    Exit Sub
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prepares the header for export in the output unit, changing data in place. A Metric tag on a
    ''' line is renamed Imperial, and the linearUnit value on the first Imperial line is replaced.
    ''' </summary>
    Public Sub fixupheaderWRITE(data() As String)
        '
        ' now fixup the read file - according to our setting
        '
        scaleFactor = 1.0#
        If isMetric Then Exit Sub

        Dim outputunit As USFUUT
        outputunit = cboUSFUUT
        ' The user is asked only in prompt2 mode. If showform returns False, the setting stays the
        ' output unit and scaleFactor stays 1.
        If cbofeeetconversions = USFUUTConvert.prompt2 Then
            'sort out the outputunit now
            Dim frmSF As New clsfrmUSSurveyFeet
            frmSF.settings = Me
            If frmSF.showform() Then
                outputunit = frmSF.selectedOutput
                'there is a special parameter here which is set and we use it when writing only
                scaleFactor = frmSF.scalefactor
            End If
        End If

        Dim lquote As String = Chr(34)
        Dim newtext As String
        For zx = 0 To UBound(data)
            If InStr(data(zx), "<Metric") > 0 Then
                ' The opening and closing Metric tags are both renamed on this same line, which
                ' then falls into the Imperial branch below.
                data(zx) = Replace(data(zx), "<Metric", "<Imperial", 1, -1, CompareMethod.Text)
                data(zx) = Replace(data(zx), "</Metric>", "</Imperial>", 1, -1, CompareMethod.Text)
            End If
            If InStr(data(zx), "<Imperial") > 0 Then
                Dim item1 As String = data(zx)
                Dim startPositionOfChaIn As Integer = item1.IndexOf("linearUnit")
                Dim thestartpositionofthedoublequote1 = 0
                Dim eqSigns As Integer = 0
                If startPositionOfChaIn >= 0 Then
                    For zy = startPositionOfChaIn To item1.Length - 1
                        If item1(zy) = "=" Then
                            eqSigns += 1
                        End If
                        If item1(zy) = lquote Then
                            eqSigns += 1
                            If eqSigns = 3 Then
                                thestartpositionofthedoublequote1 = zy
                                Exit For
                            End If
                        End If
                    Next
                End If
                If thestartpositionofthedoublequote1 > 0 Then
                    ' The attribute from linearUnit through its closing quote is cut out and
                    ' replaced whole, keeping the text on either side of it.
                    Dim startItem As String = item1.Substring(0, startPositionOfChaIn)
                    Dim EndItem As String = item1.Substring(thestartpositionofthedoublequote1 + 1)
                    Select Case outputunit
                        ' An unspecified setting is written out as foot.
                        Case USFUUT.Feet2, USFUUT.notspecified1
                            newtext = "linearUnit=" + lquote + "foot" + lquote
                        Case USFUUT.USSurveyFeet3
                            newtext = "linearUnit=" + lquote + "USSurveyFoot" + lquote
                    End Select
                    data(zx) = startItem + newtext + EndItem
                End If
                'we got an imperial section
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Multiplies by the scaleFactor left by the last computeScale, computeScaleIN or fixup call.
    ''' </summary>
    Public Function convertValue(value As Double) As Double
        Return value * scaleFactor
    End Function
End Class
