' Holds one pipe size of a pipe class as a list of text-plus-units entries, laid out in the column
' order of the parent class's readorder. clsPipeTable2.read sets parentClass and then calls
' breakString, which fills each entry's text from a "|"-separated record and calls storeValues.
' storeValues turns each text into a number using that entry's own units, with the parent's
' defaults for cover, clearances, roughness and Manning n. The properties read fixed positions, so
' they need parentClass set and at least fifteen readorder columns. makeString writes the texts
' back behind the 6001 record code.
Option Compare Text

Imports torriRia.ytestRoutineMod1

Public Class clsPipeTable0
    Implements IPipeType
    ''' <summary>
    ''' Fixed positions used below: 0 nominal size and 1 description are text only; 2 inside
    ''' diameter, 3 outside diameter, 4 cover, 5 top, 6 bottom and 7 side clearance, 8 roughness, 9
    ''' Manning n, 10 minimum slope, 12 volume bottom depth, 13 parallel spacing and 14 capacity
    ''' reduction are numbers.
    ''' </summary>
    Public variableData As New List(Of clsDataStorage)
    Private pParentClass As clsPipeTable1

    ''' <summary>
    ''' The entry count comes from readorder, not from the record. Extra fields are ignored, and a
    ''' short record leaves the last entries with the text a new clsDataStorage starts with.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim items() As String = Split(data, "|")
        ' Cleared first so that reading a record again replaces the entries instead of appending a
        ' second set.
        variableData.Clear()
        For a = 0 To parentClass.readorder.Count - 1
            Dim thisData As New clsDataStorage
            thisData.units = parentClass.readorder(a).units
            variableData.Add(thisData)
            If a <= UBound(items) Then
                thisData.text = items(a)
            End If
        Next
        storeValues()
    End Sub
    Public Function makeString() As String
        Dim data As New Text.StringBuilder
        data.Append(6001)
        data.Append("/*\")
        For Each item In variableData
            appendItem(data, item.text)
        Next
        Return data.ToString
    End Function

    Public Sub setnominalDiameter2(pipeID As String)
        variableData(0).text = pipeID
    End Sub

    ''' <summary>
    ''' These setters write Value directly. makeString saves only text, and a later storeValues
    ''' recomputes Value from text, so these numbers last only until then.
    ''' </summary>
    Public Sub setpiperoughness9(value As Double)
        variableData(8).Value = value
    End Sub

    Public Sub setinternalDiameter3(tValuetxtDinternalDiameter As Double)
        variableData(2).Value = tValuetxtDinternalDiameter
    End Sub

    Public Sub setOuterDiameter3(outerDiam As Double)
        variableData(3).Value = outerDiam
    End Sub

    Public Sub setbottomclearance7(tValuetxtDclearanceBottom As Double)
        variableData(6).Value = tValuetxtDclearanceBottom
    End Sub

    Public Sub settopclearance6(tValuetxtDclearanceTop As Double)
        variableData(5).Value = tValuetxtDclearanceTop
    End Sub

    Public Sub settopwallthicknessD(tValuetxtDwallthickness As Double)
    End Sub

    Public Sub setbottomwallthicknessD(tValuetxtDwallthickness As Double)
    End Sub

    ''' <summary>
    ''' Full-bore circular area from the inside diameter: an inside diameter of 100 gives π × 100 ×
    ''' 100 / 4 ≈ 7853.98.
    ''' </summary>
    Public ReadOnly Property area As Double Implements IPipeType.area
        Get
            Dim insideD As Double = variableData(2).Value
            Return (Math.PI * insideD * insideD) * 0.25
        End Get
    End Property

    Public ReadOnly Property bottomclearance7 As Double Implements IPipeType.bottomclearance7
        Get
            Return variableData(6).Value
        End Get
    End Property

    ''' <summary>
    ''' Wall thickness is half the difference of the two diameters: outside 120 and inside 100 give
    ''' 10. Top, bottom and side use the same formula.
    ''' </summary>
    Public ReadOnly Property bottomwallthicknessD As Double Implements IPipeType.bottomwallthicknessD
        Get
            Dim outerD As Double = variableData(3).Value
            Dim innerD As Double = variableData(2).Value
            Return (outerD - innerD) * 0.5
        End Get
    End Property

    Public ReadOnly Property capacityReduction15 As Double Implements IPipeType.capacityReduction15
        Get
            Return variableData(14).Value
        End Get
    End Property

    Public Function flowdepth() As Double Implements IPipeType.flowdepth

    End Function

    ''' <summary>
    ''' Same effect as setOuterDiameter3.
    ''' </summary>
    Public Sub storeOuter(outerDiam As Double)
        variableData(3).Value = outerDiam
    End Sub

    Public ReadOnly Property internalDiameter3 As Double Implements IPipeType.internalDiameter3
        Get
            Return variableData(2).Value
        End Get
    End Property

    ''' <summary>
    ''' Slopes below 0.0001, including zero and negatives, return 0, which also keeps Math.Sqrt off
    ''' negative numbers. For a full circular pipe the hydraulic radius is area over perimeter,
    ''' (πD²/4)/(πD) = D/4, so D = 0.3 gives 0.075. Velocity then follows Manning's formula, and
    ''' velocity times area is scaled by drawingData.flowToLitres.
    ''' </summary>
    Public Function manningsflow(slope As Double) As Double Implements IPipeType.manningsflow
        If slope < 0.0001 Then Return 0
        Dim depth As Double = variableData(2).Value / 4
        Dim velocity = drawingData.manningConst * (depth ^ (2 / 3)) * Math.Sqrt(slope) / Me.manningsn10
        Return velocity * area * drawingData.flowToLitres
    End Function

    ''' <summary>
    ''' A stored zero is treated as unset and replaced by 0.013, so manningsflow never divides by
    ''' zero. Any non-zero value, negative included, is returned as stored.
    ''' </summary>
    Public ReadOnly Property manningsn10 As Double Implements IPipeType.manningsn10
        Get
            If variableData(9).Value = 0 Then
                Return 0.013
            Else
                Return variableData(9).Value
            End If
        End Get
    End Property

    Public ReadOnly Property minimumslope11 As Double Implements IPipeType.minimumslope11
        Get
            Return variableData(10).Value
        End Get
    End Property

    ''' <summary>
    ''' clsPipeTable2 upper-cases this text and uses it as the key in the parent's pipelist.
    ''' </summary>
    Public ReadOnly Property nominalDiameter2 As String Implements IPipeType.nominalDiameter2
        Get
            Return variableData(0).text
        End Get
    End Property

    Public ReadOnly Property parallelSpacing14 As Double Implements IPipeType.parallelSpacing14
        Get
            Return variableData(13).Value
        End Get
    End Property

    Public ReadOnly Property pipeDescription1UNUSED As String Implements IPipeType.pipeDescription1UNUSED
        Get
            Return variableData(1).text
        End Get
    End Property

    Public ReadOnly Property piperoughness9 As Double Implements IPipeType.piperoughness9
        Get
            Return variableData(8).Value
        End Get
    End Property

    Public ReadOnly Property sideclearance8 As Double Implements IPipeType.sideclearance8
        Get
            Return variableData(7).Value
        End Get
    End Property

    Public ReadOnly Property sidewallthicknessD As Double Implements IPipeType.sidewallthicknessD
        Get
            Dim outerD As Double = variableData(3).Value
            Dim innerD As Double = variableData(2).Value
            Return (outerD - innerD) * 0.5
        End Get
    End Property

    Public ReadOnly Property topclearance6 As Double Implements IPipeType.topclearance6
        Get
            Return variableData(5).Value
        End Get
    End Property

    Public ReadOnly Property topwallthicknessD As Double Implements IPipeType.topwallthicknessD
        Get
            Dim outerD As Double = variableData(3).Value
            Dim innerD As Double = variableData(2).Value
            Return (outerD - innerD) * 0.5
        End Get
    End Property

    Public ReadOnly Property volsBottomDepth13 As Double Implements IPipeType.volsBottomDepth13
        Get
            Return variableData(12).Value
        End Get
    End Property

    ''' <summary>
    ''' Reads the same entry as sideclearance8.
    ''' </summary>
    Public ReadOnly Property volsSideClearance8 As Double Implements IPipeType.volsSideClearance8
        Get
            Return variableData(7).Value
        End Get
    End Property

    ''' <summary>
    ''' Converts entries 2 to 14 from their text. Entries 0 and 1 stay text only. The default passed
    ''' for cover, clearances, roughness and Manning n comes from the parent class's values, and the
    ''' others get 0. Fewer than fifteen entries, or no parentClass, throws here.
    ''' </summary>
    Public Sub storeValues()
        Dim converter As New clsUnitsConvert
        dataConvert(variableData(2), converter, 0)     'inside
        dataConvert(variableData(3), converter, 0)     'outside
        dataConvert(variableData(4), converter, parentClass.txtDPipeCoverMM.Value)     'minimum cover
        dataConvert(variableData(5), converter, parentClass.txtDPipeTopClearanceMM.Value)     'top clearance
        dataConvert(variableData(6), converter, parentClass.txtDPipeBottomClearanceMM.Value)     'bottom clearance
        dataConvert(variableData(7), converter, parentClass.txtDPipeSideClearanceMM.Value)     'side clearance
        dataConvert(variableData(8), converter, parentClass.txtDPipeColeWhiteRoughness.Value)     'roughness
        dataConvert(variableData(9), converter, parentClass.txtDPipeMannings.Value)     'manning n
        dataConvert(variableData(10), converter, 0)     'minimum slope
        dataConvert(variableData(11), converter, 0)
        dataConvert(variableData(12), converter, 0)     'volume bottom depth
        dataConvert(variableData(13), converter, 0)     'parallel spacing
        dataConvert(variableData(14), converter, 0)     'capacity reduction

    End Sub
    ''' <summary>
    ''' One converter is reused for every entry, so its units are switched to this entry's units
    ''' before each read.
    ''' </summary>
    Public Sub dataConvert(item As clsDataStorage, converter As clsUnitsConvert, defaultV As Double)
        converter.currentunits = item.units
        item.Value = converter.numericValue(item.text, defaultV)
    End Sub

    ''' <summary>
    ''' Looks up the display unit for name in the cache. An alpha display is parsed as a plain
    ''' number with myUVal, and any other display is read through the unit's readdisplay.
    ''' </summary>
    Public Sub storevalue(cacheforunits As clsCacheUnits, ByRef variable As Double, name As String, storedValue As String)
        Dim classunit = cacheforunits.useLookUp(name)
        If classunit.unitdisplay = unitDisplay.alpha Then
            variable = myUVal(storedValue)
        Else
            variable = classunit.readdisplay(storedValue)
        End If

    End Sub

    ''' <summary>
    ''' The string overload copies the text unchanged and ignores the cache and name.
    ''' </summary>
    Public Sub storevalue(cacheforunits As clsCacheUnits, ByRef variable As String, name As String, storedvalue As String)
        variable = storedvalue

    End Sub

    Public ReadOnly Property cover5() As Double Implements IPipeType.cover5
        Get
            Return variableData(4).Value
        End Get
    End Property

    ''' <summary>
    ''' Appends this pipe as one 6001 line.
    ''' </summary>
    Public Sub save(output As List(Of String)) Implements IPipeType.save
        output.Add(makeString)
    End Sub

    ''' <summary>
    ''' For this round section the height, like totalWIdth, is the outside diameter.
    ''' </summary>
    Public Function totalHeight() As Double Implements IPipeType.totalHeight
        Return variableData(3).Value
    End Function

    ''' <summary>
    ''' Supplies readorder, units and default values, so it must be set before breakString or
    ''' storeValues run.
    ''' </summary>
    Public Property parentClass() As clsPipeTable1 Implements IPipeType.parentClass
        Get
            Return pParentClass
        End Get
        Set(value As clsPipeTable1)
            pParentClass = value
        End Set
    End Property

    Public Function totalWIdth() As Double Implements IPipeType.totalWIdth
        Return variableData(3).Value
    End Function
End Class
