' Runs the cross-section and profile plot form: it collects the band settings held in a four-root
' tree, stores them in plotItems, and raises events so the host draws, plots to file or plots to a
' layout. readClasses walks the roots in the order SETTING, EXTRA, STD, ANNO, and its list
' replaces plotItems.plotProfiles, so the tree order becomes the plot order. New bands follow one
' protocol: a routine shows the band's dialog and leaves the result in addedClass, or sets
' editCancelled, and cmdAddBand_Click or oldEdit then attaches the band to a tree node.
' ignoreEvents is the shared guard: code that fills combos sets it so change handlers do not store
' half-filled values or trigger a redraw. Update criteria are kept as a single line in xsectupdate
' files, one shared file and one file per road.
Option Compare Text

Partial Public Class frmXsectPlotMain
    Inherits System.Windows.Forms.Form

#Region "Header stuff - treenode class"
    ''' <summary>
    ''' Pairs an identifier with a destination string. Both fields are set only by the constructor.
    ''' </summary>
    Private Class headstuff
        Public ID As String
        Public destination As String           ' node.tag will contain class name
        Public Sub New(ByVal anID As String, ByVal dest As String)
            ID = anID
            destination = dest
        End Sub

    End Class
#End Region

#Region "Methods"


    'this routine just controls whether the various properties of the classes are displayed in the property grid
    Public Function showItem(ByVal itemID As String) As Boolean
        ' Option Compare Text makes these Case labels match regardless of case. Items in the first
        ' groups always show. The section-only groups show only when plotEngineType is sections,
        ' and the profile-only groups below show only when it is not. For example,
        ' "sectionPlotHatching4" returns False on the profile engine.
        Select Case itemID
            Case "ProfileBaseSettings", "ProfileCh", "profileBlank", "ProfileREM", "profileTitleInfo"
                Return True
            Case "sectionplotSurface1"
                Return True
            Case "sectionPlotWidths2", "sectionPlotHatching4", "sectionPlotBdyByLay7"
                If plotEngineType = plotEngineType.sections Then Return True Else Return False
            Case "sectionplotGeneric50"
                Return True
            Case "sectionPlotBoundaryLine6", "sectionPlotVertical3", "sectionPlotHtDiff5"
                If plotEngineType = plotEngineType.sections Then Return True Else Return False
            Case "sectionPlotMasking10", "sectionPlotXFallAdjust12", "sectionPlotVolumes11"
                If plotEngineType = plotEngineType.sections Then Return True Else Return False
            Case "sectionplotSymbols17", "sectionPlotHeadings9", "sectionPlotAnnotation19", "sectionPlotPipes18", "sectionPlotChainage16"
                If plotEngineType = plotEngineType.sections Then Return True Else Return False
            Case "sectionPlotOffsets14", "sectionPlotCrossfall15", "sectionPlotARDSurface20", "sectionPlotOther20", "sectionPlotSubgrade21"
                If plotEngineType = plotEngineType.sections Then Return True Else Return False
            Case "sectionPlotMXLabels23", "sectionPlotLayers23", "sectionPlotFormat24"
                If plotEngineType = plotEngineType.sections Then Return True Else Return False
            Case "sectionPlotLayoutName29"
                Return True
            Case "sectionPlotOldBdy35"
                If plotEngineType = plotEngineType.sections Then Return True Else Return False
            Case "sectionPlotTop31"
                If plotEngineType = plotEngineType.sections Then Return True Else Return False

            ' These profile-only cases invert the section test, so each item is visible under
            ' exactly one of the two engines.
            Case "ProfileAnnotateStyles61"    'profile
                If plotEngineType = plotEngineType.sections Then Return False Else Return True
            Case "profileRandomCh62"     'profile
                If plotEngineType = plotEngineType.sections Then Return False Else Return True
            Case "profileViewPort40"
                If plotEngineType = plotEngineType.sections Then Return False Else Return True

            Case "sectionplotProfPipes"
                If plotEngineType = plotEngineType.sections Then Return False Else Return True

            Case "sectionplotProfOther"
                If plotEngineType = plotEngineType.sections Then Return False Else Return True
            ' The function ends without a Return here, so VB returns the Boolean default False.
            ' Any ID not listed above is hidden.
            Case Else

        End Select
    End Function

    ''' <summary>
    ''' Rebuilds plotItems.plotProfiles from the tree. When readtreestate is True it also stores
    ''' whether each root is expanded, as "1" or "0", in the matching pagesetting flag, so the tree
    ''' reopens the same way after plotItems.save. It finishes with readform so the chainage list
    ''' choice is stored with the bands.
    ''' </summary>
    Public Sub readClasses(ByVal readtreestate As Boolean)
        Dim plotClasses As New List(Of IMultiPlotting)

        Dim baseEndsHash As clsTreeNodeZ
        ' rootNodeHash maps a header key to its root node, and each child's Tag is the key into
        ' nodeDict that gives the clsTreeNodeZ holding the band class.
        baseEndsHash = treeStuff.rootNodeHash("SETTING")
        If readtreestate = True Then
            If baseEndsHash.node.IsExpanded = True Then
                plotItems.pagesetting.topCheck = "1"
            Else
                plotItems.pagesetting.topCheck = "0"
            End If
        End If

        Dim anode As clsTreeNodeZ
        Dim existingplotCount As Integer

        For i As Integer = 0 To baseEndsHash.node.Nodes.Count - 1
            anode = treeStuff.nodeDict(baseEndsHash.node.Nodes(i).Tag)
            ' A SETTING node without a data class has not been filled yet and is left out of the
            ' plot list.
            If Not anode.dataClass Is Nothing Then plotClasses.Add(anode.dataClass)
        Next

        baseEndsHash = treeStuff.rootNodeHash("EXTRA")
        If readtreestate = True Then
            If baseEndsHash.node.IsExpanded = True Then
                plotItems.pagesetting.extraCheck = "1"
            Else
                plotItems.pagesetting.extraCheck = "0"
            End If
        End If

        For i As Integer = 0 To baseEndsHash.node.Nodes.Count - 1
            anode = treeStuff.nodeDict(baseEndsHash.node.Nodes(i).Tag)
            If Not anode.dataClass Is Nothing Then
                ' EXTRA nodes also need isDummy to be False. oldEdit clears isDummy only after a
                ' placeholder has been filled without cancelling.
                If Not anode.isDummy Then
                    plotClasses.Add(anode.dataClass)
                End If
            End If
        Next

        baseEndsHash = treeStuff.rootNodeHash("STD")
        If readtreestate = True Then
            If baseEndsHash.node.IsExpanded = True Then
                plotItems.pagesetting.bandsCheck = "1"
            Else
                plotItems.pagesetting.bandsCheck = "0"
            End If
        End If

        For i As Integer = 0 To baseEndsHash.node.Nodes.Count - 1
            anode = treeStuff.nodeDict(baseEndsHash.node.Nodes(i).Tag)
            If Not anode.dataClass Is Nothing Then
                plotClasses.Add(anode.dataClass)
            End If
        Next

        baseEndsHash = treeStuff.rootNodeHash("ANNO")
        If readtreestate = True Then
            If baseEndsHash.node.IsExpanded = True Then
                plotItems.pagesetting.annoCheck = "1"
            Else
                plotItems.pagesetting.annoCheck = "0"
            End If
        End If

        For i As Integer = 0 To baseEndsHash.node.Nodes.Count - 1
            anode = treeStuff.nodeDict(baseEndsHash.node.Nodes(i).Tag)
            If Not anode.dataClass Is Nothing Then
                plotClasses.Add(anode.dataClass)
            End If
        Next
        existingplotCount = plotItems.plotProfiles.Count
        ' The collected list replaces the old one outright. Deleted nodes drop out, and reordered
        ' nodes plot in their new order.
        plotItems.plotProfiles = plotClasses

        readform()
    End Sub

    ''' <summary>
    ''' Copies the chainage list name and the apply-start/end check into pagesetting. It does
    ''' nothing while ignoreEvents is set, so a combo that is being cleared and refilled is never
    ''' stored part-way.
    ''' </summary>
    Public Sub readform()
        If ignoreEvents Then Exit Sub
        plotItems.pagesetting.cboChainageList = cbochainagelist.Text
        plotItems.pagesetting.chkApplyStartEnd = modStandardRoutines.readCheckBox01(chkApplyStartEnd)
    End Sub

