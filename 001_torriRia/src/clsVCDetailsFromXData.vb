' Parses and rebuilds the text record stored with a plotted VC label, which is a key section and
' an edit section joined by "\G#@". breakstring splits the key section on "|" and its third part
' on "^", then hands the edit section to breakedit. breakedit reads the label's insertion point,
' line delta, angle, alignment and flags, followed by a list of line delta pairs. returnXDATA
' writes the same layout back through searchKey, makeItemKey and makeEdit, so each writer's field
' order must match the index order its reader uses.
Option Compare Text

Imports System.Text
Imports Teigha.DatabaseServices

Public Class clsVcDetailsFromXData

    Public labelReference As String
    Public groupID As Integer

    ' from the non edit data  not needed as separate entries but handy
    Public key As String
    Public textID As Integer

    'from the key
    Public lineID As Integer                ' the id of the plotted line
    Public source As String                 ' district or rural
    Public VCIPNumber As Integer            ' i.e. 01 .... 99
    Public plotStyle As String              ' datum label chainages  etc
    Public plotStyleID As Integer           ' ID of an integer
    Public roadNumber As Integer
    Public profileNumber As Integer         ' not sure I need it
    Public pageNumber As Integer            ' ditto

    'from edit data  current plotting geoemtry
    '     insertion point of text and the line delta
    Public insert As clsXYPoint
    Public delta As clsXYPoint
    Public rotateAngle As Double
    Public horizontalMode As TextHorizontalMode         ' format is alignmentH|alignmentV|insertEdit|angleEdit|textFlipped|'
    Public verticalMode As TextVerticalMode             ' the last three are actually flags for detecting manual editing of
    Public insertEdit As Integer
    Public angleEdit As Integer
    Public textFlipped As Integer
    Public drawCounter As Integer
    Public lineFlipped As Integer

    ''' <summary>
    ''' Offsets read from the part after the "\#@" marker, one point for each x,y pair.
    ''' </summary>
    Public lineDeltas As List(Of clsXYPoint)

    Public Sub breakstring(ByVal data As String)
        Dim sections() As String
        Dim chunk() As String
        Dim chunk1() As String
        ' A record without the "\G#@" marker has no sections(1), so the breakedit call below
        ' raises IndexOutOfRangeException.
        sections = Split(data, "\G#@")
        chunk = Split(sections(0), "|")
        labelReference = chunk(0)
        groupID = Val(chunk(1))
        chunk1 = Split(chunk(2), "^")
        ' If the key has fewer than eight "^" parts, the exception is swallowed here. The parts
        ' already read stay set and the rest keep their previous values.
        Try
            lineID = Val(chunk1(0))
            source = Trim(chunk1(1))
            VCIPNumber = Val(chunk1(2))
            plotStyle = Trim(chunk1(3))
            plotStyleID = Val(chunk1(4))
            pageNumber = Val(chunk1(5))
            profileNumber = Val(chunk1(6))
            roadNumber = Val(chunk1(7))


        Catch ex As Exception


        End Try

        textID = Val(chunk(3))
        breakedit(sections(1))

        Dim o As String

        o = returnXDATA()


        If (o <> data) Then

        End If

    End Sub


    ''' <summary>
    ''' Builds the key section in the order breakstring reads it: labelReference, groupID, the "^"
    ''' item key, then textID.
    ''' </summary>
    Public Function searchKey() As String
        Dim st As New StringBuilder
        Dim u As String

        appendItem(st, labelReference)
        appendItem(st, groupID)
        u = makeItemKey()
        appendItem(st, u)
        appendItem(st, textID)

        Return st.ToString
    End Function

    ''' <summary>
    ''' Inverse of breakstring: the key section, the "\G#@" marker, then the edit section.
    ''' </summary>
    Public Function returnXDATA() As String
        Dim rt As New StringBuilder
        rt.Append(searchKey())
        rt.Append("\G#@")
        rt.Append(makeEdit)
        Return rt.ToString
    End Function


    Public Sub breakedit(ByVal data As String)
        Dim Sections() As String
        Dim chunk() As String

        ' The edit section holds the fixed fields, then "\#@", then the line delta coordinates.
        Sections = Split(data, "\#@")

        chunk = Split(Sections(0), "|")

        Try

            ' New points are made before parsing, so a short field list never leaves coordinates
            ' from an earlier call.
            insert = New clsXYPoint
            delta = New clsXYPoint


            insert.x = Val(chunk(0))
            insert.y = Val(chunk(1))
            delta.x = Val(chunk(2))
            delta.y = Val(chunk(3))
            rotateAngle = Val(chunk(4))
            horizontalMode = Val(chunk(5))
            verticalMode = Val(chunk(6))
            insertEdit = Val(chunk(7))
            angleEdit = Val(chunk(8))
            textFlipped = Val(chunk(9))
            drawCounter = Val(chunk(10))
            lineFlipped = Val(chunk(11))

        Catch ex As Exception

        End Try

        Try

            ' The list is replaced on each call. If there is no "\#@" part, the exception is
            ' caught and the list stays empty.
            lineDeltas = New List(Of clsXYPoint)

            chunk = Split(Sections(1), "|")

            ' Reads x,y pairs starting at index 1, so chunk(0) is never read. With upper bound 4,
            ' i takes 1 and 3, reading elements 1-2 and 3-4. With upper bound 5, element 5 is left
            ' unread.
            For i = 1 To UBound(chunk) - 1 Step 2

                Dim pt As New clsXYPoint
                pt.x = Val(chunk(i))
                pt.y = Val(chunk(i + 1))

                Me.lineDeltas.Add(pt)


            Next

        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' Writes the eight key fields, each followed by "^", in the index order breakstring reads
    ''' them. For example, lineID 7, source "rural" and VCIPNumber 3 start "7^rural^3^". The
    ''' trailing "^" makes Split yield an empty ninth part, which is ignored.
    ''' </summary>
    Public Function makeItemKey() As String

        Dim sOut As New StringBuilder

        sOut.Append(lineID)
        sOut.Append("^")
        sOut.Append(source)
        sOut.Append("^")
        sOut.Append(VCIPNumber)
        sOut.Append("^")
        sOut.Append(plotStyle)
        sOut.Append("^")
        sOut.Append(plotStyleID)
        sOut.Append("^")
        sOut.Append(pageNumber)
        sOut.Append("^")
        sOut.Append(profileNumber)
        sOut.Append("^")
        sOut.Append(roadNumber)
        sOut.Append("^")
        Return sOut.ToString


    End Function

    Public Function makeEdit() As String
        Dim rt As New StringBuilder

        appendItem(rt, Trim(myUtility.fPbFormat(insert.x, 15, 4)))              ' 1
        appendItem(rt, Trim(myUtility.fPbFormat(insert.y, 15, 4)))              '  2
        ' Covers a record built without breakedit, where delta was never created.
        If delta Is Nothing Then delta = New clsXYPoint
        appendItem(rt, Trim(myUtility.fPbFormat(delta.x, 15, 4)))              '  3
        appendItem(rt, Trim(myUtility.fPbFormat(delta.y, 15, 4)))              '  4
        appendItem(rt, Trim(myUtility.fPbFormat(rotateAngle, 15, 5)))              ' 5

        appendItem(rt, horizontalMode)                                             '  6
        appendItem(rt, verticalMode)                                               ' 7
        appendItem(rt, insertEdit)                                             '  8
        appendItem(rt, angleEdit)                                               ' 9
        appendItem(rt, textFlipped)                                            ' 10
        appendItem(rt, drawCounter)
        appendItem(rt, lineFlipped)

        ' Marks where the line delta pairs begin; breakedit splits on this marker to find them.
        appendItem(rt, "\#@")

        For Each pt In lineDeltas
            appendItem(rt, Trim(myUtility.fPbFormat(pt.x, 15, 4)))
            appendItem(rt, Trim(myUtility.fPbFormat(pt.y, 15, 4)))

        Next

        Return rt.ToString

    End Function

End Class
