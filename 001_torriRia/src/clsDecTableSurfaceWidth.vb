' Decision-table step that adds one point a set width beyond the last point on one side, with its
' level read from a chosen surface and lowered by a strip depth. Depending on lookup.mode and the
' surface name, the surface is the section's existing ground, a flat line at a looked-up level, or
' a section returned by the lookup. Like the profile step, it fills calcs outward from the ByRef
' counters and round-trips its settings through a '|'-split record.
Option Compare Text
Option Explicit On
Public Class clsDecTableSurfaceWidth
    Implements IDecisionCalcs
    Public _itemID As Integer
    Public cboSurface As String
    Public txtSComment As String
    Public txtSCode As String
    Public txtDStrip As Double
    Public txtDWidth As Double
    Public chkDecBatPlotFlag As String = "1"

    Public Sub breakString(param As String) Implements IDecisionCalcs.breakString
        Dim arec() As String

        arec = Split(param, "|")
        _itemID = Val(arec(1))
        cboSurface = arec(2)
        txtSComment = arec(3)
        txtSCode = arec(4)
        txtDStrip = Val(arec(5))
        txtDWidth = Val(arec(6))
        chkDecBatPlotFlag = Trim(arec(7))

    End Sub

    Public ReadOnly Property FID() As String Implements IDecisionCalcs.FID
        Get
            FID = "RDSUrfaceWidth"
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
        makeFormString = metricIndent & "Surface Width " & cboSurface & "  " & txtSCode & " Comment:- " & txtSComment
    End Function

    Public Function makeString() As String Implements IDecisionCalcs.makeString
        Dim line As New System.Text.StringBuilder
        appendItem(line, Me.FID)
        appendItem(line, _itemID)
        appendItem(line, cboSurface)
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
        Dim offset0 As Double, level0 As Double
        Dim found As Boolean = False
        ' offset0 is the starting offset for this side, as set by lastoffsetAndLevel from calcs
        ' and the two counters.
        Call lastoffsetAndLevel(calcs, leftcounter, rightcounter, side, offset0, level0)

        Dim factor As Double
        If iscut Then factor = 1 Else factor = -1
        Dim rad, l As Double, indexno As Integer, newoffset, leveldsnph As Double

        Dim lbl As String

        lbl = UCase(side + txtSCode)
        Dim surface As clsSection1
        Dim offset As Double, level As Double
        Dim pt As sectionTYPEQZ
        ' A negative mode takes only a level for a named surface; otherwise the lookup supplies a
        ' whole section.
        If lookup.mode < 0 Then
            ' Option Compare Text makes this test case-insensitive, so "default" also selects the
            ' existing ground.
            If Trim(cboSurface) = "" Or cboSurface = "Default" Then
                surface = section.existing
            Else
                lookup.returnSUrface(cboSurface, offset, level, iscut)
                surface = New clsSection1
                pt = New sectionTYPEQZ
                sectCheck(132) = 1
                ' Two points at offsets -1000 and 1000 with the same level form a flat line, so
                ' every offset between them has that level.
                pt.setOffsetAndLevel(-1000, level)
                surface.addPoint(pt)
                pt = New sectionTYPEQZ
                sectCheck(133) = 1
                pt.setOffsetAndLevel(1000, level)
                surface.addPoint(pt)
            End If
        Else
            If Trim(cboSurface) = "" Or cboSurface = "Default" Then
                surface = section.existing
            Else
                ' If the lookup cannot return the named section, the existing ground is used
                ' instead.
                If Not lookup.returnSection(cboSurface, surface, iscut) Then
                    surface = section.existing
                End If
            End If
        End If

        Select Case side
            Case "L"
                If leftcounter = 1 Then
                    Return "END"
                Else
                    ' Left points subtract the width from offset0. With offset0 -4 and width 3 the
                    ' new offset is -7, and a surface level of 12.5 with strip 0.2 gives 12.3.
                    newoffset = offset0 - txtDWidth
                    If surface.FindLevelOnSection(newoffset, leveldsnph, indexno) Then
                        leveldsnph -= txtDStrip
                        found = True
                    End If
                    ' When the offset falls off the surface, no point is added and the counter
                    ' stays put, yet the step still returns an empty string rather than "END".
                    If found Then
                        leftcounter = leftcounter - 1
                        calcs(leftcounter) = New sectionTYPEQZ
                        sectCheck(134) = 1
                        With calcs(leftcounter)
                            .offsetQZ = newoffset
                            .levelQZ = leveldsnph
                            .colour = _itemID
                            Call addcode(labelsTable, lbl, calcs(leftcounter), chkDecBatPlotFlag)
                        End With
                    End If
                End If

            Case Else
                ' Any side other than "L" is handled as the right side, limited by the upper bound
                ' of calcs.
                If rightcounter = UBound(calcs) Then
                    Return "END"
                Else
                    ' Right points add the width, the reverse of the left side.
                    newoffset = offset0 + txtDWidth
                    If surface.FindLevelOnSection(newoffset, leveldsnph, indexno) Then
                        leveldsnph -= txtDStrip
                        found = True
                    End If
                    If found Then

                        rightcounter = rightcounter + 1
                        calcs(rightcounter) = New sectionTYPEQZ
                        sectCheck(135) = 1
                        With calcs(rightcounter)
                            .offsetQZ = newoffset
                            .levelQZ = leveldsnph
                            .colour = _itemID
                            Call addcode(labelsTable, lbl, calcs(rightcounter), chkDecBatPlotFlag)
                        End With
                    End If
                End If
        End Select

        Return ""
    End Function
End Class