#End Region

#Region "Plvl - subs for toolbar buttons"

    ''' <summary>
    ''' Edits the shared update criteria. The first line of the file, if present, is parsed into
    ''' aclass by breakstring; otherwise aclass keeps its defaults. isGlobal is set before the
    ''' dialog opens. On OK, each of the three choices reads the form and writes makeString back to
    ''' the file. Choice 1 also raises plotallroads, and choice 2 sends the same string to
    ''' setAllRoadsToTheseUpdateSettings. Cancel writes nothing.
    ''' </summary>
    Private Sub cmdGlobalUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGlobalUpdate.Click
        'allow user to set update criteria for the road. updates road variable only. does not do anyu labels.
        Dim updatewhen As New frmxsectPlotWhentoUpdate
        ' This file sits in the common folder and is not under a road, unlike the per-road file in
        ' cmdLocalUpdate_Click.
        Dim filename As String = pbFixed(zdat.filePaths.commonFolder) & "xsectupdate.xsectupdate"
        Dim aclass As New clsfrmxsectUpdating
        Dim formresult As DialogResult
        If PBFileExists(filename) Then
            Dim a() As String
            a = IO.File.ReadAllLines(filename)
            ' Only the first line is read. The whole set of criteria round-trips through one
            ' string made by makeString.
            aclass.breakstring(a(0))
        End If
        updatewhen.passedinclass = aclass
        updatewhen.isGlobal = True
        formresult = Bricscad.ApplicationServices.Application.ShowModalDialog(updatewhen)

        Select Case formresult
            Case DialogResult.OK
                ' updatewhen.formresult is the dialog's own choice code (0, 1 or 2) and is
                ' separate from the DialogResult tested above.
                Select Case updatewhen.formresult
                    Case 0  'one road only
                        ' readfromform must run before makeString, otherwise the file would get
                        ' the values the dialog opened with.
                        updatewhen.readfromform()
                        IO.File.WriteAllText(filename, updatewhen.passedinclass.makeString)
                    Case 1  'plot all roads
                        updatewhen.readfromform()
                        IO.File.WriteAllText(filename, updatewhen.passedinclass.makeString)

                        RaiseEvent plotallroads()

                    Case 2     'this allows me to write the settings to all roads
                        updatewhen.readfromform()
                        IO.File.WriteAllText(filename, updatewhen.passedinclass.makeString)
                        RaiseEvent setAllRoadsToTheseUpdateSettings(updatewhen.passedinclass.makeString)

                End Select
            Case DialogResult.Cancel
        End Select

    End Sub

    ''' <summary>
    ''' Same flow as cmdGlobalUpdate_Click, but the criteria belong to this road only, and isGlobal
    ''' is left at the dialog's default.
    ''' </summary>
    Private Sub cmdLocalUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLocalUpdate.Click
        'allow user to set update criteria for the road. updates road variable only. does not do anyu labels.
        Dim updatewhen As New frmxsectPlotWhentoUpdate
        ' For a road named Main the path is the fixed data folder followed by
        ' "Roads\Main\xsectupdate.xsectupdate".
        Dim filename As String = pbFixed(zdat.filePaths.datafolder) & "Roads\" & roadname & "\xsectupdate.xsectupdate"
        Dim aclass As New clsfrmxsectUpdating
        Dim formresult As DialogResult

        If PBFileExists(filename) Then
            Dim a() As String
            a = IO.File.ReadAllLines(filename)
            aclass.breakstring(a(0))
        End If
        updatewhen.passedinclass = aclass
        formresult = Bricscad.ApplicationServices.Application.ShowModalDialog(updatewhen)

        Select Case formresult
            Case DialogResult.OK
                Select Case updatewhen.formresult
                    Case 0
                        updatewhen.readfromform()
                        IO.File.WriteAllText(filename, updatewhen.passedinclass.makeString)
                    Case 1
                        updatewhen.readfromform()
                        IO.File.WriteAllText(filename, updatewhen.passedinclass.makeString)

                        RaiseEvent plotallroads()

                    Case 2     'this allows me to write the settings to all roads
                        updatewhen.readfromform()
                        IO.File.WriteAllText(filename, updatewhen.passedinclass.makeString)
                        RaiseEvent setAllRoadsToTheseUpdateSettings(updatewhen.passedinclass.makeString)

                End Select
            Case DialogResult.Cancel
        End Select

    End Sub

#End Region

    Private Sub cboStandard_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStandard.SelectedIndexChanged
    End Sub

    Private Sub cboAdvanced_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAdvanced.SelectedIndexChanged
    End Sub

    Private Sub cboAnnotation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAnnotation.SelectedIndexChanged
    End Sub

#Region "add stuff to treeview"
    ''' <summary>
    ''' Adds a "Generic Band" node under the STD root before the band exists, then runs addGeneric.
    ''' The node that gets filled is TreeView1.SelectedNode, which this code treats as the node
    ''' addNode just created.
    ''' </summary>
    Private Sub cmdAddBand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddBand.Click
        Dim headerkey As String = "STD"
        Dim DisplayText As String = "Generic Band"
        Dim hashthing As clsTreeNodeZ = treeStuff.rootNodeHash(headerkey)
        addNode(hashthing.node, DisplayText, headerkey)

        ' The add routines only ever set editCancelled to True, so it is reset here before one
        ' runs.
        editCancelled = False
        addGeneric()
        If Not editCancelled Then                      'complete running the class addition
            Dim anode As TreeNode = TreeView1.SelectedNode
            Dim ahashthing As clsTreeNodeZ = treeStuff.nodeDict(anode.Tag)
            ' addedClass is where the add routine left the band it built. Attaching it and calling
            ' writeNodeText replaces the placeholder text.
            ahashthing.dataClass = addedClass
            ahashthing.writeNodeText()

            showUpdateButton()
            update()
        Else                                    'user cancelled adding the band - remove it again
            ' On cancel the placeholder node is removed again through the delete handler, so no
            ' empty node stays under STD.
            cmdDelete_Click(New Object, New EventArgs)
        End If
        ' addedClass is cleared so a later add cannot pick up this band by mistake.
        addedClass = Nothing

    End Sub

    ''' <summary>
    ''' Returns the road's chainage list names, using the same call and flags that fillchainagecombo
    ''' uses.
    ''' </summary>
    Public Function returnChainageLists() As List(Of String)

        Dim chainageLists As List(Of String)

        chainageLists = modStandardRoutines.returnChainageListNames(roadname, False, False)

        Return chainageLists

    End Function

    ''' <summary>
    ''' Refills the chainage list combo from the road's lists. It does not restore the selection
    ''' itself; its callers save and restore the text around the call.
    ''' </summary>
    Public Sub fillchainagecombo()
        Dim clists As List(Of String)
        clists = modStandardRoutines.returnChainageListNames(roadname, False, False)
        cbochainagelist.Items.Clear()

        If plotEngineType = plotEngineType.sections Then
            ' Section plots get a blank first entry so that no list can be chosen. With lists "A"
            ' and "B" the combo reads "", "A", "B". Profile plots get only "A" and "B".
            clists.Insert(0, "")
        End If

        cbochainagelist.Items.AddRange(clists.ToArray)
    End Sub


    ''' <summary>
    ''' Opens the chainage list manager with the road, its vc, the engine type, the other chainage
    ''' lists and super. Afterwards the combo is refilled, because lists may have been added,
    ''' renamed or removed.
    ''' </summary>
    Private Sub chainageLists_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chainageLists.Click
        Dim afrmChainageManagement As New frmChainageManagement
        afrmChainageManagement.roadName = roadname
        afrmChainageManagement.vc = roadSurfaceData.vc
        afrmChainageManagement.plotEngineType = plotEngineType
        ' SL is read from index 1 up to UboundSL; a road with no sections (no profile) keeps the
        ' dialog's own range.
        If roadSurfaceData.RD.UboundSL > 0 Then
            afrmChainageManagement.startCh = roadSurfaceData.RD.SL(1).gch.chainage
            afrmChainageManagement.endCh = roadSurfaceData.RD.SL(roadSurfaceData.RD.UboundSL).gch.chainage
        End If

        afrmChainageManagement.otherChLists = otherChLists
        afrmChainageManagement.super = super
        Bricscad.ApplicationServices.Application.ShowModalDialog(afrmChainageManagement)

        ' ignoreEvents stops the Clear and refill from firing
        ' cbochainagelist_SelectedIndexChanged. The previous text is then put back.
        ignoreEvents = True
        Dim curValue As String
        curValue = cbochainagelist.Text
        fillchainagecombo()
        cbochainagelist.Text = curValue
        ignoreEvents = False

        ' readform runs only after ignoreEvents is cleared, since it exits at once while the flag
        ' is set.
        readform()
        showUpdateButton()
        update()
    End Sub

#End Region

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub GroupBox2_Enter(sender As Object, e As EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub GroupBox6_Enter_1(sender As Object, e As EventArgs) Handles GroupBox6.Enter

    End Sub

    Private Sub GroupBox4_Enter(sender As Object, e As EventArgs) Handles GroupBox4.Enter

    End Sub

    ''' <summary>
    ''' Does not call readform itself. When the update method redraws, update calls readClasses,
    ''' which calls readform and stores the new list name.
    ''' </summary>
    Private Sub cbochainagelist_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbochainagelist.SelectedIndexChanged
        If ignoreEvents Then Exit Sub
        showUpdateButton()
        update()
    End Sub

    ''' <summary>
    ''' A chainage list must be chosen first; text that is blank after trimming is refused with a
    ''' message.
    ''' </summary>
    Private Sub cmdProfileSheets_Click(sender As Object, e As EventArgs) Handles cmdProfileSheets.Click
        Dim chlist As String
        chlist = Trim(cbochainagelist.Text)

        If chlist = "" Then
            Dim txt As String
            txt = "Error. Please select a chainage list to use this command"
            MsgBox(txt, vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        Dim afrm As New frmxsectplotProfileChainages

        afrm.roadname = roadname
        afrm.vc = roadSurfaceData.vc
        afrm.chainageGroupName = cbochainagelist.Text
        afrm.otherChList = otherChLists

        ' On OK the saved ranges for the road are read back through clsFrmProfilePlotChRanges1.
        ' Each range's start goes into both start combos and its end into cboEndChain, with the
        ' values formatted by fPbFormat and then trimmed.
        If Bricscad.ApplicationServices.Application.ShowModalDialog(afrm) = DialogResult.OK Then
            Dim aclass As New clsFrmProfilePlotChRanges1(roadname)
            ignoreEvents = True
            cboStartChNoRange.Items.Clear()
            cboEndChain.Items.Clear()
            cboStartChain.Items.Clear()
            For Each f As clsFrmProfilePlotChRanges0 In aclass.chranges
                Dim txt As String = Trim(myUtility.fPbFormat(f.startCh, 12, 3))
                cboStartChain.Items.Add(txt)
                cboStartChNoRange.Items.Add(txt)
                txt = Trim(myUtility.fPbFormat(f.endCh, 12, 3))
                cboEndChain.Items.Add(txt)
            Next
            ' This second pass sets Text once per range in turn, so the combos end up showing the
            ' last range's start and end.
            For Each f As clsFrmProfilePlotChRanges0 In aclass.chranges
                Dim txt As String = Trim(myUtility.fPbFormat(f.startCh, 12, 3))
                cboStartChain.Text = txt
                cboStartChNoRange.Text = txt

                txt = Trim(myUtility.fPbFormat(f.endCh, 12, 3))
                cboEndChain.Text = txt

            Next

            ' The guard is lifted only after all three combos hold their final text, so none of
            ' their change handlers saw a half-filled state.
            ignoreEvents = False

            showUpdateButton()
            update()
        End If
    End Sub

#Region "Form and toolbar handlers"

    ''' <summary>
    ''' Builds the band lists, the combos and the tree from plotItems, then asks the host to draw
    ''' once. The caller sets plotItems, pageSetting, roadname and plotEngineType before showing the
    ''' form.
    ''' </summary>
    Private Sub frmXsectPlotMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' ignoreEvents stays set through all the setup calls, so filling combos and setting checks
        ' neither stores values nor redraws. It is cleared before the first doThePlotting.
        ignoreEvents = True
        setUpOptions()
        fillCombos()
        setUpTree()
        readLayerPrefix()
        createTitle()
        cboUpdateMethod.Text = "Update After Edit"
        cbochainagelist.Text = plotItems.pagesetting.cboChainageList
        SetCheckBox01(plotItems.pagesetting.chkApplyStartEnd, chkApplyStartEnd)
        ' UCase already makes the test case-insensitive, and Option Compare Text would do so as
        ' well. A mode of "all" or "All" checks the box.
        chkploteverything.Checked = (UCase(pageSetting.mode) = "ALL")
        ignoreEvents = False
        belvetecTrans.evaluateForm(Me, True)
        RaiseEvent doThePlotting()
    End Sub

    ''' <summary>
    ''' Band codes (the FIDs the tree and formfromcombos use) with the text shown for them. Standard
    ''' and advanced bands go under Standard Bands, the rest under Annotation; allOpt holds them all
    ''' and the fixed settings nodes.
    ''' </summary>
    Private Sub setUpOptions()
        stdOpt = New clsComboOptions
        stdOpt.addTRX2("sectionplotSurface1X", "Existing Surface")
        stdOpt.addTRX2("sectionplotSurface1D", "Design Surface")
        stdOpt.addTRX2("sectionPlotOther20", "Other Surface")
        stdOpt.addTRX2("sectionPlotARDSurface20", "Surface Model")
        stdOpt.addTRX2("sectionPlotSubgrade21", "Subgrade")
        stdOpt.addTRX2("sectionPlotHtDiff5", "Height Difference")
        stdOpt.addTRX2("ProfileCh", "Chainages")
        stdOpt.addTRX2("profileBlank", "Blank Band")
        stdOpt.addTRX2("ProfileREM", "Comment")
        stdOpt.addTRX2("sectionplotProfPipes", "Profile Pipes")
        stdOpt.addTRX2("sectionplotProfOther", "Other Profiles")
        stdOpt.addTRX2("sectionPlotTop31", "Top Bands")
        advOpt = New clsComboOptions
        advOpt.addTRX2("sectionplotGeneric50", "Generic Band")
        advOpt.addTRX2("sectionPlotMXLabels23", "Code Labels")
        advOpt.addTRX2("sectionPlotLayers23", "Layers")
        annoOpt = New clsComboOptions
        annoOpt.addTRX2("sectionPlotHatching4", "Hatching")
        annoOpt.addTRX2("sectionPlotBdyByLay7", "Boundary by Layer")
        annoOpt.addTRX2("sectionPlotOldBdy35", "Boundary by Offset")
        annoOpt.addTRX2("sectionPlotMasking10", "Masking")
        annoOpt.addTRX2("sectionPlotXFallAdjust12", "Crossfall Adjustments")
        annoOpt.addTRX2("sectionplotSymbols17", "Symbols")
        annoOpt.addTRX2("sectionPlotAnnotation19", "Annotation")
        annoOpt.addTRX2("sectionPlotPipes18", "Pipes")
        annoOpt.addTRX2("sectionPlotOffsets14", "Offsets")
        annoOpt.addTRX2("sectionPlotCrossfall15", "Crossfalls")
        annoOpt.addTRX2("ProfileAnnotateStyles61", "Annotation Styles")
        annoOpt.addTRX2("profileRandomCh62", "Random Chainages")
        annoOpt.addTRX2("profileViewPort40", "Viewport")
        ' allOpt holds the standard, advanced and annotation codes, plus the settings nodes that
        ' appear in none of the three add lists. oldEdit looks up a node's searchID in allOpt, so
        ' any code a settings node can carry must be listed here.
        allOpt = New clsComboOptions
        allOpt.additems(stdOpt.comboitems)
        allOpt.additems(advOpt.comboitems)
        allOpt.additems(annoOpt.comboitems)
        allOpt.addTRX2("ProfileBaseSettings", "Base Settings")
        allOpt.addTRX2("sectionPlotChainage16", "Chainage")
        allOpt.addTRX2("profileTitleInfo", "Title")
        allOpt.addTRX2("sectionPlotWidths2", "Section Widths")
        allOpt.addTRX2("sectionPlotVertical3", "Vertical Lines")
        allOpt.addTRX2("sectionPlotVolumes11", "Volumes")
        allOpt.addTRX2("sectionPlotHeadings9", "Headings")
        allOpt.addTRX2("sectionPlotFormat24", "Format")
        allOpt.addTRX2("sectionPlotLayoutName29", "Layout Name")
    End Sub

    ''' <summary>
    ''' The form stays open beside the drawing, where chainage lists can change, so the list combo
    ''' is refilled each time the form comes back to the front. The chosen list is kept.
    ''' </summary>
    Private Sub frmXsectPlotMain_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Skipped while another routine holds ignoreEvents. The guard is also set here so that
        ' refilling the combo does not fire its change handler.
        If ignoreEvents Then Exit Sub
        ignoreEvents = True
        Dim curValue As String = cbochainagelist.Text
        fillchainagecombo()
        cbochainagelist.Text = curValue
        ignoreEvents = False
    End Sub

    ''' <summary>
    ''' Stores the tree in plotItems and saves it, then marks the form closed for the host.
    ''' </summary>
    Private Sub frmXsectPlotMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' readClasses(True) also records which roots are expanded, so the saved plotItems keep
        ' both the bands and the tree layout.
        readClasses(True)
        plotItems.save()
        ' formclosed is the flag the host reads to learn that the form has gone.
        formclosed = True
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A sheet picked stands for itself, not for the sheet of a station picked before.
    ''' </summary>
    Private Sub cboPage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPage.SelectedIndexChanged
        If ignoreEvents Then Exit Sub
        ' Clearing the chainage means the host goes by the sheet number alone and not by a station
        ' chosen earlier.
        pageSetting.pageNo = cboPage.Text
        pageSetting.chainage = ""
        RaiseEvent plotsettingPageChange()
    End Sub

    ''' <summary>
    ''' The host's plot gives each station it plots with its sheet: Sheet lists the sheets and Zoom to
    ''' Chainage the stations, each showing the page setting's choice.
    ''' </summary>
    Public Sub fillPages(pages As Dictionary(Of String, Integer))
        ' The caller's ignoreEvents state is saved and restored, not simply cleared, so a caller
        ' that already holds the guard keeps it after this returns.
        Dim wasIgnoring As Boolean = ignoreEvents
        ignoreEvents = True
        cboPage.Items.Clear()
        ' The highest sheet number sets how many sheets are listed. With keys "0.000"→1,
        ' "20.000"→1 and "40.000"→2, Sheet lists "1" and "2" and Zoom lists all three keys. An
        ' empty dictionary gives 0 through DefaultIfEmpty, so no sheets are added.
        For page As Integer = 1 To pages.Values.DefaultIfEmpty(0).Max()
            cboPage.Items.Add(CStr(page))
        Next
        cboChainage.Items.Clear()
        cboChainage.Items.AddRange(pages.Keys.ToArray)
        cboPage.Text = pageSetting.pageNo
        cboChainage.Text = pageSetting.chainage
        ignoreEvents = wasIgnoring
    End Sub

    ''' <summary>
    ''' "Zoom to Chainage": the host shows the sheet holding this chainage.
    ''' </summary>
    Private Sub cboChainage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboChainage.SelectedIndexChanged
        If ignoreEvents Then Exit Sub
        ' Only the chainage is set. pageNo keeps its last value for the host to override with the
        ' sheet that holds this chainage.
        pageSetting.chainage = cboChainage.Text
        RaiseEvent plotsettingPageChange()
    End Sub

    ''' <summary>
    ''' Like cmdUpdate_Click, but asks the host to plot to a file. The button is hidden first, so a
    ''' refused plot also clears the update marker.
    ''' </summary>
    Private Sub cmdFile_Click(sender As Object, e As EventArgs) Handles cmdFile.Click
        cmdUpdate.Visible = False
        readClasses(True)
        plotItems.save()
        ' At least two collected items are needed. A tree that yields a single item, such as one
        ' settings node, is refused before any event is raised.
        If plotItems.plotProfiles.Count <= 1 Then
            MsgBox("Please add items to plot", , "Civil Site Design")
            Exit Sub
        End If
        RaiseEvent plotToFile()
    End Sub

    ''' <summary>
    ''' Same sequence as cmdFile_Click, but the host is asked to plot to a layout.
    ''' </summary>
    Private Sub cmdPlotToLayout_Click(sender As Object, e As EventArgs) Handles cmdPlotToLayout.Click
        cmdUpdate.Visible = False
        readClasses(True)
        plotItems.save()
        If plotItems.plotProfiles.Count <= 1 Then
            MsgBox("Please add items to plot", , "Civil Site Design")
            Exit Sub
        End If
        RaiseEvent plotToLayout()
    End Sub

    ''' <summary>
    ''' Same sequence again, ending in the normal redraw through doThePlotting.
    ''' </summary>
    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        cmdUpdate.Visible = False
        readClasses(True)
        plotItems.save()
        If plotItems.plotProfiles.Count <= 1 Then
            MsgBox("Please add items to plot", , "Civil Site Design")
            Exit Sub
        End If
        RaiseEvent doThePlotting()
    End Sub

    ''' <summary>
    ''' The prefix is kept in zdat.PlottingLayerPrefix and in SectionLayerPrefix.txt, which
    ''' readLayerPrefix reads. Nothing is written on Cancel.
    ''' </summary>
    Private Sub cmdLayerPrefix_Click(sender As Object, e As EventArgs) Handles cmdLayerPrefix.Click
        Dim frm As New frmProfSetLayerPrefix
        frm.txtSLayerPrefix.Text = zdat.PlottingLayerPrefix
        If Bricscad.ApplicationServices.Application.ShowModalDialog(frm) = DialogResult.OK Then
            zdat.PlottingLayerPrefix = frm.txtSLayerPrefix.Text
            lblLayerPrefix.Text = zdat.PlottingLayerPrefix
            ' The file holds one line, the prefix alone.
            System.IO.File.WriteAllLines(zdat.filePaths.datafolder & "SectionLayerPrefix.txt", {zdat.PlottingLayerPrefix})
        End If
    End Sub

    ''' <summary>
    ''' The visible update button marks edits that have not been plotted. cmdUpdate_Click,
    ''' cmdFile_Click and cmdPlotToLayout_Click hide it again.
    ''' </summary>
    Public Sub showUpdateButton()
        cmdUpdate.Visible = True
    End Sub

    ''' <summary>
    ''' Redraws after an edit unless the update method is manual. source names the caller and is
    ''' not used.
    ''' </summary>
    Public Shadows Sub update(Optional ByVal source As String = "")
        ' Shadows hides the inherited Control.Update, so calls to update on this form come here.
        ' Only "Dynamic Update" and "Update After Edit" redraw. With any other text the edit only
        ' shows the update button and waits for cmdUpdate_Click.
        Select Case cboUpdateMethod.Text
            Case "Dynamic Update", "Update After Edit"
                readClasses(True)
                RaiseEvent doThePlotting()
        End Select
    End Sub

