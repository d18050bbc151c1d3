' Drives the road-code form: the first call to setUpForm wires the pick button and road combo, and
' every call refills the road combo from the current drawing's combo list and loads the code list
' for the current road into cboCodeToUse. Picking a point asks roadBridge for the road under it,
' and a hit selects that road by its GUID, rebuilds the code list and shows the returned code. The
' form field must be assigned before setUpForm runs.
Option Compare Text

Imports GeoAPI.Geometries

Imports Teigha.Geometry


Public Class clsfrmpolylotRoadCode
    Implements IFormControls

    Public form As frmPolyLotRoadCode
    Public controldict As Dictionary(Of String, Windows.Forms.Control)
    ''' <summary>
    ''' Set false after the first setUpForm so later calls do not attach the handlers again, which
    ''' would make each click run pick twice.
    ''' </summary>
    Dim firstTime As Boolean = True
    Public Sub New()

    End Sub
    Public Sub dummy() Implements IFormControls.dummy
    End Sub
    Public Sub setUpForm() Implements IFormControls.setUpForm
        If firstTime Then
            AddHandler form.cmdPickRoadCode.Click, AddressOf pick
            AddHandler form.cboRoadCode.SelectionChangeCommitted, AddressOf fixcombo
            firstTime = False
        End If


        Dim curDrg = returnCurrentDrawing()

        Dim rccombo = curDrg.comboDict.combos(CStr(2))
        ' Kept so the typed or selected road name can be restored after fillcombo refills the
        ' list.
        Dim curName As String = form.cboRoadCode.Text
        rccombo.fillcombo(form.cboRoadCode, True)

        If Trim(curName) <> "" Then
            form.cboRoadCode.Text = curName
        End If

        Dim lst As New List(Of String)
        roadBridge.codeListForARoad(curName, lst)
        form.cboCodeToUse.Items.Clear()
        For Each it In lst
            form.cboCodeToUse.Items.Add(it)
        Next

    End Sub
    Public Sub fixcombo()
        Dim lst As New List(Of String)
        roadBridge.codeListForARoad(form.cboRoadCode.Text, lst)
        ' The user's current code text is put back after the list is rebuilt, even if the new
        ' road's list does not contain it.
        Dim s As String = form.cboCodeToUse.Text
        form.cboCodeToUse.Items.Clear()
        For Each it In lst
            form.cboCodeToUse.Items.Add(it)
        Next
        form.cboCodeToUse.Text = s
    End Sub
    Public Sub pick()
        Dim str As String
        Dim pt As Teigha.Geometry.Point3d
        Dim gs As Integer = -9999
        Dim gp As String = "Select required road"
        str = GETTEXT(gs, gp)

        ' Any exception from the point pick or the bridge is caught and ignored, so the user sees
        ' nothing.
        Try
            pt = clsACW.GetPoint(str)


            Dim rp As New RoadsDrainsCommunicator.clsRoadPick

            rp.pickx = pt.X
            rp.picky = pt.Y
            rp.selection = "R"
            roadBridge.returnRoadCodeAndOffset(rp)
            If rp.somethingpicked Then
                Dim curDrg = returnCurrentDrawing()

                '65t now setting road code from GUID and not assuming that the returned roadname is what is in the road code combo.
                'The combo has all roads in it but road may not be uniquely identified only by name.
                Dim rcc = curDrg.comboDict.combos(CStr(2))
                rcc.fillcombo(form.cboRoadCode, True)
                rcc.writeText(form.cboRoadCode, rp.roadGUID)
                fixcombo()
                ' Set after fixcombo, because fixcombo puts back the previous code text.
                form.cboCodeToUse.Text = rp.roadCode
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
