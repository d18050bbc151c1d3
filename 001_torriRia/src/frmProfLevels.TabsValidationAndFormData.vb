' Runs a profile settings dialog. displayButtons shows or hides controls for the chosen profile
' type, road and line-work checkbox, then calls displayTabs to rebuild the tab strip from
' TABsSuck. checkForm validates only the sections whose controls are both visible and checked. On
' OK, ReadFromForm copies every control into passedInClass, and writeToForm fills the controls
' back from it. Change handlers do nothing while formLoading is True, and Option Compare Text
' makes every string comparison here case-insensitive, so "us" equals "US" and "design vc" matches
' the "Design VC" case.
Option Compare Text

Partial Public Class frmProfLevels
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the tab strip from scratch. Tab 1 is always added, tab 2 only when band text is
    ''' visible and checked, and tabs 3 and 4 only when VC details is visible and checked. Tab 3 is
    ''' also skipped for the US plot format and tab 4 for plotType "Drive". For example, with a
    ''' non-US format, VC details visible and checked, band text unchecked and plotType "Drive", the
    ''' result is tabs 1 and 3.
    ''' </summary>
    Public Sub displayTabs()
        Dim bng As Integer = TabControl1.TabPages.Count
        ' Removing from the last index down means each RemoveAt targets an index that still
        ' exists; the whole collection is emptied, so pages are never duplicated on repeated
        ' calls.
        For i As Integer = bng To 1 Step -1
            TabControl1.TabPages.RemoveAt(i - 1)
        Next
        TabControl1.TabPages.Add(TABsSuck(1))
        ' Visibility is tested before Checked because a hidden checkbox can still hold a checked
        ' value loaded from saved data, and its tab must stay off in that case.
        If chkDrawTextInBands.Visible = True Then
            If chkDrawTextInBands.Checked = True Then
                TabControl1.TabPages.Add(TABsSuck(2))
            End If
        End If
        If chkVCDetails.Visible = True Then
            If chkVCDetails.Checked = True Then
                If zdat.plotFormatProfiles <> "US" Then TabControl1.TabPages.Add(TABsSuck(3))
                If plotType <> "Drive" Then
                    TabControl1.TabPages.Add(TABsSuck(4))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Like the two handlers below, this is skipped while formLoading is True, so setting Checked
    ''' values during loading does not trigger rebuilds midway.
    ''' </summary>
    Private Sub chkDrawTextInBands_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDrawTextInBands.CheckedChanged
        If formLoading = True Then Exit Sub
        displayTabs()
    End Sub
    Private Sub chkVCDetails_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkVCDetails.CheckedChanged
        If formLoading = True Then Exit Sub
        displayTabs()
    End Sub
    Private Sub chkProfileLineWork_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkProfileLineWork.CheckedChanged
        If formLoading = True Then Exit Sub
        displayButtons()
    End Sub
    ''' <summary>
    ''' Applies the visibility rules in stages. It hides the controls that depend on a condition,
    ''' re-shows them for the road choice and the line-work checkbox, and then sets the
    ''' type-specific controls. It ends with displayTabs because the tabs depend on the visibility
    ''' settled here.
    ''' </summary>
    Public Sub displayButtons()

        Label25.Visible = False
        Label26.Visible = False
        txtDSuperEndCh.Visible = False
        txtDSuperSTartCh.Visible = False
        ' The txtDSuperEndCh and txtDSuperSTartCh boxes and their labels appear only when a
        ' specific road is chosen rather than the literal "(Current Road)".
        If cboRoadToUse.Text <> "(Current Road)" Then
            Label25.Visible = True
            Label26.Visible = True
            txtDSuperEndCh.Visible = True
            txtDSuperSTartCh.Visible = True
        End If

        Label16.Visible = False
        Label17.Visible = False

        cboLinesLayer.Visible = False
        txtDLineOffsetForDatumShift.Visible = False
        If chkProfileLineWork.Checked = True Then
            Label16.Visible = True
            Label17.Visible = True
            cboLinesLayer.Visible = True
            txtDLineOffsetForDatumShift.Visible = True
        End If
        Label15.Visible = False
        cboExistingSUrface.Visible = False
        Label14.Visible = False
        cboOffsetAlignment.Visible = False
        cboOffsetCode.Visible = False
        txtDFixedOffset.Visible = False
        chkVCDetails.Visible = False

        ' Moving cboOffsetCode and txtDFixedOffset onto cboOffsetAlignment's position makes
        ' whichever of the three inputs is visible sit in the same place beside Label14.
        cboOffsetCode.Location = cboOffsetAlignment.Location
        txtDFixedOffset.Location = cboOffsetAlignment.Location

        ' A non-blank type first shows the group and both checkboxes. The Case Else branch below
        ' hides them again when the type matches no case.
        If Trim(cboProfileType.Text) <> "" Then
            GroupBox5.Visible = True
            chkDrawTextInBands.Visible = True
            chkProfileLineWork.Visible = True
        End If

        ' The "Existing" and "Surface" cases show the surface picker. The Code, Offset or
        ' Alignment ending picks which single input shows and sets Label14's caption to match.
        ' Only "Design VC" shows chkVCDetails. "Design VC" and "Design Code" leave
        ' chkDrawTextInBands as set at the top, so it stays visible for a non-blank type.
        Select Case cboProfileType.Text
            Case "Design VC"
                Label15.Visible = False
                cboExistingSUrface.Visible = False
                Label14.Visible = False
                cboOffsetAlignment.Visible = False
                cboOffsetCode.Visible = False
                txtDFixedOffset.Visible = False
                chkVCDetails.Visible = True
                chkProfileLineWork.Visible = True

            Case "Design Code"
                Label15.Visible = False
                cboExistingSUrface.Visible = False
                Label14.Visible = True
                Label14.Text = "Code"
                cboOffsetAlignment.Visible = False
                cboOffsetCode.Visible = True
                txtDFixedOffset.Visible = False
                chkVCDetails.Visible = False
                chkProfileLineWork.Visible = True

            Case "Design Offset"
                Label15.Visible = False
                cboExistingSUrface.Visible = False
                Label14.Visible = True
                Label14.Text = "Offset"
                cboOffsetAlignment.Visible = False
                cboOffsetCode.Visible = False
                txtDFixedOffset.Visible = True
                chkVCDetails.Visible = False
                chkProfileLineWork.Visible = True
                chkDrawTextInBands.Visible = True

            Case "Design Offset Alignment"
                Label15.Visible = False
                cboExistingSUrface.Visible = False
                Label14.Visible = True
                Label14.Text = "Alignment"
                cboOffsetAlignment.Visible = True
                cboOffsetCode.Visible = False
                txtDFixedOffset.Visible = False
                chkVCDetails.Visible = False
                chkProfileLineWork.Visible = True
                chkDrawTextInBands.Visible = True

            Case "Existing C.L."
                Label15.Visible = True
                cboExistingSUrface.Visible = True
                Label14.Visible = False
                cboOffsetAlignment.Visible = False
                cboOffsetCode.Visible = False
                txtDFixedOffset.Visible = False
                chkVCDetails.Visible = False
                chkProfileLineWork.Visible = True
                chkDrawTextInBands.Visible = True

            Case "Existing Code"
                Label15.Visible = True
                cboExistingSUrface.Visible = True
                Label14.Visible = True
                Label14.Text = "Code"
                cboOffsetAlignment.Visible = False
                cboOffsetCode.Visible = True
                txtDFixedOffset.Visible = False
                chkVCDetails.Visible = False
                chkProfileLineWork.Visible = True
                chkDrawTextInBands.Visible = True

            Case "Existing Offset"
                Label15.Visible = True
                cboExistingSUrface.Visible = True
                Label14.Visible = True
                Label14.Text = "Offset"
                cboOffsetAlignment.Visible = False
                cboOffsetCode.Visible = False
                txtDFixedOffset.Visible = True
                chkVCDetails.Visible = False
                chkProfileLineWork.Visible = True
                chkDrawTextInBands.Visible = True

            Case "Existing Alignment"
                Label15.Visible = True
                cboExistingSUrface.Visible = True
                Label14.Visible = True
                Label14.Text = "Alignment"
                cboOffsetAlignment.Visible = True
                cboOffsetCode.Visible = False
                txtDFixedOffset.Visible = False
                chkVCDetails.Visible = False
                chkProfileLineWork.Visible = True
                chkDrawTextInBands.Visible = True

            ' Label14's caption is set here, but the label stays hidden because no offset input is
            ' shown for this type.
            Case "Surface at C.L."
                Label15.Visible = True
                cboExistingSUrface.Visible = True
                Label14.Visible = False
                Label14.Text = "Alignment"
                cboOffsetAlignment.Visible = False
                cboOffsetCode.Visible = False
                txtDFixedOffset.Visible = False
                chkVCDetails.Visible = False
                chkProfileLineWork.Visible = True
                chkDrawTextInBands.Visible = True

            Case "Surface at Code"
                Label15.Visible = True
                cboExistingSUrface.Visible = True
                Label14.Visible = True
                Label14.Text = "Code"
                cboOffsetAlignment.Visible = False
                cboOffsetCode.Visible = True
                txtDFixedOffset.Visible = False
                chkVCDetails.Visible = False
                chkProfileLineWork.Visible = True
                chkDrawTextInBands.Visible = True

            Case "Surface at Offset"
                Label15.Visible = True
                cboExistingSUrface.Visible = True
                Label14.Visible = True
                Label14.Text = "Offset"
                cboOffsetAlignment.Visible = False
                cboOffsetCode.Visible = False
                txtDFixedOffset.Visible = True
                chkVCDetails.Visible = False
                chkProfileLineWork.Visible = True
                chkDrawTextInBands.Visible = True

            Case "Surface at Alignment"
                Label15.Visible = True
                cboExistingSUrface.Visible = True
                Label14.Visible = True
                Label14.Text = "Alignment"
                cboOffsetAlignment.Visible = True
                cboOffsetCode.Visible = False
                txtDFixedOffset.Visible = False
                chkVCDetails.Visible = False
                chkProfileLineWork.Visible = True
                chkDrawTextInBands.Visible = True

            ' A blank type also lands here. Hiding the checkboxes makes the checks in checkForm
            ' pass for those sections and keeps displayTabs at tab 1, even if the line-work or VC
            ' boxes are still checked.
            Case Else
                chkDrawTextInBands.Visible = False
                chkVCDetails.Visible = False
                chkProfileLineWork.Visible = False
                Label16.Visible = False
                Label17.Visible = False

                cboLinesLayer.Visible = False
                txtDLineOffsetForDatumShift.Visible = False
                GroupBox5.Visible = False

        End Select

        ' Applied after the Select so the US format hides band text for every profile type. This
        ' keeps tab 2 off and makes checkBandText return True.
        If zdat.plotFormatProfiles = "US" Then
            chkDrawTextInBands.Visible = False
        End If
        displayTabs()

    End Sub
    Private Sub cboProfileType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboProfileType.SelectedIndexChanged
        If formLoading = True Then Exit Sub
        displayButtons()

    End Sub
    ''' <summary>
    ''' Runs the checks in a fixed order: band text, VC text, profile lines, then surface. The first
    ''' failure shows its message and returns False, and cmdOK_Click then leaves the dialog open. A
    ''' surface name is required only when the picker is visible, which happens only for the
    ''' Existing and Surface profile types.
    ''' </summary>
    Public Function checkForm() As Boolean
        If checkBandText() = False Then Return False
        If checkVCText() = False Then Return False
        If checkProfileStuff() = False Then Return False
        If cboExistingSUrface.Visible = True Then
            If Trim(cboExistingSUrface.Text) = "" Then
                MsgBox("Please specify a surface name", MsgBoxStyle.OkOnly, "Civil Site Design")
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Passes when line work is unchecked or hidden. Otherwise only an empty line-layer text fails.
    ''' </summary>
    Public Function checkProfileStuff() As Boolean

        If chkProfileLineWork.Checked = False Then Return True
        If chkProfileLineWork.Visible = False Then Return True

        If cboLinesLayer.Text = "" Then
            MsgBox("Error. Profile Line Layer is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return False
        End If
        Return True

    End Function
    Public Function checkVCText() As Boolean

        If chkVCDetails.Visible = False Then Return True
        If chkVCDetails.Checked = False Then Return True

        ' Val reads the leading numeric part of the text and gives 0 when there is none. So "2.5m"
        ' gives 2.5 and passes, while "abc" gives 0 and "0.005" is below 0.01, and both fail.
        If Val(txtDVCMidBandTextHeight.Text) < 0.01 Then
            MsgBox("Error. Text Height is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return False
        End If

        If cboVCTextLayerDefault.Text = "" Then
            MsgBox("Error. VC Text Layer is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return False
        End If

        If cboVCTextStyleMidBands.Text = "" Then
            MsgBox("Error. VC Text Style is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return False
        End If
        Return True

    End Function
    ''' <summary>
    ''' Checks the heading settings (height, style, layer) and then the row text settings (height,
    ''' style, layer) in that order. Each height must reach 0.01 after Val, and each style or layer
    ''' must be non-empty.
    ''' </summary>
    Public Function checkBandText() As Boolean

        If chkDrawTextInBands.Checked = False Then Return True
        If chkDrawTextInBands.Visible = False Then Return True

        If Val(txtDHeadingHeight.Text) < 0.01 Then
            MsgBox("Error. Text Height is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return False
        End If

        If cboHeadingStyle.Text = "" Then
            MsgBox("Error. Text Style is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return False
        End If

        If cboHeadingLayer.Text = "" Then
            MsgBox("Error. Heading Layer is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return False
        End If

        If Val(txtDTextHeight.Text) < 0.01 Then
            MsgBox("Error. Text Height is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return False
        End If

        If cboTextStyle.Text = "" Then
            MsgBox("Error. Text Style is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return False
        End If

        If cboTextLayer.Text = "" Then
            MsgBox("Error. Heading Layer is invalid", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return False
        End If

        Return True

    End Function
    ''' <summary>
    ''' DialogResult is set only after validation and ReadFromForm succeed. On a dialog shown
    ''' modally, setting it closes the form, so a caller that sees OK finds passedInClass already
    ''' updated.
    ''' </summary>
    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        If checkForm() = False Then Exit Sub
        ReadFromForm()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Copies every control into passedInClass, whether or not it is visible, so values in hidden
    ''' controls are saved as well. Checkboxes are stored as the strings "1" or "0", and numeric
    ''' boxes go through Val, so non-numeric text is saved as 0.
    ''' </summary>
    Public Sub ReadFromForm()

        With passedInClass
            .cboDecimals = cboDecimals.Text
            .cboExistingSUrface = cboExistingSUrface.Text
            .cboHeadingLayer = cboHeadingLayer.Text
            .cboHeadingStyle = cboHeadingStyle.Text
            .cboLinesLayer = cboLinesLayer.Text
            ' The stored alignment is the value myalign.guidstuffCH returns in read mode, not the
            ' raw combo text. writeToForm makes the matching call with GUIDSTuff.write.
            .cboOffsetAlignment = myalign.guidstuffCH(cboOffsetAlignment.Text, GUIDSTuff.read)
            .cboOffsetCode = cboOffsetCode.Text
            .cboProfileType = cboProfileType.Text
            .cboTextLayer = cboTextLayer.Text
            .cboTextStyle = cboTextStyle.Text
            .cboVCTextLayerDefault = cboVCTextLayerDefault.Text
            .cboVCTextStyleMidBands = cboVCTextStyleMidBands.Text
            If chkDrawTextInBands.Checked = True Then .chkDrawTextInBands = "1" Else .chkDrawTextInBands = "0"
            If chkProfileLineWork.Checked = True Then .chkProfileLineWork = "1" Else .chkProfileLineWork = "0"
            If chkVCDetails.Checked = True Then .chkVCDetails = "1" Else .chkVCDetails = "0"
            .txtDFixedOffset = Val(txtDFixedOffset.Text)
            .txtDHeadingHeight = Val(txtDHeadingHeight.Text)
            .txtDRowHeight = Val(txtDRowHeight.Text)
            .txtDTextHeight = Val(txtDTextHeight.Text)
            .txtDVCMidBandTextHeight = Val(txtDVCMidBandTextHeight.Text)
            .txtSHeadingLine1 = txtSHeadingLine1.Text
            .txtSHeadingLine2 = txtSHeadingLine2.Text
            .txtSTextPrefix = txtSTextPrefix.Text
            .txtSTextSuffix = txtSTextSuffix.Text
            .cboContinuationArrow = cboContinuationArrow.Text
            .cboContinuationArrowLayer = cboContinuationArrowLayer.Text
            .cboGradeLineLayer = cboGradeLineLayer.Text
            .cboLengthLineLayer = cboLengthLineLayer.Text
            .cboNormalArrow = cboNormalArrow.Text
            .cboNormalArrowLayer = cboNormalArrowLayer.Text
            .cboRoadToUse = cboRoadToUse.Text

            .txtDLineOffsetForDatumShift = Val(txtDLineOffsetForDatumShift.Text)
            .txtDSuperEndCh = Val(txtDSuperEndCh.Text)
            .txtDSuperSTartCh = Val(txtDSuperSTartCh.Text)
            .cboDisplayMethodLength = cboDisplayMethodLength.Text
            .cboGradeDisplayMethod = cboGradeDisplayMethod.Text
            .cboUSNormalArrowBlock = cboUSNormalArrowBlock.Text
            .cboUSContArrowBlock = cboUSCOntArrowBlock.Text
            .cboUSNormalLayer = cboUSNormalLayer.Text
            .cboUSContLayer = cboUSContLayer.Text

            ' Fresh lists replace the old ones before the grids are read, so calling this more
            ' than once never adds rows to lists that were already filled. Each grid feeds exactly
            ' one list.
            .vcItemsIP1 = New List(Of clsFrmProfLevelsVC0)
            .vcItemsHighLow6 = New List(Of clsFrmProfLevelsVC0)
            .vcItemsStartEnd5 = New List(Of clsFrmProfLevelsVC0)
            .vcItemsTangent4 = New List(Of clsFrmProfLevelsVC0)
            .vcalignStartEnd7 = New List(Of clsFrmProfLevelsVC0)
            Call readvcitems(.vcItemsIP1, FlexSimpleVC)
            Call readvcitems(.vcItemsHighLow6, flexHighLow)
            Call readvcitems(.vcItemsTangent4, flexVCTangents)
            Call readvcitems(.vcItemsStartEnd5, flexvcstartend)
            Call readvcitems(.vcalignStartEnd7, flexAlignStartEnd)

            .gradeItems2 = New List(Of clsFrmProflevelsItemSelect)
            .lengthItems3 = New List(Of clsFrmProflevelsItemSelect)
            Call readStandardItems(.gradeItems2, flexGradesText)
            Call readStandardItems(.lengthItems3, flexLengthText)


        End With

    End Sub
    ''' <summary>
    ''' Turns each grid row with a non-blank first cell into one item, appended in row order. VB's
    ''' Trim returns "" for an empty cell value, so blank rows and the grid's uncommitted new row
    ''' are skipped. Columns 0 to 5 hold item number, prefix, suffix, decimals, override layer and
    ''' text height; columns 6 and 7 hold the active and merge flags.
    ''' </summary>
    Public Sub readvcitems(ByVal itemsFromFlex As List(Of clsFrmProfLevelsVC0), ByVal flex As DataGridView)

        Dim item As clsFrmProfLevelsVC0

        For i As Integer = 0 To flex.Rows.Count - 1
            If Trim(flex.Rows(i).Cells(0).Value) <> "" Then
                item = New clsFrmProfLevelsVC0
                ' The item is added before its fields are filled; the list holds the same object,
                ' so the assignments below still show up in it.
                itemsFromFlex.Add(item)
                item.itemNo = flex.Rows(i).Cells(0).Value
                item.prefix = flex.Rows(i).Cells(1).Value
                item.suffix = flex.Rows(i).Cells(2).Value
                item.decimals = Val(flex.Rows(i).Cells(3).Value)
                item.overRideLayer = flex.Rows(i).Cells(4).Value
                item.textHt = Val(flex.Rows(i).Cells(5).Value)
                ' The flag defaults to "0" before the conversion. CBool turns an empty cell into
                ' False, and a value it cannot convert, such as "yes", throws and is caught, so
                ' the flag stays "0". "True" gives "1".
                item.chkActive = "0"
                Try
                    If CBool(flex.Rows(i).Cells(6).Value) = True Then
                        item.chkActive = "1"
                    Else
                        item.chkActive = "0"
                    End If
                Catch ex As Exception
                End Try
                item.chkMerge = "0"
                Try
                    If CBool(flex.Rows(i).Cells(7).Value) = True Then
                        item.chkMerge = "1"
                    Else
                        item.chkMerge = "0"
                    End If
                Catch ex As Exception
                End Try

            End If
        Next

    End Sub
    ''' <summary>
    ''' Follows the same row-skipping and flag rules as readvcitems, with a different column layout:
    ''' 4 is layer, 5 is style, 6 is text height, and column 7 decides whether show is "1" or "0".
    ''' </summary>
    Public Sub readStandardItems(ByVal listOfItems As List(Of clsFrmProflevelsItemSelect), ByVal flex As DataGridView)

        Dim item As clsFrmProflevelsItemSelect

        For i As Integer = 0 To flex.Rows.Count - 1
            If Trim(flex.Rows(i).Cells(0).Value) <> "" Then
                item = New clsFrmProflevelsItemSelect
                listOfItems.Add(item)
                item.item = flex.Rows(i).Cells(0).Value
                item.Prefix = flex.Rows(i).Cells(1).Value
                item.suffix = flex.Rows(i).Cells(2).Value
                item.decimals = Val(flex.Rows(i).Cells(3).Value)
                item.Layer = flex.Rows(i).Cells(4).Value
                item.Style = flex.Rows(i).Cells(5).Value
                item.textHt = Val(flex.Rows(i).Cells(6).Value)
                item.show = "0"
                Try
                    If CBool(flex.Rows(i).Cells(7).Value) = True Then
                        item.show = "1"
                    Else
                        item.show = "0"
                    End If
                Catch ex As Exception
                End Try


            End If
        Next

    End Sub
    ''' <summary>
    ''' Fills the controls from passedInClass, the reverse of ReadFromForm. Stored numbers are shown
    ''' as strings from myUtility.fPbFormat with arguments 10 and 3, then trimmed. The checkbox
    ''' strings are "1" for checked; any other value leaves the box unchecked.
    ''' </summary>
    Public Sub writeToForm()
        With passedInClass
            cboDecimals.Text = .cboDecimals
            cboExistingSUrface.Text = .cboExistingSUrface
            cboHeadingLayer.Text = .cboHeadingLayer
            cboHeadingStyle.Text = .cboHeadingStyle
            cboLinesLayer.Text = .cboLinesLayer
            cboOffsetAlignment.Text = myalign.guidstuffCH(.cboOffsetAlignment, GUIDSTuff.write)
            cboOffsetCode.Text = .cboOffsetCode
            cboProfileType.Text = .cboProfileType
            cboTextLayer.Text = .cboTextLayer
            cboTextStyle.Text = .cboTextStyle
            cboVCTextLayerDefault.Text = .cboVCTextLayerDefault
            cboVCTextStyleMidBands.Text = .cboVCTextStyleMidBands

            ' For the US plot format, the band text flag is cleared in passedInClass itself and
            ' not only on screen, so a later ReadFromForm also saves "0".
            If zdat.plotFormatProfiles = "US" Then
                .chkDrawTextInBands = "0"
                chkDrawTextInBands.Visible = False

            End If

            ' Setting Checked raises the CheckedChanged handlers above, which redraw the tabs or
            ' buttons unless formLoading is True.
            If .chkDrawTextInBands = "1" Then chkDrawTextInBands.Checked = True Else chkDrawTextInBands.Checked = False
            If .chkProfileLineWork = "1" Then chkProfileLineWork.Checked = True Else chkProfileLineWork.Checked = False
            If .chkVCDetails = "1" Then chkVCDetails.Checked = True Else chkVCDetails.Checked = False
            txtDFixedOffset.Text = Trim(myUtility.fPbFormat((.txtDFixedOffset), 10, 3))
            txtDHeadingHeight.Text = Trim(myUtility.fPbFormat((.txtDHeadingHeight), 10, 3))
            txtDRowHeight.Text = Trim(myUtility.fPbFormat((.txtDRowHeight), 10, 3))
            txtDTextHeight.Text = Trim(myUtility.fPbFormat((.txtDTextHeight), 10, 3))
            txtDVCMidBandTextHeight.Text = Trim(myUtility.fPbFormat((.txtDVCMidBandTextHeight), 10, 3))
            txtSHeadingLine1.Text = .txtSHeadingLine1
            txtSHeadingLine2.Text = .txtSHeadingLine2
            txtSTextPrefix.Text = .txtSTextPrefix
            txtSTextSuffix.Text = .txtSTextSuffix

            cboContinuationArrow.Text = .cboContinuationArrow
            cboContinuationArrowLayer.Text = .cboContinuationArrowLayer
            cboGradeLineLayer.Text = .cboGradeLineLayer
            cboLengthLineLayer.Text = .cboLengthLineLayer
            cboNormalArrow.Text = .cboNormalArrow
            cboNormalArrowLayer.Text = .cboNormalArrowLayer
            cboRoadToUse.Text = .cboRoadToUse


            txtDLineOffsetForDatumShift.Text = Trim(myUtility.fPbFormat((.txtDLineOffsetForDatumShift), 10, 3))
            txtDSuperEndCh.Text = Trim(myUtility.fPbFormat((.txtDSuperEndCh), 10, 3))
            txtDSuperSTartCh.Text = Trim(myUtility.fPbFormat((.txtDSuperSTartCh), 10, 3))

            cboDisplayMethodLength.Text = .cboDisplayMethodLength
            cboGradeDisplayMethod.Text = .cboGradeDisplayMethod
            cboUSNormalArrowBlock.Text = .cboUSNormalArrowBlock
            cboUSCOntArrowBlock.Text = .cboUSContArrowBlock
            cboUSNormalLayer.Text = .cboUSNormalLayer
            cboUSContLayer.Text = .cboUSContLayer

            ' The VC lists go straight to writeVCItems, but the grade and length grids are first
            ' emptied with clearFlex(…, False) and then filled by writeStandardItems.
            Call writeVCItems(.vcItemsIP1, flexSimpleVC)
            Call writeVCItems(.vcItemsHighLow6, flexHighLow)
            Call writeVCItems(.vcItemsTangent4, flexVCTangents)
            Call writeVCItems(.vcItemsStartEnd5, flexvcstartend)
            Call writeVCItems(.vcalignStartEnd7, flexAlignStartEnd)

            Call clearFlex(flexGradesText, False)
            Call clearFlex(flexLengthText, False)
            Call writeStandardItems(.gradeItems2, flexGradesText)
            Call writeStandardItems(.lengthItems3, flexLengthText)

        End With

    End Sub
End Class
