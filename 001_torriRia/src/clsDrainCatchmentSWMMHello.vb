''' <summary>
''' Holds a subcatchment's area, connection, surface and routing parameters, and stores them as one
''' "|"-delimited record through makeString and breakstring. It also writes them as text lines for a
''' SWMM input file. outputsubcatchtoswmm and outputsubareatoswmm each add one line to a list
''' supplied by the caller. Both lines are built from the fields that breakstring or the properties
''' filled in.
''' </summary>
Public Class clsDrainCatchmentSWMMHello
    Implements iCatchment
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

    ''' <summary>
    ''' Builds one subcatchment line: "S" plus the ID, the fixed gauge name Gage1 whatever rainGauge
    ''' holds, the outlet, the area, percent impervious, width, percent slope and a trailing 0. The
    ''' outlet depends on connectsTo. Text containing "Node" in any letter case becomes a J name;
    ''' anything else has "Catch No:" removed and becomes an S name. So "Node 12" gives J12 and
    ''' "Catch No: 7" gives S7.
    ''' </summary>
    Public Sub outputsubcatchtoswmm(output As List(Of String))
        Dim line As String
        line = "S" & mCatchmentID & "          Gage1          "
        Dim connectionNumber As String
        If InStr(connectsTo, "Node", CompareMethod.Text) > 0 Then
            connectionNumber = Trim(Replace(connectsTo, "Node", "", , , CompareMethod.Text))
            line = line & "J" & connectionNumber & "          "
        Else
            connectionNumber = Trim(Replace(connectsTo, "Catch No:", "", , , CompareMethod.Text))
            line = line & "S" & connectionNumber & "          "
        End If
        Dim areaValue As Double
        ' Area is divided by 10000 only when zdat.myDefaults.isMetric is true. For example, 25000
        ' becomes 2.5, which the format below writes as 2.50000.
        If zdat.myDefaults.isMetric Then
            areaValue = mArea / 10000
        Else
            areaValue = mArea
        End If
        line = line & Format(areaValue, "#####0.00000") & "        "
        line = line & Format(percenImp, "##0.00") & "        "
        line = line & Format(catWidth, "####0.00") & "        "
        line = line & Format(percenSlope, "###0.00") & "       "
        line = line & "      0"
        output.Add(line)
    End Sub
    ''' <summary>
    ''' Builds the matching subarea line for the same catchment name. It holds both Manning values,
    ''' both depression storages, the percent with no depression storage, the routing text and the
    ''' percent routed, each followed by fixed spacing.
    ''' </summary>
    Public Sub outputsubareatoswmm(output As List(Of String))
        Dim line As String
        line = "S" & mCatchmentID & "            "
        line = line & Format(manningPave, "#0.0000") & "        "
        line = line & Format(manningPerv, "#0.0000") & "        "
        line = line & Format(dStorePave, "##0.000") & "        "
        line = line & Format(dStorePerv, "##0.000") & "        "
        line = line & Format(percenNoDepressionPave, "###0.00") & "       "
        line = line & routing & "        "
        line = line & Format(percentRouted, "##0.000")
        output.Add(line)
    End Sub

    Public Property Area() As Double Implements iCatchment.Area
        Get
            Return mArea
        End Get
        Set(ByVal value As Double)
            mArea = value
        End Set
    End Property

    ''' <summary>
    ''' Reads fields 1 to 17 by position and skips the tag at field 0, so the order must match
    ''' makeString. CInt on field 2 throws on non-numeric text. Too few fields throw
    ''' IndexOutOfRangeException after the earlier fields are already set.
    ''' </summary>
    Public Sub breakstring(ByVal data As String) Implements iCatchment.breakstring
        Dim breakData() As String
        breakData = Strings.Split(data, "|", , CompareMethod.Text)
        mArea = myUVal(breakData(1))
        mCatchmentID = CInt(breakData(2))
        mConnectsTo = breakData(3)
        mPolyID = breakData(4)
        mUserID = breakData(5)
        catWidth = myUVal(breakData(6))
        percenSlope = myUVal(breakData(7))
        percenImp = myUVal(breakData(8))
        manningPave = myUVal(breakData(9))
        dStorePave = myUVal(breakData(10))
        percenNoDepressionPave = myUVal(breakData(11))
        manningPerv = myUVal(breakData(12))
        dStorePerv = myUVal(breakData(13))
        percentRouted = myUVal(breakData(14))
        infiltration = breakData(15)
        rainGauge = breakData(16)
        routing = breakData(17)
    End Sub

    Public Property catchmentID() As Integer Implements iCatchment.catchmentID
        Get
            Return mCatchmentID
        End Get
        Set(value As Integer)
            mCatchmentID = value
        End Set
    End Property

    Public Property connectsTo() As String Implements iCatchment.connectsTo
        Get
            Return mConnectsTo
        End Get
        Set(value As String)
            mConnectsTo = value
        End Set
    End Property

    Public Function FID() As String Implements iCatchment.FID
        Return "Catchment23"
    End Function

    ''' <summary>
    ''' Tag first, then every stored field in breakstring's order. Doubles use G17 so they read back
    ''' exactly.
    ''' </summary>
    Public Function makeString() As String Implements iCatchment.makeString
        Dim myStr As New Text.StringBuilder
        appendItem(myStr, FID)
        appendItem(myStr, mArea.ToString("G17"))
        appendItem(myStr, mCatchmentID)
        appendItem(myStr, mConnectsTo)
        appendItem(myStr, mPolyID)
        appendItem(myStr, mUserID)
        appendItem(myStr, catWidth.ToString("G17"))
        appendItem(myStr, percenSlope.ToString("G17"))
        appendItem(myStr, percenImp.ToString("G17"))
        appendItem(myStr, manningPave.ToString("G17"))
        appendItem(myStr, dStorePave.ToString("G17"))
        appendItem(myStr, percenNoDepressionPave.ToString("G17"))
        appendItem(myStr, manningPerv.ToString("G17"))
        appendItem(myStr, dStorePerv.ToString("G17"))
        appendItem(myStr, percentRouted.ToString("G17"))
        appendItem(myStr, infiltration)
        appendItem(myStr, rainGauge)
        appendItem(myStr, routing)
        Return myStr.ToString
    End Function

    Public Property polyID() As String Implements iCatchment.polyID
        Get
            Return mPolyID
        End Get
        Set(value As String)
            mPolyID = value
        End Set
    End Property
    Public Property userID() As String Implements iCatchment.userID
        Get
            Return mUserID
        End Get
        Set(value As String)
            mUserID = value
        End Set
    End Property

    Public Property Length As Double Implements iCatchment.Length
        Get

        End Get
        Set(value As Double)

        End Set
    End Property

    Public Property LenPolyID As String Implements iCatchment.LenPolyID
        Get

        End Get
        Set(value As String)

        End Set
    End Property

    Public Property PolySlope As Double Implements iCatchment.PolySlope
        Get

        End Get
        Set(value As Double)

        End Set
    End Property

    Public Property Roughness As Double Implements iCatchment.Roughness
        Get

        End Get
        Set(value As Double)

        End Set
    End Property

    Public Property UserSlope As Double Implements iCatchment.UserSlope
        Get

        End Get
        Set(value As Double)

        End Set
    End Property

    ''' <summary>
    ''' Auto-implemented, so PitID has its own storage and is not linked to catchmentID. Neither
    ''' makeString nor breakstring reads or writes it.
    ''' </summary>
    Public Property PitID As Integer Implements iCatchment.PitID
End Class
