' Marks the end of a decision table. It keeps an item number and a comment, and round-trips them
' through a '|'-split record headed by the FID tag. On calculation it returns "END", the same
' value the width and marker steps return when their side of calcs is full.
Option Compare Text
Option Explicit On
Public Class clsDecTableFinish
    Implements IDecisionCalcs

    Public _itemID As Integer
    Public txtSComment As String

    Public Sub breakString(param As String) Implements IDecisionCalcs.breakString
        Dim arec() As String

        arec = Split(param, "|")
        ' There is no label field here, unlike the comment step, so the item number sits at index
        ' 1 and the comment at index 2.
        _itemID = Val(arec(1))
        txtSComment = arec(2)
    End Sub

    Public ReadOnly Property FID() As String Implements IDecisionCalcs.FID
        Get
            FID = "RDFinish"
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
        makeFormString = "Finish  Comment:- " & txtSComment
    End Function

    Public Function makeString() As String Implements IDecisionCalcs.makeString
        Dim line As New System.Text.StringBuilder
        appendItem(line, Me.FID)
        appendItem(line, _itemID)
        appendItem(line, txtSComment)

        makeString = line.ToString
    End Function
    Public Function calculate(section As clsSection2, iscut As Boolean, side As String, labelsTable As Dictionary(Of String, clsLabelNo),
                              computedpoints As List(Of sectionTYPEQZ), calcs() As sectionTYPEQZ, ByRef leftcounter As Integer, ByRef rightcounter As Integer,
                              surfaceNo As Integer,
                              alignmentNo As Integer, lookup As clsDecTableLookups1) As String Implements IDecisionCalcs.calculate
        ' Returns "END" whatever side or counters are passed; nothing in calcs or labelsTable is
        ' changed.
        Return "END"
    End Function
End Class
