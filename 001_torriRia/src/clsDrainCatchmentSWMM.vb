' Holds one subcatchment's values, filled from a pipe-delimited record, and writes them out either
' as such a record again or as SWMM subcatchment and subarea lines. breakstring reads the fields
' by position, and makeString appends them in that same order after a fixed FID tag. The two
' output methods each add one line to a list that the caller supplies. They only produce
' meaningful values after breakstring or the property setters have filled the fields.
Option Compare Text
Public Class clsDrainCatchmentSWMM

    'contains respective portions of the DRAINS data file for a given subcatchment for use in exporting to a swmm file

    Private mArea As Double
    Private mCatchmentID As Integer
    Private mConnectsTo As String
    Private mPolyID As String
    Private mUserID As String
    Public catWidth As Double
    Public percenSlope As Double
    Public percenImp As Double
    Public manningPave As Double
    Public dStorePave As Double
    Public percenNoDepressionPave As Double
    Public manningPerv As Double
    Public dStorePerv As Double
    Public percentRouted As Double
    Public infiltration As String
    Public rainGauge As String
    Public routing As String
    '0	Automatic
    '1	Vertical
    '2	Perpendicular
    '3	Gutter sweeping
    '4	Maintained

    Public Sub outputsubcatchtoswmm(output As List(Of String))
        'S1          Gage1          J1          S1          0.0057945543    81.92        0.2629     262.92       0.2224         0.      OUTLET
        Dim outstring As String
        ' The subcatchment name is S followed by the numeric ID, and the rain gauge column is the
        ' literal Gage1 on every line.
        outstring = "S" & mCatchmentID & "          Gage1          "
        Dim outfall As String
        '"Node" then it is an outfall Use regular contraints
        If InStr(connectsTo, "Node", CompareMethod.Text) > 0 Then
            outfall = Trim(Replace(connectsTo, "Node", "", , , CompareMethod.Text))
            outstring = outstring & "J" & outfall & "          "
        Else
            'for Drains branches connect to nodes not catchments - this is a hack to balance a bug in swmm 
            outfall = Trim(Replace(connectsTo, "Catch No:", "", , , CompareMethod.Text))
            outstring = outstring & "S" & outfall & "          "
        End If
        Dim myArea As Double
        ' In metric mode the stored area is divided by 10000 before it is written. For example,
        ' 5000 becomes 0.50000 after the five-decimal format. Otherwise the area is written
        ' unchanged.
        If zdat.myDefaults.isMetric Then
            myArea = mArea / 10000 'convert to hectares
        Else
            myArea = mArea
        End If
        outstring = outstring & Format(myArea, "#####0.00000") & "        "
        outstring = outstring & Format(percenImp, "##0.00") & "        "
        outstring = outstring & Format(catWidth, "####0.00") & "        "
        outstring = outstring & Format(percenSlope, "###0.00") & "       "
        ' The line always ends with a fixed 0 column after the slope.
        outstring = outstring & "      0"
        output.Add(outstring)
    End Sub
    ''' <summary>
    ''' Writes the subarea line for the same S name. Both Manning values get four decimals, both
    ''' depression storages get three, and percentRouted gets three. The routing text is written
    ''' exactly as it was read, with no conversion.
    ''' </summary>
    Public Sub outputsubareatoswmm(output As List(Of String))
        'S1           0.0140         3.0000         2.543         0.389          30.        OUTLET            100.
        Dim outstring As String
        outstring = "S" & mCatchmentID & "            "
        outstring = outstring & Format(manningPave, "#0.0000") & "        "
        outstring = outstring & Format(manningPerv, "#0.0000") & "        "
        outstring = outstring & Format(dStorePave, "##0.000") & "        "
        outstring = outstring & Format(dStorePerv, "##0.000") & "        "
        outstring = outstring & Format(percenNoDepressionPave, "###0.00") & "       "
        outstring = outstring & routing & "        "
        outstring = outstring & Format(percentRouted, "##0.000")
        output.Add(outstring)
    End Sub

    Public Property Area As Double
        Get
            Area = mArea
        End Get
        Set(value As Double)
            mArea = value
        End Set
    End Property
    ''' <summary>
    ''' Reads fields by position and skips index 0, which is where makeString puts the FID tag. A
    ''' record with fewer than 18 fields throws an index error. A catchment ID that CInt cannot
    ''' convert also throws, and in either case the fields already assigned keep their new values.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim datasplit() As String
        datasplit = Split(data, "|")
        mArea = myUVal(datasplit(1))
        mCatchmentID = CInt(datasplit(2))
        mConnectsTo = datasplit(3)
        mPolyID = datasplit(4)
        mUserID = datasplit(5)
        catWidth = myUVal(datasplit(6))
        percenSlope = myUVal(datasplit(7))
        percenImp = myUVal(datasplit(8))
        manningPave = myUVal(datasplit(9))
        dStorePave = myUVal(datasplit(10))
        percenNoDepressionPave = myUVal(datasplit(11))
        manningPerv = myUVal(datasplit(12))
        dStorePerv = myUVal(datasplit(13))
        percentRouted = myUVal(datasplit(14))
        infiltration = datasplit(15)
        rainGauge = datasplit(16)
        routing = datasplit(17)
    End Sub
    ''' <summary>
    ''' This ID forms the S name in both SWMM lines and is stored as field 2 of the record.
    ''' </summary>
    Public Property catchmentID As Integer
        Get
            catchmentID = mCatchmentID
        End Get
        Set(value As Integer)
            mCatchmentID = value
        End Set
    End Property
    ''' <summary>
    ''' outputsubcatchtoswmm reads this to choose between a J outlet and an S outlet.
    ''' </summary>
    Public Property connectsTo As String
        Get
            connectsTo = mConnectsTo
        End Get
        Set(value As String)
            mConnectsTo = value
        End Set
    End Property
    Public Function FID() As String
        FID = "Catchment23"
    End Function
    ''' <summary>
    ''' Builds a record with the FID tag first and then the fields in the order breakstring reads
    ''' them.
    ''' </summary>
    Public Function makeString() As String
        Dim result As New Text.StringBuilder
        appendItem(result, FID)
        ' G17 keeps enough digits for the double to be recovered exactly when the record is parsed
        ' again.
        appendItem(result, mArea.ToString("G17"))
        appendItem(result, CStr(mCatchmentID))
        appendItem(result, mConnectsTo)
        appendItem(result, mPolyID)
        appendItem(result, mUserID)
        appendItem(result, catWidth.ToString("G17"))
        appendItem(result, percenSlope.ToString("G17"))
        appendItem(result, percenImp.ToString("G17"))
        appendItem(result, manningPave.ToString("G17"))
        appendItem(result, dStorePave.ToString("G17"))
        appendItem(result, percenNoDepressionPave.ToString("G17"))
        appendItem(result, manningPerv.ToString("G17"))
        appendItem(result, dStorePerv.ToString("G17"))
        appendItem(result, percentRouted.ToString("G17"))
        appendItem(result, infiltration)
        appendItem(result, rainGauge)
        appendItem(result, routing)
        makeString = result.ToString
    End Function
    ''' <summary>
    ''' The polygon and user IDs are only carried through breakstring and makeString. Neither SWMM
    ''' line writes them.
    ''' </summary>
    Public Property polyID As String
        Get
            polyID = mPolyID
        End Get
        Set(value As String)
            mPolyID = value
        End Set
    End Property
    Public Property userID As String
        Get
            userID = mUserID
        End Get
        Set(value As String)
            mUserID = value
        End Set
    End Property
    Public Property Length As Double
        Get

        End Get
        Set(value As Double)

        End Set
    End Property
    Public Property LenPolyID As String
        Get

        End Get
        Set(value As String)

        End Set
    End Property
    Public Property PolySlope As Double
        Get

        End Get
        Set(value As Double)

        End Set
    End Property
    Public Property Roughness As Double
        Get

        End Get
        Set(value As Double)

        End Set
    End Property
    Public Property UserSlope As Double
        Get

        End Get
        Set(value As Double)

        End Set
    End Property
    Public Property PitID As Integer
End Class
