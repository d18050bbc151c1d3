' Holds per-interval road volume records, a sorted collection that writes them to CSV, and a
' per-boundary summary that evaluates planes and writes a text report. clsVolumesRep1 keys each
' clsVolumesRep0 by its formatted start and end chainage in a SortedDictionary. With that key,
' returnRecord works as get-or-create and writeOutcsv emits rows in key order. clsVolumeSummary
' stores two planes as A, B, C, D coefficients, and computeFlatPlaneValuesABCD fills the flat one
' from a point, bearing and slope. report applies the cut and fill factors to the stored volumes
' as it prints them.
Option Compare Text
Option Strict Off
Option Explicit On
''' <summary>
''' One row of the volumes table, identified by its start and end chainage through key.
''' </summary>
Public Class clsVolumesRep0

    Public startChainage As Double, endChainage As Double
    Public existingCLLevel1, existingCLLevel2 As Double
    Public designCL1, designCL2 As Double
    Public stripDepth1, stripDepth2 As Double
    Public cutFactor1 As Double, cutFactor2 As Double, fillFactor1 As Double, fillFactor2 As Double
    Public stripleft1, stripRight1 As Double, stripleft2, stripRight2 As Double
    Public stripArea1, stripArea2 As Double, stripVolume As Double, cumTotal As Double
    Public cutArea1 As Double, cutArea2 As Double, cutVol As Double
    Public fillArea1 As Double, fillArea2 As Double, fillVol As Double
    Public paveArea1 As Double, paveArea2 As Double, paveVolume As Double

    ''' <summary>
    ''' Zero-padding to nine integer digits and four decimals makes string order match numeric order
    ''' for non-negative chainages, which the SortedDictionary relies on; e.g. 12.5 to 100 gives
    ''' "000000012.5000-000000100.0000". Chainages equal to four decimals share a key.
    ''' </summary>
    Public Function key() As String
        Return Format(startChainage, "000000000.0000") + "-" + Format(endChainage, "000000000.0000")
    End Function
    ''' <summary>
    ''' Writes 28 comma-separated columns in declaration order, each with three decimals and no
    ''' thousands separators; cumTotal is not written and no header is produced.
    ''' </summary>
    Public Function makeCSVString() As String
        Dim rv As New System.Text.StringBuilder
        rv.Append(Format(startChainage, "######0.000"))
        rv.Append(",")
        rv.Append(Format(endChainage, "######0.000"))
        rv.Append(",")
        rv.Append(Format(existingCLLevel1, "######0.000"))
        rv.Append(",")
        rv.Append(Format(existingCLLevel2, "######0.000"))
        rv.Append(",")
        rv.Append(Format(designCL1, "######0.000"))
        rv.Append(",")
        rv.Append(Format(designCL2, "######0.000"))
        rv.Append(",")
        rv.Append(Format(stripDepth1, "######0.000"))
        rv.Append(",")
        rv.Append(Format(stripDepth2, "######0.000"))
        rv.Append(",")
        rv.Append(Format(cutFactor1, "######0.000"))
        rv.Append(",")
        rv.Append(Format(cutFactor2, "######0.000"))
        rv.Append(",")
        rv.Append(Format(fillFactor1, "######0.000"))
        rv.Append(",")
        rv.Append(Format(fillFactor2, "######0.000"))
        rv.Append(",")
        rv.Append(Format(stripleft1, "######0.000"))
        rv.Append(",")
        rv.Append(Format(stripRight1, "######0.000"))
        rv.Append(",")
        rv.Append(Format(stripleft2, "######0.000"))
        rv.Append(",")
        rv.Append(Format(stripRight2, "######0.000"))
        rv.Append(",")
        rv.Append(Format(stripArea1, "######0.000"))
        rv.Append(",")
        rv.Append(Format(stripArea2, "######0.000"))
        rv.Append(",")
        rv.Append(Format(stripVolume, "######0.000"))
        rv.Append(",")
        rv.Append(Format(cutArea1, "######0.000"))
        rv.Append(",")
        rv.Append(Format(cutArea2, "######0.000"))
        rv.Append(",")
        rv.Append(Format(cutVol, "######0.000"))
        rv.Append(",")
        rv.Append(Format(fillArea1, "######0.000"))
        rv.Append(",")
        rv.Append(Format(fillArea2, "######0.000"))
        rv.Append(",")
        rv.Append(Format(fillVol, "######0.000"))
        rv.Append(",")
        rv.Append(Format(paveArea1, "######0.000"))
        rv.Append(",")
        rv.Append(Format(paveArea2, "######0.000"))
        rv.Append(",")
        rv.Append(Format(paveVolume, "######0.000"))

        Return rv.ToString
    End Function
