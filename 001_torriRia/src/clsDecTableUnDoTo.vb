Option Compare Text

''' <summary>
''' Provides the un-do to actions
''' </summary>
''' <remarks></remarks>
Public Class clsDecTableUnDoTo
    Implements IDecisionCalcs

    ''' <summary>
    ''' the item key
    ''' </summary>
    ''' <remarks></remarks>
    Public _itemID As Integer

    ' input data 
    ''' <summary>
    ''' the comment
    ''' </summary>
    ''' <remarks></remarks>
    Public txtSComment As String            'STR comment

    ''' <summary>
    ''' the number of points to delete
    ''' </summary>
    ''' <remarks></remarks>
    Public txtIDeletePoints As Integer      'INT delete n points

    ''' <summary>
    ''' the marker
    ''' </summary>
    ''' <remarks></remarks>
    Public cboMarker As String              'STR marker

    ''' <summary>
    ''' the type of un-do action - integer value
    ''' </summary>
    ''' <remarks></remarks>
    'Like 3 = remove n, 2= remove to marker, 1=remove last markler
    Public optDelete As Integer             'INT option to delete to... like n, marker

    ''' <summary>
    ''' break the string into its component parts
    ''' </summary>
    ''' <param name="param"></param>
    ''' <remarks></remarks>
    Public Sub breakString(ByVal param As String) Implements IDecisionCalcs.breakString
        Dim arr() As String

        ' Fields are read in the order makeString writes them. Nothing here catches errors, so a
        ' line with too few fields throws.
        arr = Split(param, "|")
        _itemID = Val(arr(1))

        txtSComment = arr(2)
        txtIDeletePoints = Val(arr(3))
        cboMarker = arr(4)
        optDelete = Val(arr(5))

    End Sub

    ''' <summary>
    ''' the form type idetifier
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FID As String Implements IDecisionCalcs.FID
        Get
            Return "RDUnDoTo"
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

    Public Function makeFormString(ByVal indent As Integer) As String Implements IDecisionCalcs.makeFormString
        Dim formString As String = ""
        Dim step1 As Integer = 2

        ' Two spaces per indent level, so indent 3 gives six spaces. Zero or a negative indent
        ' gives none.
        If indent > 0 Then formString = Space(step1 * indent)

        ' Any value other than 2 or 1 is shown as a count of points.
        If optDelete = 2 Then
            Return formString & "Remove to marker " & cboMarker & " Comment:- " & txtSComment
        ElseIf optDelete = 1 Then
            Return formString & "Remove to last marker  Comment:- " & txtSComment
        Else
            Return formString & "Remove " & txtIDeletePoints & "  Points   Comment:- " & txtSComment
        End If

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

        appendItem(sb, txtSComment)
        appendItem(sb, txtIDeletePoints)
        appendItem(sb, cboMarker)
        appendItem(sb, optDelete)

        Return sb.ToString
    End Function


    ''' <summary>
    ''' calculate the next element in the processing list
    ''' </summary>
    ''' <param name="section">      the longitudanal section </param>
    ''' <param name="iscut">        true if cut false if fill</param>
    ''' <param name="side">         the side of the section L or R </param>
    ''' <param name="labelsTable">  quick reference labels table </param>
    ''' <param name="computedpoints">the calculated points list</param>
    ''' <param name="calcs">        the internal computed point array</param>
    ''' <param name="leftcounter">  the left ponter to the point processing list</param>
    ''' <param name="rightcounter"> the right ponter to the point processing list</param>
    ''' <param name="surfaceNo">    the surface to use</param>
    ''' <param name="alignmentNo">  the aligment to use</param>
    ''' <param name="lookup">       the lookup class with tables inside</param>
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




        ' Left points sit at falling indexes and right points at rising ones, so undoing moves the
        ' left counter up and the right counter down. Values other than 3, 1 and 2 leave counters
        ' and markers unchanged.
        Select Case optDelete
            Case 3  '  just delete n points
                ' Option Compare Text makes "l" and "r" match as well. Any other side changes
                ' nothing.
                Select Case side
                    Case "L"
                        ' Neither counter is moved past index 200. Deleting 10 with the left
                        ' counter at 195 gives 200, not 205.
                        leftcounter = leftcounter + (txtIDeletePoints)
                        If leftcounter > 200 Then leftcounter = 200
                    Case "R"
                        rightcounter = rightcounter - (txtIDeletePoints)
                        If rightcounter < 200 Then rightcounter = 200
                End Select

            Case 1
                ' With no markers stored, the step leaves everything unchanged and returns Nothing
                ' rather than an empty string.
                If lookup.insertedMarkers.Count = 0 Then Exit Function

                Dim key As String
                Dim value As Integer

                Select Case side
                    Case "L"
                        ' The loop keeps only the last pair it visits, so the marker taken is
                        ' whichever one the collection enumerates last.
                        For Each kvp As KeyValuePair(Of String, Integer) In lookup.insertedMarkers
                            value = kvp.Value
                            key = kvp.Key
                        Next
                        leftcounter = value
                        ' Only that one marker is dropped, after the counter is set to the index
                        ' it stored.
                        lookup.insertedMarkers.Remove(key)
                        Return ""
                    Case "R"
                        For Each kvp As KeyValuePair(Of String, Integer) In lookup.insertedMarkers
                            value = kvp.Value
                            key = kvp.Key
                        Next
                        rightcounter = value
                        lookup.insertedMarkers.Remove(key)
                        Return ""
                End Select

            Case 2
                If lookup.insertedMarkers.Count = 0 Then Exit Function

                Dim listToRemove As New List(Of String)

                Select Case side
                    Case "L"

                        ' If the named marker is absent, the counter stays where it is, yet
                        ' markers beyond it are still removed. ContainsKey matches by the
                        ' collection's own comparer, not by Option Compare Text.
                        If lookup.insertedMarkers.ContainsKey(cboMarker) Then leftcounter = lookup.insertedMarkers.Item(cboMarker)

                        For Each kvp As KeyValuePair(Of String, Integer) In lookup.insertedMarkers
                            ' Lower indexes lie further out on the left than the restored counter.
                            ' The chosen marker has an equal index and is kept.
                            If kvp.Value < leftcounter Then listToRemove.Add(kvp.Key)
                        Next

                        ' Keys are collected first and removed afterwards, so the collection is
                        ' not changed while it is being enumerated.
                        For Each markerToRemove As String In listToRemove
                            lookup.insertedMarkers.Remove(markerToRemove)
                        Next

                    Case "R"
                        If lookup.insertedMarkers.ContainsKey(cboMarker) Then rightcounter = lookup.insertedMarkers.Item(cboMarker)

                        For Each kvp As KeyValuePair(Of String, Integer) In lookup.insertedMarkers
                            ' On the right, markers with higher indexes are the ones further out.
                            If kvp.Value > rightcounter Then listToRemove.Add(kvp.Key)
                        Next

                        For Each markerToRemove As String In listToRemove
                            lookup.insertedMarkers.Remove(markerToRemove)
                        Next

                End Select
        End Select

        Return ""

    End Function
End Class
