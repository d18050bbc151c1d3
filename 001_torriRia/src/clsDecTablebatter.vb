Option Compare Text

''' <summary>
''' Calculate a new lateral point based on a batter condition
''' </summary>
''' <remarks></remarks>
Public Class clsDecTablebatter
    Implements IDecisionCalcs

    ''' <summary>
    ''' the item key
    ''' </summary>
    ''' <remarks></remarks>
    Public _itemID As Integer


    ' input data 
    ''' <summary>
    ''' GoTo condition label
    ''' </summary>
    ''' <remarks></remarks>
    Public cboGoTo As String            'STR lable
    ''' <summary>
    ''' surface used 
    ''' </summary>
    ''' <remarks></remarks>
    Public cboSurface As String         'STR surface used
    ''' <summary>
    ''' defines the width of the current strip to test
    ''' </summary>
    ''' <remarks></remarks>
    Public txtdStrip As Double          'DOUBLE the current strip
    ''' <summary>
    ''' the offset of the current strip
    ''' </summary>
    ''' <remarks></remarks>
    Public txtdOffset As Double         'DOUBLE the current offset
    ''' <summary>
    ''' the input comment
    ''' </summary>
    ''' <remarks></remarks>
    Public txtSComment As String        'STR the comment
    ''' <summary>
    ''' the code to use for the new point
    ''' </summary>
    ''' <remarks></remarks>
    Public txtSCode As String           'STR Code

    ''' <summary>
    ''' the gradient
    ''' </summary>
    ''' <remarks></remarks>
    Public txtdSlope As Double          'DOUBLE Slope POINT(n).Level - Slope * POINT(n).Offset
    ''' <summary>
    ''' the height
    ''' </summary>
    ''' <remarks></remarks>
    Public txtDHeight As Double         'DOUBLE Level test V1
    ''' <summary>
    ''' the width
    ''' </summary>
    ''' <remarks></remarks>
    Public txtDWidth As Double          'DOUBLE Width Test V2
    ''' <summary>
    ''' the check to see if using the width or gradient
    ''' </summary>
    ''' <remarks></remarks>
    Public useHt As Integer            'INT If 1 then use height else use width & gradient
    ''' <summary>
    ''' the check to see if this will be plotted on cross section
    ''' </summary>
    ''' <remarks>
    ''' not used as a global flag has been implimented
    ''' </remarks>
    Public chkDecBatPlotFlag As String = "1"   '  STR  Y use N don't plot

    ''' <summary>
    ''' break the string into its component parts
    ''' </summary>
    ''' <param name="param"></param>
    ''' <remarks></remarks>
    Public Sub breakString(ByVal param As String) Implements IDecisionCalcs.breakString
        Dim arr() As String
        arr = Split(param, "|")
        ' From here a missing or bad field is skipped and keeps its earlier value. A line without
        ' the last field leaves the plot flag at "1".
        On Error Resume Next
        _itemID = Val(arr(1))

        cboGoTo = arr(2)
        cboSurface = arr(3)
        txtdStrip = Val(arr(4))
        txtdOffset = Val(arr(5))
        txtSComment = arr(6)
        txtSCode = arr(7)
        txtdSlope = Val(arr(8))
        txtDHeight = Val(arr(9))
        txtDWidth = Val(arr(10))
        useHt = Val(arr(11))
        chkDecBatPlotFlag = Trim(arr(12))

    End Sub

    ''' <summary>
    ''' Get the form type text/idetifier
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FID As String Implements IDecisionCalcs.FID
        Get
            Return "RDBatter"
        End Get
    End Property

    ''' <summary>
    ''' Get/set the item key
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property itemID As Integer Implements IDecisionCalcs.itemID
        Get
            Return _itemID
        End Get
        Set(ByVal value As Integer)
            _itemID = value
        End Set
    End Property

    ''' <summary>
    ''' provide a user readable form of information
    ''' </summary>
    ''' <param name="indent">the amoununt to indent</param>
    ''' <returns>the user readable string</returns>
    ''' <remarks>
    ''' indent the string by approximately Space(2*indent)
    ''' </remarks>
    Public Function makeFormString(ByVal indent As Integer) As String Implements IDecisionCalcs.makeFormString
        Dim formString As String = ""
        Dim step1 As Integer = 2

        ' Two spaces per indent level, so indent 3 gives six spaces. Zero or a negative indent
        ' gives none.
        If indent > 0 Then formString = Space(step1 * indent)

        Return formString & "Batter Code " & txtSCode & " GoTo " & cboGoTo & " Comment:- " & txtSComment

    End Function


    ''' <summary>
    ''' make a string out of the class variables
    ''' </summary>
    ''' <returns>string form of data with seperaters " |  | " </returns>
    ''' <remarks></remarks>
    Public Function makeString() As String Implements IDecisionCalcs.makeString
        Dim sb As New Text.StringBuilder
        appendItem(sb, FID)
        appendItem(sb, _itemID)

        appendItem(sb, cboGoTo)   'STR lable
        appendItem(sb, cboSurface)  'STR surface used
        appendItem(sb, txtdStrip)  'DOUBLE the current strip
        appendItem(sb, txtdOffset)  'DOUBLE the current offset
        appendItem(sb, txtSComment)  'STR the comment
        appendItem(sb, txtSCode)    'STR Code

        appendItem(sb, txtdSlope)     'DOUBLE Slope POINT(n).Level - Slope * POINT(n).Offset
        appendItem(sb, txtDHeight)    'DOUBLE Level test V1
        appendItem(sb, txtDWidth)    'DOUBLE Width Test V2
        appendItem(sb, useHt)    'INT If 1 then use height else use width & gradient


        ' Written last, at the position breakString reads it from.
        appendItem(sb, chkDecBatPlotFlag)    'IGNORED not used as global pseudo condition new Sept 2011


        Return sb.ToString
    End Function

    ''' <summary>
    ''' calculate the next element in the processing list
    ''' </summary>
    ''' <param name="section">  the longitudanal section </param>
    ''' <param name="iscut">    true if cut false if fill </param>
    ''' <param name="side">     the side of the section L or R </param>
    ''' <param name="labelsTable"> quick reference labels table </param>
    ''' <param name="computedpoints">the calculated points list</param>
    ''' <param name="calcs">the internal computed point array</param>
    ''' <param name="leftcounter">the left ponter to the point processing list</param>
    ''' <param name="rightcounter">the right ponter to the point processing list</param>
    ''' <param name="surfaceNo">the surface to use</param>
    ''' <param name="alignmentNo">the aligment to use</param>
    ''' <param name="lookup">the lookup class with tables inside</param>
    ''' <returns>s=returning the string containing the "goto lable"  en "" if not conditions have been met </returns>
    ''' <remarks></remarks>
    Public Function calculate(ByVal section As clsSection2, _
                              ByVal iscut As Boolean, _
                              ByVal side As String, _
                              ByVal labelsTable As Dictionary(Of String, clsLabelNo), _
                              ByVal computedpoints As List(Of sectionTYPEQZ), _
                              ByVal calcs() As sectionTYPEQZ, _
                              ByRef leftcounter As Integer, ByRef rightcounter As Integer, _
                              ByVal surfaceNo As Integer, ByVal alignmentNo As Integer, _
                              ByVal lookup As clsDecTableLookups1) _
                              As String Implements IDecisionCalcs.calculate


        Dim thisOffset As Double
        Dim thislevel As Double
        ' Fills thisOffset and thislevel, the start point the trial line is drawn from.
        lastoffsetAndLevel(calcs, leftcounter, rightcounter, side, thisOffset, thislevel)
        ' The point code is the side plus the code in upper case. Side "L" and code "tb" give
        ' "LTB".
        Dim joinCode As String = UCase(side & txtSCode)
        Dim testOffset As Double
        Dim testLevel As Double
        Dim flip As Double

        ' flip is +1 in cut and -1 in fill, so the trial line rises in cut and falls in fill.
        If iscut = True Then
            flip = 1# 'cut
        Else
            flip = -1# 'fill
        End If

        Dim nextOffset As Double
        Dim nextlevel As Double
        Dim line1 As clsSection1
        'end point 1
        If lookup.mode < 0 Then
            ' A blank name or "Default", in any letter case under Option Compare Text, uses the
            ' existing ground. Any other name becomes a flat two-point line from offset -1000 to
            ' 1000, so no intersection is found outside that range.
            If Trim(cboSurface) = "" Or cboSurface = "Default" Then
                line1 = section.existing
            Else
                Dim levelhelp As Double
                Dim offsethelp As Double
                lookup.returnSUrface(cboSurface, levelhelp, offsethelp, iscut)
                line1 = New clsSection1
                Dim pointhelp As New sectionTYPEQZ
                sectCheck(142) = 1
                pointhelp.setOffsetAndLevel(-1000.0#, offsethelp)
                line1.addPoint(pointhelp)
                pointhelp = New sectionTYPEQZ
                sectCheck(143) = 1
                pointhelp.setOffsetAndLevel(1000.0#, offsethelp)
                line1.addPoint(pointhelp)
            End If
        Else   'alignment
            If Trim(cboSurface) = "" Or cboSurface = "Default" Then
                line1 = section.existing 'this is a redundunt condition 
            Else

                ' If the named section cannot be returned, the existing ground is used instead.
                If (lookup.returnSection(cboSurface, line1, iscut) = False) Then line1 = section.existing
            End If
        End If
        'end

        Select Case side
            Case "L"    ' end point 1
                ' Index 1 is the lowest slot this step fills, since the new point goes one below
                ' the counter.
                If leftcounter = 1 Then Return "END"
                testOffset = thisOffset - txtDWidth
                If useHt = 1 Then
                    ' Level 10 and height 2 give a trial level of 12 in cut and 8 in fill.
                    testLevel = thislevel + txtDHeight * flip
                Else
                    ' Width 6 and slope 2 give a rise of 3, so level 10 becomes 13 in cut and 7 in
                    ' fill.
                    testLevel = thislevel + flip * txtDWidth / txtdSlope
                End If

                ' The direction argument is -1 here and 1 on the right, the same sign used for
                ' testOffset. With no intersection the counters stay put and the step returns "".
                If line1.intersect(-1, thisOffset, thislevel, testOffset, testLevel, nextOffset, nextlevel, txtdOffset, txtdStrip) Then
                    ' The counter moves before the write, so it always points at the newest point.
                    leftcounter = leftcounter - 1
                    calcs(leftcounter) = New sectionTYPEQZ
                    sectCheck(144) = 1
                    With calcs(leftcounter)
                        .offsetQZ = nextOffset
                        .levelQZ = nextlevel
                        ' colour holds the item key, which ties the point to this step.
                        .colour = _itemID
                        addcode(labelsTable, joinCode, calcs(leftcounter), chkDecBatPlotFlag)
                    End With

                    ' The GoTo label is followed only after a point has been added.
                    Return cboGoTo
                End If

            Case Else
                ' UBound(calcs) is the highest slot on the right. The new point goes one above the
                ' counter.
                If rightcounter = UBound(calcs) Then Return "END"
                testOffset = thisOffset + txtDWidth
                If useHt = 1 Then
                    testLevel = thislevel + txtDHeight * flip
                Else
                    testLevel = thislevel + flip * txtDWidth / txtdSlope
                End If

                If line1.intersect(1, thisOffset, thislevel, testOffset, testLevel, nextOffset, nextlevel, txtdOffset, txtdStrip) Then
                    rightcounter = rightcounter + 1
                    calcs(rightcounter) = New sectionTYPEQZ
                    sectCheck(145) = 1
                    With calcs(rightcounter)
                        .offsetQZ = nextOffset
                        .levelQZ = nextlevel
                        .colour = _itemID
                        addcode(labelsTable, joinCode, calcs(rightcounter), chkDecBatPlotFlag)
                    End With

                    Return cboGoTo
                End If
        End Select

        Return ""

    End Function
End Class
