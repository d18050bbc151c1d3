' Represents a jump step in a decision table that names a target label. It saves and loads its
' item number, comment and target through a '|'-split record led by the FID tag. Its display text
' is indented by nesting depth, and calculate hands the target back instead of adding a point.
Option Compare Text
Option Explicit On

Public Class clsDecTableGoTo
    Implements IDecisionCalcs

    Public _itemID As Integer
    Public txtSComment As String
    Public cboGoToThisLabel As String

    Public Sub breakString(param As String) Implements IDecisionCalcs.breakString
        Dim arec() As String

        arec = Split(param, "|")
        _itemID = Val(arec(1))
        txtSComment = arec(2)
        cboGoToThisLabel = arec(3)
    End Sub

    Public ReadOnly Property FID() As String Implements IDecisionCalcs.FID
        Get
            FID = "RDGoTo"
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
        Dim metricIndent As String
        Dim indentMetric As Integer = 2
        ' Two spaces per level, so indent 3 gives six spaces; for indent 0 or less metricIndent
        ' stays Nothing, which VB concatenates as an empty string.
        If indent > 0 Then metricIndent = Space(indentMetric * indent)
        makeFormString = metricIndent & "GoTo " & cboGoToThisLabel & "    Comment:- " & txtSComment
    End Function

    Public Function makeString() As String Implements IDecisionCalcs.makeString
        Dim line As New System.Text.StringBuilder
        appendItem(line, Me.FID)
        appendItem(line, _itemID)
        appendItem(line, txtSComment)
        appendItem(line, cboGoToThisLabel)

        makeString = line.ToString
    End Function
    Public Function calculate(section As clsSection2, iscut As Boolean, side As String, labelsTable As Dictionary(Of String, clsLabelNo),
                              computedpoints As List(Of sectionTYPEQZ), calcs() As sectionTYPEQZ, ByRef leftcounter As Integer, ByRef rightcounter As Integer,
                              surfaceNo As Integer,
                              alignmentNo As Integer, lookup As clsDecTableLookups1) As String Implements IDecisionCalcs.calculate
        ' Every other step here returns an empty string or "END", so the label name is the only
        ' result of its kind.
        Return cboGoToThisLabel 'and the calling code to treat this as a special command to go back or forwards/
    End Function
End Class
