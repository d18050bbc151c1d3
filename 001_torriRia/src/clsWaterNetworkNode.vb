' Represents one junction, tank or reservoir point of a water network: its plan position,
' elevation, pit and EPANET data, with a back reference to the owning clsWaterNetwork. The field
' initializer and constructor create the location, levels, pit and EPANET objects, so getCoords,
' stringValue and makeString can read them directly. makeString emits a node record followed by
' the levels, pit and EPANET records, but breakString parses only the node record, so the other
' records must go to their own parsers. Option Compare Text makes string comparisons in this file
' case-insensitive.
Option Compare Text

Public Class clsWaterNetworkNode
    Public epaNETID As String
    Public location As clsXYPoint = New clsXYPoint
    Public nodeNumber As Integer
    Public levels As clsWaterNetworkNodeLevels
    Public pit As clsWaterNetworkPit
    Public epaNetStuff As clsWaterNetworkepaNetNode
    Public usedInDrawing As Boolean

    Public parentNetwork As clsWaterNetwork
    Public olDnumber As Int32

    Sub getCoords(ByRef x As Double, ByRef y As Double, ByRef z As Double)
        x = Me.location.x
        y = Me.location.y
        ' z comes from the levels object, so it is -999 until an elevation has been assigned.
        z = Me.levels.elevationz
    End Sub
    Function stringValue(ByVal specItem As String,
                       ByVal decimals As Integer) As String

        ' specItem is a string tested against integer cases, so it is converted to a number: "4"
        ' or " 04 " selects elevation, while non-numeric text raises an invalid-cast error. Items
        ' 8 to 10, any other number, and a junction type outside the four listed all return
        ' Nothing.
        specItem = Trim(UCase(specItem))
        Select Case specItem

            Case 1
                stringValue = Me.nodeNumber.ToString
            Case 2
                stringValue = myUtility.fPbFormat(Me.epaNetStuff.demand, 10, decimals)
            Case 3
                stringValue = myUtility.fPbFormat(Me.epaNetStuff.computedPressure, 10, decimals)
            Case 4
                stringValue = myUtility.fPbFormat(Me.levels.elevationz, 10, decimals)
            Case 5
                Select Case Me.epaNetStuff.jType

                    Case epaNetJunctionType.unassigned
                        stringValue = "Node"
                        Exit Function
                    Case epaNetJunctionType.junction
                        stringValue = "Node"
                        Exit Function
                    Case epaNetJunctionType.tank
                        stringValue = "Tank"
                        Exit Function
                    Case epaNetJunctionType.reservoir
                        stringValue = "Reservoir"
                        Exit Function
                End Select
            Case 6
                stringValue = myUtility.fPbFormat(Me.location.x, 16, decimals)
                Exit Function
            Case 7
                stringValue = myUtility.fPbFormat(Me.location.y, 16, decimals)
                Exit Function
            Case 8

            Case 9

            Case 10

        End Select

    End Function
    Function maxMinCoords() As clsMaxMinXY
        Dim val1 As New clsMaxMinXY
        val1.checkPt(Me.location.x, Me.location.y)
        maxMinCoords = val1
    End Function
    Sub New(network As clsWaterNetwork)
        MyBase.New()
        Me.parentNetwork = network
        Me.epaNetStuff = New clsWaterNetworkepaNetNode
        Me.epaNetStuff.jType = epaNetJunctionType.unassigned

        Me.levels = New clsWaterNetworkNodeLevels
        Me.pit = New clsWaterNetworkPit
    End Sub

    Function makeString() As List(Of String)

        makeString = New List(Of String)
        Dim stringbuilder As New Text.StringBuilder
        ' Four records come back in a fixed order (node, levels, pit, EPANET); coordinates use G17
        ' so they read back as the same Double.
        appendItem(stringbuilder, "<NODE>")
        appendItem(stringbuilder, Me.nodeNumber)
        appendItem(stringbuilder, Me.location.x.ToString("G17"))
        appendItem(stringbuilder, Me.location.y.ToString("G17"))
        makeString.Add(stringbuilder.ToString)
        makeString.Add(Me.levels.makestring)
        makeString.Add(Me.pit.makestring)
        makeString.Add(Me.epaNetStuff.makestring)


    End Function
    Sub breakString(ByVal data As String)


        ' Index 0 holds the tag and is skipped; number, x and y come from indexes 1 to 3, so a
        ' record with fewer than four fields throws.
        Dim amount() As String = Split(data, "|")
        Me.nodeNumber = Val(amount(1))

        Me.location.x = myUVal(amount(2))
        Me.location.y = myUVal(amount(3))

    End Sub

End Class
