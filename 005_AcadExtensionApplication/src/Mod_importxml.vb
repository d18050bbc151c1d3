Option Compare Text
Imports System.Xml.Linq

''' <summary>
''' Imports a LandXML survey file: its CgPoints become survey points and its instrument setups
''' and observation groups are kept in the drawing by store_observations. Element names are
''' matched without their namespace, so any LandXML version reads.
''' </summary>
Module Mod_importxml

    Public Class basic_point
        Public name As String
        Public pointnumber As Long
        Public Easting As Double
        Public Northing As Double
        Public Elevation As Double
        Public code As String
    End Class

    Public Class survey_setup_info
        Public point_ref As String
        Public instrumentht As Double
    End Class

    Public Class survey_observation
        Public targetPoint_pntref As String
        Public horizAngle As Double
        Public slopeDistance As Double
        Public zenithAngle As Double
        Public target_ht As String
        Public purpose As String
    End Class

    Public Class observation_group
        Public instrument_setup_id As String
        Public instrument_setup_name As String
        Public backsight_name As String
        Public backsight_circle As Double
        Public backsight_th As Double
        Public array_of_obs As New ArrayList
    End Class

    Private Function attr(ByVal element As XElement, ByVal name As String) As String
        If element Is Nothing OrElse element.Attribute(name) Is Nothing Then Return ""
        Return element.Attribute(name).Value
    End Function

    Private Function child(ByVal element As XElement, ByVal name As String) As XElement
        Return element.Elements().FirstOrDefault(Function(c) c.Name.LocalName = name)
    End Function

    ''' <summary>
    ''' Reads the file into the three dictionaries. Points are keyed by their number (Val of the
    ''' name), setups and groups by their id. A CgPoint holds "northing easting [elevation]"; one
    ''' without an elevation gets -999, which marks no height. The code a point gets is its code
    ''' attribute as the file gives it.
    ''' </summary>
    Public Sub read_survey_xml(ByVal filename As String, ByVal points As Dictionary(Of Long, basic_point),
                               ByVal setups As Dictionary(Of String, survey_setup_info), ByVal groups As Dictionary(Of String, observation_group))
        Dim doc As XDocument = XDocument.Load(filename)
        For Each e As XElement In doc.Descendants().Where(Function(d) d.Name.LocalName = "CgPoint")
            Dim values() As String = Split(Trim(System.Text.RegularExpressions.Regex.Replace(e.Value, "\s+", " ")), " ")
            If UBound(values) < 1 Then Continue For
            Dim p As New basic_point
            p.name = attr(e, "name")
            p.pointnumber = Val(p.name)
            p.Northing = Val(values(0))
            p.Easting = Val(values(1))
            p.Elevation = If(UBound(values) > 1, Val(values(2)), -999.0#)
            p.code = attr(e, "code")
            points(p.pointnumber) = p
        Next
        For Each e As XElement In doc.Descendants().Where(Function(d) d.Name.LocalName = "InstrumentSetup")
            Dim s As New survey_setup_info
            s.point_ref = attr(child(e, "InstrumentPoint"), "pntRef")
            s.instrumentht = Val(attr(e, "instrumentHeight"))
            setups(attr(e, "id")) = s
        Next
        For Each e As XElement In doc.Descendants().Where(Function(d) d.Name.LocalName = "ObservationGroup")
            Dim g As New observation_group
            g.instrument_setup_id = attr(e, "setupID")
            g.instrument_setup_name = attr(doc.Descendants().FirstOrDefault(Function(d) d.Name.LocalName = "InstrumentSetup" AndAlso attr(d, "id") = g.instrument_setup_id), "stationName")
            Dim backsight As XElement = child(e, "Backsight")
            If backsight IsNot Nothing Then
                g.backsight_name = attr(child(backsight, "BacksightPoint"), "pntRef")
                g.backsight_circle = Val(attr(backsight, "circle"))
                g.backsight_th = Val(attr(backsight, "targetHeight"))
            End If
            For Each o As XElement In e.Elements().Where(Function(d) d.Name.LocalName = "RawObservation")
                Dim obs As New survey_observation
                obs.targetPoint_pntref = attr(child(o, "TargetPoint"), "pntRef")
                obs.horizAngle = Val(attr(o, "horizAngle"))
                obs.slopeDistance = Val(attr(o, "slopeDistance"))
                obs.zenithAngle = Val(attr(o, "zenithAngle"))
                obs.target_ht = attr(o, "targetHeight")
                obs.purpose = attr(o, "purpose")
                g.array_of_obs.Add(obs)
            Next
            groups(attr(e, "id")) = g
        Next
    End Sub

    ''' <summary>
    ''' Asks for the file, lists what it holds and, once the list is accepted, inserts the points
    ''' and stores the observations in the drawing.
    ''' </summary>
    Public Sub ImportXML()
        Dim opendialog As New OpenFileDialog
        opendialog.Filter = "Survey XML|*.XML"
        opendialog.Title = "Select Survey XML File"
        If opendialog.ShowDialog() <> DialogResult.OK Then Exit Sub

        Dim points As New Dictionary(Of Long, basic_point)
        Dim setups As New Dictionary(Of String, survey_setup_info)
        Dim groups As New Dictionary(Of String, observation_group)
        read_survey_xml(opendialog.FileName, points, setups, groups)

        ' Codes written with the instrument's attribute labels are turned back into plain codes.
        Dim display As New Form_display_xml_data
        For Each p As basic_point In points.Values
            display.ListView_COORDINATES.Items.Add(New ListViewItem(New String() {CStr(p.pointnumber), p.name,
                Format(p.Easting, "0.000"), Format(p.Northing, "0.000"), Format(p.Elevation, "0.000"), p.code, fix_leica_codes(p.code)}))
        Next
        For Each g As observation_group In groups.Values
            Dim station As String = ""
            If setups.ContainsKey(g.instrument_setup_id) Then station = setups(g.instrument_setup_id).point_ref
            For Each obs As survey_observation In g.array_of_obs
                Dim target As String = ""
                If points.ContainsKey(Val(obs.targetPoint_pntref)) Then target = points(Val(obs.targetPoint_pntref)).code
                display.ListView_OBSERVATIONS.Items.Add(New ListViewItem(New String() {station, obs.targetPoint_pntref,
                    CStr(obs.horizAngle), CStr(obs.zenithAngle), CStr(obs.slopeDistance), target, fix_leica_codes(target)}))
            Next
        Next
        If Bricscad.ApplicationServices.Application.ShowModalDialog(display) <> DialogResult.OK Then Exit Sub

        reactive_paused = True
        For Each p As basic_point In points.Values
            p.code = fix_leica_codes(p.code)
            stringer_add_basic_point(p)
        Next
        reactive_paused = False
        get_all_blockpts()
        If groups.Count > 0 Then store_observations(setups, groups, points)
    End Sub

End Module
