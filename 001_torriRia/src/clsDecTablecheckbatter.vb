Option Compare Text

''' <summary>
''' check to see a batter condition exists 
''' </summary>
''' <remarks></remarks>
Public Class clsDecTablecheckbatter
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
    Public txtDStrip As Double          'DOUBLE the current strip
    ''' <summary>
    ''' the offset of the current strip
    ''' </summary>
    ''' <remarks></remarks>
    Public txtDOffset As Double         'DOUBLE the current offset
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
    Public txtdSlope As Double
    ''' <summary>
    ''' the height
    ''' </summary>
    ''' <remarks></remarks>
    Public txtDHeight As Double
    ''' <summary>
    ''' the width
    ''' </summary>
    ''' <remarks></remarks>
    Public txtDWidth As Double
    ''' <summary>
    ''' the check to see if using the width or gradient
    ''' </summary>
    ''' <remarks></remarks>
    Public useHt As Integer

    ''' <summary>
    ''' break the string into its component parts
    ''' </summary>
    ''' <param name="param"></param>
    ''' <remarks></remarks>
    Public Sub breakString(ByVal param As String) Implements IDecisionCalcs.breakString

        ' From here a missing or bad field is skipped and keeps its earlier value.
        On Error Resume Next
        Dim arr() As String
        arr = Split(param, "|")
        _itemID = Val(arr(1))

        cboGoTo = arr(2)
        cboSurface = arr(3)
        txtDStrip = Val(arr(4))
        txtDOffset = Val(arr(5))
        txtSComment = arr(6)
        txtSCode = arr(7)

        txtdSlope = Val(arr(8))
        txtDHeight = Val(arr(9))
        txtDWidth = Val(arr(10))
        useHt = Val(arr(11))

        ' Any slope below 0.0001, including zero and negatives, becomes 1 on load, and makeString
        ' then writes that 1 back.
        If txtdSlope < 0.0001 Then txtdSlope = 1.0#
    End Sub

    ''' <summary>
    ''' the form type identifier
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FID As String Implements IDecisionCalcs.FID
        Get
            Return "RDCheckBatter"
        End Get
    End Property

    ''' <summary>
    ''' the item key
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
    ''' indent the string by Space(indent)
    ''' </remarks>
    Public Function makeFormString(ByVal indent As Integer) As String Implements IDecisionCalcs.makeFormString
        Dim formString As String = ""
        Dim step1 As Integer = 1

        ' One space per indent level here, half the step the batter step uses. Indent 3 gives
        ' three spaces.
        If indent > 0 Then formString = Space(step1 * indent)

        Return formString & "Test Batter GoTo " & cboGoTo & " Comment:- " & txtSComment

    End Function

    ''' <summary>
    ''' make a string out of the class variables
    ''' </summary>
    ''' <returns>string form of data with seperators " |  | " </returns>
    ''' <remarks></remarks>
    Public Function makeString() As String Implements IDecisionCalcs.makeString
        Dim sb As New Text.StringBuilder
        appendItem(sb, FID)
        appendItem(sb, _itemID)

        appendItem(sb, cboGoTo)               'STR lable
        appendItem(sb, cboSurface)            'STR surface used
        appendItem(sb, txtDStrip)             'DOUBLE the current strip
        appendItem(sb, txtDOffset)            'DOUBLE the current offset
        appendItem(sb, txtSComment)           'STR the comment
        appendItem(sb, txtSCode)              'STR Code

        appendItem(sb, txtdSlope)     'DOUBLE Slope POINT(n).Level - Slope * POINT(n).Offset
        appendItem(sb, txtDHeight)    'DOUBLE Level test V1
        appendItem(sb, txtDWidth)    'DOUBLE Width Test V2
        appendItem(sb, useHt)    'INT If 1 then use height else use width & gradient

        Return sb.ToString
    End Function

    ''' <summary>
    ''' calculate the next element in the processing list
    ''' </summary>
    ''' <param name="section">the longitudanal section </param>
    ''' <param name="iscut">true if cut false if fill</param>
    ''' <param name="side">the side of the section L or R</param>
    ''' <param name="labelsTable">quick reference labels table</param>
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
        ' Fills thisOffset and thislevel, the point the batter test starts from.
        lastoffsetAndLevel(calcs, leftcounter, rightcounter, side, thisOffset, thislevel)

        Dim flip As Double

        ' flip is +1 in cut and -1 in fill, and is passed on to batterCheck unchanged.
        If iscut = True Then
            flip = 1.0# 'cut
        Else
            flip = -1.0# 'fill
        End If
        Dim line1 As clsSection1
        'end point 1
        If lookup.mode < 0 Then
            ' A blank name or "Default", in any letter case, uses the existing ground. Any other
            ' name becomes a flat line from offset -1000 to 1000.
            If Trim(cboSurface) = "" Or cboSurface = "Default" Then
                line1 = section.existing
            Else
                Dim levelhelp As Double
                Dim offsethelp As Double
                lookup.returnSUrface(cboSurface, levelhelp, offsethelp, iscut)
                line1 = New clsSection1
                Dim pointhelp As New sectionTYPEQZ
                sectCheck(146) = 1
                pointhelp.setOffsetAndLevel(-1000.0#, offsethelp)
                line1.addPoint(pointhelp)
                pointhelp = New sectionTYPEQZ
                sectCheck(147) = 1
                pointhelp.setOffsetAndLevel(1000.0#, offsethelp)
                line1.addPoint(pointhelp)
            End If
        Else  'alignment
            If Trim(cboSurface) = "" Or cboSurface = "Default" Then
                line1 = section.existing 'this is redundunt
            Else

                ' If the named section cannot be returned, the existing ground is used instead.
                If (lookup.returnSection(cboSurface, line1, iscut) = False) Then line1 = section.existing
            End If
        End If
        'end
        Select Case side
            Case "L"
                ' This step adds no point and moves no counter. It returns "END" once the left
                ' counter is at 1, otherwise whatever batterCheck gives.
                If leftcounter = 1 Then Return "END"
                Return batterCheck(line1, thisOffset, thislevel, side, txtDOffset, txtDStrip, cboGoTo, txtDWidth, txtDHeight, useHt, txtdSlope, flip)

            Case Else
                ' On the right the limit is the top index of calcs.
                If rightcounter = UBound(calcs) Then Return "END"
                Return batterCheck(line1, thisOffset, thislevel, side, txtDOffset, txtDStrip, cboGoTo, txtDWidth, txtDHeight, useHt, txtdSlope, flip)
        End Select
    End Function
End Class