#End Region

#Region "Adding and editing bands"

    ''' <summary>
    ''' Opens the selected band's dialog. A settings node that holds no band yet is filled through
    ''' formfromcombos, as a new band would be.
    ''' </summary>
    Sub oldEdit()
        Dim currentNode As clsTreeNodeZ = treeStuff.nodeDict(TreeView1.SelectedNode.Tag)
        ' A node with no band yet is a settings placeholder. Its code is turned into display text
        ' through allOpt and sent to formfromcombos, the same route a new band takes.
        If currentNode.dataClass Is Nothing Then
            editCancelled = False
            formfromcombos(allOpt.translatedText(currentNode.searchID))
            ' In a single-line If the colon keeps both statements under Then, so isDummy is
            ' cleared and the text rewritten only when the edit was not cancelled. Clearing
            ' isDummy lets readClasses include the node in its EXTRA pass.
            If Not editCancelled Then currentNode.isDummy = False : currentNode.writeNodeText()
            Exit Sub
        End If
        ' The dispatch goes by the band's FID. An FID not listed here opens nothing. The three
        ' settings FIDs share editSettingsNode.
        Select Case currentNode.dataClass.FID
            Case "sectionPlotWidths2" : editwidths()
            Case "sectionPlotHatching4" : editHatching()
            Case "sectionPlotOldBdy35" : editOldBoundary()
            Case "sectionPlotBdyByLay7" : editBoundaryByLayer()
            Case "sectionplotGeneric50" : editGeneric()
            Case "sectionPlotVertical3" : editVertical()
            Case "sectionPlotMasking10" : editPlotMasking()
            Case "sectionPlotXFallAdjust12" : editXFallAdjust()
            Case "sectionPlotVolumes11" : editVolumes()
            Case "sectionplotProfOther" : EDITprofileOther()
            Case "sectionplotProfPipes" : EDITprofileAddPipes()
            Case "profileViewPort40" : editViewport()
            Case "sectionPlotTop31" : editTopBands()
            Case "sectionPlotFormat24" : editformat()
            Case "ProfileBaseSettings", "sectionPlotChainage16", "sectionPlotHeadings9" : editSettingsNode(currentNode.dataClass.FID)
        End Select
    End Sub

    ''' <summary>
    ''' Basic Settings, Chainage and Headings: the node's settings in their dialog (frmProfBasics,
    ''' frmxsectplotChainage16, frmxsectplotHeadings9). A node that holds none gets new settings, left
    ''' in addedClass on OK as the add routines leave theirs; edited settings are redrawn.
    ''' </summary>
    Sub editSettingsNode(FID As String)
        Dim node As clsTreeNodeZ = treeStuff.nodeDict(TreeView1.SelectedNode.Tag)
        ' If() picks the node's existing class when there is one, so edits land on the object
        ' already in the tree. Only an empty node gets a fresh class from profilePlotClassFactory.
        Dim item As IMultiPlotting = If(node.dataClass, profilePlotClassFactory(FID, zdat.plotFormatSections))
        Dim dia As Form
        ' Any FID other than the first two opens the headings dialog. The chainage and headings
        ' dialogs are initialised and filled from the class before they are shown.
        Select Case FID
            Case "ProfileBaseSettings"
                dia = New frmProfBasics With {.passedInClass = item, .plotType = plotType}
            Case "sectionPlotChainage16"
                dia = New frmxsectplotChainage16 With {.passedInClass = item}
                CType(dia, frmxsectplotChainage16).userForm_Initialize()
                CType(dia, frmxsectplotChainage16).writeToForm()
            Case Else
                dia = New frmxsectplotHeadings9 With {.passedInClass = item}
                zdat.symbolList = New clsSymbolsSelect
                CType(dia, frmxsectplotHeadings9).UserForm_Initialize()
                CType(dia, frmxsectplotHeadings9).writetoform()
        End Select
        ' On anything but OK the dialog's read-back never runs, so the class keeps its earlier
        ' values, and editCancelled tells oldEdit to leave the node as it is.
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, dia, False) <> System.Windows.Forms.DialogResult.OK Then
            editCancelled = True
            Exit Sub
        End If
        ' Exactly one of these type tests matches the dialog created above, and it copies the form
        ' back into item.
        If TypeOf dia Is frmProfBasics Then CType(dia, frmProfBasics).ReadFromForm()
        If TypeOf dia Is frmxsectplotChainage16 Then CType(dia, frmxsectplotChainage16).readFromForm()
        If TypeOf dia Is frmxsectplotHeadings9 Then CType(dia, frmxsectplotHeadings9).readfromform()
        ' A new item only gets a drawing ID and is left in addedClass. An existing one is already
        ' in the tree, so its node text is refreshed and the plot updated.
        If node.dataClass Is Nothing Then
            item.drawingID = getNextPlotItemID()
            addedClass = item
        Else
            node.writeNodeText()
            showUpdateButton()
            update()
        End If
    End Sub

    ' The add routines below follow cmdHatching_Click: a new band in its dialog, and on OK the
    ' next drawing ID and addedClass for formfromcombos; on Cancel editCancelled.

    Private Sub cmdcrossfalls_Click(sender As Object, e As EventArgs)
        Dim newdia As New frmXsectPlotCrossfalls15
        newdia.passedInClass = New clsfrmxsectplotXfalls15
        ' The crossfall, surface, annotation and offset dialogs are initialised and filled from
        ' the new class before they are shown. The other add dialogs here are shown straight away.
        newdia.userForm_Initialize()
        newdia.writeToForm()
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readFromForm()
            newdia.passedInClass.dateTimeofEdit = "hello"
            newdia.passedInClass.data.txtIDrawingID = getNextPlotItemID()
            addedClass = newdia.passedInClass
        Else
            editCancelled = True
        End If
    End Sub

    Private Sub cmdComment_Click(sender As Object, e As EventArgs)
        Dim newdia As New frmProfComment
        newdia.passedInClass = New clsfrmProfComment
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.ReadFromForm()
            newdia.passedInClass.dateTimeofEdit = "hello"
            ' The comment band and the layout name band carry txtIDrawingID on the class itself.
            ' Most other bands keep it under data.
            newdia.passedInClass.txtIDrawingID = getNextPlotItemID()
            addedClass = newdia.passedInClass
        Else
            editCancelled = True
        End If
    End Sub

    Private Sub cmdTitles_Click(sender As Object, e As EventArgs)
        Dim newdia As New frmProfTitleInformation
        ' Title, blank band and chainage bands are built for the section plot format held in
        ' zdat.plotFormatSections.
        newdia.passedInClass = New clsFrmProfTitleInformation(zdat.plotFormatSections)
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.ReadFromForm()
            newdia.passedInClass.dateTimeofEdit = "hello"
            newdia.passedInClass.data.txtIDrawingID = getNextPlotItemID()
            addedClass = newdia.passedInClass
        Else
            editCancelled = True
        End If
    End Sub

    Private Sub cmdSurfaces_Click(sender As Object, e As EventArgs)
        Dim newdia As New frmxsectplotJustSurface22
        newdia.passedInClass = New clsfrmXsectplotOtherSUrface20
        newdia.userForm_Initialize()
        newdia.writeToForm()
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readFromForm()
            newdia.passedInClass.dateTimeofEdit = "hello"
            ' A confirmed surface is also added to othersurfaceList. A cancelled one is not.
            othersurfaceList.Add(newdia.passedInClass)
            newdia.passedInClass.data.txtIDrawingID = getNextPlotItemID()
            addedClass = newdia.passedInClass
        Else
            editCancelled = True
        End If
    End Sub

    Private Sub cmdBlankBand_Click(sender As Object, e As EventArgs)
        Dim newdia As New frmProfBlankBand
        newdia.passedInClass = New clsfrmProfBlankBand(zdat.plotFormatSections)
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.ReadFromForm()
            newdia.passedInClass.dateTimeofEdit = "hello"
            newdia.passedInClass.data.txtIDrawingID = getNextPlotItemID()
            addedClass = newdia.passedInClass
        Else
            editCancelled = True
        End If
    End Sub

    Private Sub cmdChainages_Click(sender As Object, e As EventArgs)
        Dim newdia As New frmProfChainages
        newdia.passedinClass = New clsfrmProfChainages(zdat.plotFormatSections)
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.ReadFromForm()
            newdia.passedinClass.dateTimeofEdit = "hello"
            newdia.passedinClass.data.txtIDrawingID = getNextPlotItemID()
            addedClass = newdia.passedinClass
        Else
            editCancelled = True
        End If
    End Sub

    Private Sub cmdAnnotation19_Click(sender As Object, e As EventArgs)
        Dim newdia As New frmxsectplotannotate19
        newdia.passedinclass = New clsFrmXsectPlotAnnotate19
        newdia.UserForm_Initialize()
        newdia.writeToForm()
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readfromform()
            newdia.passedinclass.dateTimeofEdit = "hello"
            newdia.passedinclass.data.txtIDrawingID = getNextPlotItemID()
            addedClass = newdia.passedinclass
        Else
            editCancelled = True
        End If
    End Sub

    Private Sub cmdOffsets_Click(sender As Object, e As EventArgs)
        Dim newdia As New frmXsectPlotOffsets14
        newdia.passedinclass = New clsfrmXsectplotOffsets14
        newdia.userForm_Initialize()
        newdia.writeToForm()
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readFromForm()
            newdia.passedinclass.dateTimeofEdit = "hello"
            newdia.passedinclass.data.txtIDrawingID = getNextPlotItemID()
            addedClass = newdia.passedinclass
        Else
            editCancelled = True
        End If
    End Sub

    Private Sub layoutNames()
        Dim newdia As New frmXSectLayoutName
        newdia.passedinclass = New clsFrmXsectLayouts29
        ' The layout name dialog is given the road name.
        newdia.roadName = roadname
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readFromForm()
            newdia.passedinclass.dateTimeofEdit = "hello"
            newdia.passedinclass.txtIDrawingID = getNextPlotItemID()
            addedClass = newdia.passedinclass
        Else
            editCancelled = True
        End If
    End Sub

    Private Sub cmdPipes_Click(sender As Object, e As EventArgs)
        Dim newdia As New frmxsectplotpipes18
        newdia.passedInClass = New clsfrmXsectPlotPipe18
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readFromForm()
            newdia.passedInClass.dateTimeofEdit = "hello"
            newdia.passedInClass.data.txtIDrawingID = getNextPlotItemID()
            addedClass = newdia.passedInClass
        Else
            editCancelled = True
        End If
    End Sub

    ' No settings dialog exists for the next four bands; they join the tree with their class's
    ' defaults and a new drawing ID.

    Private Sub cmdSubgrade_Click(sender As Object, e As EventArgs)
        Dim band As New clsfrmxsectplotSubgrade21
        band.dateTimeofEdit = "hello"
        band.data.txtIDrawingID = getNextPlotItemID()
        addedClass = band
    End Sub

    Private Sub codelabelinband()
        Dim band As New clsfrmXsectplotMXCodes23
        band.dateTimeofEdit = "hello"
        band.data.txtIDrawingID = getNextPlotItemID()
        addedClass = band
    End Sub

    Private Sub profileannotationstyles()
        ' Annotation styles and random chainages are both generic bands that differ only in their
        ' data source code.
        addedClass = profileAnnotationBand(100)
    End Sub

    Private Sub profileannotationRANDOM()
        addedClass = profileAnnotationBand(101)
    End Sub

    ''' <summary>
    ''' Data source 100 plots the profile annotation styles, 101 the random labels.
    ''' </summary>
    Private Function profileAnnotationBand(ByVal dataSource As Integer) As clsfrmXsectGeneric50
        Dim band As New clsfrmXsectGeneric50
        band.newData.baseSettings.optDataSource = dataSource
        band.newData.baseSettings.txtIDrawingID = getNextPlotItemID()
        ' Each band gets a new GUID as its profileGUID, along with the next drawing ID.
        band.newData.baseSettings.profileGUID = System.Guid.NewGuid.ToString
        band.dateTimeofEdit = "hello"
        Return band
    End Function

    ''' <summary>
    ''' A band from the surface model, set up like cmdExisting_Click with its own fixed type.
    ''' </summary>
    Private Sub ardsurface()
        Dim newdia As New frmXsectPlotUniversalBand
        newdia.passedInClass = New clsfrmXsectGeneric50
        With newdia.passedInClass.newData
            ' The type is fixed to the surface model and the data source is set to 1 before the
            ' dialog opens, so the dialog shows these values first.
            .baseSettings.cboTypeIsFixed = plotSectiontype.ardsurface
            .baseSettings.txtsHeadingLine1 = "Surface"
            .baseSettings.optDataSource = 1
            ' Both offset lists start with the "Global" entry.
            .addToOffsetList.flexAddTo.Add("Global")
            .useOffsetList.flexUseFrom.Add("Global")
            .baseSettings.txtdFiguresHeight = 2.5
            .baseSettings.txtdHeadingHeight = 3
            .baseSettings.chkDrawLines = "1"
            .baseSettings.chkPlotBand = "1"
        End With
        newdia.namedMergeList = plotItems.returnNamedMerge
        ' setdefaults runs after the presets above and before the dialog sees the class.
        Me.setdefaults(newdia.passedInClass)
        newdia.Mode = formMode.add
        newdia.xsectForm = Me
        ' The dialog's own update button is hidden while a band is being added. The add mode, and
        ' xsectForm pointing back at this form, are set before it is shown.
        newdia.cmdUpdate.Visible = False
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readFromForm()
            newdia.passedInClass.dateTimeofEdit = "hello"
            ' The drawing ID for this band is stored under newData.baseSettings, the same place
            ' profileAnnotationBand uses.
            newdia.passedInClass.newData.baseSettings.txtIDrawingID = getNextPlotItemID()
            addedClass = newdia.passedInClass
        Else
            editCancelled = True
        End If
    End Sub

#End Region

End Class
