Option Compare Text

''' <summary>
''' Title text options. breakString reads 21 fields after the tag, in the same order makeARDString
''' writes them.
''' </summary>
Public Class clsAddTitles

    ''' <summary>
    ''' optPosition is stored and written back as text only. It is trimmed on read and not
    ''' interpreted anywhere in this class.
    ''' </summary>
    Public optPosition As String
    ''' <summary>
    ''' The offsets are the only numeric fields. They are written through fPbFormat with 10 and 3
    ''' and read back with Val, so a field that does not start with a number reads as 0.
    ''' </summary>
    Public txtXOffset As Double, txtYOffset As Double, txtInitial As String
    Public txtRoadPrefix As String, txtRoadSuffix As String
    Public txtStartPrefix As String, txtStartSuffix As String
    Public txtEndPrefix As String, txtEndSuffix As String
    Public txtHPrefix As String, txtHSuffix As String
    Public txtVPrefix As String, txtVSuffix As String
    ''' <summary>
    ''' The chk fields hold raw text and are tested only through stringIsYes in makePlottedText.
    ''' breakString trims them but does not pass them through noComma.
    ''' </summary>
    Public chkRoadName As String, chkStartChainage As String, chkEndChainage As String
    Public chkHorizontal As String, chkShowVertical As String, chkStartNew1 As String
    Public chkStartNew2 As String
    Public parameters As String
    '
    '--------------------------------------------------------------------------------
    Private Sub Class_Initialize_Renamed()
        '--------------------------------------------------------------------------------
    End Sub
    ''' <summary>
    ''' Class_Initialize_Renamed has an empty body. A new instance therefore starts with every
    ''' string Nothing and both offsets 0 until breakString fills them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    '
    '--------------------------------------------------------------------------------
    Public Function makeARDString(Optional ByRef useNumber As Boolean = False) As String
        '--------------------------------------------------------------------------------
        Dim s As String
        ' The tag is entry 51 of ts, using its a member when useNumber is True and its t member
        ' otherwise. Either way it sits at position 0, which breakString skips.
        If useNumber = True Then
            s = ts(51).a & ","
        Else
            s = ts(51).t & ","
        End If
        ' AddToString appends each value followed by a comma. The record therefore ends with a
        ' comma, and Split in breakString gives one empty element after index 21.
        s = AddToString(s, optPosition)
        '
        Dim b As String = Trim(myUtility.fPbFormat(txtXOffset, 10, 3))
        ' The order of these calls fixes the indexes breakString reads. Position 1 is optPosition,
        ' 2 and 3 are the offsets, 4 to 14 are the texts, and 15 to 21 are the flags.
        s = AddToString(s, b)
        b = Trim(myUtility.fPbFormat(txtYOffset, 10, 3))
        s = AddToString(s, b)
        '
        s = AddToString(s, txtInitial)
        s = AddToString(s, txtRoadPrefix)
        s = AddToString(s, txtRoadSuffix)
        s = AddToString(s, txtStartPrefix)
        s = AddToString(s, txtStartSuffix)
        s = AddToString(s, txtEndPrefix)
        s = AddToString(s, txtEndSuffix)
        s = AddToString(s, txtHPrefix)
        s = AddToString(s, txtHSuffix)
        s = AddToString(s, txtVPrefix)
        s = AddToString(s, txtVSuffix)
        '
        s = AddToString(s, chkRoadName)
        s = AddToString(s, chkStartChainage)
        s = AddToString(s, chkEndChainage)
        '
        s = AddToString(s, chkHorizontal)
        s = AddToString(s, chkShowVertical)
        s = AddToString(s, chkStartNew1)
        s = AddToString(s, chkStartNew2)
        makeARDString = s
    End Function
    '
    '--------------------------------------------------------------------------------
    Public Sub breakString(ByRef param As String)
        '--------------------------------------------------------------------------------
        Dim bits() As String
        parameters = param
        ' Set before Split so that a short record leaves the missing fields unchanged instead of
        ' raising. parameters keeps the raw line.
        On Error Resume Next
        bits = Split(param, ",")
        ' Field 0 holds the tag and is skipped. Each later index matches the position
        ' makeARDString writes.
        optPosition = Trim(bits(1))
        '
        txtXOffset = Val(bits(2))
        txtYOffset = Val(bits(3))
        '
        txtInitial = noComma(Trim(bits(4)))
        txtRoadPrefix = noComma(Trim(bits(5)))
        txtRoadSuffix = noComma(Trim(bits(6)))
        txtStartPrefix = noComma(Trim(bits(7)))
        txtStartSuffix = noComma(Trim(bits(8)))
        txtEndPrefix = noComma(Trim(bits(9)))
        txtEndSuffix = noComma(Trim(bits(10)))
        txtHPrefix = noComma(Trim(bits(11)))
        txtHSuffix = noComma(Trim(bits(12)))
        txtVPrefix = noComma(Trim(bits(13)))
        txtVSuffix = noComma(Trim(bits(14)))
        '
        chkRoadName = Trim(bits(15))
        chkStartChainage = Trim(bits(16))
        chkEndChainage = Trim(bits(17))
        '
        chkHorizontal = Trim(bits(18))
        chkShowVertical = Trim(bits(19))
        chkStartNew1 = Trim(bits(20))
        chkStartNew2 = Trim(bits(21))
    End Sub
    '
    '--------------------------------------------------------------------------------
    Private Function AddToString(ByRef startStr As String, ByRef newBit As String) As String
        '--------------------------------------------------------------------------------
        AddToString = startStr & newBit & ","
    End Function
    '
    '--------------------------------------------------------------------------------
    Public Sub makePlottedText(ByRef roadName As String, _
                                ByRef hScale As Double, _
                                ByRef vScale As Double, _
                                ByRef startCh As Double, _
                                ByRef endCh As Double, _
                            ByRef textData() As String)
        '--------------------------------------------------------------------------------
        Dim myString As String, counter As Integer
        Dim hs As String, vs As String
        ' textData is filled from index 1, and index 0 stays unused. There are at most three
        ' lines, because counter can rise only twice.
        ReDim textData(3)

        counter = 1
        ' The initial text always starts the first line. When chkStartNew1 is not yes, it shares
        ' that line with the road and chainage text.
        myString = removeUnder(txtInitial)
        If stringIsYes(chkStartNew1) = True Then
            textData(counter) = myString
            counter = counter + 1
            myString = ""
        End If

        If stringIsYes(chkRoadName) = True Then
            ' Each part is built as prefix, value, suffix with no separator, so any spacing must
            ' come from the prefix and suffix texts. The road name is passed through
            ' myalign.guidstuffCH with GUIDSTuff.output.
            myString = myString & _
                        removeUnder(txtRoadPrefix) & _
                        myalign.guidstuffCH(roadName, GUIDSTuff.output) & _
                        removeUnder(txtRoadSuffix)
        End If

        If stringIsYes(chkStartChainage) = True Then
            ' Chainages use the same fPbFormat call and Trim as the offsets in makeARDString,
            ' without the trailing-zero and trailing-decimal helpers the scales use.
            myString = myString & _
                        removeUnder(txtStartPrefix) & _
                        Trim(myUtility.fPbFormat(startCh, 10, 3)) & _
                        removeUnder(txtStartSuffix)
        End If

        If stringIsYes(chkEndChainage) = True Then
            myString = myString & _
                        removeUnder(txtEndPrefix) & _
                        Trim(myUtility.fPbFormat(endCh, 10, 3)) & _
                        removeUnder(txtEndSuffix)
        End If

        ' A line break after the road and chainage text, before the scales.
        If stringIsYes(chkStartNew2) = True Then
            textData(counter) = myString
            counter = counter + 1
            myString = ""
        End If

        If stringIsYes(chkHorizontal) = True Then
            ' The scale is formatted with three decimals before the trailing-zero and
            ' trailing-decimal helpers run.
            hs = Trim(myUtility.fPbFormat(hScale, 10, 3))
            hs = removeTrailingZero(hs)
            hs = removeTrailingDecimal(hs)
            myString = myString & _
                        removeUnder(txtHPrefix) & _
                        hs & _
                        removeUnder(txtHSuffix)

        End If

        If stringIsYes(chkShowVertical) = True Then
            ' This uses the same three-step formatting as the horizontal scale. When both scales
            ' are on they are joined directly, so any separator must be in the H suffix or V
            ' prefix.
            vs = Trim(myUtility.fPbFormat(vScale, 10, 3))
            vs = removeTrailingZero(vs)
            vs = removeTrailingDecimal(vs)
            myString = myString & _
                        removeUnder(txtVPrefix) & _
                        vs & _
                        removeUnder(txtVSuffix)
        End If
        ' The last line is always stored, even when empty. For example, it is empty when
        ' chkStartNew2 is yes and neither scale flag is.
        textData(counter) = myString
        ' Trims the array so its upper bound is the last line filled, for example 1 when no break
        ' flag is set.
        ReDim Preserve textData(counter)
    End Sub

End Class
