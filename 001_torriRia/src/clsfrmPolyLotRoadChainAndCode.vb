' Keeps a road-offset form's road and code combos in step with each other and with the current
' drawing's road choices. setUpForm needs form to be assigned first. It fills the road combo and
' lists the chosen road's codes. pick has the user click a point and asks roadBridge for the road
' there. It then selects that road, shows its chainage and sets its code. Exceptions inside pick
' are swallowed.
Option Compare Text

Public Class clsfrmPolyLotRoadChainAndCode
    Implements IFormControls

    Public form As frmPolyLotRoadChainAndCode
    Public controldict As Dictionary(Of String, System.Windows.Forms.Control)

    ''' <summary>
    ''' Makes sure the Click and SelectionChangeCommitted handlers are attached only on the first
    ''' setUpForm call, so repeated calls add no duplicates.
    ''' </summary>
    Private firstTime As Boolean = True
    Public Sub dummy() Implements IFormControls.dummy
    End Sub

    Public Sub setUpForm() Implements IFormControls.setUpForm

        If firstTime = True Then
            AddHandler form.cmdRoadOffset.Click, AddressOf pick
            AddHandler form.cboRoadOffset.SelectionChangeCommitted, AddressOf fixcombo
            firstTime = False
        End If

        Dim mydata As clsALLData = modUtilStandard.returnCurrentDrawing()
        Dim mytype As clsComboOptions = mydata.comboDict.combos(frmComboRoadPick.comboType.roadChoice)

        ' Saved before fillcombo repopulates the list and restored afterwards, so the user's road
        ' survives the refill; a blank entry stays blank.
        Dim text As String = form.cboRoadOffset.Text
        mytype.fillcombo(form.cboRoadOffset, True)

        If Trim(text) = "" Then Else form.cboRoadOffset.Text = text
        Dim codelist As New List(Of String)
        roadBridge.codeListForARoad(text, codelist)
        form.cboCode.Items.Clear()


        For Each item As String In codelist
            form.cboCode.Items.Add(item)
        Next

    End Sub

    Public Sub fixcombo()

        Dim codelist As New List(Of String)
        roadBridge.codeListForARoad(form.cboRoadOffset.Text, codelist)
        ' Restored after the rebuild so the shown code does not change just because the road
        ' changed.
        Dim oldtext As String = form.cboCode.Text
        form.cboCode.Items.Clear()


        For Each item As String In codelist
            form.cboCode.Items.Add(item)
        Next

        form.cboCode.Text = oldtext
    End Sub
    Public Sub pick()
        Dim mystring As String
        Dim pickedPoint As Teigha.Geometry.Point3d
        Dim mynumb As Integer = -9999
        mystring = GETTEXT(mynumb, "Select required road")

        Try
            pickedPoint = clsACW.GetPoint(mystring)


            Dim thisoffset As New RoadsDrainsCommunicator.clsRoadPick
            thisoffset.pickx = pickedPoint.X
            thisoffset.picky = pickedPoint.Y
            thisoffset.selection = "R"

            roadBridge.returnRoadCodeAndOffset(thisoffset)

            ' When no road is found at the point, the form is left untouched.
            If thisoffset.somethingpicked = False Then Exit Sub
            Dim mydata As clsALLData = modUtilStandard.returnCurrentDrawing()
            Dim mytype As clsComboOptions = mydata.comboDict.combos(frmComboRoadPick.comboType.roadChoice)

            mytype.fillcombo(form.cboRoadOffset, True)
            mytype.writeText(form.cboRoadOffset, thisoffset.roadGUID)
            form.txtdChainage.Text = Trim(myutilities.fPbFormat(thisoffset.roadChainage, 10, 3))
            ' Must come before setting the code: fixcombo rebuilds cboCode for the new road and
            ' restores the old code text, which would overwrite the picked code if done
            ' afterwards.
            fixcombo()
            form.cboCode.Text = thisoffset.roadCode

        Catch ex As Exception

        End Try
    End Sub

End Class
