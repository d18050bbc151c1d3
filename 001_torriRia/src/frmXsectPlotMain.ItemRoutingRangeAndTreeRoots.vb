Option Compare Text

Imports Bricscad.ApplicationServices
Imports BrxMgd

Partial Public Class frmXsectPlotMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Routes an item code to its creator dialog and then attaches the result to the selected tree
    ''' node. The creator methods put their new data object in addedClass and set editCancelled on
    ''' cancel. The attach step uses TreeView1.SelectedNode, so the node must already be selected,
    ''' as addNode arranges.
    ''' </summary>
    Private Sub formfromcombos(selectedItem As String)
        ' ignoreEvents is set while controls are changed in code, so the handlers in this form do
        ' nothing during those changes.
        If ignoreEvents Then Exit Sub

        ' The dummy sender and EventArgs let the button click handlers be reused as plain calls.
        Dim o As New Object
        Dim e As New EventArgs
        ' Converts the incoming text to the internal item code through allOpt.readText, so the
        ' cases below compare codes rather than display labels.
        selectedItem = allOpt.readText(selectedItem)

        Select Case selectedItem
            Case "sectionplotSurface1X"
                cmdExisting_Click(o, e)
            Case "sectionplotSurface1D"
                cmdDesign_Click(o, e)
            Case "sectionPlotCrossfall15"
                cmdcrossfalls_Click(o, e)
            Case "sectionPlotWidths2"
                cmdSectionWidths_Click(o, e)
            Case "ProfileREM"
                cmdComment_Click(o, e)
            Case "profileTitleInfo"
                cmdTitles_Click(o, e)
            Case "sectionplotSymbols17"
                cmdSymbols_Click(o, e)
            Case "sectionPlotOther20"
                cmdSurfaces_Click(o, e)
            Case "sectionPlotARDSurface20"
                ardsurface()
            Case "profileBlank"
                cmdBlankBand_Click(o, e)


            Case "sectionPlotMasking10"
                cmdMasking_Click(o, e)
            Case "sectionPlotVertical3"
                cmdVertical_Click(o, e)
            Case "sectionPlotPipes18"
                cmdPipes_Click(o, e)
            Case "ProfileCh"
                cmdChainages_Click(o, e)
            Case "sectionPlotHatching4"
                cmdHatching_Click(o, e)
            Case "sectionPlotAnnotation19"
                cmdAnnotation19_Click(o, e)
            Case "sectionPlotOffsets14"
                cmdOffsets_Click(o, e)
            Case "ProfileAnnotateStyles61"
                profileannotationstyles()
            Case "profileRandomCh62"
                profileannotationRANDOM()

            Case "sectionplotProfPipes"
                profileAddPipes()
            Case "sectionplotProfOther"
                profileOther()
            Case "profileViewPort40"
                profileViewPort()

            Case "sectionPlotBdyByLay7"
                cmdBoundaryByLayer_Click(o, e)
            Case "sectionplotGeneric50"
                addGeneric()
            Case "sectionPlotOldBdy35"
                cmdBoundaryByOffset()
            Case "sectionPlotXFallAdjust12"
                cmdXFallAdjust_Click(o, e)
            Case "sectionPlotVolumes11"
                cmdVolumes_Click(o, e)
            Case "sectionPlotHtDiff5"
                cmdHeightDiff_Click(o, e)
            Case "sectionPlotSubgrade21"
                cmdSubgrade_Click(o, e)
            Case "sectionPlotLayoutName29"
                layoutNames()
            Case "sectionPlotMXLabels23"
                codelabelinband()
            Case "sectionPlotLayers23"
                plotLayers()
            Case "sectionPlotTop31"
                topBands()
            Case "sectionPlotFormat24"
                setUpFormatting()
            ' These three codes all share one settings editor, which is passed the code so it
            ' knows which setting to open.
            Case "ProfileBaseSettings", "sectionPlotChainage16", "sectionPlotHeadings9"
                editSettingsNode(selectedItem)
        End Select

        'set the class
        If editCancelled = False Then
            Dim node As TreeNode
            Dim treenodez As clsTreeNodeZ
            node = Me.TreeView1.SelectedNode
            treenodez = treeStuff.nodeDict(node.Tag)
            treenodez.dataClass = addedClass
            treenodez.writeNodeText()
            showUpdateButton()
            update()
        End If
        ' Cleared on every call so that the next call does not pick up this call's object.
        addedClass = Nothing

    End Sub

    ''' <summary>
    ''' Creates a new "other profiles" item. On OK, readfromform copies the dialog values into
    ''' passedInClass, a new plot item ID is assigned, and the object is handed to formfromcombos
    ''' through addedClass.
    ''' </summary>
    Public Sub profileOther()
        Dim frmX As New frmProfOtherProfiles
        frmX.passedInClass = New clsfrmProfileOther35
        frmX.labelsList = New List(Of String)
        ' The label choices are copied into a new list, so changes the dialog makes to labelsList
        ' do not reach codeNameList.
        frmX.labelsList.AddRange(Me.codeNameList)
        ' initialise runs before writetoform, so the controls exist and are filled before the
        ' stored values are written into them.
        frmX.initialise()
        frmX.writetoform()
        If Application.ShowModalDialog(frmX) = Windows.Forms.DialogResult.OK Then
            frmX.readfromform()
            frmX.passedInClass.dateTimeofEdit = "hello"
            frmX.passedInClass.data.txtIDrawingID = getNextPlotItemID()
            Me.addedClass = frmX.passedInClass
        Else
            editCancelled = True
        End If
    End Sub


    ''' <summary>
    ''' Edits the selected node's existing item in place: the dialog gets the node's dataClass
    ''' itself, so readfromform writes directly into the object stored in the tree.
    ''' </summary>
    Public Sub EDITprofileOther()
        Dim node As TreeNode
        Dim treenodez As clsTreeNodeZ
        node = Me.TreeView1.SelectedNode
        treenodez = treeStuff.nodeDict(node.Tag)

        Dim frmX As New frmProfOtherProfiles
        frmX.passedInClass = treenodez.dataClass
        frmX.labelsList = New List(Of String)
        frmX.labelsList.AddRange(Me.codeNameList)
        frmX.initialise()
        frmX.writetoform()
        If Application.ShowModalDialog(frmX) = Windows.Forms.DialogResult.OK Then
            frmX.readfromform()
            frmX.passedInClass.dateTimeofEdit = "hello"
            ' After an OK, the node is no longer a placeholder; addExtra creates placeholder nodes
            ' with isDummy set to True.
            treenodez.isDummy = False
            treenodez.writeNodeText()
            showUpdateButton()
            update()
        Else
            editCancelled = True
        End If
    End Sub
    ''' <summary>
    ''' Creates a new pipe-profile item for the current road, following the same OK and cancel
    ''' pattern as profileOther.
    ''' </summary>
    Public Sub profileAddPipes()
        Dim frmX As New frmProfPipeProfiles
        frmX.passedInClass = New clsfrmProfilePipes34
        frmX.roadName = roadname
        If Application.ShowModalDialog(frmX) = Windows.Forms.DialogResult.OK Then
            frmX.readfromform()
            frmX.passedInClass.dateTimeofEdit = "hello"
            frmX.passedInClass.data.txtIDrawingID = getNextPlotItemID()
            Me.addedClass = frmX.passedInClass
        Else
            editCancelled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected node's pipe-profile item in the dialog and updates it in place, then
    ''' refreshes the node text and the plot.
    ''' </summary>
    Public Sub EDITprofileAddPipes()
        Dim node As TreeNode
        Dim treenodez As clsTreeNodeZ
        node = Me.TreeView1.SelectedNode
        treenodez = treeStuff.nodeDict(node.Tag)

        Dim frmX As New frmProfPipeProfiles
        frmX.passedInClass = treenodez.dataClass
        frmX.roadName = roadname
        If Application.ShowModalDialog(frmX) = Windows.Forms.DialogResult.OK Then
            frmX.readfromform()
            frmX.passedInClass.dateTimeofEdit = "hello"
            treenodez.isDummy = False
            treenodez.writeNodeText()
            showUpdateButton()
            update()
        Else
            editCancelled = True
        End If
    End Sub
    ''' <summary>
    ''' Edits the viewport item of the selected node. Cancelling here does not set editCancelled, so
    ''' the node is simply left as it was.
    ''' </summary>
    Public Sub editViewport()
        Dim node As TreeNode
        Dim treenodez As clsTreeNodeZ
        node = Me.TreeView1.SelectedNode
        treenodez = treeStuff.nodeDict(node.Tag)

        Dim frmX As New frmProfPlanViewport

        frmX.passedinClass = treenodez.dataClass
        frmX.initialise()
        frmX.writeToForm()
        frmX.initialise()
        frmX.writeToForm()
        Dim res As DialogResult
        res = Application.ShowModalDialog(frmX)
        If res = Windows.Forms.DialogResult.OK Then
            frmX.ReadFromForm()
            frmX.passedinClass.dateTimeofEdit = "hello"
            treenodez.isDummy = False
            treenodez.writeNodeText()
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Creates a viewport item. The new data object is built from zdat.plotFormatProfiles before
    ''' the dialog is filled.
    ''' </summary>
    Public Sub profileViewPort()
        Dim frmX As New frmProfPlanViewport

        frmX.passedinClass = New clsProfileViewport40(zdat.plotFormatProfiles)

        frmX.initialise()
        frmX.writeToForm()
        Dim res As DialogResult
        res = Application.ShowModalDialog(frmX)
        If res = Windows.Forms.DialogResult.OK Then
            frmX.ReadFromForm()
            frmX.passedinClass.dateTimeofEdit = "hello"
            frmX.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            Me.addedClass = frmX.passedinClass
        Else
            editCancelled = True
        End If
    End Sub

    ''' <summary>
    ''' Edits a top-band item in place. Unlike most of the edit methods here, it leaves isDummy
    ''' unchanged and only rewrites the node text.
    ''' </summary>
    Public Sub editTopBands()
        Dim node As TreeNode
        Dim treenodez As clsTreeNodeZ
        node = Me.TreeView1.SelectedNode
        treenodez = treeStuff.nodeDict(node.Tag)

        Dim frmX As New frmxsectplotCreateTop31
        frmX.passedInClass = treenodez.dataClass
        ' This overload passes the owner window and False as its third argument, which is the flag
        ' for keeping the dialog's size and position.
        If Application.ShowModalDialog(Me, frmX, False) = Windows.Forms.DialogResult.OK Then
            frmX.readfromform()
            frmX.passedInClass.dateTimeofEdit = "hello"
            treenodez.writeNodeText()
            showUpdateButton()
            update()
        End If
    End Sub

    ''' <summary>
    ''' Creates a new top-band item, which formfromcombos then stores on the selected node through
    ''' addedClass.
    ''' </summary>
    Public Sub topBands()
        Dim frmX As New frmxsectplotCreateTop31
        frmX.passedInClass = New clsfrmxsectplottopband31()
        If Application.ShowModalDialog(Me, frmX, False) = Windows.Forms.DialogResult.OK Then
            frmX.readfromform()
            frmX.passedInClass.dateTimeofEdit = "hello"
            frmX.passedInClass.data.txtIDrawingID = getNextPlotItemID()
            Me.addedClass = frmX.passedInClass
        Else
            editCancelled = True
        End If
    End Sub

    ''' <summary>
    ''' Creates a generic band preset for plotting by layer. The band type is layers, the heading
    ''' reads "Layer", the data source is option 2, and the band and advanced types are "BYLAY".
    ''' Both offset lists start with "Global", and the text heights are set to 2.5 and 3 before the
    ''' dialog opens.
    ''' </summary>
    Public Sub plotLayers()
        Dim layerPLotForm As New frmXsectPlotUniversalBand
        layerPLotForm.passedInClass = New clsfrmXsectGeneric50
        layerPLotForm.passedInClass.newData.baseSettings.cboTypeIsFixed = plotSectiontype.layers
        layerPLotForm.passedInClass.newData.baseSettings.txtsHeadingLine1 = "Layer"
        layerPLotForm.passedInClass.newData.baseSettings.optDataSource = 2
        layerPLotForm.passedInClass.newData.baseSettings.cboBandType = "BYLAY"
        layerPLotForm.passedInClass.newData.baseSettings.cboAdvancedType = "BYLAY"
        layerPLotForm.passedInClass.newData.addToOffsetList.flexAddTo.Add("Global")
        layerPLotForm.passedInClass.newData.useOffsetList.flexUseFrom.Add("Global")
        layerPLotForm.passedInClass.newData.baseSettings.txtdFiguresHeight = 2.5
        layerPLotForm.passedInClass.newData.baseSettings.txtdHeadingHeight = 3

        layerPLotForm.passedInClass.newData.baseSettings.chkPlotBand = "1"

        ' Named merges from the existing plot items are offered to the band form.
        layerPLotForm.namedMergeList = Me.plotItems.returnNamedMerge
        ' setdefaults runs after the presets above, on the same object.
        Me.setdefaults(layerPLotForm.passedInClass)
        layerPLotForm.Mode = formMode.add
        layerPLotForm.xsectForm = Me
        ' The form's update button is hidden in add mode, so the result only reaches the tree
        ' through OK.
        layerPLotForm.cmdUpdate.Visible = False
        ' If a ProfileBaseSettings item already exists, its text start and end offset becomes the
        ' new band's distance from the crank. Otherwise the band keeps its default value.
        Dim vrdSettings As IMultiPlotting = Me.plotItems.returnFirstInstance("ProfileBaseSettings")
        If vrdSettings IsNot Nothing Then
            Dim newVRD As clsfrmProfBasics = vrdSettings
            layerPLotForm.passedInClass.newData.baseSettings.txtdTextDistFromCrank = newVRD.basicSetting.data.txtDTextStartEndOffset
        End If
        If Application.ShowModalDialog(Me, layerPLotForm, False) = Windows.Forms.DialogResult.OK Then
            layerPLotForm.readFromForm()
            layerPLotForm.passedInClass.dateTimeofEdit = "hello"
            ' For this band the ID is stored in newData.baseSettings, not in a data member as in
            ' the other creator methods.
            layerPLotForm.passedInClass.newData.baseSettings.txtIDrawingID = getNextPlotItemID()
            layerPLotForm.passedInClass.dateTimeofEdit = "hello"
            Me.addedClass = layerPLotForm.passedInClass
        Else
            editCancelled = True
        End If

    End Sub

    ''' <summary>
    ''' Edits a plot-format item in place and clears its placeholder flag after an OK.
    ''' </summary>
    Public Sub editformat()
        Dim node As TreeNode
        Dim treenodez As clsTreeNodeZ
        node = Me.TreeView1.SelectedNode
        treenodez = treeStuff.nodeDict(node.Tag)
        Dim frmX As New frmXsectPlotFormat24
        frmX.passedInClass = treenodez.dataClass
        If Application.ShowModalDialog(Me, frmX, False) = Windows.Forms.DialogResult.OK Then
            frmX.readfromform()
            frmX.passedInClass.dateTimeofEdit = "hello"
            treenodez.isDummy = False
            treenodez.writeNodeText()
            showUpdateButton()
            update()
        End If
    End Sub
    ''' <summary>
    ''' Creates a new plot-format item. The ID is assigned after readfromform, so the dialog values
    ''' cannot overwrite it.
    ''' </summary>
    Public Sub setUpFormatting()

        Dim frmX As New frmXsectPlotFormat24
        frmX.passedInClass = New clsfrmxsectplotFormat24
        If Application.ShowModalDialog(Me, frmX, False) = Windows.Forms.DialogResult.OK Then
            frmX.readfromform()
            frmX.passedInClass.data.txtIDrawingID = getNextPlotItemID()
            frmX.passedInClass.dateTimeofEdit = "hello"
            Me.addedClass = frmX.passedInClass
        Else
            editCancelled = True
        End If
    End Sub

    Private Sub cmdVcZoomAll_Click(sender As Object, e As EventArgs) Handles cmdVcZoomAll.Click
        clsACW.ZoomExtents()
    End Sub

    Private Sub GroupBox6_Enter(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Shows the update button when "Manual Update" is chosen. Because of Option Compare Text, the
    ''' match ignores letter case. This handler never hides the button.
    ''' </summary>
    Private Sub cboUpdateMethod_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboUpdateMethod.SelectedIndexChanged
        If ignoreEvents Then Exit Sub
        If cboUpdateMethod.Text = "Manual Update" Then
            cmdUpdate.Visible = True
        End If
    End Sub

    Private Sub cboSelectionBands_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub cmdAddOffset_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Switches the page mode between "ALL" and "ONE PAGE" (UCase gives the upper-case form). It
    ''' then rereads the item classes before raising the plotting event, so the plot uses the new
    ''' mode.
    ''' </summary>
    Private Sub chkploteverything_CheckedChanged(sender As Object, e As EventArgs) Handles chkploteverything.CheckedChanged
        If ignoreEvents Then Exit Sub
        If chkploteverything.Checked = True Then
            Me.pageSetting.mode = "ALL"
        Else
            Me.pageSetting.mode = UCase("One Page")
        End If
        Me.readClasses(True)
        RaiseEvent doThePlotting()

    End Sub


    Public Sub updatecalled(ByVal source As String)

    End Sub

    Private Sub txtdEndChain_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Moves the page window to a new start chainage while keeping its length. For example, a start
    ''' of 100 with a range of -250 gives an end of 350, because the absolute value of the range is
    ''' added.
    ''' </summary>
    Private Sub cboStartChain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStartChain.SelectedIndexChanged
        If ignoreEvents Then Exit Sub

        Dim temp As String
        temp = Me.cboStartChain.Text

        ' Suppresses the end-chainage handlers while the end combo is set in code; otherwise they
        ' would run their own update on this intermediate value.
        ignoreEvents = True
        Me.cboEndChain.Text = CStr(Val(Me.cboStartChain.Text) + Math.Abs(Me.pageSetting.range))
        ' temp holds the start text read before the end combo was changed, and Val turns it into a
        ' number; non-numeric text gives 0.
        Me.pageSetting.startCh = Val(temp)
        Me.pageSetting.endCh = Val(Me.cboEndChain.Text)
        ignoreEvents = False
        ' The update runs after both ends of the page setting are stored, and only then is the
        ' chainage combo synced and the classes reread.
        cmdUpdate_Click(sender, e)
        Me.cboChainage.Text = temp
        Me.pageSetting.chainage = Me.cboChainage.Text
        readClasses(True)
        RaiseEvent plotSettingStartChainageChange()
    End Sub

    ''' <summary>
    ''' Handles a new end chainage picked from the list. It stores the value, runs the update,
    ''' rereads the classes and signals a chainage change; the start and the range are not changed.
    ''' </summary>
    Private Sub cboPlotDistance_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboEndChain.SelectedIndexChanged
        If ignoreEvents Then Exit Sub
        If cboUpdateMethod.Text = "Manual Update" Then
            cmdUpdate.Visible = True
        End If
        pageSetting.endCh = Val(cboEndChain.Text)
        cmdUpdate_Click(sender, e)
        readClasses(True)
        RaiseEvent plotSettingStartChainageChange()
    End Sub

    ''' <summary>
    ''' Typing in the end combo only reveals the update button, so typed text is not applied until
    ''' the update runs.
    ''' </summary>
    Private Sub cboEndChain_TextChanged(sender As Object, e As EventArgs) Handles cboEndChain.TextChanged
        If ignoreEvents Then Exit Sub
        cmdUpdate.Visible = True

    End Sub

    ''' <summary>
    ''' Changes only the start chainage and keeps the end. The range is recomputed from the two: a
    ''' start of 200 and an end of 450 give a range of 250.
    ''' </summary>
    Private Sub cboStartChNoRange_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStartChNoRange.SelectedIndexChanged
        If ignoreEvents Then Exit Sub
        Dim temp As String
        temp = Me.cboStartChNoRange.Text

        ignoreEvents = True

        ignoreEvents = False
        pageSetting.chainage = Me.cboStartChNoRange.Text
        pageSetting.startCh = Val(cboStartChNoRange.Text)
        pageSetting.endCh = Val(Me.cboEndChain.Text)
        pageSetting.range = pageSetting.endCh - pageSetting.startCh

        ' justchangetheStart is raised only for the duration of cmdUpdate_Click and reset straight
        ' after.
        pageSetting.justchangetheStart = True
        cmdUpdate_Click(sender, e)
        ' chainage is written again after the update, so the page setting ends up holding the
        ' combo's text whatever the update did in between.
        pageSetting.chainage = Me.cboStartChNoRange.Text
        pageSetting.justchangetheStart = False
        readClasses(True)
        RaiseEvent plotSettingStartChainageChange()
    End Sub

    Private Sub cboStartChNoRange_TextChanged(sender As Object, e As EventArgs) Handles cboStartChNoRange.TextChanged
        If ignoreEvents Then Exit Sub
        cmdUpdate.Visible = True
    End Sub

    ''' <summary>
    ''' Fills the advanced, annotation and standard option combos, with True passed to each option
    ''' set, and then fills the chainage combo.
    ''' </summary>
    Public Sub fillCombos()

        advOpt.fillcombo(Me.cboAdvanced, True)
        annoOpt.fillcombo(Me.cboAnnotation, True)
        stdOpt.fillcombo(Me.cboStandard, True)
        fillchainagecombo()
        Dim us As List(Of String)

    End Sub

    ''' <summary>
    ''' Builds the top of the tree: a bold Settings root with an italic Extra Settings child, and
    ''' bold Standard Bands and Annotation roots. Each node gets a fresh CounterKey, which is kept
    ''' both in the node's Tag and as its key in nodeDict.
    ''' </summary>
    Public Sub addRootNodes()

        Dim rootNode As TreeNode
        Dim treebranchz As clsTreeNodeZ
        rootNode = Me.TreeView1.Nodes.Add("Settings")
        treebranchz = New clsTreeNodeZ
        treebranchz.node = rootNode
        treebranchz.CounterKey = treeStuff.nextNodeCounter()
        treebranchz.nodeText = "Settings"
        rootNode.Tag = treebranchz.CounterKey
        rootNode.NodeFont = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        treeStuff.nodeDict.Add(treebranchz.CounterKey, treebranchz)
        treeStuff.rootNodeHash.Add("SETTING", treebranchz)

        Dim extraNode As TreeNode
        Dim extraNodeZ As clsTreeNodeZ
        extraNode = rootNode.Nodes.Add("Extra Settings")
        extraNodeZ = New clsTreeNodeZ
        extraNodeZ.node = extraNode
        extraNodeZ.CounterKey = treeStuff.nextNodeCounter()
        extraNodeZ.nodeText = "Extra Settings"
        extraNode.Tag = extraNodeZ.CounterKey

        treeStuff.nodeDict.Add(extraNodeZ.CounterKey, extraNodeZ)
        treeStuff.rootNodeHash.Add("EXTRA", extraNodeZ)
        extraNode.NodeFont = New Font("Microsoft Sans Serif", 8, FontStyle.Italic)

        Dim stdnode As TreeNode
        Dim stdnodez As clsTreeNodeZ
        stdnode = Me.TreeView1.Nodes.Add("Standard Bands")
        stdnodez = New clsTreeNodeZ
        stdnodez.node = stdnode
        stdnodez.nodeText = "Standard Bands"
        stdnodez.CounterKey = treeStuff.nextNodeCounter()
        stdnode.Tag = stdnodez.CounterKey
        ' Only the band and annotation roots allow adding. Their addList offers the names that
        ' setUpItems collected: standard plus advanced items here, annotation items below.
        stdnodez.canAdd = True
        stdnodez.rootNodeKey = "STD"
        stdnode.NodeFont = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        treeStuff.rootNodeHash.Add("STD", stdnodez)
        stdnodez.addList.AddRange(treeStuff.itemNames("STD"))
        stdnodez.addList.AddRange(treeStuff.itemNames("ADV"))
        treeStuff.nodeDict.Add(stdnodez.CounterKey, stdnodez)


        Dim annoNode As TreeNode
        Dim annoNodeZ As clsTreeNodeZ
        annoNode = Me.TreeView1.Nodes.Add("Annotation")
        annoNodeZ = New clsTreeNodeZ
        annoNodeZ.node = annoNode
        annoNodeZ.nodeText = "Annotation"
        annoNodeZ.CounterKey = treeStuff.nextNodeCounter()
        annoNodeZ.canAdd = True
        annoNode.Tag = annoNodeZ.CounterKey
        annoNodeZ.rootNodeKey = "ANNO"
        annoNode.NodeFont = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        annoNodeZ.addList.AddRange(treeStuff.itemNames("ANNO"))
        treeStuff.rootNodeHash.Add("ANNO", annoNodeZ)
        treeStuff.nodeDict.Add(annoNodeZ.CounterKey, annoNodeZ)

    End Sub
    ''' <summary>
    ''' Adds the fixed setting nodes. Each appears only if showItem accepts its code, and each is
    ''' labelled with the translated text for that code. Every node is inserted at index 0, so the
    ''' last one inserted ends up at the top. ProfileBaseSettings therefore sits above the chainage
    ''' setting, and the layout-name node heads the Extra Settings list.
    ''' </summary>
    Public Sub addfixedNodes()
        Dim treeZ As clsTreeNodeZ
        treeZ = treeStuff.rootNodeHash("SETTING")
        Dim label1 As String

        Dim node1 As TreeNode
        Dim node1z As clsTreeNodeZ
        Dim ent As String

        ent = "sectionPlotChainage16"
        label1 = Me.allOpt.translatedText(ent)
        If showItem(ent) Then

            node1 = treeZ.node.Nodes.Insert(0, label1)
            node1z = New clsTreeNodeZ
            node1z.node = node1
            node1z.CounterKey = treeStuff.nextNodeCounter()
            node1z.nodeText = label1
            node1z.searchID = "sectionPlotChainage16"
            node1.Tag = node1z.CounterKey
            ' The Settings nodes can be edited but not deleted, and unlike the extra nodes they
            ' are not placeholders.
            node1z.canEdit = True
            node1z.isFixedSetting = True
            treeStuff.nodeDict.Add(node1z.CounterKey, node1z)
        End If
        ent = "ProfileBaseSettings"
        label1 = Me.allOpt.translatedText(ent)
        If showItem(ent) Then


            node1 = treeZ.node.Nodes.Insert(0, label1)
            node1z = New clsTreeNodeZ
            node1z.node = node1
            node1z.CounterKey = treeStuff.nextNodeCounter()
            node1z.nodeText = label1
            node1z.searchID = "ProfileBaseSettings"
            node1.Tag = node1z.CounterKey
            node1z.canEdit = True
            node1z.isFixedSetting = True
            treeStuff.nodeDict.Add(node1z.CounterKey, node1z)
        End If

        ' The extra nodes go through addExtra, which marks them as deletable placeholders.
        treeZ = treeStuff.rootNodeHash("EXTRA")
        Dim label As String
        Dim dcodename As String

        If showItem("profileTitleInfo") Then
            dcodename = "profileTitleInfo"
            label = Me.allOpt.translatedText(dcodename)
            addExtra(dcodename, label, treeZ)
        End If
        If showItem("sectionPlotWidths2") Then
            dcodename = "sectionPlotWidths2"
            label = Me.allOpt.translatedText(dcodename)
            addExtra(dcodename, label, treeZ)
        End If
        If showItem("sectionPlotVertical3") Then
            dcodename = "sectionPlotVertical3"
            label = Me.allOpt.translatedText(dcodename)
            addExtra(dcodename, label, treeZ)
        End If
        If showItem("sectionPlotVolumes11") Then
            dcodename = "sectionPlotVolumes11"
            label = Me.allOpt.translatedText(dcodename)
            addExtra(dcodename, label, treeZ)
        End If
        If showItem("sectionPlotHeadings9") Then
            dcodename = "sectionPlotHeadings9"
            label = Me.allOpt.translatedText(dcodename)
            addExtra(dcodename, label, treeZ)
        End If
        If showItem("sectionPlotFormat24") Then
            dcodename = "sectionPlotFormat24"
            label = Me.allOpt.translatedText(dcodename)
            addExtra(dcodename, label, treeZ)
        End If
        If showItem("sectionPlotLayoutName29") Then
            dcodename = "sectionPlotLayoutName29"
            label = Me.allOpt.translatedText(dcodename)
            addExtra(dcodename, label, treeZ)
        End If

    End Sub
    ''' <summary>
    ''' Inserts a placeholder settings node at the top of lastNode's children. isDummy stays True
    ''' until an edit is accepted, and searchID keeps the item code that identifies the node later.
    ''' writeNodeText runs here because, unlike the Settings nodes, this wrapper has to show its
    ''' placeholder state.
    ''' </summary>
    Public Sub addExtra(ByVal searchid As String, ByVal labelStr As String, ByVal lastNode As clsTreeNodeZ)
        Dim node1 As TreeNode
        Dim node1z As clsTreeNodeZ

        node1 = lastNode.node.Nodes.Insert(0, labelStr)
        node1z = New clsTreeNodeZ
        node1z.node = node1
        node1z.CounterKey = treeStuff.nextNodeCounter()
        node1z.nodeText = labelStr
        node1.Tag = node1z.CounterKey
        node1z.isDummy = True
        node1z.canEdit = True
        node1z.canDelete = True
        node1z.isFixedSetting = True
        node1z.searchID = searchid
        node1z.writeNodeText()
        treeStuff.nodeDict.Add(node1z.CounterKey, node1z)
    End Sub

    ''' <summary>
    ''' Rebuilds the item name lists, keyed STD, ADV and ANNO, from each option set's display list.
    ''' addRootNodes needs these lists to fill the add menus of the roots.
    ''' </summary>
    Public Sub setUpItems()
        treeStuff.itemNames = New Dictionary(Of String, List(Of String))
        Dim temp As List(Of String)
        temp = New List(Of String)
        temp = Me.stdOpt.returnDisplayList(True)
        treeStuff.itemNames.Add("STD", temp)
        temp = Me.advOpt.returnDisplayList(True)
        treeStuff.itemNames.Add("ADV", temp)
        temp = New List(Of String)
        temp = Me.annoOpt.returnDisplayList(True)
        treeStuff.itemNames.Add("ANNO", temp)

    End Sub

    ''' <summary>
    ''' Appends a new item node as the last child of aNode, because it inserts at the current child
    ''' count. The node is marked as copyable, editable and deletable and is registered in nodeDict.
    ''' The parent is expanded and the new node selected, which makes it the SelectedNode that
    ''' formfromcombos attaches the created item to.
    ''' </summary>
    Public Function addNode(ByVal aNode As TreeNode, ByVal newItem As String, ByVal rootnodekey As String) As clsTreeNodeZ
        Dim loc As Integer
        Dim bNode As TreeNode

        loc = aNode.Nodes.Count()

        bNode = aNode.Nodes.Insert(loc, newItem)
        Dim bNodeZ As clsTreeNodeZ
        bNodeZ = New clsTreeNodeZ
        bNodeZ.canCopy = True
        bNodeZ.canEdit = True
        bNodeZ.canDelete = True
        bNodeZ.CounterKey = treeStuff.nextNodeCounter()
        bNodeZ.nodeText = newItem
        bNodeZ.node = bNode
        bNodeZ.rootNodeKey = rootnodekey
        bNode.Tag = bNodeZ.CounterKey
        treeStuff.nodeDict.Add(bNodeZ.CounterKey, bNodeZ)
        aNode.Expand()

        ' Selecting in code also raises AfterSelect, so turnoffstuff runs for the new node.
        Me.TreeView1.SelectedNode = bNode
        Me.TreeView1.Focus()
        Return bNodeZ
    End Function

    ''' <summary>
    ''' Runs turnoffstuff on every selection change, whether it came from the user or from code.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        turnoffstuff()

    End Sub

End Class
