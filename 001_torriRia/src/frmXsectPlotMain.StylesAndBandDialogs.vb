' Lets the plot form save and load plot style files, and open one dialog per plot item type to add
' or edit that item. Add handlers build a fresh data class, preset some fields and show the dialog
' modally through Bricscad. On OK they read the form back, give the item a new drawing ID and
' leave it in addedClass; on cancel they set editCancelled. Edit methods look up the selected tree
' node's clsTreeNodeZ in treeStuff.nodeDict, pass its dataClass to the dialog, then refresh the
' node text, the update button and the plot. All of them share plotItems, zdat, treeStuff,
' roadname and codeNameList. With Option Compare Text, string equality tests here ignore case.
Option Compare Text

Imports System.IO

Partial Public Class frmXsectPlotMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the layer prefix from SectionLayerPrefix.txt in the data folder into
    ''' zdat.PlottingLayerPrefix and shows it in lblLayerPrefix. A missing file gives an empty
    ''' prefix.
    ''' </summary>
    Public Sub readLayerPrefix()
        Dim pathname As String
        pathname = zdat.filePaths.datafolder & "SectionLayerPrefix.txt"
        If PBFileExists(pathname) = False Then
            zdat.PlottingLayerPrefix = ""
        Else

            Dim readText() As String = File.ReadAllLines(pathname)
            ' Only the first line is used. An empty file gives an empty prefix instead of an
            ' out-of-range index on readText(0).
            If readText.Length > 0 Then zdat.PlottingLayerPrefix = readText(0) Else zdat.PlottingLayerPrefix = ""
        End If


        ' Runs on every path, so the label always matches the prefix just set, including the empty
        ' one.
        lblLayerPrefix.Text = zdat.PlottingLayerPrefix

    End Sub


    ''' <summary>
    ''' Saves the current plot items to a style file the user picks in the common folder. The file
    ''' extension depends on the engine type.
    ''' </summary>
    Private Sub cmdSaveAs_Click(sender As Object, e As EventArgs) Handles cmdSaveAs.Click


        Dim ending As String

        Dim description As String

        Dim prefix As String
        Dim title As String
        prefix = "XSectPlot"
        title = "Save Section Plot Style"

        ' Only the sections engine gets the xsectplt extension. Roadprofile, driveway and any
        ' other value fall to profileplt, so a driveway style saves as "Profile
        ' Plotting|*.profileplt".
        Select Case plotEngineType
            Case plotEngineType.sections
                ending = "xsectplt"
                description = "Section Plotting"
                title = "Save Section Plot Style"
            Case Else
                ending = "profileplt"
                description = "Profile Plotting"
                title = "Save Profile Plot Style"
        End Select

        Dim selectedfile As String = sFD(zdat.filePaths.commonFolder, ending, description & "|*." & ending, prefix, title)
        ' A blank or whitespace-only path means the dialog was dismissed, so nothing is refreshed
        ' or written.
        If Trim(selectedfile) = "" Then Exit Sub

        ' readClasses(True) runs before the save, so whatever it changes in plotItems goes into
        ' the written file.
        Me.readClasses(True)

        plotItems.save(selectedfile)

    End Sub

    ''' <summary>
    ''' Loads a style file into plotItems and makes sure its chainage list exists in this drawing.
    ''' Then it sets the base style, saves, rebuilds the tree and asks for a plot update.
    ''' </summary>
    Private Sub cmdLoadStyle_Click(sender As Object, e As EventArgs) Handles cmdLoadStyle.Click
        Dim ending As String
        Dim description As String
        Dim title As String

        ' Uses the same extension rule as cmdSaveAs_Click, so a style saved in one engine mode is
        ' offered again only in a mode with the same extension.
        Select Case plotEngineType
            Case plotEngineType.sections
                ending = "xsectplt"
                description = "Section Plotting"
                title = "Load Section Plot Style"
            Case Else
                ending = "profileplt"
                description = "Profile Plotting"
                title = "Load Profile Plot Style"
        End Select

        Dim selectedFile As String = oFD(zdat.filePaths.commonFolder, ending, description & "|*." & ending, title)
        If Trim(selectedFile) = "" Then Exit Sub

        ' newStyle is raised before the page settings are captured and before the file is read.
        ' Handlers of the event therefore run against the plot items held before the load.
        RaiseEvent newStyle()
        ' Keeps a reference to the page settings held before the read. From the loaded settings,
        ' only the chainage list and base style are copied onto it before it is put back. When
        ' read installs a new pagesetting object, all other page settings from before the load
        ' survive.
        Dim pagesetting As clsfrmXsectPlotPageParam = plotItems.pagesetting

        plotItems.read(selectedFile, zdat.plotFormatSections)
        ' assignID runs straight after the read, before the page settings are restored or any
        ' loaded item is used.
        plotItems.assignID()
        pagesetting.cboChainageList = plotItems.pagesetting.cboChainageList
        pagesetting.baseStyle = plotItems.pagesetting.baseStyle
        plotItems.pagesetting = pagesetting

        Dim lists As List(Of String) = returnChainageLists()
        Dim found As Boolean = False
        ' The match trims and upper-cases both sides, so a saved name " main " matches an
        ' available list "MAIN". The loop stops at the first match.
        For Each ss As String In lists
            If Trim(UCase(ss)) = Trim(UCase(plotItems.pagesetting.cboChainageList)) Then
                found = True
                Exit For
            End If
        Next
        ' When the saved list is not among those in returnChainageLists, the user must pick a
        ' replacement. The dialog label shows the saved name.
        If found = False Then
            Dim newdia As New frmSelectChainageList
            Dim ss As String

            ss = "Saved chainage list"
            ss = ss & ":-  " & plotItems.pagesetting.cboChainageList

            newdia.Label1.Text = ss
            newdia.cboChainageList.Items.AddRange(lists.ToArray)

' Cancelling shows a message and jumps back here, so the dialog is shown again until OK. The
' combo's text at that point becomes the style's chainage list.
showit:
            If Bricscad.ApplicationServices.Application.ShowModalDialog(newdia) = System.Windows.Forms.DialogResult.OK Then
                plotItems.pagesetting.cboChainageList = newdia.cboChainageList.Text
            Else
                ss = "Please select a chainage list"
                MsgBox(ss, , "Civil Site Design")
                GoTo showit
            End If
        End If

        Dim prefix As String
        Dim basename As String
        Dim ending2 As String
        ' The base name taken from the chosen path becomes the base style that createTitle shows
        ' in the form caption.
        breakFileName(selectedFile, prefix, basename, ending2)

        plotItems.pagesetting.baseStyle = basename
        ' ignoreEvents is raised only around the combo text assignment. Code that checks the flag
        ' can then tell that this change came from the load and not from the user.
        ignoreEvents = True
        cbochainagelist.Text = plotItems.pagesetting.cboChainageList
        ignoreEvents = False
        Me.createTitle()

        Me.showUpdateButton()

        ' Order matters: the loaded style is saved, then the tree is rebuilt from plotItems, and
        ' only then is doAnUpdate raised.
        plotItems.save()
        setUpTree()

        RaiseEvent doAnUpdate()

    End Sub

    ''' <summary>
    ''' Copies each label style from plotItems with a non-blank name into zdat.localPlotItems when
    ''' getstyle finds no style of that name. Styles already held locally are not replaced, and
    ''' unnamed ones are skipped.
    ''' </summary>
    Sub checkLabelStyles()
        Dim theitems As New List(Of clsGenericLabelStyleItem)
        theitems = plotItems.returnLabelStyles


        For Each thi As clsGenericLabelStyleItem In theitems
            If Trim(thi.name) <> "" Then

                Dim illw As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(thi.name)
                If illw Is Nothing Then
                    zdat.localPlotItems.addStyle(thi)
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' Builds the form caption from the engine type, the road text from myalign.guidstuffCH and the
    ''' base style. For sections with base style "Std" it reads "Section Plotting &lt;road text&gt;
    ''' Base Style Std". If the engine type is none of the three cases, theTitle starts as Nothing,
    ''' which VB concatenation treats as empty.
    ''' </summary>
    Sub createTitle()
        Dim theTitle As String
        Select Case plotEngineType
            Case plotEngineType.sections
                theTitle = "Section Plotting"
            Case plotEngineType.roadprofile
                theTitle = "Profile Plotting"
            Case plotEngineType.driveway
                theTitle = "Driveway Plotting"
        End Select

        theTitle = theTitle & " " & myalign.guidstuffCH(roadname, GUIDSTuff.output)
        theTitle = theTitle & "    "
        theTitle = theTitle & "Base Style"
        theTitle = theTitle & " " & plotItems.pagesetting.baseStyle
        Me.Text = theTitle
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from scratch. A new treeStuff replaces the old one, so nodeDict, which
    ''' every edit method uses, holds only the nodes made by the calls below. The calls run in this
    ''' order: setUpItems, root nodes, fixed nodes, other nodes.
    ''' </summary>
    Sub setUpTree()
        TreeView1.Nodes.Clear()
        treeStuff = New clsTreeNodeZ1

        Me.setUpItems()
        addRootNodes()

        addfixedNodes()

        addNodes()

    End Sub

    ''' <summary>
    ''' Presets a generic band for the existing surface: "[Existing]" selection, "Existing" heading,
    ''' data source 1, "Global" in both offset lists, and draw-lines and plot-band flags set to "1".
    ''' </summary>
    Private Sub cmdExisting_Click(sender As Object, e As EventArgs)

        Dim newdia As frmXsectPlotUniversalBand = New frmXsectPlotUniversalBand
        newdia.passedInClass = New clsfrmXsectGeneric50
        newdia.passedInClass.newData.baseSettings.cboTypeIsFixed = plotSectiontype.existing
        newdia.passedInClass.newData.baseSettings.cboStandardSelection = "[Existing]"
        newdia.passedInClass.newData.baseSettings.txtsHeadingLine1 = "Existing"
        newdia.passedInClass.newData.baseSettings.optDataSource = 1

        newdia.passedInClass.newData.addToOffsetList.flexAddTo.Add("Global")
        newdia.passedInClass.newData.useOffsetList.flexUseFrom.Add("Global")

        ' These heights of 2.5 and 3 stand only when no ProfileBaseSettings item exists. Otherwise
        ' setdefaults below overwrites them with the base settings' heights.
        newdia.passedInClass.newData.baseSettings.txtdFiguresHeight = 2.5
        newdia.passedInClass.newData.baseSettings.txtdHeadingHeight = 3

        newdia.passedInClass.newData.baseSettings.chkDrawLines = "1"
        newdia.passedInClass.newData.baseSettings.chkPlotBand = "1"


        newdia.namedMergeList = plotItems.returnNamedMerge

        Me.setdefaults(newdia.passedInClass)

        newdia.Mode = formMode.add
        newdia.xsectForm = Me
        newdia.cmdUpdate.Visible = False

        ' Copies the same text distance from the first ProfileBaseSettings item that setdefaults
        ' has just copied.
        Dim aa As IMultiPlotting = plotItems.returnFirstInstance("ProfileBaseSettings")
        If aa IsNot Nothing Then
            Dim bb As clsfrmProfBasics = aa
            newdia.passedInClass.newData.baseSettings.txtdTextDistFromCrank = bb.data.txtDTextStartEndOffset
        End If

        ' The drawing ID is fetched only on the OK path, after the form has been read back.
        ' addedClass then holds the new item. Cancel leaves addedClass untouched and sets
        ' editCancelled.
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readFromForm()
            newdia.passedInClass.dateTimeofEdit = "hello"
            newdia.passedInClass.newData.baseSettings.txtIDrawingID = getNextPlotItemID()


            addedClass = newdia.passedInClass


        Else
            editCancelled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the mask names of the masking items in plotItems.plotProfiles, in list order. Blank
    ''' names are skipped and duplicate names are kept. The cast to clsfrmxsectPlotMasking10 depends
    ''' on items with FID "sectionPlotMasking10" being of that class.
    ''' </summary>
    Function maskinglist() As List(Of String)
        Dim ii As New List(Of String)

        For Each thisPlot As IMultiPlotting In plotItems.plotProfiles
            If thisPlot.FID = "sectionPlotMasking10" Then
                Dim mas As clsfrmxsectPlotMasking10 = thisPlot
                If Trim(mas.data.txtsMaskName) <> "" Then ii.Add(mas.data.txtsMaskName)
            End If
        Next


        Return ii

    End Function

    ''' <summary>
    ''' Same flow as cmdExisting_Click, but the band is fixed to the design type with a "[Design]"
    ''' selection and a "Design" heading. setdefaults again overrides the preset heights when base
    ''' settings exist.
    ''' </summary>
    Private Sub cmdDesign_Click(sender As Object, e As EventArgs)

        Dim newdia As frmXsectPlotUniversalBand = New frmXsectPlotUniversalBand
        newdia.passedInClass = New clsfrmXsectGeneric50
        newdia.passedInClass.newData.baseSettings.cboTypeIsFixed = plotSectiontype.design

        newdia.passedInClass.newData.baseSettings.cboStandardSelection = "[Design]"
        newdia.passedInClass.newData.baseSettings.txtsHeadingLine1 = "Design"
        newdia.passedInClass.newData.baseSettings.optDataSource = 1

        newdia.passedInClass.newData.addToOffsetList.flexAddTo.Add("Global")
        newdia.passedInClass.newData.useOffsetList.flexUseFrom.Add("Global")

        newdia.passedInClass.newData.baseSettings.txtdFiguresHeight = 2.5
        newdia.passedInClass.newData.baseSettings.txtdHeadingHeight = 3

        newdia.passedInClass.newData.baseSettings.chkDrawLines = "1"
        newdia.passedInClass.newData.baseSettings.chkPlotBand = "1"

        newdia.namedMergeList = plotItems.returnNamedMerge

        Me.setdefaults(newdia.passedInClass)

        newdia.Mode = formMode.add
        newdia.xsectForm = Me
        newdia.cmdUpdate.Visible = False

        Dim bbb As IMultiPlotting = plotItems.returnFirstInstance("ProfileBaseSettings")
        If bbb IsNot Nothing Then
            Dim ccc As clsfrmProfBasics = bbb
            newdia.passedInClass.newData.baseSettings.txtdTextDistFromCrank = ccc.data.txtDTextStartEndOffset
        End If


        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readFromForm()
            newdia.passedInClass.dateTimeofEdit = "hello"
            newdia.passedInClass.newData.baseSettings.txtIDrawingID = getNextPlotItemID()


            addedClass = newdia.passedInClass


        Else
            editCancelled = True
        End If
    End Sub

    Sub dummy()
        Dim b2 As frmXsectPlotWidths2
        Dim b3 As frmXsectVerticalLine3
        Dim b4 As frmXsectHatching4
        Dim b7 As frmXsectPlotBdyByLay7
        Dim b8 As frmXsectPlotAddTitle8
        Dim b9 As frmxsectplotHeadings9
        Dim b10 As frmXsectPlotMasking10
        Dim b11 As frmXsectPlotVolumesSurfaces11
        Dim b12 As frmxsectplotXFallAdjustments12
        Dim b14 As frmXsectPlotOffsets14
        Dim b15 As frmXsectPlotCrossfalls15
        Dim b16 As frmxsectplotChainage16
        Dim b17 As frmxsectplotsymbols17
        Dim b18 As frmxsectplotpipes18
    End Sub


    ''' <summary>
    ''' Adds a section widths item. The alignment list is built before UserForm_Initialize so the
    ''' dialog can use it. A fresh item gets no writeToForm call, so the dialog starts from its own
    ''' initial state.
    ''' </summary>
    Private Sub cmdSectionWidths_Click(sender As Object, e As EventArgs)

        Dim newdia As New frmXsectPlotWidths2
        newdia.passedInClass = New clsFrmXsectPlotWidths2

        myalign.createAlignmentList()
        newdia.UserForm_Initialize()

        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readfromform()
            newdia.passedInClass.dateTimeofEdit = "hello"
            newdia.passedInClass.data.txtIDrawingID = getNextPlotItemID()


            addedClass = newdia.passedInClass

        Else
            editCancelled = True
        End If
    End Sub

    ''' <summary>
    ''' Edits the widths item behind the selected node. This needs a selected node whose Tag is a
    ''' key of treeStuff.nodeDict; otherwise the lookup throws. The dialog works on the node's
    ''' dataClass itself, and readfromform writes it back only on OK.
    ''' </summary>
    Sub editwidths()

        Dim thenode As TreeNode = TreeView1.SelectedNode
        Dim thepair As clsTreeNodeZ = treeStuff.nodeDict(thenode.Tag)

        Dim newdia As New frmXsectPlotWidths2
        newdia.passedInClass = thepair.dataClass

        myalign.createAlignmentList()
        newdia.UserForm_Initialize()

        newdia.writeToForm()
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readfromform()
            newdia.passedInClass.dateTimeofEdit = "hello"

            ' Clearing isDummy after a confirmed edit marks the node as a real item before its
            ' text is rewritten.
            thepair.isDummy = False
            thepair.writeNodeText()

            Me.showUpdateButton()
            Me.update()


        Else

        End If
    End Sub

    ''' <summary>
    ''' Adds a hatching item. The same object goes into hatchlist and into addedClass, so the
    ''' drawing ID assigned after the Add is also seen through hatchlist.
    ''' </summary>
    Private Sub cmdHatching_Click(sender As Object, e As EventArgs)
        Dim newdia As frmXsectHatching4 = New frmXsectHatching4
        newdia.passedInClass = New clsXsectPlotHatching4

        newdia.UserForm_Initialize()


        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readfromform()
            newdia.passedInClass.dateTimeofEdit = "hello"
            hatchlist.Add(newdia.passedInClass)
            newdia.passedInClass.data.txtIDrawingID = getNextPlotItemID()


            addedClass = newdia.passedInClass

        Else
            editCancelled = True
        End If
    End Sub

    ''' <summary>
    ''' Edits the hatching item behind the selected node. writetoform fills the dialog from the
    ''' existing data after UserForm_Initialize, and the data is read back only on OK.
    ''' </summary>
    Sub editHatching()
        Dim thenode As TreeNode = TreeView1.SelectedNode
        Dim thepair As clsTreeNodeZ = treeStuff.nodeDict(thenode.Tag)

        Dim newdia As frmXsectHatching4 = New frmXsectHatching4
        newdia.passedInClass = thepair.dataClass

        newdia.UserForm_Initialize()
        newdia.writetoform()
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readfromform()
            newdia.passedInClass.dateTimeofEdit = "hello"
            thepair.writeNodeText()
            Me.showUpdateButton()
            Me.update()


        Else

        End If
    End Sub

    ''' <summary>
    ''' Edits a boundary line item. labelsList is a new list filled from codeNameList, so changes
    ''' the dialog makes to that list do not reach codeNameList.
    ''' </summary>
    Sub editOldBoundary()
        Dim thenode As TreeNode = TreeView1.SelectedNode
        Dim thepair As clsTreeNodeZ = treeStuff.nodeDict(thenode.Tag)

        Dim newdia As frmXsectPlotBoundaryLine35 = New frmXsectPlotBoundaryLine35
        newdia.passedinclass = thepair.dataClass
        newdia.labelsList = New List(Of String)

        newdia.labelsList.AddRange(codeNameList)

        newdia.UserForm_Initialize()
        newdia.writetoform()
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readfromform()
            newdia.passedinclass.dateTimeofEdit = "hello"
            thepair.writeNodeText()
            Me.showUpdateButton()
            Me.update()


        Else

        End If

    End Sub

    ''' <summary>
    ''' Adds a boundary-by-offset item. writetoform runs on the freshly created class, so the dialog
    ''' starts from that class's initial values. On OK the item gets a drawing ID and is left in
    ''' addedClass.
    ''' </summary>
    Sub cmdBoundaryByOffset()
        Dim newdia As frmXsectPlotBoundaryLine35 = New frmXsectPlotBoundaryLine35

        newdia.passedinclass = New clsfrmxsectBoundaryLines35
        newdia.labelsList = New List(Of String)

        newdia.labelsList.AddRange(codeNameList)

        newdia.UserForm_Initialize()
        newdia.writetoform()
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readfromform()
            newdia.passedinclass.dateTimeofEdit = "hello"
            newdia.passedinclass.data.txtIDrawingID = getNextPlotItemID()


            addedClass = newdia.passedinclass

        Else
            editCancelled = True
        End If

    End Sub

    ''' <summary>
    ''' Adds a boundary-by-layer item for the current road. On OK the object goes to addedClass and
    ''' is also added to bdyByLayList.
    ''' </summary>
    Private Sub cmdBoundaryByLayer_Click(sender As Object, e As EventArgs)

        Dim newdia As frmXsectPlotBdyByLay7 = New frmXsectPlotBdyByLay7
        newdia.passedInClass = New clsXsectPlotBdyByLay7
        newdia.roadName = roadname


        newdia.UserForm_Initialize()
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readfromform()
            newdia.passedInClass.dateTimeofEdit = "hello"
            newdia.passedInClass.data.txtIDrawingID = getNextPlotItemID()


            addedClass = newdia.passedInClass

            bdyByLayList.Add(newdia.passedInClass)

        Else
            editCancelled = True
        End If
    End Sub

    ''' <summary>
    ''' Edits the boundary-by-layer item behind the selected node. roadName is set before
    ''' UserForm_Initialize, and the node text and plot are refreshed only on OK.
    ''' </summary>
    Sub editBoundaryByLayer()

        Dim thenode As TreeNode = TreeView1.SelectedNode
        Dim thepair As clsTreeNodeZ = treeStuff.nodeDict(thenode.Tag)

        Dim newdia As frmXsectPlotBdyByLay7 = New frmXsectPlotBdyByLay7
        newdia.passedInClass = thepair.dataClass
        newdia.roadName = roadname

        newdia.UserForm_Initialize()
        newdia.writetoform()
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readfromform()
            newdia.passedInClass.dateTimeofEdit = "hello"


            thepair.writeNodeText()
            Me.showUpdateButton()
            Me.update()


        Else

        End If
    End Sub

    ''' <summary>
    ''' Copies heading, figures and line-layer settings, plus the text distance, from the first
    ''' ProfileBaseSettings item into a generic band. Without such an item the band's fields are
    ''' left as they are. The band's line layer comes from the base settings' default plot line
    ''' layer.
    ''' </summary>
    Sub setdefaults(genericClass As clsfrmXsectGeneric50)
        Dim aa As IMultiPlotting = plotItems.returnFirstInstance("ProfileBaseSettings")
        If aa IsNot Nothing Then
            Dim bb As clsfrmProfBasics = aa
            With genericClass.newData.baseSettings
                .cboHeadingLayer = bb.data.cboHeadingLayer
                .cboHeadingTextStyle = bb.data.cboHeadingTextStyle
                .txtdHeadingHeight = bb.data.txtdHeadingHeight

                .cboFiguresLayer = bb.data.cboFiguresLayer
                .cboFiguresStyle = bb.data.cboFiguresStyle
                .txtdFiguresHeight = bb.data.txtdFiguresHeight
                .cboFiguresDecimal = bb.data.cboFiguresDecimal

                .cboLineLayer = bb.data.cboPlotLineLayerDefault
                .txtdTextDistFromCrank = bb.data.txtDTextStartEndOffset
            End With

        End If


    End Sub
    ''' <summary>
    ''' Adds a free-form generic band with code names, merge list, code class and road name. Unlike
    ''' the preset band handlers, it sets xsectForm to Nothing and does not set Mode.
    ''' </summary>
    Sub addGeneric()
        Dim newdia As frmXsectPlotUniversalBand = New frmXsectPlotUniversalBand
        newdia.passedInClass = New clsfrmXsectGeneric50
        newdia.codeNameList = codeNameList
        newdia.namedMergeList = plotItems.returnNamedMerge
        newdia.xsectForm = Nothing
        newdia.codeClass = codeClass
        newdia.roadName = roadname
        newdia.cmdUpdate.Visible = False

        newdia.passedInClass.newData.addToOffsetList.flexAddTo.Add("Global")
        newdia.passedInClass.newData.useOffsetList.flexUseFrom.Add("Global")

        Me.setdefaults(newdia.passedInClass)

        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readFromForm()
            newdia.passedInClass.dateTimeofEdit = "hello"
            newdia.passedInClass.newData.baseSettings.txtIDrawingID = getNextPlotItemID()


            addedClass = newdia.passedInClass

            ' A new GUID string is set after addedClass is assigned. Because addedClass refers to
            ' the same object, the GUID is still part of what it holds.
            newdia.passedInClass.newData.baseSettings.profileGUID = System.Guid.NewGuid.ToString

        Else
            editCancelled = True
        End If

    End Sub
    ''' <summary>
    ''' Edits the generic band behind the selected node, with xsectForm set to this form. Cancel
    ''' does nothing here: editCancelled is not set and the node is not refreshed.
    ''' </summary>
    Sub editGeneric()
        Dim thenode As TreeNode = TreeView1.SelectedNode
        Dim thepair As clsTreeNodeZ = treeStuff.nodeDict(thenode.Tag)

        Dim newdia As frmXsectPlotUniversalBand = New frmXsectPlotUniversalBand
        newdia.passedInClass = thepair.dataClass
        newdia.codeNameList = codeNameList
        newdia.namedMergeList = plotItems.returnNamedMerge
        newdia.xsectForm = Me
        newdia.codeClass = codeClass
        newdia.roadName = roadname

        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readFromForm()
            newdia.passedInClass.dateTimeofEdit = "hello"
            thepair.writeNodeText()
            Me.showUpdateButton()
            Me.update()

        End If

    End Sub
    ''' <summary>
    ''' Adds a vertical line item. On OK the dialog is read back, a drawing ID is assigned and the
    ''' item is left in addedClass.
    ''' </summary>
    Private Sub cmdVertical_Click(sender As Object, e As EventArgs)
        Dim newdia As frmXsectVerticalLine3 = New frmXsectVerticalLine3

        newdia.passedInClass = New clsfrmXsectplotVertical3

        newdia.UserForm_Initialize()


        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readfromform()
            newdia.passedInClass.dateTimeofEdit = "hello"
            newdia.passedInClass.data.txtIDrawingID = getNextPlotItemID()


            addedClass = newdia.passedInClass

        Else
            editCancelled = True
        End If
    End Sub

    ''' <summary>
    ''' Edits the vertical line item behind the selected node. A node without data gets a new
    ''' clsfrmXsectplotVertical3 first, so the dialog always has a data class to fill and read back.
    ''' </summary>
    Sub editVertical()
        Dim thenode As TreeNode = TreeView1.SelectedNode
        Dim thepair As clsTreeNodeZ = treeStuff.nodeDict(thenode.Tag)
        If thepair.dataClass Is Nothing Then thepair.dataClass = New clsfrmXsectplotVertical3

        Dim newdia As frmXsectVerticalLine3 = New frmXsectVerticalLine3

        newdia.passedInClass = thepair.dataClass

        newdia.UserForm_Initialize()
        newdia.writetoform()
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readfromform()
            newdia.passedInClass.dateTimeofEdit = "hello"
            ' After a confirmed edit the node stops being a placeholder, and its text is rewritten
            ' from the now-filled data class.
            thepair.isDummy = False
            thepair.writeNodeText()
            Me.showUpdateButton()
            Me.update()


        Else

        End If
    End Sub

    ''' <summary>
    ''' Presets a height-difference band: data source 2 and both band type fields set to "HTDIFF".
    ''' Only the plot-band flag is set, not draw lines. As in the other presets, setdefaults
    ''' replaces the heights of 2.5 and 3 when base settings exist.
    ''' </summary>
    Private Sub cmdHeightDiff_Click(sender As Object, e As EventArgs)
        Dim newdia As frmXsectPlotUniversalBand = New frmXsectPlotUniversalBand
        newdia.passedInClass = New clsfrmXsectGeneric50


        newdia.passedInClass.newData.baseSettings.cboTypeIsFixed = plotSectiontype.htDiff


        newdia.passedInClass.newData.baseSettings.txtsHeadingLine1 = "Ht Difference"
        newdia.passedInClass.newData.baseSettings.optDataSource = 2
        newdia.passedInClass.newData.baseSettings.cboBandType = "HTDIFF"
        newdia.passedInClass.newData.baseSettings.cboAdvancedType = "HTDIFF"

        newdia.passedInClass.newData.addToOffsetList.flexAddTo.Add("Global")
        newdia.passedInClass.newData.useOffsetList.flexUseFrom.Add("Global")

        newdia.passedInClass.newData.baseSettings.txtdFiguresHeight = 2.5
        newdia.passedInClass.newData.baseSettings.txtdHeadingHeight = 3


        newdia.passedInClass.newData.baseSettings.chkPlotBand = "1"

        newdia.namedMergeList = plotItems.returnNamedMerge

        Me.setdefaults(newdia.passedInClass)

        newdia.Mode = formMode.add
        newdia.xsectForm = Me
        newdia.cmdUpdate.Visible = False

        Dim bbb As IMultiPlotting = plotItems.returnFirstInstance("ProfileBaseSettings")
        If bbb IsNot Nothing Then
            Dim ccc As clsfrmProfBasics = bbb
            newdia.passedInClass.newData.baseSettings.txtdTextDistFromCrank = ccc.data.txtDTextStartEndOffset
        End If


        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readFromForm()
            newdia.passedInClass.dateTimeofEdit = "hello"
            newdia.passedInClass.newData.baseSettings.txtIDrawingID = getNextPlotItemID()


            addedClass = newdia.passedInClass
        Else
            editCancelled = True
        End If
    End Sub

    ''' <summary>
    ''' Adds a masking item. The object is added to masking and left in addedClass. The drawing ID
    ''' assigned after the Add is seen through both, since both hold the same object.
    ''' </summary>
    Private Sub cmdMasking_Click(sender As Object, e As EventArgs)
        Dim newdia As frmXsectPlotMasking10 = New frmXsectPlotMasking10
        newdia.passedinclass = New clsfrmxsectPlotMasking10

        newdia.UserForm_Initialize()

        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then

            newdia.readFromForm()
            newdia.passedinclass.dateTimeofEdit = "hello"
            masking.Add(newdia.passedinclass)
            newdia.passedinclass.data.txtIDrawingID = getNextPlotItemID()


            addedClass = newdia.passedinclass

        Else
            editCancelled = True
        End If
    End Sub

    ''' <summary>
    ''' Edits the masking item behind the selected node. A new mask name shows in maskinglist only
    ''' through the entries held in plotItems.plotProfiles.
    ''' </summary>
    Sub editPlotMasking()
        Dim thenode As TreeNode = TreeView1.SelectedNode
        Dim thepair As clsTreeNodeZ = treeStuff.nodeDict(thenode.Tag)

        Dim newdia As frmXsectPlotMasking10 = New frmXsectPlotMasking10
        newdia.passedinclass = thepair.dataClass

        newdia.UserForm_Initialize()

        newdia.writeToForm()
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then

            newdia.readFromForm()
            newdia.passedinclass.dateTimeofEdit = "hello"
            thepair.writeNodeText()

            Me.showUpdateButton()
            Me.update()

        Else

        End If

    End Sub


    ''' <summary>
    ''' Adds a crossfall adjustment item. The drawing ID is set on the class itself here, not on a
    ''' data member as in the other handlers.
    ''' </summary>
    Private Sub cmdXFallAdjust_Click(sender As Object, e As EventArgs)
        Dim newdia As frmxsectplotXFallAdjustments12 = New frmxsectplotXFallAdjustments12
        newdia.passedInClass = New clsfrmxsectplotXFallAdjustment12

        newdia.UserForm_Initialize()


        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readfromform()
            newdia.passedInClass.dateTimeofEdit = "hello"
            newdia.passedInClass.txtIDrawingID = getNextPlotItemID()


            addedClass = newdia.passedInClass
        Else
            editCancelled = True
        End If
    End Sub

    ''' <summary>
    ''' Edits the crossfall adjustment item behind the selected node. The dialog is filled from the
    ''' node's data, and the node text and plot are refreshed only on OK.
    ''' </summary>
    Sub editXFallAdjust()
        Dim thenode As TreeNode = TreeView1.SelectedNode
        Dim thepair As clsTreeNodeZ = treeStuff.nodeDict(thenode.Tag)

        Dim newdia As frmxsectplotXFallAdjustments12 = New frmxsectplotXFallAdjustments12
        newdia.passedInClass = thepair.dataClass

        newdia.UserForm_Initialize()
        newdia.writetoform()
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readfromform()
            newdia.passedInClass.dateTimeofEdit = "hello"
            thepair.writeNodeText()
            Me.showUpdateButton()
            Me.update()


        Else

        End If

    End Sub

    ''' <summary>
    ''' Adds a volumes and surfaces item. On OK the dialog is read back, a drawing ID is assigned
    ''' and the item is left in addedClass.
    ''' </summary>
    Private Sub cmdVolumes_Click(sender As Object, e As EventArgs)
        Dim newdia As frmXsectPlotVolumesSurfaces11 = New frmXsectPlotVolumesSurfaces11
        newdia.passedInClass = New clsfrmxsectplotVolumeSurface11

        newdia.UserForm_Initialize()

        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readfromform()
            newdia.passedInClass.dateTimeofEdit = "hello"
            newdia.passedInClass.data.txtIDrawingID = getNextPlotItemID()


            addedClass = newdia.passedInClass

        Else
            editCancelled = True
        End If
    End Sub

    ''' <summary>
    ''' Edits the volumes item behind the selected node. On OK it clears isDummy before rewriting
    ''' the node text, as editwidths and editVertical do.
    ''' </summary>
    Sub editVolumes()
        Dim thenode As TreeNode = TreeView1.SelectedNode
        Dim thepair As clsTreeNodeZ = treeStuff.nodeDict(thenode.Tag)

        Dim newdia As frmXsectPlotVolumesSurfaces11 = New frmXsectPlotVolumesSurfaces11
        newdia.passedInClass = thepair.dataClass

        newdia.UserForm_Initialize()

        newdia.writetoform()
        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then
            newdia.readfromform()
            newdia.passedInClass.dateTimeofEdit = "hello"

            thepair.isDummy = False

            thepair.writeNodeText()
            Me.showUpdateButton()
            Me.update()


        Else

        End If

    End Sub

    ''' <summary>
    ''' Adds a symbols item. roadname is handed to the dialog before UserForm_Initialize, so
    ''' initialisation can use it.
    ''' </summary>
    Private Sub cmdSymbols_Click(sender As Object, e As EventArgs)
        Dim newdia As New frmxsectplotsymbols17
        newdia.roadname = roadname
        newdia.passedInClass = New clsfrmxsectplotsymbols17

        newdia.UserForm_Initialize()

        If Bricscad.ApplicationServices.Application.ShowModalDialog(Me, newdia, False) = System.Windows.Forms.DialogResult.OK Then

            newdia.readfromform()
            newdia.passedInClass.dateTimeofEdit = "hello"
            newdia.passedInClass.data.txtIDrawingID = getNextPlotItemID()


            addedClass = newdia.passedInClass

        Else
            editCancelled = True
        End If
    End Sub

End Class
