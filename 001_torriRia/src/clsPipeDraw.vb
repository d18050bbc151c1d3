Option Compare Text
''' <summary>
''' Plan drawing settings for one pipe layer. The combo values are held as the text "1", "2", "3",
''' matching the Select Case branches below.
''' </summary>
Public Class clsPipeDraw
#Region " 1 Layer Names etc"

    Public txtLayerPrefix As String
    Public txtLayerSuffix As String

    Public cboLineType As String
    Public txtdLineScale As Double
    Public optWidth As Integer
    Public txtdnominalWidth As Double
    Public cbofractionalWidth As String
    Public chkOmit As String
    Public cboName1 As String
    Public cboName2 As String
    Public cboMiddleLocation As String
    Public layercolour As myColourRec
    Public chkNominalWall As String
    Public txtdnominalWallThickness As Double
    'CULVERT model
    '    cbofractionalWidth() = array("50%","100%")
    '    cboName1() = array = ("1 No Name", "2 Pipe Class", "3 Pipe Name")
    '    cboName2() = array = ("1 No Name", "2 Pipe Class", "3 Pipe Name")
#End Region

    ''' <summary>
    ''' Returns the plotted width and its offsets from the pipe centre line. optWidth 1 uses the
    ''' total width, 2 the nominal width and 3 a percentage of the internal diameter. Any other
    ''' optWidth leaves WIDTH as passed in.
    ''' </summary>
    Public Sub PLOTWIDTHmIDDLE(ByVal PIPE As IPipeType, ByRef WIDTH As Double, ByRef OFFSETS As List(Of Double))

        OFFSETS = New List(Of Double)
        OFFSETS.Add(0)

        'so OFFSETS only contains one value and WIDTH is the width of the pipe to be plotted on plan
        Select Case (optWidth)
            Case 1
                WIDTH = PIPE.totalWIdth
            Case 2
                WIDTH = txtdnominalWidth
            Case 3
                Dim percent As Double
                Dim dummyString As String
                Try
                    dummyString = Replace(cbofractionalWidth, "%", "")
                    ' Val reads leading digits, so "50%" gives 0.5. Text with no leading number
                    ' gives 0, and so a zero width.
                    percent = Val(Trim(dummyString)) / 100
                Catch ex As Exception
                    percent = 1
                End Try
                WIDTH = PIPE.internalDiameter3 * percent
            End Select
        
        Dim offset As Double
        ' Any value other than "2" or "3" keeps the single zero offset.
        Select Case (cboMiddleLocation)
            Case "1"
                'no middle
            Case "2"
                WIDTH = WIDTH * 0.5 's cut in half as we have two sides of the pipe
                OFFSETS = New List(Of Double)
                ' Example: internal diameter 600 and WIDTH 100. WIDTH becomes 50 and the offset
                ' 300 - 25 = 275, so each strip spans 250 to 300 with its outer edge on the inside
                ' wall.
                offset = PIPE.internalDiameter3 * 0.5
                offset = offset - WIDTH * 0.5
                OFFSETS.Add(offset)
                OFFSETS.Add(-offset)
            Case "3" 'at centre line
                WIDTH = WIDTH * 0.5 's cut in half as we have two sides of the pipe
                OFFSETS = New List(Of Double)
                ' Example: total width 700 and halved WIDTH 50 give an offset of 350 - 25 = 325.
                ' Each strip spans 300 to 350, with its outer edge on the outside of the pipe.
                offset = PIPE.totalWIdth * 0.5 'from centre of pipe to outside
                offset = offset - WIDTH * 0.5 'from centre of pipe to item to plot
                OFFSETS.Add(offset)
                OFFSETS.Add(-offset)
        End Select

    End Sub
    ''' <summary>
    ''' LOCATION "I" puts the strip's inner edge on the internal diameter. "O" puts its outer edge
    ''' on the total width. Any other LOCATION returns an empty list.
    ''' </summary>
    Public Sub PLOTWIDTheXTERIOR(ByVal PIPE As IPipeType, ByRef WIDTH As Double, ByRef OFFSETS As List(Of Double), ByVal LOCATION As String)
        'if pipe "hexagonal" or "round" then we have walls external. Need to know whether outside or inside walls to call this routine
        'found: width of pipe, offsets from centre to sides of external wall. DOESNOT ASSUME SYMMETRICAL WALL
        '   two offsets returned, one on either side of pipe
        OFFSETS = New List(Of Double)

        Select Case (optWidth)
            Case 1
                WIDTH = PIPE.sidewallthicknessD
            Case 2
                WIDTH = txtdnominalWidth
            Case 3
                Dim percent As Double
                Dim dummyString As String
                dummyString = Replace(cbofractionalWidth, "%", "")
                ' Unlike PLOTWIDTHmIDDLE, non-numeric text here falls back to 100%.
                If (IsNumeric(dummyString)) Then
                    percent = Val(Trim(dummyString)) / 100
                Else
                    percent = 1
                End If
                WIDTH = PIPE.sidewallthicknessD * percent
        End Select
        Dim offset As Double


        Select Case (LOCATION)
            'note these values should be tested before calling the routine
            '-------------------------------------------------------------
            Case "I"
                ' Example: internal diameter 600 and width 50 give an offset of 300 + 25 = 325, so
                ' the strip spans 300 to 350.
                offset = PIPE.internalDiameter3 * 0.5
                offset = offset + WIDTH * 0.5
                OFFSETS.Add(offset)
                OFFSETS.Add(-offset)
            Case "O"

                offset = PIPE.totalWIdth * 0.5                    'to centre and out a bit more
                offset = offset - WIDTH * 0.5                               '-Width AND inwards to centre
                OFFSETS.Add(offset)
                OFFSETS.Add(-offset)
        End Select

    End Sub

    'since most of these things have lists it makes sense to store these with numbers.
    'Unfortunately VISUAL BASIC does not allow numbers in ITEM NAMES !?!

    'AutoCad NOTES
    '-------------
    'for layer names we can SIMPLY se revit system names:
    '   pipe centre line       -   centre
    '   revit hidden           -   hidden

    Public Function returnLayer(ByVal useClass As String, ByVal useName As String, ByVal pipeclass As String, ByVal netName As String) As String
        Dim returnString As String
        Dim derivedName As String 'name of pipe without class prefix
        Dim derivedClass As String
        returnString = ""

        ' derivedName keeps the netName passed in. The cboName "3" result reads netName, so
        ' blanking netName below clears that name.
        derivedName = netName
        derivedClass = pipeclass


        ' Only the value "1" keeps netName or pipeclass; anything else blanks it.
        If useName <> "1" Then
            netName = ""
        End If
        If useClass <> "1" Then
            pipeclass = ""
        End If

        Dim Name1 As String
        Dim Name2 As String

        ' An unmatched cboName leaves Name1 as Nothing, which Trim turns into "".
        Select Case (cboName1)
            Case "1"
                Name1 = ""
            Case "2"
                Name1 = pipeclass
            Case "3"
                Name1 = netName
        End Select
        Select Case (cboName2)
            Case "1"
                Name2 = ""
            Case "2"
                Name2 = pipeclass
            Case "3"
                Name2 = netName
        End Select


        ' Example: "RCP" and "" give "-RCP--", which is reduced to "-RCP-". "RCP" and "P1" give
        ' "-RCP-P1-". Two blanks give "", so the layer is just prefix plus suffix.
        returnString = "-" & Trim(Name1) & "-" & Trim(Name2) & "-"

        If returnString = "---" Then returnString = ""
        returnString = Replace(returnString, "--", "-")

        returnLayer = Trim(txtLayerPrefix & returnString & txtLayerSuffix)

    End Function

    ''' <summary>
    ''' The leading "D" marks the line, so breakString reads fields from index 1. The field order
    ''' here must match its indices. G17 keeps the doubles round-trippable.
    ''' </summary>
    Public Function makeString() As String
        Dim myString As New System.Text.StringBuilder
        appendItem(myString, "D")
        appendItem(myString, txtLayerPrefix)
        appendItem(myString, txtLayerSuffix)

appendItem(myString, cboLineType)
appendItem(myString, txtdLineScale.ToString("G17"))
appendItem(myString, Me.optWidth)
appendItem(myString, txtdnominalWidth.ToString("G17"))
appendItem(myString, cbofractionalWidth)
appendItem(myString, chkOmit)
appendItem(myString, cboName1)
appendItem(myString, cboName2)
appendItem(myString, cboMiddleLocation)
appendItem(myString, layercolour.red)
appendItem(myString, layercolour.green)
appendItem(myString, layercolour.blue)
appendItem(myString, layercolour.transparent)
appendItem(myString, chkNominalWall)
appendItem(myString, txtdnominalWallThickness.ToString("G17"))

        makeString = myString.ToString
    End Function
    Public Sub breakString(ByVal data As String)
        Dim bits As String()
        bits = Split(data, "|")
        ' With a short line, each missing index is skipped and leaves that member at its current
        ' value.
        On Error Resume Next

        txtLayerPrefix = bits(1)
        txtLayerSuffix = bits(2)

cboLineType = bits(3)
txtdLineScale = myUVal(bits(4))
Me.optWidth = Val(bits(5))
txtdnominalWidth = myUVal(bits(6))
cbofractionalWidth = bits(7)
chkOmit = bits(8)
cboName1 = bits(9)
cboName2 = bits(10)
cboMiddleLocation = bits(11)
layercolour.red = Val(bits(12))
layercolour.green = Val(bits(13))
layercolour.blue = Val(bits(14))
layercolour.transparent = Val(bits(15))
chkNominalWall = bits(16)
txtdnominalWallThickness = myUVal(bits(17))

    End Sub

    ''' <summary>
    ''' These defaults send returnLayer and PLOTWIDTHmIDDLE down their "no name" and "no middle"
    ''' branches. optWidth stays 0, which matches no width case.
    ''' </summary>
    Public Sub New()
        cboName1 = "1"
        cboName2 = "1"
        cboMiddleLocation = "1"

    End Sub


End Class
