Option Compare Text

''' <summary>
''' Describes the default settings to use for surface offsets, levels and  alignment offsets
''' </summary>
''' <remarks></remarks>
Public Class clsDecTableDefaults
    Implements IDecisionCalcs

    ''' <summary>
    ''' Slots 1 to 5 hold the settings. Slot 0 is created by New but never saved or loaded.
    ''' </summary>
    Public profiles() As clsDecTableLookups0 'as 1 to 5 (replacing cboLookup and txtDefLevel)
    Public align() As clsDecTableLookups0 ' replacing cboAlignment and txtDefAlign
    Public surface() As clsDecTableLookups0  'replacing cbosurface and txtDefOffset

    Public _itemID As Integer

    ''' <summary>
    ''' break the string into its component parts
    ''' </summary>
    ''' <param name="param"></param>
    ''' <remarks></remarks>
    Public Sub breakString(ByVal param As String) Implements IDecisionCalcs.breakString
        Dim arr() As String
        ' "\G#@" separates the header and the three groups. VB Split treats the whole string as
        ' one separator, not as single characters.
        arr = Split(param, "\G#@")
        _itemID = Val(Split(arr(0), "|")(1))

        ' Each group ends with "\#@", so splitting gives six parts, and the sixth, which is empty,
        ' is not read.
        Dim arr1() As String = Split(arr(1), "\#@")

        Dim help1 As clsDecTableLookups0
        For n As Integer = 0 To 4
            help1 = New clsDecTableLookups0
            help1.breakString(arr1(n))
            ' Only level and offset are copied, so each entry keeps the name given to it in New.
            profiles(n + 1).defaultLevel = help1.defaultLevel
            profiles(n + 1).defaultoffset = help1.defaultoffset
        Next
        ' arr(2) is the alignment group and arr(3) the surface group. The trailing separator
        ' leaves an empty arr(4) that is ignored.
        arr1 = Split(arr(2), "\#@")

        For n As Integer = 0 To 4
            help1 = New clsDecTableLookups0
            help1.breakString(arr1(n))
            align(n + 1).defaultLevel = help1.defaultLevel
            align(n + 1).defaultoffset = help1.defaultoffset
        Next
        arr1 = Split(arr(3), "\#@")

        For n As Integer = 0 To 4
            help1 = New clsDecTableLookups0
            help1.breakString(arr1(n))
            surface(n + 1).defaultLevel = help1.defaultLevel
            surface(n + 1).defaultoffset = help1.defaultoffset
        Next
    End Sub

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
    Public Function calculate(ByVal section As torriRia.clsSection2, _
                              ByVal iscut As Boolean, _
                              ByVal side As String, _
                              ByVal labelsTable As Dictionary(Of String, torriRia.clsLabelNo), _
                              ByVal computedpoints As List(Of torriRia.sectionTYPEQZ), _
                              ByVal calcs() As torriRia.sectionTYPEQZ, _
                              ByRef leftcounter As Integer, ByRef rightcounter As Integer, _
                              ByVal surfaceNo As Integer, ByVal alignmentNo As Integer, _
                              ByVal lookup As torriRia.clsDecTableLookups1) As String Implements torriRia.IDecisionCalcs.calculate
        ' This step holds settings only, so it never moves a counter or gives a GoTo label.
        Return ""
    End Function

    ''' <summary>
    ''' Get the form type identifier
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FID As String Implements torriRia.IDecisionCalcs.FID
        Get
            Return "RDDefaults"
        End Get
    End Property

    ''' <summary>
    ''' Get/set the item key
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property itemID() As Integer Implements torriRia.IDecisionCalcs.itemID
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
    ''' the indent is not used
    ''' </remarks>
    Public Function makeFormString(ByVal indent As Integer) As String Implements torriRia.IDecisionCalcs.makeFormString
        Return "Default Logical Settings"
    End Function

    ''' <summary>
    ''' make a string out of the class variables
    ''' </summary>
    ''' <returns>string form of data with seperators " |  | " </returns>
    ''' <remarks></remarks>
    Public Function makeString() As String Implements torriRia.IDecisionCalcs.makeString
        Dim sb As New Text.StringBuilder
        ' The header is FID and item key joined by "|", followed by the groups in the order
        ' profiles, align, surface.
        sb.Append(FID)
        sb.Append("|")
        sb.Append(_itemID)
        sb.Append("\G#@")
        ' Slot 0 is skipped, so each group holds five entries, each closed by "\#@".
        For n As Integer = 1 To 5
            sb.Append(profiles(n).makeString)
            sb.Append("\#@")
        Next
        sb.Append("\G#@")

        For n As Integer = 1 To 5
            sb.Append(align(n).makeString)
            sb.Append("\#@")
        Next
        sb.Append("\G#@")
        For n As Integer = 1 To 5
            sb.Append(surface(n).makeString)
            sb.Append("\#@")
        Next

        sb.Append("\G#@")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' create a class and make the lists
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' ReDim to 5 gives indexes 0 to 5, six entries per array.
        ReDim profiles(5)
        ReDim align(5)
        ReDim surface(5)

        ' Every slot is filled, so breakString and makeString never meet an empty entry in slots 1
        ' to 5.
        For n As Integer = 0 To 5
            profiles(n) = New clsDecTableLookups0("Profile" & CStr(n), 0.0#, 0.0#)
            align(n) = New clsDecTableLookups0("Align" & CStr(n), 0.0#, 0.0#)
            surface(n) = New clsDecTableLookups0("Surface" & CStr(n), 0.0#, 0.0#)
        Next
    End Sub

End Class
