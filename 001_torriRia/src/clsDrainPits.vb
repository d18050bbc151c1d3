Option Compare Text
''' <summary>
''' A pit (node) of a drainage network: its plan position, its levels, its catchment results,
''' its EPANET data and fitting. Saved as a tag 4 record; the EPANET junction (2001), tank (2003),
''' reservoir (2004) and fitting (17) records follow it.
''' </summary>
Public Class clsDrainPits
    Public globalPitID As Integer
    Public x As Double
    Public y As Double
    Public rimElevation As Double
    Public sumpeLEVATION As Double
    Public DTMSurfaceLevel As Double
    Public network As clsDrainNetwork1
    Public catchmentCalcs As clsDrainRational1
    Public epanetStructure As clsDrainepaNETJunction
    Public epanetReservoir As clsEPAReservoir0
    Public epanetTank As clsEPATANK0
    Public jType As epaNetJunctionType
    Public fittingType As clsMatchedFitting
    Public usedInNetwork As Boolean
    Public addedtotable As Boolean
    Public displaySortNumber As Integer
    Public routeListLocation As Integer

    Public Sub New()
        epanetStructure = New clsDrainepaNETJunction With {.pit = Me}
        epanetReservoir = New clsEPAReservoir0 With {.pit = Me}
        epanetTank = New clsEPATANK0 With {.pit = Me}
    End Sub

    ''' <summary>Fields: ID, x, y, rim, sump, surface level, junction type.</summary>
    Public Function makestring() As String
        Dim sb As New Text.StringBuilder
        sb.Append(4)
        sb.Append("-")
        sb.Append(globalPitID)
        sb.Append("/*\")
        appendItem(sb, globalPitID)
        appendItem(sb, x.ToString("G17"))
        appendItem(sb, y.ToString("G17"))
        appendItem(sb, rimElevation.ToString("G17"))
        appendItem(sb, sumpeLEVATION.ToString("G17"))
        appendItem(sb, DTMSurfaceLevel.ToString("G17"))
        appendItem(sb, CInt(jType))
        Return sb.ToString
    End Function

    ''' <summary>Reads the fields after the "/*\" of a makestring line; a short line keeps the rest.</summary>
    Public Sub breakstring(ByVal data As String)
        Dim s() As String = Split(data, "|")
        globalPitID = Val(s(0))
        x = myUVal(s(1))
        y = myUVal(s(2))
        If s.Length > 3 Then rimElevation = myUVal(s(3))
        If s.Length > 4 Then sumpeLEVATION = myUVal(s(4))
        If s.Length > 5 Then DTMSurfaceLevel = myUVal(s(5))
        If s.Length > 6 Then jType = Val(s(6))
    End Sub

    Public Function makeEPANETstring() As String
        Return epanetStructure.makeString
    End Function

    Public Function makeEPANETTank() As String
        Return epanetTank.makeString
    End Function

    Public Function makeEPANETReservoir() As String
        Return epanetReservoir.makeString
    End Function

    ''' <summary>The fitting record (tag 17), or "" when the pit has no fitting.</summary>
    Public Function makeFittingString() As String
        If fittingType Is Nothing Then Return ""
        Return "17/*\" & fittingType.makestring
    End Function

    ''' <summary>
    ''' Sets the pit's levels from the pipe leaving it downstream: the rim is the profile level at
    ''' the pipe's upstream end and the sump the lowest outside bottom of that pipe and the pipes
    ''' coming in (outPipeNodes may be Nothing).
    ''' </summary>
    Public Sub setLevels(ByVal outPipeNodes As clsDrainNodePipes, ByVal pipe As clsDrainPipes)
        rimElevation = pipe.usProfileLevel()
        Dim sump As Double = pipe.us2PipeLevels.BottomLevel
        If outPipeNodes IsNot Nothing Then
            For Each inPipe As clsDrainPipes In outPipeNodes.incomingPipes
                sump = Math.Min(sump, inPipe.ds1PipeLevels.BottomLevel)
            Next
        End If
        sumpeLEVATION = sump
    End Sub

    ''' <summary>
    ''' One report cell, by item code as for the water network nodes: 1 number, 2 demand,
    ''' 3 pressure, 4 rim level, 5 type, 6 x, 7 y. Other codes give Nothing.
    ''' </summary>
    Public Function stringValue(ByVal specItem As String, ByVal decimals As Integer) As String
        Select Case Val(specItem)
            Case 1 : Return globalPitID.ToString
            Case 2 : Return myUtility.fPbFormat(epanetStructure.demand, 10, decimals)
            Case 3 : Return myUtility.fPbFormat(epanetStructure.computedPressure, 10, decimals)
            Case 4 : Return myUtility.fPbFormat(rimElevation, 10, decimals)
            Case 5
                Select Case jType
                    Case epaNetJunctionType.tank : Return "Tank"
                    Case epaNetJunctionType.reservoir : Return "Reservoir"
                    Case Else : Return "Node"
                End Select
            Case 6 : Return myUtility.fPbFormat(x, 16, decimals)
            Case 7 : Return myUtility.fPbFormat(y, 16, decimals)
        End Select
        Return Nothing
    End Function
End Class

''' <summary>
''' The pits of one network that share a fitting prefix, numbered in display order.
''' </summary>
Public Class clsPitList
    Public fittingPrefix As String
    Public list As New List(Of clsDrainPits)

    Public Sub sortbydisplay()
        list.Sort(Function(a, b) a.displaySortNumber.CompareTo(b.displaySortNumber))
    End Sub

    ''' <summary>Gives each pit's fitting its number in the list, from 1.</summary>
    Public Sub number()
        For i As Integer = 0 To list.Count - 1
            list(i).fittingType.fittingNumber = i + 1
        Next
    End Sub
End Class
