' Holds the list of new road section rules and moves it between three forms: one text record, a
' DataGridView and a display line. Only breakString and readFromFlex create the list, so one of
' them must run before the other members use it. makeARDString writes each section's own record
' between "\G#@" separators so that breakString can split them back. The collection always reports
' itself active.
Option Compare Text
Option Strict Off
Option Explicit On

Imports RoadsDrainsCommunicator

<Serializable()>
Public Class clsModelManOneNewRoadSectionCollection
    Implements RoadsDrainsCommunicator.ITrimming

    Public newsect As List(Of clsModelManOneNewRoadSection)

    Public Sub breakString(data As String)

        ' break a string down into the many individual new sections
        Dim temp() As String
        Dim c As Long, newsection As clsModelManOneNewRoadSection
        newsect = New List(Of clsModelManOneNewRoadSection)
        ' Element 0 is the collection tag, and blank pieces such as the one after the final
        ' separator are skipped. For example, a tag, a separator, one section and a separator give
        ' three pieces, and only index 1 becomes a section.
        temp = Split(data, "\G#@")
        For c = 1 To UBound(temp)
            If Trim$(temp(c)) <> "" Then
                newsection = New clsModelManOneNewRoadSection
                ' Each piece still starts with its section tag, which the section's breakString
                ' ignores at index 0.
                newsection.breakString(temp(c))
                Me.newsect.Add(newsection)
            End If
        Next

    End Sub

    Public Function makeARDString() As String

        ' we want to make a string that all the junk is in....
        Dim out As String
        Dim newSection As clsModelManOneNewRoadSection

        ' A separator follows every section, so the output ends with one, and breakString drops
        ' the empty piece this makes.
        out = fidTrim() & "\G#@"

        For Each newSection In newsect
            out = out & newSection.makeArdString & "\G#@"
        Next
        makeARDString = out

    End Function

    Public Function active() As String Implements ITrimming.active
        active = "1"
    End Function

    Public Function fidTrim() As String Implements ITrimming.fidTrim
        fidTrim = "modelMan11"
    End Function

    Public Function roadName() As String Implements ITrimming.roadName
        roadName = ""
    End Function

    Public Sub readFromFlex(flex As DataGridView)

        ' this will look at the flex and return an array full of classes of clsModelManOneNewRoadSection
        Dim row As DataGridViewRow = Nothing
        Dim section As clsModelManOneNewRoadSection

        newsect = New List(Of clsModelManOneNewRoadSection)
        For Each row In flex.Rows

            ' Rows whose first cell is blank, such as an empty row at the end, are not read.
            If Trim(CStr(row.Cells(0).Value)) <> "" Then
                section = New clsModelManOneNewRoadSection
                With section

                    ' Columns 1, 3 and 5 are not read. The road name goes through
                    ' myalign.guidstuffCH in read mode, the counterpart of the write mode that
                    ' writeToFlex uses.
                    .cboRoadName = myalign.guidstuffCH(CStr(row.Cells(0).Value), GUIDSTuff.read)
                    ' Val gives 0 for a blank chainage cell or one that is not numeric.
                    .startCh = Val(row.Cells(2).Value)
                    .endCh = Val(row.Cells(4).Value)
                    .code1 = CStr(row.Cells(6).Value)
                    .chkIncCode1 = readCheckBoxGRID(row.Cells(7))
                    .code2 = CStr(row.Cells(8).Value)
                    .chkIncCode2 = readCheckBoxGRID(row.Cells(9))
                    .showOption = CStr(row.Cells(10).Value)
                    .chkMirror = readCheckBoxGRID(row.Cells(11))
                    .chkInfill = readCheckBoxGRID(row.Cells(12))
                    .chkActive = readCheckBoxGRID(row.Cells(13))

                End With
                newsect.Add(section)
            End If


        Next


    End Sub


    Public Sub writeToFlex(ByVal flex As DataGridView)

        Dim section As clsModelManOneNewRoadSection
        Dim ii&

        clearFlex(flex, False)
        ii = 0

        For Each section In newsect
            ' A row is added whenever fewer than two rows remain from ii on, so one spare row
            ' stays below the last filled one. For example, with one row, ii 0 adds a second row
            ' before row 0 is filled.
            If ii + 2 > flex.Rows.Count Then
                flex.Rows.Add()
            End If

            With section

                flex.Rows(ii).Cells(0).Value = myalign.guidstuffCH(.cboRoadName, GUIDSTuff.write)
                ' Chainages are shown with three decimals, so 12.5 becomes 12.500.
                flex.Rows(ii).Cells(2).Value = Format$(.startCh, "#####0.000")
                flex.Rows(ii).Cells(4).Value = Format$(.endCh, "#####0.000")
                flex.Rows(ii).Cells(6).Value = .code1
                setCheckBoxGRID(flex.Rows(ii).Cells(7), .chkIncCode1)
                flex.Rows(ii).Cells(8).Value = .code2
                setCheckBoxGRID(flex.Rows(ii).Cells(9), .chkIncCode2)
                flex.Rows(ii).Cells(10).Value = .showOption
                setCheckBoxGRID(flex.Rows(ii).Cells(11), .chkMirror)
                setCheckBoxGRID(flex.Rows(ii).Cells(12), .chkInfill)
                setCheckBoxGRID(flex.Rows(ii).Cells(13), .chkActive)

            End With

            ii = ii + 1
        Next

    End Sub

    Public Function makeStr1() As String Implements ITrimming.makeStr1
        ' this is for the section.ard file, and just returns the string for this kind of object
        makeStr1 = makeARDString()
    End Function

    Public Function makeStr1Form() As String Implements ITrimming.makeStr1Form
        Dim out As String, sect As clsModelManOneNewRoadSection
        out = "New Sections " & zdat.cSep
        For Each sect In newsect
            ' Sections follow the heading, joined by three spaces.
            out = out & sect.makeStr1Form & "   "
        Next

        makeStr1Form = out
    End Function


    Public Sub performTrimming(roadNum As Integer) Implements ITrimming.performTrimming
        ' not needed here - these are sorted directly in GUI code 
        ' - may change if a proper infill system can be made
    End Sub

End Class
