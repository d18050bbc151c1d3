' Stores the layout settings of plotted text items and x/y offsets, and turns looked-up values
' into display strings. Both classes save their settings with makeARDString as pipe-delimited text
' and restore them with breakstring, so field order in each pair must match. For clsPlotTextItem0,
' breakstring ends by calling setDataType, which derives dataType and isChainage from itemName.
' plottedvalue, plottedABS and checkPositive look itemName up in a dictionary of textDataToDraw
' and branch on its thetype; a "|" result marks a missing or null value. Option Compare Text makes
' string comparisons such as itemName = "plExtra" and the Select Case on itemName
' case-insensitive.
Option Compare Text
Imports System.Text
Public Class clsPlotTextItem0
#Region "Class level variables"
    Public itemName As String 'link to database item to be laid out
    Public prefix As String 'String to prepend to plotted value
    Public suffix As String 'String to append to plotted value
    Public decimals As Integer 'number of decimal places/zero pad to required length
    ''' <summary>
    ''' Derived by setDataType from itemName and not written by makeARDString, so it is rebuilt on
    ''' every parse.
    ''' </summary>
    Public dataType As Integer = 0 ' come chack at input to set vast majority of items 0=other, 1=Cut Quantity, 2 = fill quantity, 
    Public isChainage As Boolean = False 'string to be displayed as extractded chainage
    Public chkRemoveTrailingDecimals As String
    Public chkRemoveTrailingZero As String
    Public GUID As String
    Public chkNewLine As String
    Public aboveBelow As String
    Public lineID As Integer
    Public multiLineParent As clsPlotDrawTextItem1
