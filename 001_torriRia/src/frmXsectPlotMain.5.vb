Option Compare Text

Partial Public Class frmXsectPlotMain
    Inherits System.Windows.Forms.Form

#Region "Header stuff - treenode class"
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
        ' Any ID not listed here reaches Case Else and returns the Boolean default False, so a new
        ' band class stays hidden until its ID is added. Items marked section-only show only for
        ' the sections engine, and profile-only items show for every other engine type.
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
            Case Else

        End Select
    End Function

    ''' <summary>
    ''' Rebuilds plotProfiles from the tree in the fixed order SETTING, EXTRA, STD, ANNO. The new
    ''' list replaces the old one completely, so the order of these blocks is the order the bands
    ''' are stored. Nodes with no dataClass are skipped.
    ''' </summary>
    Public Sub readClasses(ByVal readtreestate As Boolean)
        Dim plotClasses As New List(Of IMultiPlotting)

        Dim baseEndsHash As clsTreeNodeZ
        baseEndsHash = treeStuff.rootNodeHash("SETTING")
        ' The expanded state of each header is stored as "1" or "0", and only when readtreestate
        ' is True. Otherwise the stored flags keep their earlier values.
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
                ' Dummy nodes under EXTRA are left out of the plot list, even when they hold a
                ' dataClass.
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
        plotItems.plotProfiles = plotClasses

        ' This still writes nothing when ignoreEvents is set, because readform exits early.
        readform()
    End Sub

    Public Sub readform()
        ' While the combos are being refilled or set from code, this keeps half-set control values
        ' out of pagesetting.
        If ignoreEvents Then Exit Sub
        plotItems.pagesetting.cboChainageList = cbochainagelist.Text
        plotItems.pagesetting.chkApplyStartEnd = modStandardRoutines.readCheckBox01(chkApplyStartEnd)
    End Sub

#End Region

#Region "Plvl - subs for toolbar buttons"

    Private Sub cmdGlobalUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGlobalUpdate.Click
        'allow user to set update criteria for the road. updates road variable only. does not do anyu labels.
        Dim updatewhen As New frmxsectPlotWhentoUpdate
        ' The shared settings file sits in the common folder. Only its first line is parsed, so
        ' any later lines are ignored.
        Dim filename As String = pbFixed(zdat.filePaths.commonFolder) & "xsectupdate.xsectupdate"
        Dim aclass As New clsfrmxsectUpdating
        Dim formresult As DialogResult
        If PBFileExists(filename) Then
            Dim a() As String
            a = IO.File.ReadAllLines(filename)
            aclass.breakstring(a(0))
        End If
        updatewhen.passedinclass = aclass
        updatewhen.isGlobal = True
        formresult = Bricscad.ApplicationServices.Application.ShowModalDialog(updatewhen)

        ' Cancel leaves the file untouched. Every OK choice saves the file before raising any
        ' event, so handlers that read it see the new settings.
        Select Case formresult
            Case DialogResult.OK
                Select Case updatewhen.formresult
                    Case 0  'one road only
                        updatewhen.readfromform()
                        IO.File.WriteAllText(filename, updatewhen.passedinclass.makeString)
                    Case 1  'plot all roads
                        updatewhen.readfromform()
                        IO.File.WriteAllText(filename, updatewhen.passedinclass.makeString)

                        RaiseEvent plotallroads()

                    Case 2     'this allows me to write the settings to all roads
                        updatewhen.readfromform()
                        IO.File.WriteAllText(filename, updatewhen.passedinclass.makeString)
                        ' The same serialized string that was just written is passed on, so every
                        ' road gets exactly the text saved here.
                        RaiseEvent setAllRoadsToTheseUpdateSettings(updatewhen.passedinclass.makeString)

                End Select
            Case DialogResult.Cancel
        End Select

    End Sub

    Private Sub cmdLocalUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLocalUpdate.Click
        'allow user to set update criteria for the road. updates road variable only. does not do anyu labels.
        Dim updatewhen As New frmxsectPlotWhentoUpdate
        ' This file is per road under the data folder, so an empty roadname points at the Roads
        ' folder itself. Unlike the global button, isGlobal is left unset here.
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
    Private Sub cmdAddBand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddBand.Click
        Dim headerkey As String = "STD"
        Dim DisplayText As String = "Generic Band"
        Dim hashthing As clsTreeNodeZ = treeStuff.rootNodeHash(headerkey)
        ' The node is added before the class is chosen. The steps below rely on the new node being
        ' TreeView1.SelectedNode, both to attach the class and, on cancel, to delete it again.
        addNode(hashthing.node, DisplayText, headerkey)

        editCancelled = False
        addGeneric()
        If Not editCancelled Then                      'complete running the class addition
            Dim anode As TreeNode = TreeView1.SelectedNode
            Dim ahashthing As clsTreeNodeZ = treeStuff.nodeDict(anode.Tag)
            ahashthing.dataClass = addedClass
            ahashthing.writeNodeText()

            showUpdateButton()
            update()
        Else                                    'user cancelled adding the band - remove it again
            cmdDelete_Click(New Object, New EventArgs)
        End If
        ' Cleared so the next add never picks up this band's class.
        addedClass = Nothing

    End Sub

    Public Function returnChainageLists() As List(Of String)

        Dim chainageLists As List(Of String)

        chainageLists = modStandardRoutines.returnChainageListNames(roadname, False, False)

        Return chainageLists

    End Function

    Public Sub fillchainagecombo()
        Dim clists As List(Of String)
        clists = modStandardRoutines.returnChainageListNames(roadname, False, False)
        cbochainagelist.Items.Clear()

        ' For sections a blank first entry lets no chainage list be chosen. Profiles get only real
        ' list names.
        If plotEngineType = plotEngineType.sections Then
            clists.Insert(0, "")
        End If

        cbochainagelist.Items.AddRange(clists.ToArray)
    End Sub


    Private Sub chainageLists_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chainageLists.Click
        Dim afrmChainageManagement As New frmChainageManagement
        afrmChainageManagement.roadName = roadname
        afrmChainageManagement.vc = roadSurfaceData.vc
        afrmChainageManagement.plotEngineType = plotEngineType
        ' SL is read from index 1 up to UboundSL, so the range assumes at least one section line
        ' starting at index 1.
        afrmChainageManagement.startCh = roadSurfaceData.RD.SL(1).gch.chainage
        afrmChainageManagement.endCh = roadSurfaceData.RD.SL(roadSurfaceData.RD.UboundSL).gch.chainage

        afrmChainageManagement.otherChLists = otherChLists
        afrmChainageManagement.super = super
        Bricscad.ApplicationServices.Application.ShowModalDialog(afrmChainageManagement)

        ' The list names may have changed in the dialog, so the combo is refilled and the typed
        ' text put back. Events are suppressed so the refill does not trigger an update part-way.
        ' readform then saves the result once.
        ignoreEvents = True
        Dim curValue As String
        curValue = cbochainagelist.Text
        fillchainagecombo()
        cbochainagelist.Text = curValue
        ignoreEvents = False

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

    Private Sub cbochainagelist_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbochainagelist.SelectedIndexChanged
        If ignoreEvents Then Exit Sub
        showUpdateButton()
        update()
    End Sub

    Private Sub cmdProfileSheets_Click(sender As Object, e As EventArgs) Handles cmdProfileSheets.Click
        Dim chlist As String
        chlist = Trim(cbochainagelist.Text)

        ' Profile sheet ranges belong to a chainage list, so a blank or space-only name stops the
        ' command before the dialog opens.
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

        If Bricscad.ApplicationServices.Application.ShowModalDialog(afrm) = DialogResult.OK Then
            ' The ranges are read back for the road after the dialog closes with OK, not taken
            ' from the dialog itself.
            Dim aclass As New clsFrmProfilePlotChRanges1(roadname)
            ignoreEvents = True
            cboStartChNoRange.Items.Clear()
            cboEndChain.Items.Clear()
            cboStartChain.Items.Clear()
            For Each f As clsFrmProfilePlotChRanges0 In aclass.chranges
                ' Start and end use the same width and precision, and are trimmed, so the texts
                ' set below match the item entries exactly.
                Dim txt As String = Trim(myUtility.fPbFormat(f.startCh, 12, 3))
                cboStartChain.Items.Add(txt)
                cboStartChNoRange.Items.Add(txt)
                txt = Trim(myUtility.fPbFormat(f.endCh, 12, 3))
                cboEndChain.Items.Add(txt)
            Next
            ' Each pass overwrites the text, so the last range's start and end chainages are the
            ' ones left showing. With no ranges, the combos end up empty and keep their previous
            ' text.
            For Each f As clsFrmProfilePlotChRanges0 In aclass.chranges
                Dim txt As String = Trim(myUtility.fPbFormat(f.startCh, 12, 3))
                cboStartChain.Text = txt
                cboStartChNoRange.Text = txt

                txt = Trim(myUtility.fPbFormat(f.endCh, 12, 3))
                cboEndChain.Text = txt

            Next

            ' Events are turned back on only after all three combos are consistent, so a single
            ' update follows.
            ignoreEvents = False

            showUpdateButton()
            update()
        End If
    End Sub

    Public Delegate Sub doAnUpdateEventHandler()
    Public Delegate Sub doThePlottingEventHandler()
    Public Delegate Sub newStyleEventHandler()
    Public Delegate Sub plotSettingEndChainageChangeEventHandler()
    Public Delegate Sub plotSettingStartChainageChangeEventHandler()
    Public Delegate Sub plotToFileEventHandler()
    Public Delegate Sub plotToLayoutEventHandler()
    Public Delegate Sub plotallroadsEventHandler()
    Public Delegate Sub plotsettingModeChangeEventHandler()
    Public Delegate Sub plotsettingPageChangeEventHandler()
    Public Delegate Sub setAllRoadsToTheseUpdateSettingsEventHandler(ByVal setting As String)
End Class
