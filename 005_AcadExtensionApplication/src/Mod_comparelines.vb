' Keeps the shared results and the drawing routines behind a modeless comparison form. The picking
' routines store a distance and a bearing string in public fields for the form to read, and
' placetext reads the form's text boxes to draw a stacked label. `returndistance` is set to -1
' when picking fails or the entity is not a line. The form instance is reused until
' `compare_form_isclosed` is set, and then it is rebuilt on the next `comparepoints` call.
Option Compare Text

Imports Bricscad
Imports BricscadApp
Imports BricscadDb

Imports CSDApi.ard_Maths

Module Mod_comparelines

    ''' <summary>
    ''' Distance from the last `selectline` or `SELECTPTS` call, or -1 when that call did not
    ''' produce a measurement.
    ''' </summary>
    Public returndistance As Double
    ''' <summary>
    ''' Bearing text produced by `DECI_to_DMS` from the computed angle, rounded first to six
    ''' decimals.
    ''' </summary>
    Public returnbrg As String

    Public CALCANGLE
    Dim ACADPT1
    Dim ACADPT2

    Dim txt As AcadText

    Public DISTANCE1 As Double
    Public ANGLE1 As Double

    Public DISTANCE2 As Double
    Public ANGLE2 As Double

    Public bearingerror As Double
    Public distanceerror As Double

    ''' <summary>
    ''' Meant to be set true when the form closes, so that `comparepoints` builds a fresh form
    ''' instead of showing a disposed one.
    ''' </summary>
    Public compare_form_isclosed As Boolean = False

    ''' <summary>
    ''' Default label texts, with the first heading set to "Heading Text" and the top note set to
    ''' "(S)".
    ''' </summary>
    Public previous_values_for_comp As previous_values_for_comp_structure = New previous_values_for_comp_structure("Heading Text")


    Public Structure previous_values_for_comp_structure
        Public heading1 As String
        Public heading2 As String
        Public top_note As String
        Public bottom_note As String

        Public Sub New(ByVal h As String)
            heading1 = h 'first note
            heading2 = "" 'second note
            top_note = "(S)"
            bottom_note = ""
        End Sub

    End Structure

    Private form_connections As New form_connections_form


    Public Sub comparepoints()

        ' A closed modeless form cannot be shown again, so a new instance replaces it and the flag
        ' is reset.
        If compare_form_isclosed = True Then
            form_connections = New form_connections_form
            compare_form_isclosed = False
        End If

        Bricscad.ApplicationServices.Application.ShowModelessDialog(form_connections)

    End Sub

    ''' <summary>
    ''' Draws three stacked text rows from the form's boxes at a picked point and angle, then a line
    ''' over them, with a centred note and a heading above the line.
    ''' </summary>
    Public Sub placetext()

        'heading, bearing, distance

        ACADPT1 = App.ActiveDocument.Utility.GetPoint(, "Select 1st Point : ")

        If IsArray(ACADPT1) = True Then

            Dim txt As AcadText

            Dim tempangle As Double

            ' If the orientation prompt fails, tempangle stays 0 and all text is drawn horizontal.
            Try
                tempangle = App.ActiveDocument.Utility.GetOrientation(ACADPT1, "Select Alignment Point : ")
            Catch
            End Try

            Dim b As String = form_connections.TextBox2.Text & "   " & form_connections.TextBox1.Text & "  " & form_connections.TextBox_top.Text

            ' The height scales with `currentscale`: a scale of 1 gives a height of 2, and that
            ' value drives every offset below.
            Dim newheight As Double = currentscale() * 2


            txt = App.ActiveDocument.ModelSpace.AddText(b, ACADPT1, newheight) 'is is hight not scale!!!!

            txt.Rotation = tempangle
            txt.InsertionPoint = ACADPT1

            b = form_connections.TextBox3.Text & "   " & form_connections.TextBox4.Text & "  " & form_connections.TextBox_bottom.Text

            ' Each row steps perpendicular to the text direction (angle minus 90 degrees). With a
            ' height of 2, the second row sits 3.2 units below the first.
            ACADPT1 = App.ActiveDocument.Utility.PolarPoint(ACADPT1, tempangle - (Math.PI / 2), newheight * 1.6)

            txt = App.ActiveDocument.ModelSpace.AddText(b, ACADPT1, newheight) 'is is hight not scale!!!!

            txt.Rotation = tempangle
            txt.InsertionPoint = ACADPT1


            b = form_connections.Label3.Text

            ' The third row is a further 4 units down (height×2), so it sits 7.2 below the picked
            ' point when the height is 2.
            ACADPT1 = App.ActiveDocument.Utility.PolarPoint(ACADPT1, tempangle - (Math.PI / 2), newheight * 2)

            txt = App.ActiveDocument.ModelSpace.AddText(b, ACADPT1, newheight) 'is is hight not scale!!!!

            txt.Rotation = tempangle

            'now shift the insertion point to the point you want
            Dim min As Object
            Dim max As Object
            txt.GetBoundingBox(min, max)
            ' Steps back up 3.2 units, to 4.0 below the picked point, so the line runs between the
            ' first two rows and the third. Its length is the distance between the third text's
            ' bounding-box corners.
            ACADPT1 = App.ActiveDocument.Utility.PolarPoint(ACADPT1, tempangle + (Math.PI / 2), newheight * 1.6) 'backdown to top left
            ACADPT2 = App.ActiveDocument.Utility.PolarPoint(ACADPT1, tempangle, distance(min, max))

            Dim l As AcadLine = App.ActiveDocument.ModelSpace.AddLine(ACADPT1, ACADPT2)

            ACADPT2 = App.ActiveDocument.Utility.PolarPoint(ACADPT1, tempangle, distance(min, max) / 2)

            ' From the line's midpoint, moves 6.6 units up (height×3.3), to 2.6 above the picked
            ' point, for the centred note.
            ACADPT1 = App.ActiveDocument.Utility.PolarPoint(ACADPT2, tempangle + (Math.PI / 2), newheight * 3.3) 'backdown to top left

            txt = App.ActiveDocument.ModelSpace.AddText(form_connections.TextBox6.Text, ACADPT1, newheight)

            ' Bottom-centre alignment places the text by `TextAlignmentPoint`, so the text is
            ' centred on the line's midpoint.
            txt.Alignment = AcAlignment.acAlignmentBottomCenter
            txt.TextAlignmentPoint = ACADPT1
            txt.Rotation = tempangle
            txt.InsertionPoint = ACADPT1

            ' The heading goes another 3.2 units up, 5.8 above the picked point when the height is
            ' 2.
            ACADPT1 = App.ActiveDocument.Utility.PolarPoint(ACADPT1, tempangle + (Math.PI / 2), newheight * 1.6)


            txt = App.ActiveDocument.ModelSpace.AddText(form_connections.TextBox_heading.Text, ACADPT1, newheight) 'is is hight not scale!!!!

            txt.Alignment = AcAlignment.acAlignmentBottomCenter
            txt.TextAlignmentPoint = ACADPT1

            txt.Rotation = tempangle
            txt.InsertionPoint = ACADPT1


        End If


    End Sub

    ''' <summary>
    ''' Measures a picked line's length and bearing from its start point to its end point.
    ''' </summary>
    Sub selectline()

        Dim pickedline As AcadObject = Nothing
        App.ActiveDocument.Utility.GetEntity(pickedline, Nothing, "Select LINE")

        ' Any entity other than a line sets -1 and stops, so the form can tell this apart from a
        ' real measurement.
        If pickedline.ObjectName <> "AcDbLine" Then
            MsgBox("Not a LINE")
            returndistance = -1
            Exit Sub
        End If

        Dim existingline As AcadLine = pickedline


        ACADPT1 = existingline.StartPoint
        ACADPT2 = existingline.EndPoint

        returndistance = distance(ACADPT1, ACADPT2)
        ' East and north differences run from the start point to the end point, so the bearing
        ' points from the start toward the end.
        deltaeast = ACADPT2(0) - ACADPT1(0)
        deltanorth = ACADPT2(1) - ACADPT1(1)

        CALCANGLE = MOD_REDUCE_RW5.STR_calcptangle(deltaeast, deltanorth)
        ' `Format` rounds to six decimals, and the result is converted back to Double before the
        ' degrees-minutes-seconds conversion.
        Dim TEMP As Double = Format(CALCANGLE, "0.000000")
        returnbrg = DECI_to_DMS(TEMP, 1)


    End Sub


    ''' <summary>
    ''' Same measurement as `selectline`, but between two picked points. The second prompt
    ''' rubber-bands from the first point.
    ''' </summary>
    Sub SELECTPTS()

        ACADPT1 = App.ActiveDocument.Utility.GetPoint(, "Select 1st Point : ")

        If IsArray(ACADPT1) = True Then


            ACADPT2 = App.ActiveDocument.Utility.GetPoint(ACADPT1, "Select 2nd Point : ")

            returndistance = distance(ACADPT1, ACADPT2)
            deltaeast = ACADPT2(0) - ACADPT1(0)
            deltanorth = ACADPT2(1) - ACADPT1(1)

            CALCANGLE = MOD_REDUCE_RW5.STR_calcptangle(deltaeast, deltanorth)
            Dim TEMP As Double = Format(CALCANGLE, "0.000000")
            returnbrg = DECI_to_DMS(TEMP, 1)


        Else
            ' Cancelling the first pick leaves no point array, so the distance is flagged as -1.
            returndistance = -1
        End If


    End Sub

End Module
