' Decision-table step that adds one point beside a named profile: it takes the profile's offset
' and level from the lookup, shifts the offset by a width and lowers the level by a strip depth.
' The point goes into the shared calcs array, which grows on the left down toward index 1 and on
' the right up toward UBound. The ByRef counters record the new end of each side. Its settings
' round-trip through a '|'-split record led by the FID tag.
Option Compare Text
Option Explicit On
Imports System.Text

Public Class clsDecTableProfileWidth
    Implements IDecisionCalcs
    Public _itemID As Integer
    Public cboProfile As String
    Public txtSComment As String
    Public txtSCode As String
    Public txtDStrip As Double
    Public txtDWidth As Double
    Public chkDecBatPlotFlag As String = "1"

    Public Sub breakString(param As String) Implements IDecisionCalcs.breakString
        Dim arec() As String

        arec = Split(param, "|")
        ' Fields start at index 1 because makeString writes the FID tag at index 0; a record
        ' shorter than eight fields raises an index error.
        _itemID = Val(arec(1))
        cboProfile = arec(2)
        txtSComment = arec(3)
        txtSCode = arec(4)
        txtDStrip = Val(arec(5))
        txtDWidth = Val(arec(6))
        chkDecBatPlotFlag = Trim(arec(7))

    End Sub

    Public ReadOnly Property FID() As String Implements IDecisionCalcs.FID
        Get
            FID = "RDProfilewidth"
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
        Dim metricIndent As String = ""
        Dim indentMetric As Integer = 2
        If indent > 0 Then metricIndent = Space(indentMetric * indent)
        makeFormString = metricIndent & "Profile Width " & cboProfile & "  " & txtSCode & " Comment:- " & txtSComment
    End Function

    Public Function makeString() As String Implements IDecisionCalcs.makeString
        Dim line As New System.Text.StringBuilder
        appendItem(line, Me.FID)
        appendItem(line, _itemID)
        appendItem(line, cboProfile)
        appendItem(line, txtSComment)
        appendItem(line, txtSCode)
        appendItem(line, txtDStrip)
        appendItem(line, txtDWidth)
        appendItem(line, chkDecBatPlotFlag)

        makeString = line.ToString
    End Function
    Public Function calculate(section As clsSection2, iscut As Boolean, side As String, labelsTable As Dictionary(Of String, clsLabelNo),
                              computedpoints As List(Of sectionTYPEQZ), calcs() As sectionTYPEQZ, ByRef leftcounter As Integer, ByRef rightcounter As Integer,
                              surfaceNo As Integer,
                              alignmentNo As Integer, lookup As clsDecTableLookups1) As String Implements IDecisionCalcs.calculate

        Dim us, uaa, factor As Double

        If iscut Then factor = 1 Else factor = -1
        Dim level0, uab As Double
        Dim indexno As Integer

        Dim rad, l As Double, newoffset, newlevel As Double

        Dim lbl As String
        Dim offset As Double, level As Double
        ' The label key joins side and code in upper case; for example, side "L" and code "ec"
        ' give "LEC".
        lbl = UCase(side + txtSCode)
        ' offset and level start at 0 here and hold whatever returnProfile leaves in them for
        ' cboProfile.
        Call lookup.returnProfile(cboProfile, offset, level, iscut)


        Select Case side
            Case "L"

                ' Index 1 is the lowest slot the left side may reach, so when leftcounter is
                ' already 1 no point is added and "END" is returned.
                If leftcounter = 1 Then
                    Return "END"
                Else
                    ' Left points add the width to the profile offset, while right points subtract
                    ' it. With offset 5, width 2, level 10 and strip 0.3, the left point lands at
                    ' offset 7, level 9.7.
                    newoffset = offset + txtDWidth
                    newlevel = level - txtDStrip
                    ' The counter moves before the slot is filled, so after the call leftcounter
                    ' indexes the new left point.
                    leftcounter = leftcounter - 1
                    calcs(leftcounter) = New sectionTYPEQZ
                    sectCheck(136) = 1
                    With calcs(leftcounter)
                        .offsetQZ = newoffset
                        .levelQZ = newlevel
                        .colour = _itemID
                        Call addcode(labelsTable, lbl, calcs(leftcounter), chkDecBatPlotFlag)
                    End With
                End If
            ' Any side other than "L" is treated as the right side.
            Case Else
                ' On the right the upper bound of calcs is the limit, mirroring the index-1 check
                ' on the left.
                If rightcounter = UBound(calcs) Then
                    Return "END"
                Else
                    newoffset = offset - txtDWidth
                    newlevel = level - txtDStrip
                    rightcounter = rightcounter + 1
                    calcs(rightcounter) = New sectionTYPEQZ

                    sectCheck(137) = 1
                    With calcs(rightcounter)
                        .offsetQZ = newoffset
                        .levelQZ = newlevel
                        .colour = _itemID
                        Call addcode(labelsTable, lbl, calcs(rightcounter), chkDecBatPlotFlag)
                    End With
                End If
        End Select

        Return ""
    End Function

End Class
