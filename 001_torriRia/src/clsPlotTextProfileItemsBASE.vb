' Serves as the base for profile text items. Each subclass supplies an FID code, a form heading
' and a group letter, while this class keeps three data values. fullKey and makeKeyString both
' give FID-DV1-DV2-DV3; partKey gives shorter prefixes, and breakKeyString parses such a key back
' into the three values. makeString and breakString separately store the FID and chosen style name
' as a pipe-joined pair.
Option Compare Text
Public MustInherit Class clsPlotTextProfileItemsBASE
    Private DV1 As String = ""
    Private DV2 As String = ""
    Private DV3 As String = ""

    Public Property Data1() As String
        Get
            Data1 = DV1
        End Get
        Set(ByVal Value As String)
            DV1 = Value
        End Set
    End Property
    Public Property Data2() As String
        Get
            Data2 = DV2
        End Get
        Set(ByVal Value As String)
            DV2 = Value
        End Set
    End Property
    Public Property Data3() As String
        Get
            Data3 = DV3
        End Get
        Set(ByVal Value As String)
            DV3 = Value
        End Set
    End Property

    Public Function fullKey() As String
        fullKey = FID() & "-" & DV1 & "-" & DV2 & "-" & DV3
    End Function

    ''' <summary>
    ''' 0 gives the FID alone, 1 and 2 add one or two values, and any other number gives the full
    ''' key. For example, FID "PD9" with values A, B, C gives "PD9-A" for 1 and "PD9-A-B-C" for 3 or
    ''' -1.
    ''' </summary>
    Public Function partKey(ByVal DataItem As Integer) As String
        Select Case DataItem
            Case 0
                partKey = FID()
            Case 1
                partKey = FID() & "-" & DV1
            Case 2
                partKey = FID() & "-" & DV1 & "-" & DV2
            Case Else
                partKey = FID() & "-" & DV1 & "-" & DV2 & "-" & DV3
        End Select
    End Function
    Public MustOverride Function FID() As String
    Public MustOverride Function formheading() As String


    Public plotStyleName As String
    Public selectedstyle As clsPlotDrawAllItems
    Public MustOverride Function groupType() As String


    ''' <summary>
    ''' The key needs at least four hyphen-separated parts, or indexing throws. Part 0 is ignored,
    ''' so the FID is not checked, and a value holding "-" shifts the later fields.
    ''' </summary>
    Public Sub breakKeyString(ByVal data As String)
        Dim arr() As String
        arr = Split(data, "-")
        DV1 = Trim(arr(1))
        DV2 = Trim(arr(2))
        DV3 = Trim(arr(3))
    End Sub

    Public Function makeKeyString() As String
        makeKeyString = FID() & "-" & DV1 & "-" & DV2 & "-" & DV3
    End Function

    Public Function makeString() As String
        makeString = FID() & "|" & plotStyleName
    End Function

    ''' <summary>
    ''' Only the style name is restored and field 0 is ignored; data without "|" makes sMsg(1)
    ''' throw.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim sMsg() As String
        sMsg = Split(data, "|")
        plotStyleName = sMsg(1)

    End Sub
End Class
