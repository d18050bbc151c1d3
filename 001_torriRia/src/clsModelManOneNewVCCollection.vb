' Holds a list of clsModelManOneNewVC entries and converts it between a stored string, a
' DataGridView and a display summary. The stored string is the tag modelMan15 followed by each
' entry's own string, each closed by the "\G#@" marker, and breakString rebuilds the list from
' that layout, so it and makeARDString must change together. readFromFlex and writeToFlex map
' entries to grid columns 0, 2, 4, 6 and 7. performTrimming is empty.
Option Compare Text
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary
Imports RoadsDrainsCommunicator
<Serializable> _
Public Class clsModelManOneNewVCCollection
    Implements ITrimming

    Public newVC As List(Of clsModelManOneNewVC)


    Sub breakString(ByVal data As String)
        Dim DummyArray() As String
        Dim L0 As Integer


        newVC = New List(Of clsModelManOneNewVC)

        ' Index 0 is the tag, so parsing starts at 1, and blank pieces such as the empty one after
        ' the final marker are skipped. Because the compare is Text, the marker also matches in
        ' lower case.
        DummyArray = Split(data, "\G#@", , CompareMethod.Text)
        For L0 = 1 To UBound(DummyArray)

            Dim newSection As clsModelManOneNewVC

            If Trim(DummyArray(L0)) <> "" Then
                newSection = New clsModelManOneNewVC
                newSection.breakString(DummyArray(L0))
                Me.newVC.Add(newSection)
            End If
        Next

    End Sub

    Public Function makeARDString() As String
        Dim RetStr As String
        ' Example: entries A and B give "modelMan15\G#@A\G#@B\G#@", which splits back into the
        ' tag, A, B and an empty string.
        RetStr = fidTrim() & "\G#@"

        For Each Section As clsModelManOneNewVC In Me.newVC
            RetStr = RetStr & Section.makeARDString & "\G#@"
        Next
        makeARDString = RetStr
    End Function

    Public Function active() As String Implements ITrimming.active
        active = "1"
    End Function
    Function fidTrim() As String Implements ITrimming.fidTrim
        fidTrim = "modelMan15"
    End Function
    Function roadName() As String Implements ITrimming.roadName
        roadName = ""
    End Function

    Public Sub readFromFlex(ByVal flex As DataGridView)
        Dim oneSection As clsModelManOneNewVC

        ' Rows whose column 0 is blank, including an empty new row, are not read, and Val turns
        ' chainage or spacing text without a leading number into 0.
        newVC = New List(Of clsModelManOneNewVC)
        Dim idRow As DataGridViewRow

        For Each idRow In flex.Rows

            If Trim(CStr(idRow.Cells(0).Value)) <> "" Then
                oneSection = New clsModelManOneNewVC

                oneSection.cboRoadName = myalign.guidstuffCH(CStr(idRow.Cells(0).Value), GUIDSTuff.read)
                oneSection.startCh = Val(idRow.Cells(2).Value)
                oneSection.endCh = Val(idRow.Cells(4).Value)
                oneSection.spacing = Val(idRow.Cells(6).Value)
                Dim ActYESNO As Boolean
                ' The empty Catch swallows any value CBool cannot convert, leaving ActYESNO as it
                ' was.
                Try
                    ActYESNO = CBool(idRow.Cells(7).Value)
                Catch ex As Exception

                End Try
                If ActYESNO = True Then oneSection.chkActive = "1" Else oneSection.chkActive = "0"

                newVC.Add(oneSection)
            End If

        Next
    End Sub

    Public Sub writeToFlex(ByVal flex As DataGridView)
        Dim L0 As Integer = 0
        clearFlex(flex, False)
        For Each NewSection As clsModelManOneNewVC In newVC

            ' A row is added only when fewer than L0 + 3 rows exist, so with one row present,
            ' writing the first entry grows the grid to two rows.
            If L0 + 3 > flex.Rows.Count Then
                flex.Rows.Add()
            End If

            flex.Rows(L0).Cells(0).Value = myalign.guidstuffCH(NewSection.cboRoadName, GUIDSTuff.write)
            ' Three decimals are always shown, so 12.5 becomes "12.500".
            flex.Rows(L0).Cells(2).Value = Format(NewSection.startCh, "#####0.000")
            flex.Rows(L0).Cells(4).Value = Format(NewSection.endCh, "#####0.000")
            flex.Rows(L0).Cells(6).Value = Format(NewSection.spacing, "#####0.000")

            If NewSection.chkActive = "1" Then
                flex.Rows(L0).Cells(7).Value = True
            Else
                flex.Rows(L0).Cells(7).Value = False
            End If
            L0 += 1
        Next

    End Sub

    Public Function makeStr1() As String Implements ITrimming.makeStr1
        makeStr1 = makeARDString()
    End Function

    Public Function makeStr1Form() As String Implements ITrimming.makeStr1Form
        Dim RetStr As String = "VC List " & zdat.cSep
        For Each section As clsModelManOneNewVC In newVC
            RetStr = RetStr & section.makeStr1Form() & "   "
        Next
        makeStr1Form = RetStr
    End Function

    Public Sub performTrimming(ByVal roadNum As Integer) Implements ITrimming.performTrimming

    End Sub
End Class
