' Writes survey points to several fixed-layout and delimited text files, and can label points in
' the drawing. Each export routine opens file number 2 on the shared AccessFileName, formats every
' point's number, easting, northing, elevation and description into one record or group of lines,
' then closes the file. The module-level strings easting, northing, ELEVATION, curcode and
' ptnumtxt are scratch buffers reused by every routine, and aecpoint is reassigned to the current
' point on each pass. reppoints instead places three text labels per point in model space, each on
' its own layer.
Option Compare Text

Module mod_exportpts
    Private CURPTNUM As Integer
    Private easting As String
    Private northing As String
    Private ELEVATION As String
    Private curcode As String
    Private ptnumtxt As String
    Public PointBlock As Boolean
    Public ARRAYPTNUMS() As Long

    ''' <summary>
    ''' Writes SDR20 records with a 4-character point number and three 10-character coordinate
    ''' fields. Values under 1000000 get three decimals; larger ones get two and set bigcoords so a
    ''' warning follows. For example, 523456.789 becomes "00523456.789", then "  523456.789" after
    ''' replacezero, and Right keeps "523456.789". 1234567.891 becomes "01234567.89", and the last
    ''' 10 characters give "1234567.89".
    ''' </summary>
    Public Sub exportsdr20(ByVal ARRAYOFPOINTS() As surveypoint)

        Dim bigcoords As Boolean = False
        FileOpen(2, AccessFileName, OpenMode.Output)

        PrintLine(2, "00NMSDR20     V03-05    05-Sep-80 13:48 111121")
        ' Mid drops the last four characters of SUBFILENAME to form the job name in the header.
        PrintLine(2, "10NM" & Mid(SUBFILENAME, 1, Len(SUBFILENAME) - 4))

        Dim i
        Dim ptnumint As Integer
        Dim ptnumstring As String

        For i = 0 To UBound(ARRAYOFPOINTS)
            aecpoint = ARRAYOFPOINTS(i)
            If aecpoint.Easting < 1000000 Then
                easting = Format(aecpoint.Easting, "00000000.000")
            Else
                bigcoords = True
                easting = Format(aecpoint.Easting, "00000000.00")
            End If
            If aecpoint.Northing < 1000000 Then
                northing = Format(aecpoint.Northing, "00000000.000")
            Else
                bigcoords = True
                northing = Format(aecpoint.Northing, "00000000.00")
            End If
            If aecpoint.Elevation < 0 Then
                ELEVATION = Format(aecpoint.Elevation, "-00000.000")
            Else
                ELEVATION = Format(aecpoint.Elevation, "00000000.000")
            End If
            ptnumint = aecpoint.Number
            ' Numbers of 10000 or more keep only their last four digits, so 12345 is written as
            ' "2345".
            If ptnumint < 10000 Then
                ptnumstring = Format(ptnumint, "0000")
            Else
                ptnumstring = Right(aecpoint.Number, 4)
            End If

            ' Leading zeros turn into spaces, so the Right(…, 10) slices below give right-aligned,
            ' blank-padded fields.
            easting = replacezero(easting)
            northing = replacezero(northing)
            ELEVATION = replacezero(ELEVATION)

            ' Each record is "08KI", the point number, easting, northing and elevation slices,
            ' then the raw description with no length limit.
            PrintLine(2, "08KI" & ptnumstring & Right(easting, 10) & Right(northing, 10) & Right(ELEVATION, 10) & aecpoint.Rawdescription)
        Next i
        FileClose(2)
        If bigcoords Then
            MsgBox("There were large coords that had to be truncated. You should use the SDR33 format.")
        End If
    End Sub
    ''' <summary>
    ''' Blanks leading zeros from left to right and stops at the first other character. Each Replace
    ''' call changes only the first remaining "0", which is always at the current position. For
    ''' example, "00012.5" becomes "   12.5", and an all-zero string becomes all spaces. Because the
    ''' argument is ByRef, the caller's variable is changed as well.
    ''' </summary>
    Function replacezero(ByRef datastring As String) As String
        Dim i As Integer
        Dim curchar As String
        Dim j As Integer
        i = Len(datastring)
        For j = 1 To i
            curchar = Mid(datastring, j, 1)
            If curchar = "0" Then
                datastring = Replace(datastring, "0", " ", 1, 1, 1)
            Else
                Exit For
            End If
        Next

        Return datastring
    End Function
    ''' <summary>
    ''' Writes SDR33 records inside Chr(2) and Chr(3) framing. Each field is 16 characters wide and
    ''' coordinates carry five decimals.
    ''' </summary>
    Public Sub exportsdr33(ByVal ARRAYOFPOINTS() As surveypoint)
        FileOpen(2, AccessFileName, OpenMode.Output)
        PrintLine(2, Chr(2))
        PrintLine(2, "00NMSDR33  V04-04.22    05-Dec-06 11:16 111121")

        Dim i
        Dim curpname As String
        Dim tempstring As String

        curpname = Mid(SUBFILENAME, 1, Len(SUBFILENAME) - 4)
        ' Truncates or pads the job name to exactly 16 characters, keeping the header columns
        ' fixed.
        If Len(curpname) > 16 Then curpname = Left(curpname, 16) Else curpname = curpname & Space(16 - Len(curpname))
        PrintLine(2, "10NM" & curpname & "121111")
        PrintLine(2, "06NM1.00000000      ")
        PrintLine(2, "13OOCurrent view                                                ")
        PrintLine(2, "13JS10000                                                       ")

        For i = 0 To UBound(ARRAYOFPOINTS)
            aecpoint = ARRAYOFPOINTS(i)
            easting = Format(aecpoint.Easting, "0.00000")
            northing = Format(aecpoint.Northing, "0.00000")
            ' An elevation of -2000 or below is written as a blank 16-character field, not as a
            ' number.
            If aecpoint.Elevation > -2000 Then
                ELEVATION = Format(aecpoint.Elevation, "0.00000")
                ELEVATION = ELEVATION & Space(16 - Len(ELEVATION))
            Else
                ELEVATION = Space(16)
            End If
            ' Zero-padding to 16 digits and then blanking the leading zeros right-aligns the point
            ' number. For example, 42 is written as 14 spaces followed by "42".
            tempstring = Format(aecpoint.Number, "0000000000000000")
            tempstring = replacezero(tempstring)
            ' Coordinates are left-aligned and padded on the right, while the point number is
            ' right-aligned.
            easting = easting & Space(16 - Len(easting))
            northing = northing & Space(16 - Len(northing))
            curpname = aecpoint.Rawdescription
            If Len(curpname) > 16 Then curpname = Left(curpname, 16) Else curpname = curpname & Space(16 - Len(curpname))
            PrintLine(2, "08KI" & tempstring & Right(easting, 16) & Right(northing, 16) & Right(ELEVATION, 16) & curpname)
        Next i

        PrintLine(2, Chr(3) & "00000")

        FileClose(2)
    End Sub
    ''' <summary>
    ''' Writes one comma-separated line per point, with coordinates translated from world to the
    ''' current UCS. WHICHFIRST chooses the column order: 0 gives number,E,N; 1 gives number,N,E; 2
    ''' gives E,N; 3 gives N,E. Any other value writes no lines.
    ''' </summary>
    Public Sub exportCSV(ByVal ARRAYOFPOINTS() As surveypoint, ByVal WHICHFIRST As Integer)
        Dim i
        Dim ptcoords(2) As Double
        Dim ucscoords
        Dim tempele As String


        FileOpen(2, AccessFileName, OpenMode.Output)
        ' The Z ordinate stays 0, so only plan position goes through the UCS translation;
        ' elevation is written separately.
        ptcoords(2) = 0

        Dim decimplaces As Integer = -1
        Dim decimalstring As String = "0."
        ' Prompts again while the reply is negative. An exception from GetInteger falls back to 3
        ' places.
        While decimplaces < 0
            Try
                decimplaces = App.ActiveDocument.Utility.GetInteger("Enter Number of Decimal Places for Coordinates <3> :")
            Catch
                decimplaces = 3
            End Try
        End While
        ' Builds the format pattern; for example, 3 places gives "0.000".
        For i = 1 To decimplaces
            decimalstring = decimalstring & "0"
        Next

        For i = 0 To UBound(ARRAYOFPOINTS)
            aecpoint = ARRAYOFPOINTS(i)
            ptcoords(0) = aecpoint.Easting
            ptcoords(1) = aecpoint.Northing

            ' The blank-elevation test checks Elevation against -998, but the value written is
            ' True_elevation.
            If aecpoint.Elevation < -998 Then
                tempele = ""
            Else
                tempele = Format(aecpoint.True_elevation, decimalstring)
            End If

            ucscoords = App.ActiveDocument.Utility.TranslateCoordinates(ptcoords, BricscadDb.AcCoordinateSystem.acWorld, BricscadDb.AcCoordinateSystem.acUCS, 0)
            Select Case WHICHFIRST
                Case Is = 0
                    PrintLine(2, Format(aecpoint.Number, "") & "," & Format(ucscoords(0), decimalstring) & "," & Format(ucscoords(1), decimalstring) & "," & tempele & "," & aecpoint.Rawdescription)
                Case Is = 1
                    PrintLine(2, Format(aecpoint.Number, "") & "," & Format(ucscoords(1), decimalstring) & "," & Format(ucscoords(0), decimalstring) & "," & tempele & "," & aecpoint.Rawdescription)
                Case Is = 2
                    PrintLine(2, Format(ucscoords(0), decimalstring) & "," & Format(ucscoords(1), decimalstring) & "," & tempele & "," & aecpoint.Rawdescription)
                Case Is = 3
                    PrintLine(2, Format(ucscoords(1), decimalstring) & "," & Format(ucscoords(0), decimalstring) & "," & tempele & "," & aecpoint.Rawdescription)
            End Select
        Next i
        FileClose(2)

    End Sub
    ''' <summary>
    ''' Writes GSI-style lines of 16-character words. Coordinates are written as absolute values in
    ''' thousandths of a unit, with the sign placed in front of each word. For example, easting
    ''' -1234.5678 becomes 1234568 rounded, is zero-padded to 16 characters, and is preceded by "-".
    ''' </summary>
    Public Sub exportgsi(ByVal ARRAYOFPOINTS() As surveypoint)

        FileOpen(2, AccessFileName, OpenMode.Output)


        Dim i As Long = -1

        For i = 0 To UBound(ARRAYOFPOINTS)
            aecpoint = ARRAYOFPOINTS(i)
            ' A string of 16 zeros is prefixed before each value, so Right(…, 16) returns a
            ' zero-filled word. Longer values keep only their last 16 characters.
            ptnumtxt = "0000000000000000" & Format(aecpoint.Number, "")
            easting = "0000000000000000" & Format(Math.Abs(aecpoint.Easting * 1000), "0")
            northing = "0000000000000000" & Format(Math.Abs(aecpoint.Northing * 1000), "0")
            ELEVATION = "0000000000000000" & Format(Math.Abs(aecpoint.Elevation * 1000), "0")
            curcode = "0000000000000000" & aecpoint.Rawdescription
            ' The four-digit block counter is i + 1, so numbering starts at 0001.
            PrintLine(2, "*11" & Format(i + 1, "0000") & "+" & Right(ptnumtxt, 16) & " 71....+" & Right(curcode, 16) & " 81..10" & IIf(aecpoint.Easting < 0, "-", "+") & Right(easting, 16) & " 82..10" & IIf(aecpoint.Northing < 0, "-", "+") & Right(northing, 16) & " 83..10" & IIf(aecpoint.Elevation < 0, "-", "+") & Right(ELEVATION, 16) & " ")
        Next i
        FileClose(2)
    End Sub
    ''' <summary>
    ''' Writes four key=value lines per point using default number formatting: 5 for the number,
    ''' then 37, 38 and 39 for easting, northing and elevation.
    ''' </summary>
    Public Sub exportare(ByVal ARRAYOFPOINTS() As surveypoint)
        FileOpen(2, AccessFileName, OpenMode.Output)
        Dim i As Long = -1

        For i = 0 To UBound(ARRAYOFPOINTS)
            aecpoint = ARRAYOFPOINTS(i)
            PrintLine(2, "5=" & Format(aecpoint.Number, ""))
            PrintLine(2, "37=" & Format(aecpoint.Easting, ""))
            PrintLine(2, "38=" & Format(aecpoint.Northing, ""))
            PrintLine(2, "39=" & Format(aecpoint.Elevation, ""))
        Next i
        FileClose(2)

    End Sub
    ''' <summary>
    ''' Uses the global all_pointsarray rather than an argument. It writes 8-character words in the
    ''' same sign-plus-thousandths layout as exportgsi.
    ''' </summary>
    Public Sub exportgre()
        FileOpen(2, AccessFileName, OpenMode.Output)
        ' i starts at -1 and is incremented before use, so the first record index is 0001.
        Dim i As Long = -1

        For Each aecpoint In all_pointsarray.Values.ToList
            i = i + 1
            ptnumtxt = "00000000" & Format(aecpoint.Number, "")
            easting = "00000000" & Format(Math.Abs(aecpoint.Easting * 1000), "0")
            northing = "00000000" & Format(Math.Abs(aecpoint.Northing * 1000#), "0")
            ELEVATION = "00000000" & Format(Math.Abs(aecpoint.Elevation * 1000#), "0")
            PrintLine(2, "11" & Format(i + 1, "0000") & "+" & Right(ptnumtxt, 8) & " 81..10" & IIf(aecpoint.Easting < 0, "-", "+") & Right(easting, 8) & " 82..10" & IIf(aecpoint.Northing < 0, "-", "+") & Right(northing, 8) & " 83..10" & IIf(aecpoint.Elevation < 0, "-", "+") & Right(ELEVATION, 8))
        Next

        FileClose(2)
    End Sub
    ''' <summary>
    ''' Places elevation, point number and description text beside each point, on the layers
    ''' Elevation, POINTNUM and DESCR.
    ''' </summary>
    Public Sub reppoints()
        Dim newone As BricscadDb.AcadText
        Dim answer
        answer = MsgBox("Delete Survey Points?", MsgBoxStyle.YesNo)
        Dim delpoints As Boolean
        delpoints = True
        If answer <> MsgBoxResult.Yes Then delpoints = False
        Dim angtob(2) As Double
        Dim anginradians As Double
        anginradians = App.ActiveDocument.GetVariable("viewtwist")
        Dim angtext As String
        If anginradians > 0 Then
            anginradians = 270 - 180 * anginradians / 3.14159265358979
            angtext = App.ActiveDocument.Utility.AngleToString(anginradians, BricscadDb.AcAngleUnits.acDegrees, 3)

        End If
        Dim myunit
        Dim curdesc As String
        Dim ucspoint() As Double = {0, 0, 0}
        Dim decimalstring As String
        Dim decimplaces As Integer


        'this program takes the points from the all points array and puts elevation numbers and pointnumbers and descriptions in multiple layers
        On Error Resume Next
        ' myunit scales both label offsets and text height, which is 2.2 units.
        myunit = Stringer.currentscale()
        decimplaces = 2
        If decimplaces > 0 Then decimalstring = "0." & New String("0", decimplaces) Else decimalstring = "0"
        Dim curpointkey As Long
        Dim pointpoint
        Dim textpoint
        os3d.CreateLayer("Elevation", 7)
        os3d.CreateLayer("POINTNUM", 7)
        os3d.CreateLayer("DESCR", 7)
        ' getblockpts runs before the loop. The loop walks the keys in pointsarray and looks each
        ' one up in all_pointsarray.
        getblockpts()

        For Each curpointkey In pointsarray
            aecpoint = all_pointsarray(curpointkey)
            ucspoint(0) = aecpoint.Easting
            ucspoint(1) = aecpoint.Northing
            ucspoint(2) = aecpoint.Elevation
            ' pointpoint and textpoint refer to the same array as ucspoint, so the offsets below
            ' change it. The array is reloaded from the point at the start of each pass.
            pointpoint = ucspoint
            curdesc = aecpoint.Rawdescription

            ' Also creates a layer named after the layer of the point's block reference.
            os3d.CreateLayer(aecpoint.blockref.Layer, 7)
            textpoint = pointpoint
            ' With myunit = 1 and the point at (x, y), the elevation goes at (x+2, y), the number
            ' at (x+2, y+4) and the description at (x+2, y-4).
            textpoint(0) = textpoint(0) + myunit * 2
            newone = App.ActiveDocument.ModelSpace.AddText(Format(aecpoint.Elevation, decimalstring), textpoint, myunit * 2.2)
            newone.Alignment = BricscadDb.AcAlignment.acAlignmentMiddleLeft
            ' Middle-left alignment positions text by TextAlignmentPoint, so the point is set
            ' again after the alignment changes.
            newone.TextAlignmentPoint = textpoint
            newone.Layer = "Elevation"

            textpoint(1) = textpoint(1) + myunit * 4
            newone = App.ActiveDocument.ModelSpace.AddText(Format(aecpoint.Number, ""), textpoint, myunit * 2.2)
            newone.Alignment = BricscadDb.AcAlignment.acAlignmentMiddleLeft
            newone.TextAlignmentPoint = textpoint
            newone.Layer = "POINTNUM"

            textpoint(1) = textpoint(1) - (myunit * 8)
            newone = App.ActiveDocument.ModelSpace.AddText(aecpoint.Rawdescription, textpoint, myunit * 2.2)
            newone.Alignment = BricscadDb.AcAlignment.acAlignmentMiddleLeft
            newone.TextAlignmentPoint = textpoint
            newone.Layer = "DESCR"
        Next

    End Sub


End Module
