' Shows a tree dialog of the selected road's profile plot bands and keeps the road's formBandlist
' in step with what the user does in it. showForm loads the drawing and road, fills the tree from
' formBandlist and opens the form modally. form_userclick then handles the add, edit, copy and
' delete actions the form raises, saving the road after each. When the form closes, closing asks
' roadBridge to reload segment profile data for the road. currentRoad is only set by showForm, so
' it must run before any click arrives.
Option Compare Text
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports torriRia.modUtilStandard


Public Class clsProfileManager
    Private WithEvents form As frmNestedTree
    Public currentDrawing As clsALLData
    Public currentRoad As clsDummyRoad
    Public selectedRoadName As String
    ''' <summary>
    ''' Delete ("D") removes the band from the list and the tree without opening a form. Any other
    ''' action opens the entry form for the node's type, where only A, E and C give it data, and a
    ''' cancelled form is reported back through cancelAdd.
    ''' </summary>
    Private Sub form_userclick(ByVal action As String, ByVal node As clsMyTreeNode, ByRef cancelAdd As Boolean) Handles form.userclick

        If action = "D" Then
            'delete from object list then From tree
            currentRoad.profileManager.formBandlist.Remove(node.dataClass)
            ' do I need to do a db? no
            node.Parent.Nodes.Remove(node)
            currentRoad.save("")

        Else
            Dim objectpalette As IFormDataEntry

            Dim ob As IPlotBandLocation
            objectpalette = objectPlanClassFactoryFORM(node.nodeType)
            objectpalette.currentDWGSET = currentDrawing
            objectpalette.currentRoadSet = currentRoad

            Select Case action
                Case "A"
                    ob = treeviewClassFactory(node.nodeType)
                    node.dataClass = ob
                    objectpalette.dataClassSET = ob
                Case "E"
                    objectpalette.dataClassSET = node.dataClass

                Case "C"
                    ob = treeviewClassFactory(node.nodeType)
                    ' Copy passes the existing band through makeString and breakString, so the
                    ' node gets its own new object instead of sharing the original.
                    ob.breakString(node.dataClass.makeString)
                    node.dataClass = ob
                    objectpalette.dataClassSET = ob

            End Select
            objectpalette.showFormSET()

            ' how do we check to see if this works
            If Not objectpalette.formResult() Then
                cancelAdd = True
            Else
                Select Case action
                    Case "A", "C"
                        ' Only added and copied bands join formBandlist, because an edit changed
                        ' an object that is already in the list.
                        currentRoad.profileManager.formBandlist.Add(node.dataClass)
                        node.Text = node.dataClass.formString & "  " & node.nodeCOunt
                    Case Else
                        node.Text = node.dataClass.formString & "  " & node.nodeCOunt
                End Select

            End If
            currentRoad.save("")
        End If
    End Sub
    Public Sub showForm()
        currentDrawing = modUtilStandard.returnCurrentDrawing()
        currentDrawing.addRoad(selectedRoadName)
        currentRoad = currentDrawing.findRoadByName(selectedRoadName)
        currentRoad.speedTable.read()
        currentRoad.name.userName = selectedRoadName
        form = New frmNestedTree
        form.cmdXMLLoad.Visible = False
        form.CMDxmlsAVE.Visible = False
        form.setUpTree()

        form.displayControl = DataID.profilePlotTree3036
        form.TreeView1.Nodes.Clear()
        form.addProfileManager(Nothing)
        form.TreeView1.ExpandAll()
        form.TreeView1.Focus()
        ' The tree was cleared just above, so the root node that writeInProfileManager reads as
        ' Nodes.Item(0) must come from addProfileManager.
        writeInProfileManager()
        Dim msg As String
        msg = GETTEXT(-9999, "Profile Manager")
        msg = msg & " " & selectedRoadName
        form.Text = msg

        addEvents()

        Application.ShowModalDialog(form)

    End Sub
    Public Sub addEvents()
        AddHandler form.FormClosed, AddressOf closing
    End Sub
    Public Sub closing()
        roadBridge.getOldPipeData("SEGMENTPROFILE", currentRoad.name.userName)
    End Sub
    Public Sub writeInProfileManager()

        Dim th As clsMyTreeNode
        Dim d As Integer
        th = form.TreeView1.Nodes.Item(0)
        Dim ap As clsMyTreeNode

        For Each tpx In currentRoad.profileManager.formBandlist


            ' The band's fid, read with Val, becomes the node type that form_userclick later
            ' passes to the class factories.
            d = Val(tpx.fid)
            ap = createANode(form.nodeCount)
            ap.dataClass = tpx
            ap.Text = ap.dataClass.formString & " Plotting " & form.nodeCount
            ap.nodeCOunt = form.nodeCount
            ap.nodeType = d
            th.Nodes.Add(ap)
        Next tpx

    End Sub


End Class
