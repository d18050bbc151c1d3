Option Compare Text
''' <summary>
''' Settings of a generic cross-section band, each kept as one "|" section of genericData: the
''' surface band, the height difference band, the layer band and the road index band. A short
''' string leaves the later fields as they were.
''' </summary>
Public Class clsGenericCSDSurface
    Inherits clsGenericCollect
    ''' <summary>
    ''' The field names follow the form's controls; the check boxes are kept as text, not Boolean.
    ''' </summary>
    Public cboSUrface As String = ""
    Public chkTrimInternalDuplicates As String = ""
    Public chkTrimOutsides As String = ""
    Public chkUseSectionExtents As String = ""
    Public txtDLeftWidth As Double
    Public txtDRightWidth As Double
    Public editTime As String = ""
    ''' <summary>
    ''' Each subclass gives its own FIDCollect: "genericCSD" here, "genericLayers" and "BYLINE" in
    ''' the others.
    ''' </summary>
    Public Overrides ReadOnly Property FIDCollect As String
        Get
            Return "genericCSD"
        End Get
    End Property

    ''' <summary>
    ''' The append order here must match the indexes in breakString. A new field therefore goes
    ''' last, so that shorter strings saved before it still load through the Catch.
    ''' </summary>
    Public Function makeARDString() As String
        Dim sb As New System.Text.StringBuilder
        appendItem(sb, cboSUrface)
        appendItem(sb, chkTrimInternalDuplicates)
        appendItem(sb, chkTrimOutsides)
        appendItem(sb, chkUseSectionExtents)
        ' "G17" keeps every digit of the widths, so breakString's myUVal gets back the saved
        ' value.
        appendItem(sb, txtDLeftWidth.ToString("G17"))
        appendItem(sb, txtDRightWidth.ToString("G17"))
        appendItem(sb, editTime)
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Each field is set before the next index is tried. For example, "EX|1|0|1|2.5" sets the first
    ''' five fields; b(5) then throws, and txtDRightWidth and editTime keep their old values.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim b() As String = Split(data, "|")
        Try
            cboSUrface = b(0)
            chkTrimInternalDuplicates = b(1)
            chkTrimOutsides = b(2)
            chkUseSectionExtents = b(3)
            txtDLeftWidth = myUVal(b(4))
            txtDRightWidth = myUVal(b(5))
            editTime = b(6)
        Catch ex As IndexOutOfRangeException
        End Try
    End Sub
    ''' <summary>
    ''' This is the one-line text shown for the band, built only from the surface name.
    ''' </summary>
    Public Function makeFormString() As String
        Return "Surface " & cboSUrface
    End Function
End Class

