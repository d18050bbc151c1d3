' Edits the crosssection plot settings held in passedinclass.data: chainages, three checkboxes, a
' drawing ID and two lists (offsets and codes) shown in grids. writeToForm copies the data object
' into the controls, and readFromForm copies the controls back. passedinclass must be assigned
' before either is called. OK and Cancel only set DialogResult.
Option Compare Text

Public Class frmXsectPlotOffsets14


    ''' <summary>
    ''' Must be set by the caller before writeToForm or readFromForm, since both dereference its
    ''' data object.
    ''' </summary>
    Public passedinclass As clsfrmXsectplotOffsets14

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' On a form shown with ShowDialog, setting DialogResult closes it and returns this value
        ' to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Sub setupcaptions()
        Me.Label2.Text = modPublics.zdat.variableItems.returnString(97, "End Chainage")
        Me.Label1.Text = modPublics.zdat.variableItems.returnString(85, "Start Chainage")

        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub frmXsectPlotOffsets14_Load(sender As Object, e As EventArgs) Handles Me.Load
        setupcaptions()
    End Sub

    Sub userForm_Initialize()
        ' Load calls only setupcaptions, so the caller must run this itself to fill the first
        ' codes column with template IDs.
        zdat.templateIDS.fillCombo(flexCodes.Columns.Item(0))

    End Sub

    Sub writeToForm()
    	Dim loc As clsfrmXsectplotOffsets14Data
    
    	loc = passedinclass.data
    	With loc
            ' At least one integer digit and up to three decimals, so 2 gives "2" and 0.25 gives
            ' "0.25".
            Me.txtDStartChainage.Text = Trim(Format(.txtDStartChainage, "#####0.###"))
            Me.txtDEndChainage.Text = Trim(Format(.txtDEndChainage, "#####0.###"))
            modStandardRoutines.SetCheckBox01(.chkIgnoreOffsets, chkIgnoreOffsets)
            modStandardRoutines.SetCheckBox01(.chkCodesactive, chkCodesactive)
            modStandardRoutines.SetCheckBox01(.chkOffsetsActive, chkOffsetsActive)
            ' Str$ puts a leading space before non-negative numbers, which Trim removes, so 7
            ' gives "7".
            Me.txtIDrawingID.Text = Trim(Str$(.txtIDrawingID))

            ' Starting at -1 lets the first increment address row 0, and addrowtoflexIfNeeded runs
            ' before each write to that row.
            Dim Ii As Integer = -1
            For Each posLoc As Double In .offsets
                Ii = Ii + 1
                addrowtoflexIfNeeded(Ii, flexOffsets)
                flexOffsets.Rows(Ii).Cells(0).Value = Trim(myUtility.fPbFormat(posLoc, 10, 3))
            Next
            'populate Codes
            Ii = -1
            For Each theCode As String In .codes
                Ii = Ii + 1
                addrowtoflexIfNeeded(Ii, flexCodes)
                flexCodes.Rows(Ii).Cells(0).Value = theCode
            Next

        End With
        loc = Nothing
    End Sub
    Sub readFromForm()
    	Dim loc As clsfrmXsectplotOffsets14Data
    	dim theoffset as string 
    	loc = passedinclass.data
    	With loc
            .txtDStartChainage = myUVal(Me.txtDStartChainage.Text)
            .txtDEndChainage = myUVal(Me.txtDEndChainage.Text)
            .chkIgnoreOffsets = modStandardRoutines.readCheckBox01(chkIgnoreOffsets)
            .chkOffsetsActive = modStandardRoutines.readCheckBox01(chkOffsetsActive)
            .chkCodesactive = modStandardRoutines.readCheckBox01(chkCodesactive)
            ' Val reads only the leading number, so "12abc" gives 12 and "abc" gives 0.
            .txtIDrawingID = Val(Me.txtIDrawingID.Text)

            'read the offsets
            .offsets = New List(Of Double)
            ' Both lists are rebuilt on every read, so rows cleared in a grid drop out of the
            ' data.
            .codes = New List(Of String)

            For Ii As Integer = 0 To Me.flexOffsets.Rows.Count - 1
                theoffset = Trim(Me.flexOffsets.Rows(Ii).Cells(0).Value)
                If theoffset <> vbNullString Then
                    ' myUVal reads a decimal comma as a point, then only the leading number, so
                    ' "12,5m" gives 12.5 and "abc" gives 0.
                    .offsets.Add(myUVal(theoffset))
                End If
            Next
            'read the codes
            For Ii As Integer = 0 To Me.flexCodes.Rows.Count - 1
                theoffset = Trim(Me.flexCodes.Rows(Ii).Cells(0).Value)
                ' Blank and whitespace-only cells are skipped, but duplicate codes are kept.
                If theoffset <> vbNullString Then
                    .codes.Add(theoffset)
                End If
            Next

        End With
        loc = Nothing
    End Sub

    Private Sub flexCodes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexCodes.CellContentClick

    End Sub

    Private Sub flexCodes_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexCodes.DataError
        ' Stops the grid raising its default error, for example when a loaded code is not among
        ' the combo column's items.
        e.ThrowException = False
    End Sub
End Class
