' Lets the user pick a road in the drawing and fills the form's road combo, offset and chainage
' from that pick. setUpForm attaches the button handler once and refills the road combo from the
' current drawing's combo set while keeping any typed text. pick prompts for a road, sends the
' picked point to roadBridge, and on a hit refills the combo, selects the road and writes offset
' and chainage. Option Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text

Public Class clsfmrPolyLotRoadChainAndOffset
    Implements IFormControls

    Public form As fmrPolyLotRoadChainAndOffset
    Public controldict As Dictionary(Of String, System.Windows.Forms.Control)
    ''' <summary>
    ''' Guards the handler hookup so repeated setUpForm calls don't attach pick to the Click event
    ''' more than once.
    ''' </summary>
    Private firstTime As Boolean = True


    Public Sub dummy() Implements IFormControls.dummy
    End Sub

    Public Sub setUpForm() Implements IFormControls.setUpForm
        If firstTime Then
            AddHandler form.cmdRoadOffset.Click, AddressOf pick
            firstTime = False
        End If

        Dim datasource As clsALLData = returnCurrentDrawing()

        Dim cbo As clsComboOptions
        cbo = datasource.comboDict.combos(CStr(2))
        ' Saves the typed text before the refill so a non-blank entry is put back afterwards.
        Dim currentvalue As String = form.cboRoadOffset.Text
        cbo.fillcombo(form.cboRoadOffset, True)
        If Trim(currentvalue) <> "" Then
            form.cboRoadOffset.Text = currentvalue
        End If
    End Sub

    Public Sub pick()
        Dim GUID As String
        Dim answerpoint As Teigha.Geometry.Point3d
        Dim err As Integer
        Dim prompt As String
        err = -9999
        prompt = "Select required road"
        GUID = gettext(err, prompt)
        ' Nothing happens when no road is selected.
        If GUID IsNot Nothing Then
            Try
                answerpoint = clsACW.GetPoint(GUID)
                Dim routdata As New RoadsDrainsCommunicator.clsRoadPick
                routdata.pickx = answerpoint.X
                routdata.picky = answerpoint.Y
                routdata.selection = "R"
                roadBridge.returnRoadCodeAndOffset(routdata)
                ' Form fields change only when the road lookup reports a hit.
                If routdata.somethingpicked Then
                    Dim datasource As clsALLData = returnCurrentDrawing()
                    Dim cbo As clsComboOptions
                    cbo = datasource.comboDict.combos(CStr(2))
                    cbo.fillcombo(form.cboRoadOffset, True)

                    cbo.writeText(form.cboRoadOffset, routdata.roadGUID)
                    form.txtdRoadOffsetOffset.Text = Trim(myutilities.fPbFormat(routdata.roadOffset, 10, 3))
                    form.txtdChainage.Text = Trim(myutilities.fPbFormat(routdata.roadChainage, 10, 3))
                End If
            Catch ex As Exception

            End Try
        End If


    End Sub
End Class
