''' <summary>
''' Holds one catchment's pit number, labels, area, coefficient, time, length, slope and roughness
''' values, and converts them to and from one "|"-delimited text record. makeString writes a type
''' tag and then eleven fields, and breakstring reads them back by fixed position, so the two must
''' keep the same field order. The public fields are the storage behind the iCatchment properties,
''' and catchmentID and PitID both read and write the same pit number.
''' </summary>
Public Class clsDrainCatchmentRATIONALScreenData
    Implements iCatchment
    ''' <summary>
    ''' Pit number shared by catchmentID and PitID, so setting either one changes both.
    ''' </summary>
    Public mpitNo As Integer
    Public muserLabel As String
    Public mpolyID As String
    Public marea As Double
    Public mcFactor As Double
    Public mtimeOfCOncentration As Double
    Public mLenPolyID As String
    Public mLength As Double
    Public mPolySlope As Double
    Public mUserSlope As Double
    Public mRoughness As Double
    Public Property Area() As Double Implements iCatchment.Area
        Get
            Return marea
        End Get
        Set(ByVal value As Double)
            marea = value
        End Set
    End Property

    ''' <summary>
    ''' Splits on "|" and reads fields 1 to 11 by position. Field 0 is the tag that makeString
    ''' writes first, and it is ignored. A record with fewer than twelve fields throws
    ''' IndexOutOfRangeException partway through, after the earlier fields have already been
    ''' overwritten.
    ''' </summary>
    Public Sub breakstring(ByVal data As String) Implements iCatchment.breakstring
        Dim breakData() As String
        breakData = Strings.Split(data, "|", , CompareMethod.Text)
        ' Val reads leading digits and gives 0 for text that does not start with a number, so a
        ' bad pit number loads as 0 instead of raising an error.
        mpitNo = Val(breakData(1))
        muserLabel = breakData(2)
        mpolyID = breakData(3)
        marea = myUVal(breakData(4))
        mcFactor = myUVal(breakData(5))
        mtimeOfCOncentration = myUVal(breakData(6))
        mLenPolyID = breakData(7)
        mLength = myUVal(breakData(8))
        mPolySlope = myUVal(breakData(9))
        mUserSlope = myUVal(breakData(10))
        mRoughness = myUVal(breakData(11))
    End Sub

    Public Property catchmentID() As Integer Implements iCatchment.catchmentID
        Get
            Return mpitNo
        End Get
        Set(value As Integer)
            mpitNo = value
        End Set
    End Property

    Public Property connectsTo() As String Implements iCatchment.connectsTo
        Get

        End Get
        Set(value As String)

        End Set
    End Property

    Public Function FID() As String Implements iCatchment.FID
        Return "RATCatchment35"
    End Function

    ''' <summary>
    ''' Writes the tag first and then the fields in the exact order breakstring reads them, so
    ''' changing the order here needs the same change there. Doubles use "G17" so they read back
    ''' from text as the same Double value.
    ''' </summary>
    Public Function makeString() As String Implements iCatchment.makeString
        Dim myStr As New Text.StringBuilder
        appendItem(myStr, FID)

        appendItem(myStr, mpitNo)
        appendItem(myStr, muserLabel)
        appendItem(myStr, mpolyID)
        appendItem(myStr, marea.ToString("G17"))
        appendItem(myStr, mcFactor.ToString("G17"))
        appendItem(myStr, mtimeOfCOncentration.ToString("G17"))
        appendItem(myStr, mLenPolyID)
        appendItem(myStr, mLength.ToString("G17"))
        appendItem(myStr, mPolySlope.ToString("G17"))
        appendItem(myStr, mUserSlope.ToString("G17"))
        appendItem(myStr, mRoughness.ToString("G17"))
        Return myStr.ToString
    End Function

    Public Property polyID() As String Implements iCatchment.polyID
        Get
            Return mpolyID
        End Get
        Set(value As String)
            mpolyID = value
        End Set
    End Property

    Public Property userID() As String Implements iCatchment.userID
        Get
            Return muserLabel
        End Get
        Set(value As String)
            muserLabel = value
        End Set
    End Property

    Public Property Length As Double Implements iCatchment.Length
        Get
            Return mLength
        End Get
        Set(value As Double)
            mLength = value
        End Set
    End Property

    Public Property LenPolyID() As String Implements iCatchment.LenPolyID
        Get
            Return mLenPolyID
        End Get
        Set(value As String)
            mLenPolyID = value
        End Set
    End Property

    Public Property PolySlope() As Double Implements iCatchment.PolySlope
        Get
            Return mPolySlope
        End Get
        Set(value As Double)
            mPolySlope = value
        End Set
    End Property

    Public Property Roughness As Double Implements iCatchment.Roughness
        Get
            Return mRoughness
        End Get
        Set(value As Double)
            mRoughness = value
        End Set
    End Property

    Public Property UserSlope As Double Implements iCatchment.UserSlope
        Get
            Return mUserSlope
        End Get
        Set(value As Double)
            mUserSlope = value
        End Set
    End Property

    ''' <summary>
    ''' Same backing field as catchmentID.
    ''' </summary>
    Public Property PitID As Integer Implements iCatchment.PitID
        Get
            Return mpitNo
        End Get
        Set(value As Integer)
            mpitNo = value
        End Set
    End Property
End Class
