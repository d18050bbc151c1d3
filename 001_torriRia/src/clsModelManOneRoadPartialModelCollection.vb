' Keeps the list of partial-model sections and converts it between a stored string, a DataGridView
' and a display summary. makeARDString writes the tag modelMan18 and then each section's record,
' each closed by "\G#@". breakString splits on the same marker and hands every non-blank piece to
' a new clsModelManOneRoadPartialModel. readFromFlex and writeToFlex use grid columns 0, 2, 4 and
' 6 to 10, with column 10 as a checkbox. performTrimming is empty here.
Option Compare Text
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary
Imports RoadsDrainsCommunicator
Imports DevDept.Eyeshot

<Serializable> _
Public Class clsModelManOneRoadPartialModelCollection
    Implements ITrimming

    Public newPartialModel As List(Of clsModelManOneRoadPartialModel)
    Sub breakString(ByVal data As String)
        Dim DummyArray() As String
        newPartialModel = New List(Of clsModelManOneRoadPartialModel)

        ' Piece 0 is the tag, and the blank test drops the empty piece left after the final
        ' marker.
        DummyArray = Split(data, "\G#@", , CompareMethod.Text)
        For i As Integer = 1 To UBound(DummyArray)
            Dim newSection As clsModelManOneRoadPartialModel

            If Trim(DummyArray(i)) <> "" Then
                newSection = New clsModelManOneRoadPartialModel
                newSection.breakString(DummyArray(i))
                newPartialModel.Add(newSection)
            End If

        Next
    End Sub
    Public Function makeARDString() As String
        Dim RetStr As String
        ' Two sections S1 and S2 give "modelMan18\G#@S1\G#@S2\G#@".
        RetStr = fidTrim() & "\G#@"
        For Each Section As clsModelManOneRoadPartialModel In newPartialModel
            RetStr = RetStr & Section.makeArdString & "\G#@"

        Next
        makeARDString = RetStr

    End Function
    Public Function active() As String Implements ITrimming.active
        active = "1"
    End Function
    Function fidTrim() As String Implements ITrimming.fidTrim
        fidTrim = "modelMan18"
    End Function
    Function roadName() As String Implements ITrimming.roadName
        roadName = ""
    End Function

    Public Sub readFromFlex(ByVal flex As DataGridView)
        Dim oneSection As clsModelManOneRoadPartialModel
        ' The list is rebuilt from scratch, so a section that is not in the grid is not kept. Rows
        ' with an empty column 0 are skipped.
        newPartialModel = New List(Of clsModelManOneRoadPartialModel)
        Dim idrow As DataGridViewRow

        For Each idrow In flex.Rows
            If Trim(CStr(idrow.Cells(0).Value)) <> "" Then
                oneSection = New clsModelManOneRoadPartialModel
                With oneSection
                    .cboRoadName = myalign.guidstuffCH(CStr(idrow.Cells(0).Value), GUIDSTuff.read)
                    ' Val yields 0 for text without a leading number, so a blank chainage or
                    ' extension cell becomes 0.
                    .startCh = Val(idrow.Cells(2).Value)
                    .endCh = Val(idrow.Cells(4).Value)
                    .leftCode = CStr(idrow.Cells(6).Value)
                    .rightCode = CStr(idrow.Cells(7).Value)
                    .leftExtend = Val(idrow.Cells(8).Value)
                    .rightExtend = Val(idrow.Cells(9).Value)

                    ' readCheckBoxGRID supplies the chkActive text that performTrimming later
                    ' compares with "1".
                    .chkActive = readCheckBoxGRID(idrow.Cells(10))


                End With
                newPartialModel.Add(oneSection)
            End If

        Next

    End Sub

    Public Sub writeToFlex(ByVal flex As DataGridView)
        clearFlex(flex, False)
        Dim L0 As Integer = 0
        For Each Section As clsModelManOneRoadPartialModel In newPartialModel
            ' A row is added whenever fewer than L0 + 2 rows exist. Starting from one row, the
            ' first and second sections each add one, leaving three rows.
            If L0 + 2 > flex.Rows.Count Then
                flex.Rows.Add()
            End If

            With Section
                flex.Rows(L0).Cells(0).Value = myalign.guidstuffCH(.cboRoadName, GUIDSTuff.write)
                flex.Rows(L0).Cells(2).Value = Format(.startCh, "#####0.000")
                flex.Rows(L0).Cells(4).Value = Format(.endCh, "#####0.000")
                flex.Rows(L0).Cells(6).Value = .leftCode
                flex.Rows(L0).Cells(7).Value = .rightCode
                flex.Rows(L0).Cells(8).Value = Format(.leftExtend, "#####0.000")
                flex.Rows(L0).Cells(9).Value = Format(.rightExtend, "#####0.000")
                ' The cell is cast to DataGridViewCheckBoxCell, so column 10 must be a checkbox
                ' column.
                setCheckBoxGRID(CType(flex.Rows(L0).Cells(10), DataGridViewCheckBoxCell), .chkActive)

            End With
            L0 += 1
        Next

    End Sub
    Public Function makeStr1() As String Implements ITrimming.makeStr1
        makeStr1 = makeARDString()
    End Function

    Public Function makeStr1Form() As String Implements ITrimming.makeStr1Form
        Dim RetStr As String = "New Sections " & zdat.cSep
        For Each section As clsModelManOneRoadPartialModel In Me.newPartialModel
            RetStr = RetStr & section.makeStr1Form() & "   "
        Next
        makeStr1Form = RetStr
    End Function
    Public Sub performTrimming(ByVal roadNum As Integer) Implements ITrimming.performTrimming

    End Sub
End Class
