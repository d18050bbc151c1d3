' Keeps the list of sight-distance tables and looks them up by name or by GUID. On reading, add
' builds a table from a header record, and breakGrid attaches each following row record to the
' most recently added table. write emits each table's header followed by its rows, so that nesting
' survives a round trip.
Option Compare Text

Public Class holdfrmSightDistances
    Public DATfrmSightDistances As List(Of DATfrmSightDistances)

    Function createComboEntries() As clsComboOptions

        Dim output As New clsComboOptions

        ' Combo entries are the names of the tables held here, keyed by their GUID.
        For Each item In DATfrmSightDistances
            output.addTRX2(item.GUID.text, item.cboCurrentItem.text)
        Next

        Return output

    End Function


    ''' <summary>
    ''' Returns each table's combo name in list order, with duplicates and blanks kept.
    ''' </summary>
    Function returnSightDistCheckList() As List(Of String)
        Dim output As New List(Of String)

        For Each item In Me.DATfrmSightDistances
            output.Add(item.cboCurrentItem.text)
        Next

        Return output
    End Function


    Sub New()
        DATfrmSightDistances = New List(Of DATfrmSightDistances)
    End Sub


    Sub add(avar() As String)
        Dim newSightDists As New DATfrmSightDistances()
        newSightDists.breakstring(avar)

        add(newSightDists)
    End Sub

    ''' <summary>
    ''' Row records that arrive before any table exists are dropped.
    ''' </summary>
    Sub breakGrid(avar() As String)
        Dim I As Integer = DATfrmSightDistances.Count - 1
        If I < 0 Then Exit Sub
        DATfrmSightDistances(I).breakGrid(avar)
    End Sub

    Sub add(item As DATfrmSightDistances)
        DATfrmSightDistances.Add(item)
    End Sub
    Sub remove(item As DATfrmSightDistances)
        DATfrmSightDistances.Remove(item)
    End Sub

    ''' <summary>
    ''' Trims both names and ignores case; the first match wins, and Nothing means there is no
    ''' match.
    ''' </summary>
    Public Function findSightDist(name As String) As DATfrmSightDistances
        name = Trim(name)
        For Each var In DATfrmSightDistances
            If var IsNot Nothing Then

                If Trim(var.cboCurrentItem.text).Equals(name, StringComparison.CurrentCultureIgnoreCase) Then
                    Return var
                End If

            End If
        Next

        Return Nothing
    End Function

    Public Sub write(output As List(Of String))
        For Each var In DATfrmSightDistances
            var.makestring(output)
        Next
    End Sub

    ''' <summary>
    ''' Trims and uppercases the GUID on both sides; returns the first match in nextList, or
    ''' Nothing.
    ''' </summary>
    Public Function matchGUID(firstItem As DATfrmSightDistances, nextList As List(Of DATfrmSightDistances)) As DATfrmSightDistances
        Dim testGUID As String = Trim(UCase(firstItem.returnGUID))
        For Each var As DATfrmSightDistances In nextList
            If Trim(UCase(var.returnGUID)) = testGUID Then
                Return var
            End If
        Next
        Return Nothing
    End Function

End Class
