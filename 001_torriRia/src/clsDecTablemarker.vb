' Decision-table step that records a named position rather than adding a point: calculate stores
' the current left or right counter in lookup.insertedMarkers under the marker name. The item
' number, name and comment round-trip through a '|'-split record led by the FID tag.
Option Compare Text
Option Explicit On
Public Class clsDecTablemarker
    Implements IDecisionCalcs

    Public _itemID As Integer
    Public txtsmarkername As String
    Public txtSComment As String

    Public Sub breakString(param As String) Implements IDecisionCalcs.breakString

        Dim arec() As String

        arec = Split(param, "|")
        _itemID = Val(arec(1))
        txtsmarkername = arec(2)
        txtSComment = arec(3)

    End Sub

    Public ReadOnly Property FID() As String Implements IDecisionCalcs.FID
        Get
            FID = "RDMarker"
        End Get
    End Property


    Public Property itemID As Integer Implements IDecisionCalcs.itemID
        Set(value As Integer)
            _itemID = value
        End Set
        Get
            itemID = _itemID
        End Get
    End Property

    Public Function makeFormString(indent As Integer) As String Implements IDecisionCalcs.makeFormString
        ' The indent argument is ignored, so markers are displayed without nesting spaces.
        makeFormString = "Marker " & txtsmarkername & "  Comment:- " & txtSComment
    End Function

    Public Function makeString() As String Implements IDecisionCalcs.makeString
        Dim line As New System.Text.StringBuilder
        appendItem(line, Me.FID)
        appendItem(line, _itemID)
        appendItem(line, txtsmarkername)
        appendItem(line, txtSComment)

        makeString = line.ToString
    End Function

    Public Function calculate(section As clsSection2, iscut As Boolean, side As String, labelsTable As Dictionary(Of String, clsLabelNo),
                              computedpoints As List(Of sectionTYPEQZ), calcs() As sectionTYPEQZ, ByRef leftcounter As Integer, ByRef rightcounter As Integer,
                              surfaceNo As Integer,
                              alignmentNo As Integer, lookup As clsDecTableLookups1) As String Implements IDecisionCalcs.calculate
        Select Case side
            Case "L"
                ' The same end check as the width steps applies, so a full side returns "END"
                ' without recording the marker.
                If leftcounter = 1 Then
                    Return "END"
                Else

                    ' Removing an existing key first keeps Dictionary.Add from throwing on a
                    ' duplicate name, so a repeated marker keeps the latest counter.
                    If lookup.insertedMarkers.ContainsKey(txtsmarkername) Then
                        lookup.insertedMarkers.Remove(txtsmarkername)
                    End If

                    ' The counter value is stored as is; neither the counters nor calcs are
                    ' changed.
                    lookup.insertedMarkers.Add(txtsmarkername, leftcounter)
                End If
            ' Unlike the width steps, a side other than "L" or "R" matches neither case, records
            ' nothing and returns an empty string.
            Case "R"
                If rightcounter = UBound(calcs) Then
                    Return "END"
                Else
                    If lookup.insertedMarkers.ContainsKey(txtsmarkername) Then
                        lookup.insertedMarkers.Remove(txtsmarkername)
                    End If

                    lookup.insertedMarkers.Add(txtsmarkername, rightcounter)
                End If
        End Select
        Return ""
    End Function
End Class
