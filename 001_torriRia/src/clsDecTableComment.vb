' Stores a comment step of a decision table and converts it to and from a '|'-split record for
' saving and display. makeString writes the FID tag first, then the label, item number and
' comment, and breakString reads them back starting at index 1. calculate adds no points.
Option Compare Text
Option Explicit On
Public Class clsDecTableComment
    Implements IDecisionCalcs

    Public txtsLabel As String
    Public _itemID As Integer
    Public txtSComment As String

    Public Sub breakString(param As String) Implements IDecisionCalcs.breakString
        Dim arec() As String

        arec = Split(param, "|")
        ' Index 0 is the FID tag, so reading starts at index 1; a record with fewer than four
        ' fields raises an index error here.
        txtsLabel = arec(1)
        _itemID = Val(arec(2))
        txtSComment = arec(3)
    End Sub

    Public ReadOnly Property FID() As String Implements IDecisionCalcs.FID
        Get
            FID = "RDComment"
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
        makeFormString = "Comment:- " & txtSComment
    End Function

    Public Function makeString() As String Implements IDecisionCalcs.makeString
        Dim line As New System.Text.StringBuilder
        appendItem(line, Me.FID)
        appendItem(line, txtsLabel)
        appendItem(line, _itemID)
        appendItem(line, txtSComment)

        makeString = line.ToString
    End Function
    Public Function calculate(section As clsSection2, iscut As Boolean, side As String, labelsTable As Dictionary(Of String, clsLabelNo),
                              computedpoints As List(Of sectionTYPEQZ), calcs() As sectionTYPEQZ, ByRef leftcounter As Integer, ByRef rightcounter As Integer,
                              surfaceNo As Integer,
                              alignmentNo As Integer, lookup As clsDecTableLookups1) As String Implements IDecisionCalcs.calculate
        ' Returns an empty string, the same value the width steps return after adding a point, and
        ' leaves the counters and calcs untouched.
        Return ""
    End Function
End Class
