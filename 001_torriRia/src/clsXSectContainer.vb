' Caches built cross sections for reuse, keyed first by upper-cased road name and then by a
' chainage-plus-surface key from makeKey. addItem creates the road bucket and the section slot on
' first use and overwrites the slot on later calls. returnSection looks up the same key and hands
' back the stored clsSection1 only if the stored position and bearing still match the caller's.
Option Explicit On

Public Class clsXsectContainer0
    Public roadName As String
    Public sections As New Dictionary(Of String, clsSection2a)
End Class
Public Class clsXsectContainer1
    Public roadXsect As New Dictionary(Of String, clsXsectContainer0)

    ''' <summary>
    ''' A hit needs every test to pass: the road is present, the key is present, x and y are each
    ''' within 0.0005, and the bearings are within 0.0005 after both go through FixBearing. On any
    ''' miss, False is returned and the ByRef section is left unchanged.
    ''' </summary>
    Public Function returnSection(ByVal roadname As String, surfacename As String, chainage As Double, x As Double, y As Double, bearingSq As Double, ByRef section As clsSection1) As Boolean
        If roadXsect.ContainsKey(UCase(roadname)) Then
            Dim roadXsects As clsXsectContainer0 = roadXsect(UCase(roadname))
            Dim key As String = makeKey(chainage, surfacename)
            If roadXsects.sections.ContainsKey(key) Then
                Dim section2 As clsSection2a = roadXsects.sections(key)
                If Math.Abs(section2.x - x) < 0.0005 Then
                    If Math.Abs(section2.y - y) < 0.0005 Then
                        FixBearing(bearingSq)
                        FixBearing(section2.bearingSquare)
                        If Math.Abs(bearingSq - section2.bearingSquare) < 0.0005 Then
                            section = section2.section
                            Return True
                        End If
                    End If
                End If
            End If
        End If
        Return False
    End Function

    Shared Function makeKey(ch As Double, surfacename As String) As String

        ' Chainage 250.5 on surface "fin" gives "000001250.5000FIN". Because of the four-decimal
        ' rounding, chainages closer than about 0.00005 share one key.
        Return Format(1000 + ch, "000000000.0000") & UCase(surfacename)
    End Function
    Public Sub addItem(ByVal roadname As String, surfacename As String, chainage As Double, x As Double, y As Double, bearingSq As Double, existlevel As Double, sinsq As Double, cossq As Double, source As String, surfTime As clsDateString, alignTime As clsDateString, section As clsSection1)
        Dim roadXsects As clsXsectContainer0
        If roadXsect.ContainsKey(UCase(roadname)) Then
            roadXsects = roadXsect(UCase(roadname))
        Else
            roadXsects = New clsXsectContainer0
            roadXsect.Add(UCase(roadname), roadXsects)
        End If


        Dim key As String = makeKey(chainage, surfacename)
        Dim section2 As clsSection2a
        ' An existing slot for the same key is reused, so a later call replaces every stored
        ' field, including the section itself.
        If roadXsects.sections.ContainsKey(key) Then
            section2 = roadXsects.sections(key)
        Else
            section2 = New clsSection2a
            roadXsects.sections.Add(key, section2)
        End If
        With section2
            .chainage = chainage
            .bearingSquare = bearingSq
            .x = x
            .y = y
            .existingLevelAtCL = existlevel
            .sinSq = sinsq
            .cosSq = cossq
            .source = source
            .inUse = True
            .surfaceTime = surfTime
            .alignmentTime = alignTime
            .section = section
        End With
    End Sub
End Class