End Class
Public Class clsVolumesRepStripping
    ' for each CL 

    Public chainage, leftWidth, rightWIdth As Double
    ''' <summary>
    ''' Uses the same padded format as clsVolumesRep0.key, giving one key per chainage.
    ''' </summary>
    Public Function key() As String

        Return Format(chainage, "000000000.0000")
    End Function
End Class
Public Class clsVolumesRep1

    ''' <summary>
    ''' Keyed by clsVolumesRep0.key, so iteration runs in ascending chainage order.
    ''' </summary>
    Public vols As New SortedDictionary(Of String, clsVolumesRep0)
    Public roadName As String

    ''' <summary>
    ''' A record whose key already exists is dropped, and the stored one is kept.
    ''' </summary>
    Public Sub addVolumesRecord(volentry As clsVolumesRep0)
        Dim k As String
        k = volentry.key
        If vols.ContainsKey(k) = False Then
            vols.Add(k, volentry)
        End If

    End Sub
    ''' <summary>
    ''' Returns the stored record for the interval, or inserts a new one with only the two chainages
    ''' set; callers then fill in the fields on the returned object.
    ''' </summary>
    Public Function returnRecord(ch1 As Double, ch2 As Double) As clsVolumesRep0
        Dim vol0 As New clsVolumesRep0, k As String

        vol0.startChainage = ch1
        vol0.endChainage = ch2
        k = vol0.key
        If vols.ContainsKey(k) = True Then
            Return vols(k)
        Else
            vols.Add(k, vol0)
            vol0.startChainage = ch1
            vol0.endChainage = ch2
            Return vol0
        End If
    End Function
    ''' <summary>
    ''' Writes one line per record, in key order, to CSVVolumes-&lt;roadName&gt;.csv in the temp
    ''' directory, replacing any existing file of that name.
    ''' </summary>
    Public Sub writeOutcsv()
        Dim strs As New List(Of String), s As String
        Dim targetfileName As String
        targetfileName = pbFixed(zdat.filePaths.tempDirectory) + "CSVVolumes-" + roadName + ".csv"

        For Each kvp As KeyValuePair(Of String, clsVolumesRep0) In vols
            s = kvp.Value.makeCSVString
            strs.Add(s)
        Next
        System.IO.File.WriteAllLines(targetfileName, strs.ToArray)


    End Sub

End Class
Public Class clsVolumeSummary
    ''' <summary>
    ''' New sets indexes 1 to 3; index 0 keeps 0.
    ''' </summary>
    Public cutfillBand(3) As Double
    Public cutVol As Double, cutArea As Double, fillVol As Double, fillArea As Double, cutFactor As Double, fillFactor As Double
    Public AFlat As Double, BFlat As Double, CFlat As Double, DFlat As Double, bottomIsFlat As Boolean
    Public aTop As Double, bTop As Double, cTop As Double, dTop As Double
    Public boundaryNumber As String, calculationDesc As String
    Public Sub New()
        cutfillBand(1) = 1.0E+30
        cutfillBand(2) = 0.0
        cutfillBand(3) = -1.0E+30
    End Sub
    ''' <summary>
    ''' Solves AFlat*x + BFlat*y + CFlat*z = DFlat for z; a zero CFlat, which is a vertical plane,
    ''' gives an infinite or NaN result instead of an exception.
    ''' </summary>
    Public Function computeFlatZ(x As Double, y As Double) As Double
        Dim den As Double
        den = (DFlat - AFlat * x - BFlat * y) / CFlat
        Return den
    End Function
    ''' <summary>
    ''' Same solution, using the top plane's coefficients.
    ''' </summary>
    Public Function computeTopZ(x As Double, y As Double) As Double
        Dim den As Double
        den = (dTop - aTop * x - bTop * y) / cTop
        Return den
    End Function
    ''' <summary>
    ''' Builds the flat plane through (x, y, z). sPBBandD is called with the bearing and 100 to give
    ''' a base point (bp, c), and again with bearing + π/2 to give a side point at height z. The
    ''' unit normal of the two vectors from the base point becomes AFlat, BFlat and CFlat.
    ''' </summary>
    Public Function computeFlatPlaneValuesABCD(x As Double, y As Double, z As Double, bearing As Double, slope As Double)
        Dim bp As Double, by As Double, bz As Double
        Dim c As Double
        Dim px As Double, py As Double, Pz As Double
        Dim N As Double, den As Double
        Dim swx, swy, swz As Double
        Dim dx1, dy1, dz1 As Double, dx2, dy2, dz2 As Double
        px = x : py = y : Pz = z
        'get base point
        Call myUtility.sPBBandD(px, py, bearing, 100.0, bp, c)
        ' The base height is z plus slope, since 100*slope/100 equals slope; e.g. z 50 and slope 2
        ' give 52.
        bz = Pz + 100.0 * slope / 100.0
        Call myUtility.sPBBandD(px, py, bearing + 1.570796326794895, 100.0, swx, swy)
        swz = Pz

        dx1 = px - bp
        dx2 = swx - bp
        dy1 = py - c
        dy2 = swy - c
        dz1 = Pz - bz
        dz2 = swz - bz

        ' Cross product of the two edge vectors; Pz is reused for the normal's z component, which
        ' is why DFlat below uses the parameter z rather than Pz.
        N = dy1 * dz2 - dy2 * dz1
        by = dz1 * dx2 - dz2 * dx1
        Pz = dx1 * dy2 - dx2 * dy1
        ' If the three points are collinear, den is zero and the coefficients become NaN.
        den = System.Math.Sqrt(N ^ 2 + by ^ 2 + Pz ^ 2)
        'make unit vector
        N = N / den
        by = by / den
        Pz = Pz / den
        AFlat = N : BFlat = by : CFlat = Pz
        ' DFlat is taken from the given point, so computeFlatZ(x, y) returns z at that point.
        DFlat = N * px + by * py + Pz * z

    End Function

    ''' <summary>
    ''' Appends the report lines to output; the unit line depends only on whether
    ''' country.returnCOuntry gives "U.S.A.".
    ''' </summary>
    Public Sub report(output As List(Of String))
        output.Add("Volumes Summary " + calculationDesc + " " + boundaryNumber)
        If country.returnCOuntry = "U.S.A." Then
            output.Add("Volume Units: Cubic Yards")
        Else
            output.Add("Volume Units: Cubic Metres")
        End If

        output.Add(" ")
        output.Add("--------------------------------------------------------------")
        output.Add("Raw Figures")
        output.Add("--------------------------------------------------------------")
        output.Add(" ")
        ' Raw cut is printed as an absolute value, while raw fill keeps its sign.
        output.Add("Raw   Cut                  " + FormatNumber(System.Math.Abs(cutVol), 3))
        output.Add("Raw   Fill                   " + FormatNumber(fillVol, 3))
        output.Add(" ")
        output.Add("--------------------------------------------------------------")
        output.Add("Adjusted Figures")
        output.Add("--------------------------------------------------------------")

        ' The factors are applied to the fields themselves, so cutVol and fillVol hold the
        ' factored values after report, and a second call factors them again.
        cutVol = cutVol * cutFactor
        fillVol = fillVol * fillFactor
        output.Add(" ")
        output.Add("Total Cut                   " + FormatNumber(System.Math.Abs(cutVol), 3) + "  (Cut factor  " + FormatNumber(cutFactor, 3) + ")")
        output.Add("Total Fill          " + "          " + FormatNumber(System.Math.Abs(fillVol), 3) + "  (Fill factor  " + FormatNumber(fillFactor, 3) + ")")
        output.Add("  ")
        Dim ns As Double
        ' Cut and fill are summed with their signs: fill 120 and cut -150 give -30, printed as
        ' "Net volume CUT 30.000"; a net of zero also prints as CUT.
        ns = fillVol + cutVol
        If ns > 0 Then
            output.Add("Net volume  FILL        " + FormatNumber(ns, 3))
        Else
            output.Add("Net volume  CUT       " + FormatNumber(System.Math.Abs(ns), 3))
        End If

        output.Add(" ")
        output.Add("--------------------------------------------------------------")
        output.Add("Area Summary")
        output.Add("--------------------------------------------------------------")
        output.Add(" ")
        output.Add("Total Cut Area           " + FormatNumber(cutArea, 3))
        output.Add("Total Fill Area            " + FormatNumber(fillArea, 3))
        output.Add(" ")
        output.Add("--------------------------------------------------------------")
        ' Total area is the stored cut area plus fill area, with no absolute values taken.
        output.Add("Total Area                 " + FormatNumber(fillArea + cutArea, 3))
        output.Add("--------------------------------------------------------------")
        output.Add(" ")

    End Sub

End Class
