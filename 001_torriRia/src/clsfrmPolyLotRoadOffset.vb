' Fills a road selection form from the current drawing and lets the user pick a road to set it. On
' setup, the road combo box is refilled from combo list 2 of the current drawing, and any text
' already in it is kept. On a button click, a point picked on screen is sent to the road bridge,
' and the road it hits is selected with its offset from the road centre. The click handler is
' attached only on the first setup call.
Option Compare Text
Imports BrxDt = Bricscad.ApplicationServices
Imports BrDg = Bricscad.EditorInput
Imports Teigha.Geometry
Imports Glo = GlobalSettings
Public Class clsfrmpolylotRoadOffset

    Implements IFormControls

    Public form As frmPolyLotRoadOffset
    Public controldict As Dictionary(Of String, System.Windows.Forms.Control)

    ''' <summary>
    ''' Guards AddHandler so that setting up the form again does not attach more click handlers,
    ''' each of which would run pick.
    ''' </summary>
    Private firstTime As Boolean = True

    Public Sub dummy() Implements IFormControls.dummy
    End Sub

    Public Sub setUpForm() Implements IFormControls.setUpForm
        If firstTime Then

            AddHandler form.cmdRoadOffset.Click, Sub() pick()

            firstTime = False
        End If

        Dim pobjIALLData As clsALLData
        pobjIALLData = returnCurrentDrawing()


        '---code area to fill combo boxes in form using values in database for current polygon
        Dim dbKey As String = 2
        With pobjIALLData.comboDict.combos(dbKey)
            ' Text is saved before refilling and restored afterwards only if it is not blank, so a
            ' blank entry keeps what fillcombo left.
            Dim saveiniframe As String = form.cboRoadOffset.Text
            .fillcombo(form.cboRoadOffset, True)

            If Trim(saveiniframe) <> "" Then form.cboRoadOffset.Text = saveiniframe
        End With
    End Sub
    Public Sub pick()
        Dim P1 As Teigha.Geometry.Point3d

        Dim lvlc = -9999, strPrevious As String = ""
        Dim strPromt As String = "Select required road"

        Dim entName As String

        entName = GETTEXT(lvlc, strPromt)

        ' Any exception from the pick, lookup or form update ends the routine quietly.
        Try
            P1 = clsACW.GetPoint(entName)

            Dim test As New RoadsDrainsCommunicator.clsRoadPick
            test.pickx = P1.X
            test.picky = P1.Y
            test.selection = 1
            roadBridge.returnRoadCodeAndOffset(test)
            ' If no road was hit, the form is left unchanged.
            If Not test.somethingpicked Then Exit Sub
            '----set form to have the picked road code selected, and the offset from the road centre written in form
            Dim pobjIALLData As clsALLData

            pobjIALLData = returnCurrentDrawing()

            Dim dbKey As String = 2
            With pobjIALLData.comboDict.combos(dbKey)
                .fillcombo(form.cboRoadOffset, True)
                ' The combo is refilled before the road is selected by its GUID.
                .writeText(form.cboRoadOffset, test.roadGUID)
                form.txtdRoadOffsetOffset.Text = Trim(myutilities.fPbFormat(test.roadOffset, 10, 3))
            End With

        Catch ex As Exception

        End Try

    End Sub
End Class
