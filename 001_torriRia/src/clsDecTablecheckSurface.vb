Option Compare Text

''' <summary>
''' Check a surface to see that it is below a maximum depth or above a minimum depth when compared to the current surface
''' </summary>
''' <remarks></remarks>
Public Class clsDecTablecheckSurface
    Implements torriRia.IDecisionCalcs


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
    ''' maximum depth to test
    ''' </summary>
    ''' <remarks></remarks>
    Public txtDMaxDepth As Double       'DOUBLE Maximum depth
    ''' <summary>
    ''' minimum depth to test
    ''' </summary>
    ''' <remarks></remarks>
    Public txtDMinDepth As Double       'DOUBLE  Minimum depth

    ''' <summary>
    ''' break the string into its component parts
    ''' </summary>
    ''' <param name="param"></param>
    ''' <remarks></remarks>
    Public Sub breakString(ByVal param As String) Implements IDecisionCalcs.breakString
        Dim arr() As String

        ' Fields are read in the order makeString writes them. Nothing here catches errors, so a
        ' line with fewer than nine fields throws.
        arr = Split(param, "|")
        _itemID = Val(arr(1))

        cboGoTo = arr(2)
        cboSurface = arr(3)
        txtDStrip = Val(arr(4))
        txtDOffset = Val(arr(5))
        txtSComment = arr(6)
        txtDMaxDepth = Val(arr(7))
        txtDMinDepth = Val(arr(8))

    End Sub

    ''' <summary>
    ''' Get the form type text/idetifier
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FID As String Implements torriRia.IDecisionCalcs.FID
        Get
            Return "RDCheckSUrface"
        End Get
    End Property

    ''' <summary>
    ''' Get/set the item key
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property itemID As Integer Implements torriRia.IDecisionCalcs.itemID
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
    Public Function makeFormString(ByVal indent As Integer) As String Implements torriRia.IDecisionCalcs.makeFormString
        Dim formString As String = ""
        Dim step1 As Integer = 1

        ' One space per indent level. Zero or a negative indent gives none.
        If indent > 0 Then formString = Space(step1 * indent)

        Return formString & "Test Surface GoTo " & cboGoTo & " Comment:- " & txtSComment

    End Function

    ''' <summary>
    ''' make a string out of the class variables
    ''' </summary>
    ''' <returns>string form of data with seperaters " |  | " </returns>
    ''' <remarks></remarks>
    Public Function makeString() As String Implements torriRia.IDecisionCalcs.makeString
        Dim sb As New Text.StringBuilder
        appendItem(sb, FID)
        appendItem(sb, _itemID)

        appendItem(sb, cboGoTo)               'STR lable
        appendItem(sb, cboSurface)   'STR surface used
        appendItem(sb, txtDStrip)             'DOUBLE the current strip
        appendItem(sb, txtDOffset)            'DOUBLE the current offset
        appendItem(sb, txtSComment)          'STR the comment
        appendItem(sb, txtDMaxDepth)        'DOUBLE Maximum depth
        appendItem(sb, txtDMinDepth)       'DOUBLE  Minimum depth

        Return sb.ToString
    End Function

    ''' <summary>
    ''' calculate the next element in the processing list
    ''' </summary>
    ''' <param name="section">  the longitudanal section </param>
    ''' <param name="iscut">    true if cut false if fill</param>
    ''' <param name="side">     the side of the section L or R</param>
    ''' <param name="labelsTable">quick reference labels table </param>
    ''' <param name="computedpoints">the calculated points list</param>
    ''' <param name="calcs">the internal computed point array</param>
    ''' <param name="leftcounter">the left ponter to the point processing list</param>
    ''' <param name="rightcounter">the right ponter to the point processing list</param>
    ''' <param name="surfaceNo">the surface to use</param>
    ''' <param name="alignmentNo">the aligment to use</param>
    ''' <param name="lookup">the lookup class with tables inside</param>
    ''' <returns>s=returning the string containing the "goto lable"  en "" if not conditions have been met </returns>
    ''' <remarks></remarks>
    Public Function calculate(ByVal section As torriRia.clsSection2, _
                              ByVal iscut As Boolean, _
                              ByVal side As String, _
                              ByVal labelsTable As Dictionary(Of String, torriRia.clsLabelNo), _
                              ByVal computedpoints As List(Of torriRia.sectionTYPEQZ), _
                              ByVal calcs() As torriRia.sectionTYPEQZ, _
                              ByRef leftcounter As Integer, ByRef rightcounter As Integer, _
                              ByVal surfaceNo As Integer, ByVal alignmentNo As Integer, _
                              ByVal lookup As torriRia.clsDecTableLookups1) _
                              As String Implements torriRia.IDecisionCalcs.calculate


        Dim thisOffset As Double
        Dim thislevel As Double
        ' Fills thisOffset and thislevel, the point the depth test is measured from.
        lastoffsetAndLevel(calcs, leftcounter, rightcounter, side, thisOffset, thislevel)

        Dim line1 As clsSection1
        'end point 1
        If lookup.mode < 0 Then
            ' A blank name or "Default", in any letter case, uses the existing ground. Any other
            ' name becomes a flat line from offset -1000 to 1000, so nothing beyond that range is
            ' met.
            If Trim(cboSurface) = "" Or cboSurface = "Default" Then
                line1 = section.existing
            Else
                Dim levelhelp As Double
                Dim offsethelp As Double
                lookup.returnSUrface(cboSurface, levelhelp, offsethelp, iscut)
                line1 = New clsSection1
                Dim pointhelp As New sectionTYPEQZ
                sectCheck(148) = 1
                pointhelp.offsetQZ = -1000.0#
                pointhelp.levelQZ = offsethelp
                line1.addPoint(pointhelp)
                pointhelp = New sectionTYPEQZ
                sectCheck(149) = 1
                pointhelp.offsetQZ = 1000.0#
                pointhelp.levelQZ = offsethelp
                line1.addPoint(pointhelp)
            End If
        Else      'alignment
            If Trim(cboSurface) = "" Or cboSurface = "Default" Then
                line1 = section.existing 'redundant
            Else
                ' If the named section cannot be returned, the existing ground is used instead.
                If (lookup.returnSection(cboSurface, line1, iscut) = False) Then line1 = section.existing
            End If
        End If
        'end

        Select Case side
            Case "L"
                ' No point is added and no counter moves. The step returns "END" at the left
                ' limit, otherwise whatever depthCheck gives.
                If leftcounter = 1 Then Return "END"
                ' Minimum depth goes before maximum, and this order has to match depthCheck's
                ' parameters.
                Return depthCheck(line1, thisOffset, thislevel, side, txtDOffset, txtDStrip, cboGoTo, txtDMinDepth, txtDMaxDepth)

            Case Else
                ' On the right the limit is the top index of calcs.
                If rightcounter = UBound(calcs) Then Return "END"
                Return depthCheck(line1, thisOffset, thislevel, side, txtDOffset, txtDStrip, cboGoTo, txtDMinDepth, txtDMaxDepth)
        End Select

    End Function
End Class
