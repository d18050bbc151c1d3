<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProfTitleInformation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCboHeadingLocation = New System.Windows.Forms.Label()
        Me.cboHeadingLocation = New System.Windows.Forms.ComboBox()
        Me.lblTxtDDefaultLineSpacing = New System.Windows.Forms.Label()
        Me.txtDDefaultLineSpacing = New System.Windows.Forms.TextBox()
        Me.lblTxtDDistanceBelowPlot = New System.Windows.Forms.Label()
        Me.txtDDistanceBelowPlot = New System.Windows.Forms.TextBox()
        Me.lblTxtDXOffset = New System.Windows.Forms.Label()
        Me.txtDXOffset = New System.Windows.Forms.TextBox()
        Me.lblTxtIDrawingID = New System.Windows.Forms.Label()
        Me.txtIDrawingID = New System.Windows.Forms.TextBox()
        Me.flexItems = New System.Windows.Forms.DataGridView()
        Me.colLineNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colItemName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPrefix = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSuffix = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDecimals = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colShow = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.flexLines = New System.Windows.Forms.DataGridView()
        Me.colLineNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLayer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTextStyle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTextHeight = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lblCboHeadingLocation
        Me.lblCboHeadingLocation.AutoSize = True
        Me.lblCboHeadingLocation.Location = New System.Drawing.Point(12, 15)
        Me.lblCboHeadingLocation.Name = "lblCboHeadingLocation"
        Me.lblCboHeadingLocation.TabIndex = 0
        Me.lblCboHeadingLocation.Text = "Heading position"
        'cboHeadingLocation
        Me.cboHeadingLocation.Location = New System.Drawing.Point(172, 12)
        Me.cboHeadingLocation.Name = "cboHeadingLocation"
        Me.cboHeadingLocation.Size = New System.Drawing.Size(460, 21)
        Me.cboHeadingLocation.TabIndex = 1
        Me.cboHeadingLocation.FormattingEnabled = True
        Me.cboHeadingLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblTxtDDefaultLineSpacing
        Me.lblTxtDDefaultLineSpacing.AutoSize = True
        Me.lblTxtDDefaultLineSpacing.Location = New System.Drawing.Point(12, 42)
        Me.lblTxtDDefaultLineSpacing.Name = "lblTxtDDefaultLineSpacing"
        Me.lblTxtDDefaultLineSpacing.TabIndex = 2
        Me.lblTxtDDefaultLineSpacing.Text = "Line spacing"
        'txtDDefaultLineSpacing
        Me.txtDDefaultLineSpacing.Location = New System.Drawing.Point(172, 39)
        Me.txtDDefaultLineSpacing.Name = "txtDDefaultLineSpacing"
        Me.txtDDefaultLineSpacing.Size = New System.Drawing.Size(460, 21)
        Me.txtDDefaultLineSpacing.TabIndex = 3
        'lblTxtDDistanceBelowPlot
        Me.lblTxtDDistanceBelowPlot.AutoSize = True
        Me.lblTxtDDistanceBelowPlot.Location = New System.Drawing.Point(12, 69)
        Me.lblTxtDDistanceBelowPlot.Name = "lblTxtDDistanceBelowPlot"
        Me.lblTxtDDistanceBelowPlot.TabIndex = 4
        Me.lblTxtDDistanceBelowPlot.Text = "Distance below plot"
        'txtDDistanceBelowPlot
        Me.txtDDistanceBelowPlot.Location = New System.Drawing.Point(172, 66)
        Me.txtDDistanceBelowPlot.Name = "txtDDistanceBelowPlot"
        Me.txtDDistanceBelowPlot.Size = New System.Drawing.Size(460, 21)
        Me.txtDDistanceBelowPlot.TabIndex = 5
        'lblTxtDXOffset
        Me.lblTxtDXOffset.AutoSize = True
        Me.lblTxtDXOffset.Location = New System.Drawing.Point(12, 96)
        Me.lblTxtDXOffset.Name = "lblTxtDXOffset"
        Me.lblTxtDXOffset.TabIndex = 6
        Me.lblTxtDXOffset.Text = "X offset"
        'txtDXOffset
        Me.txtDXOffset.Location = New System.Drawing.Point(172, 93)
        Me.txtDXOffset.Name = "txtDXOffset"
        Me.txtDXOffset.Size = New System.Drawing.Size(460, 21)
        Me.txtDXOffset.TabIndex = 7
        'lblTxtIDrawingID
        Me.lblTxtIDrawingID.AutoSize = True
        Me.lblTxtIDrawingID.Location = New System.Drawing.Point(12, 123)
        Me.lblTxtIDrawingID.Name = "lblTxtIDrawingID"
        Me.lblTxtIDrawingID.TabIndex = 8
        Me.lblTxtIDrawingID.Text = "Drawing ID"
        'txtIDrawingID
        Me.txtIDrawingID.Location = New System.Drawing.Point(172, 120)
        Me.txtIDrawingID.Name = "txtIDrawingID"
        Me.txtIDrawingID.Size = New System.Drawing.Size(460, 21)
        Me.txtIDrawingID.TabIndex = 9
        'flexItems
        Me.flexItems.Location = New System.Drawing.Point(12, 147)
        Me.flexItems.Name = "flexItems"
        Me.flexItems.Size = New System.Drawing.Size(620, 180)
        Me.flexItems.TabIndex = 10
        Me.flexItems.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexItems.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLineNo, Me.colItemName, Me.colPrefix, Me.colSuffix, Me.colDecimals, Me.colShow})
        'colLineNo
        Me.colLineNo.HeaderText = "Line"
        Me.colLineNo.Name = "colLineNo"
        'colItemName
        Me.colItemName.HeaderText = "Item"
        Me.colItemName.Name = "colItemName"
        'colPrefix
        Me.colPrefix.HeaderText = "Prefix"
        Me.colPrefix.Name = "colPrefix"
        'colSuffix
        Me.colSuffix.HeaderText = "Suffix"
        Me.colSuffix.Name = "colSuffix"
        'colDecimals
        Me.colDecimals.HeaderText = "Decimals"
        Me.colDecimals.Name = "colDecimals"
        'colShow
        Me.colShow.HeaderText = "Show"
        Me.colShow.Name = "colShow"
        'flexLines
        Me.flexLines.Location = New System.Drawing.Point(12, 333)
        Me.flexLines.Name = "flexLines"
        Me.flexLines.Size = New System.Drawing.Size(620, 180)
        Me.flexLines.TabIndex = 11
        Me.flexLines.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexLines.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLineNumber, Me.colLayer, Me.colTextStyle, Me.colTextHeight})
        'colLineNumber
        Me.colLineNumber.HeaderText = "Line"
        Me.colLineNumber.Name = "colLineNumber"
        'colLayer
        Me.colLayer.HeaderText = "Layer"
        Me.colLayer.Name = "colLayer"
        'colTextStyle
        Me.colTextStyle.HeaderText = "Text style"
        Me.colTextStyle.Name = "colTextStyle"
        'colTextHeight
        Me.colTextHeight.HeaderText = "Text height"
        Me.colTextHeight.Name = "colTextHeight"
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(557, 525)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(474, 525)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 13
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmProfTitleInformation
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(644, 560)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.flexLines)
        Me.Controls.Add(Me.flexItems)
        Me.Controls.Add(Me.txtIDrawingID)
        Me.Controls.Add(Me.lblTxtIDrawingID)
        Me.Controls.Add(Me.txtDXOffset)
        Me.Controls.Add(Me.lblTxtDXOffset)
        Me.Controls.Add(Me.txtDDistanceBelowPlot)
        Me.Controls.Add(Me.lblTxtDDistanceBelowPlot)
        Me.Controls.Add(Me.txtDDefaultLineSpacing)
        Me.Controls.Add(Me.lblTxtDDefaultLineSpacing)
        Me.Controls.Add(Me.cboHeadingLocation)
        Me.Controls.Add(Me.lblCboHeadingLocation)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProfTitleInformation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Title Information"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblCboHeadingLocation As System.Windows.Forms.Label
    Friend WithEvents cboHeadingLocation As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtDDefaultLineSpacing As System.Windows.Forms.Label
    Friend WithEvents txtDDefaultLineSpacing As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDDistanceBelowPlot As System.Windows.Forms.Label
    Friend WithEvents txtDDistanceBelowPlot As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDXOffset As System.Windows.Forms.Label
    Friend WithEvents txtDXOffset As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtIDrawingID As System.Windows.Forms.Label
    Friend WithEvents txtIDrawingID As System.Windows.Forms.TextBox
    Friend WithEvents flexItems As System.Windows.Forms.DataGridView
    Friend WithEvents colLineNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colItemName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPrefix As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSuffix As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDecimals As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colShow As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents flexLines As System.Windows.Forms.DataGridView
    Friend WithEvents colLineNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLayer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTextStyle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTextHeight As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class