''' <summary>
''' Unlike the other bands, this class does not inherit clsGenericCollect, so it has no FIDCollect
''' or GUID and is not added to the section data collection.
''' </summary>
Public Class clsgenericHtDiff
    Public cboSurface1 As String = ""
    Public cboSurface2 As String = ""
    Public cboUnits As String = ""
    Public chkAbsolute As String = ""
    Public chkOffsetsFirstSurface As String = ""
    Public chkOffsets2NDSurface As String = ""

    Public Function makeARDString() As String
        Dim sb As New System.Text.StringBuilder
        appendItem(sb, cboSurface1)
        appendItem(sb, cboSurface2)
        appendItem(sb, cboUnits)
        appendItem(sb, chkAbsolute)
        appendItem(sb, chkOffsetsFirstSurface)
        appendItem(sb, chkOffsets2NDSurface)
        Return sb.ToString
    End Function
    ''' <summary>
    ''' A short string stops at the first missing index. For example, "EX|DES" sets the two surfaces
    ''' and leaves cboUnits and the three check fields unchanged.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim b() As String = Split(data, "|")
        Try
            cboSurface1 = b(0)
            cboSurface2 = b(1)
            cboUnits = b(2)
            chkAbsolute = b(3)
            chkOffsetsFirstSurface = b(4)
            chkOffsets2NDSurface = b(5)
        Catch ex As IndexOutOfRangeException
        End Try
    End Sub
    Public Function makeFormString() As String
        ' For example, cboSurface1 "EX" and cboSurface2 "DES" give "Height difference EX - DES".
        Return "Height difference " & cboSurface1 & " - " & cboSurface2
    End Function
End Class

''' <summary>
''' The layer band: the drawing entities it scans (dwgscan) for the tags selected, the offsets
''' it covers and how levels between surfaces are interpolated.
''' </summary>
Public Class clsGenericLayers
    Inherits clsGenericCollect
    Public cboInterpolationSurface As String = ""
    Public cboALternateSurface As String = ""
    Public chkInterpolate2D As String = ""
    Public chkInterpolate3D As String = ""
    ''' <summary>
    ''' These are the left and right offsets that the layer band covers.
    ''' </summary>
    Public txtdleftoffset As Double
    Public txtdrightoffset As Double
    Public editTime As String = ""
    ''' <summary>
    ''' selectedItems and dwgscan are not written by makeARDString, so a saved string does not carry
    ''' them; they must be filled again after breakString.
    ''' </summary>
    Public selectedItems As New List(Of clsTags)
    Public dwgscan As New clsAutocadEntities
    Public Overrides ReadOnly Property FIDCollect As String
        Get
            Return "genericLayers"
        End Get
    End Property

    Public Function makeARDString() As String
        Dim sb As New System.Text.StringBuilder
        appendItem(sb, cboInterpolationSurface)
        appendItem(sb, cboALternateSurface)
        appendItem(sb, chkInterpolate2D)
        appendItem(sb, chkInterpolate3D)
        appendItem(sb, txtdleftoffset.ToString("G17"))
        appendItem(sb, txtdrightoffset.ToString("G17"))
        appendItem(sb, editTime)
        Return sb.ToString
    End Function
    ''' <summary>
    ''' This is the same fall-through as the surface band: fields before the first missing index are
    ''' set, and the rest keep their values.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim b() As String = Split(data, "|")
        Try
            cboInterpolationSurface = b(0)
            cboALternateSurface = b(1)
            chkInterpolate2D = b(2)
            chkInterpolate3D = b(3)
            txtdleftoffset = myUVal(b(4))
            txtdrightoffset = myUVal(b(5))
            editTime = b(6)
        Catch ex As IndexOutOfRangeException
        End Try
    End Sub
    Public Function makeFormString() As String
        Return "Layers " & cboInterpolationSurface
    End Function
End Class

''' <summary>
''' The road index band saves nothing but editTime.
''' </summary>
Public Class clsGenericRoadIndex
    Inherits clsGenericCollect
    Public editTime As String = ""
    Public Overrides ReadOnly Property FIDCollect As String
        Get
            Return "BYLINE"
        End Get
    End Property

    Public Function makeARDString() As String
        Dim sb As New System.Text.StringBuilder
        appendItem(sb, editTime)
        Return sb.ToString
    End Function
    Public Sub breakString(ByVal data As String)
        ' Split always returns at least one element, so index 0 cannot throw, and blank data gives
        ' a blank editTime.
        editTime = Split(data, "|")(0)
    End Sub
    Public Function makeFormString() As String
        Return "Road index"
    End Function
End Class

''' <summary>
''' What the surface, layer and road index bands hand the section data collection
''' (addSectionChainages): themselves, found by their band's GUID; each names its own FIDCollect.
''' </summary>
Public MustInherit Class clsGenericCollect
    Implements IXsectCollect
    ''' <summary>The band's GUID, by which its collected section data is found; not saved.</summary>
    Public bandGUID As String = ""
    ''' <summary>Set while plotting when the band is a datum; not saved.</summary>
    Public Property isDatum As Boolean Implements IXsectCollect.isDatum
    ''' <summary>
    ''' These three properties hold whatever the plotting code sets; nothing in these bands reads
    ''' them.
    ''' </summary>
    Public Property bandLocation As Int32 Implements IXsectCollect.bandLocation
    Public Property drawingID As Int32 Implements IXsectCollect.drawingID
    Public Property drawTopDownLeaders As Boolean Implements IXsectCollect.drawTopDownLeaders
    ''' <summary>
    ''' The band adds itself, so the list holds the band object, not copies of its data. No Return
    ''' is given, so the count returned is always 0.
    ''' </summary>
    Public Function addXsectData(thelist As List(Of IXsectCollect)) As Int32 Implements IXsectCollect.addXsectData
        thelist.Add(Me)
    End Function
    ''' <summary>
    ''' These bands draw no vertical curve details.
    ''' </summary>
    Public Sub drawVCDetails(xoffset As Double) Implements IXsectCollect.drawVCDetails
    End Sub
    ''' <summary>
    ''' These bands never supply a datum; miny is left as the caller passed it.
    ''' </summary>
    Public Function returnDatum(minx As Double, maxx As Double, ByRef miny As Double, setting As String) As Boolean Implements IXsectCollect.returnDatum
        Return False
    End Function
    ''' <summary>
    ''' A new empty list is returned on each call, so adding to it changes nothing here.
    ''' </summary>
    Public Function returnLayers() As List(Of String) Implements IXsectCollect.returnLayers
        Return New List(Of String)
    End Function
    ''' <summary>
    ''' This is blank until bandGUID is set, and bandGUID is not restored by breakString.
    ''' </summary>
    Public Function GUID() As String Implements IXsectCollect.GUID
        Return bandGUID
    End Function
    ''' <summary>
    ''' Each band names its own collection key, by which its collected section data is told apart.
    ''' </summary>
    Public MustOverride ReadOnly Property FIDCollect As String Implements IXsectCollect.FIDCollect
End Class