#End Region
    ''' <summary>
    ''' Writes ten fields, each followed by "|", so the result ends in a pipe; positions 0 to 9 must
    ''' stay aligned with the indexes read in breakstring.
    ''' </summary>
    Public Function makeARDString() As String
        Dim sb As New StringBuilder
        sb.Append(itemName)
        sb.Append("|")
        sb.Append(prefix)
        sb.Append("|")
        sb.Append(suffix)
        sb.Append("|")
        sb.Append(decimals)
        sb.Append("|")
        sb.Append(Me.chkRemoveTrailingDecimals)
        sb.Append("|")
        sb.Append(Me.chkRemoveTrailingZero)
        sb.Append("|")
        sb.Append(Me.GUID)
        sb.Append("|")
        sb.Append(Me.chkNewLine)
        sb.Append("|")
        sb.Append(Me.aboveBelow)
        sb.Append("|")
        sb.Append(Me.lineID)
        sb.Append("|")
        Return sb.ToString
    End Function
    ''' <summary>
    ''' For "plExtra" items, the next entry of extras is used in place of a dictionary value.
    ''' extracount is ByRef and is incremented before use, so a caller starting at -1 with two
    ''' extras gets extras(0), then extras(1), then "|".
    ''' </summary>
    Public Function plottedvalue(ByVal plotvar As Dictionary(Of String, textDataToDraw), ByVal extras As List(Of String), ByRef extracount As Integer) As String
        Dim p As String
        If itemName = "plExtra" Then
            extracount += 1
            If extracount < extras.Count Then
                p = extras(extracount)
            Else
                p = "|"
            End If
            Return p
        End If
        If plotvar.ContainsKey(itemName) Then 'a matching value has been passed rom the database
            Dim a As textDataToDraw = plotvar(itemName)

            Select Case a.thetype 'how to process
                Case "D"
                    ' A magnitude above 1e23 is treated as a null marker and returns "|" before
                    ' any formatting.
                    If Math.Abs(a.dataDub) > 1.0E+23 Then Return "|" 'a null value
                    If isChainage Then
                        ' Chainage text takes its prefix, suffix and symbol from zdat.myDefaults
                        ' rather than from this item's prefix and suffix.
                        p = Trim(makeChString(a.dataDub, zdat.myDefaults.txtSCHFAnnoP, zdat.myDefaults.txtSCHFAnnoS, zdat.myDefaults.txtSCHFAnnoSym, decimals, chkRemoveTrailingZero, chkRemoveTrailingDecimals))
                    Else
                        p = Trim(myUtility.fPbFormat(a.dataDub, 15, decimals))

                        ' Each cleanup step runs only when its flag is exactly "1".
                        If chkRemoveTrailingZero = "1" Then p = removeTrailingZero(p)
                        If chkRemoveTrailingDecimals = "1" Then p = removeTrailingDecimal(p)
                    End If
                Case "S"
                    p = Trim(a.dataStr)
                Case "I"
                    ' The all-"#" pattern prints no leading zeros, and a value of 0 formats to an
                    ' empty string.
                    p = Trim(Format(a.dataInt, "##########"))
                Case Else

            End Select
        Else
            p = "|"
        End If
        Return p
    End Function
    ''' <summary>
    ''' Works like plottedvalue but formats absolute values and skips chainage and trailing cleanup.
    ''' A missing key gives "" here, whereas the null marker still gives "|".
    ''' </summary>
    Public Function plottedABS(ByVal plotvar As Dictionary(Of String, textDataToDraw)) As String
        Dim s As String
        If plotvar.ContainsKey(itemName) Then 'a matching value has been passed rom the database                
            Dim a As textDataToDraw = plotvar(itemName)
            Select Case a.thetype 'how to process
                Case "D"
                    If Math.Abs(a.dataDub) > 1.0E+23 Then
                        s = "|"
                    Else
                        s = Trim(myUtility.fPbFormat(Math.Abs(a.dataDub), 15, decimals))
                    End If
                Case "S"
                    s = Trim(a.dataStr)
                Case "I"
                    s = Trim(Format(Math.Abs(a.dataInt), "##########"))
                Case Else  'never going to be this
            End Select
        Else
            s = ""
        End If
        Return s
    End Function
    Public Function checkPositive(ByVal plotvar As Dictionary(Of String, textDataToDraw)) As Boolean
        If plotvar.ContainsKey(itemName) Then 'a matching value has been passed rom the database                
            Dim a As textDataToDraw = plotvar(itemName)
            Select Case a.thetype 'how to process
                Case "D"
                    ' The -0.0001 tolerance counts tiny negatives such as -0.00005 as positive.
                    ' Non-"D" types and missing keys give False.
                    If a.dataDub > -0.0001 Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        End If
        Return False
    End Function
    ''' <summary>
    ''' On Error Resume Next skips any statement whose index is past the end of work. For "a|b|c",
    ''' only the first three fields change, the rest keep their previous values, and setDataType
    ''' still runs.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        Dim work() As String
        work = Split(data, "|", , vbTextCompare)
        On Error Resume Next
        itemName = Trim(work(0))
        prefix = Trim(work(1))
        suffix = Trim(work(2))
        ' Val reads only the leading number, so "2x" gives 2 and non-numeric text gives 0.
        decimals = Val(work(3))
        chkRemoveTrailingDecimals = Trim(work(4))
        chkRemoveTrailingZero = Trim(work(5))
        GUID = Trim(work(6))
        ' A blank or unread GUID gets a new one, so each parsed item ends up with an identifier.
        If Me.GUID = "" Then Me.GUID = System.Guid.NewGuid.ToString
        chkNewLine = Trim(work(7))
        aboveBelow = Trim(work(8))
        lineID = Val(work(9))
        setDataType()

    End Sub
    ''' <summary>
    ''' The "-Cut-" test comes first, so a name containing both "-Cut-" and "-Fill-" gets 1.
    ''' isChainage is reset before the Select so that a re-parse under a new name clears it.
    ''' </summary>
    Public Sub setDataType()
        'assume never going to change thus set
        If InStr(itemName, "-Cut-", vbTextCompare) > 0 Then
            dataType = 1
        ElseIf InStr(itemName, "-Fill-", vbTextCompare) > 0 Then
            dataType = 2
        Else
            dataType = 0
        End If
        'identify likely channage candidates
        isChainage = False
        Select Case itemName
            Case "plChainage1"
                isChainage = True
            Case "pltChain5"
                isChainage = True
            Case "plHRecvCh18"
                isChainage = True
            Case "vcStartCh1"
                isChainage = True
            Case "vcEndCh3"
                isChainage = True
            Case "vcIPCh6"
                isChainage = True
            Case "vcHiLo10"
                isChainage = True
            Case "alCveStartCh1"
                isChainage = True
            Case "alCveEndCh2"
                isChainage = True
            Case "pitRoadChain8"
                isChainage = True
            Case "pitIncPipeChain10"
                isChainage = True
            Case "pitPipeOutChain12"
                isChainage = True
            Case "pitPipeInChain14"
                isChainage = True
            Case "lotChain1"
                isChainage = True
            Case "plALCH"
                isChainage = True
            Case "plotlayAlignCh-1"
                isChainage = True
            Case "playChn1"
                isChainage = True
        End Select
    End Sub
    Public Sub New()
    End Sub
End Class
Public Class clsPlotTextLine0
#Region "Class level variables"
    Public flagx As String 'value x offset from start point
    Public flagy As String 'value y offset from start point
    Public x1 As Double 'x offset from start point
    Public y1 As Double 'y offset from start point
#End Region
    ''' <summary>
    ''' Uses the invariant culture so doubles are written with "." as the decimal point, which Val
    ''' reads back correctly in any locale.
    ''' </summary>
    Public Function makeARDString() As String
        Dim sb As New StringBuilder
        sb.Append(flagx)
        sb.Append("|")
        sb.Append(flagy)
        sb.Append("|")
        sb.Append(x1.ToString(System.Globalization.CultureInfo.InvariantCulture))
        sb.Append("|")
        sb.Append(y1.ToString(System.Globalization.CultureInfo.InvariantCulture))
        sb.Append("|")
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Unlike clsPlotTextItem0.breakstring, the first missing field ends parsing through the Catch;
    ''' fields assigned before it keep their new values.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        Dim work() As String
        work = Split(data, "|", , vbTextCompare)
        Try
            flagx = Trim(work(0))
            flagy = Trim(work(1))
            x1 = Val(work(2))
            y1 = Val(work(3))
        Catch ex As Exception

        End Try

    End Sub

    Public Sub New()

    End Sub
End Class
