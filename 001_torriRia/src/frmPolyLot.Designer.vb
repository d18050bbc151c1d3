<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPolyLot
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
        Me.components = New System.ComponentModel.Container()
        Me.lblCboCurrentItem = New System.Windows.Forms.Label()
        Me.cboCurrentItem = New System.Windows.Forms.ComboBox()
        Me.cmdAddLot = New System.Windows.Forms.Button()
        Me.cmdDeleteLot = New System.Windows.Forms.Button()
        Me.cmdPick = New System.Windows.Forms.Button()
        Me.lblCboLayerName = New System.Windows.Forms.Label()
        Me.cboLayerName = New System.Windows.Forms.ComboBox()
        Me.lblCboTextStyle = New System.Windows.Forms.Label()
        Me.cboTextStyle = New System.Windows.Forms.ComboBox()
        Me.lblTxtdTextHeight = New System.Windows.Forms.Label()
        Me.txtdTextHeight = New System.Windows.Forms.TextBox()
        Me.lblCboSurface1 = New System.Windows.Forms.Label()
        Me.cboSurface1 = New System.Windows.Forms.ComboBox()
        Me.lblCboSurface2 = New System.Windows.Forms.Label()
        Me.cboSurface2 = New System.Windows.Forms.ComboBox()
        Me.lblCboALignment = New System.Windows.Forms.Label()
        Me.cboALignment = New System.Windows.Forms.ComboBox()
        Me.lblTxtdMaxOffset = New System.Windows.Forms.Label()
        Me.txtdMaxOffset = New System.Windows.Forms.TextBox()
        Me.lblTxtDistToSwale = New System.Windows.Forms.Label()
        Me.txtDistToSwale = New System.Windows.Forms.TextBox()
        Me.lblTxtDistToBuild = New System.Windows.Forms.Label()
        Me.txtDistToBuild = New System.Windows.Forms.TextBox()
        Me.lblCboPolylinePointsLabelStyle = New System.Windows.Forms.Label()
        Me.cboPolylinePointsLabelStyle = New System.Windows.Forms.ComboBox()
        Me.cmdEditPointsLabelStyle = New System.Windows.Forms.Button()
        Me.flexDefaults = New System.Windows.Forms.DataGridView()
        Me.colDefault = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSetting = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdAddSide1 = New System.Windows.Forms.Button()
        Me.cmdAddSide2 = New System.Windows.Forms.Button()
        Me.cmdDeleteSide1 = New System.Windows.Forms.Button()
        Me.cmdDeleteSide2 = New System.Windows.Forms.Button()
        Me.cmdAddRandom = New System.Windows.Forms.Button()
        Me.cmdAddOnside = New System.Windows.Forms.Button()
        Me.chkAutoZoom = New System.Windows.Forms.CheckBox()
        Me.lblTxtDWindowSize = New System.Windows.Forms.Label()
        Me.txtDWindowSize = New System.Windows.Forms.TextBox()
        Me.cmdZoomPt = New System.Windows.Forms.Button()
        Me.cmdZoomPan = New System.Windows.Forms.Button()
        Me.cmdDraw = New System.Windows.Forms.Button()
        Me.gridCoords = New System.Windows.Forms.DataGridView()
        Me.colPointNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSource = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPointSetting = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        'lblCboCurrentItem
        Me.lblCboCurrentItem.AutoSize = True
        Me.lblCboCurrentItem.Location = New System.Drawing.Point(12, 15)
        Me.lblCboCurrentItem.Name = "lblCboCurrentItem"
        Me.lblCboCurrentItem.TabIndex = 0
        Me.lblCboCurrentItem.Text = "Lot"
        'cboCurrentItem
        Me.cboCurrentItem.Location = New System.Drawing.Point(172, 12)
        Me.cboCurrentItem.Name = "cboCurrentItem"
        Me.cboCurrentItem.Size = New System.Drawing.Size(300, 21)
        Me.cboCurrentItem.TabIndex = 1
        Me.cboCurrentItem.FormattingEnabled = True
        Me.cboCurrentItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'cmdAddLot
        Me.cmdAddLot.Location = New System.Drawing.Point(12, 39)
        Me.cmdAddLot.Name = "cmdAddLot"
        Me.cmdAddLot.Size = New System.Drawing.Size(110, 23)
        Me.cmdAddLot.TabIndex = 2
        Me.cmdAddLot.Text = "Add lot"
        Me.cmdAddLot.UseVisualStyleBackColor = True
        'cmdDeleteLot
        Me.cmdDeleteLot.Location = New System.Drawing.Point(12, 68)
        Me.cmdDeleteLot.Name = "cmdDeleteLot"
        Me.cmdDeleteLot.Size = New System.Drawing.Size(110, 23)
        Me.cmdDeleteLot.TabIndex = 3
        Me.cmdDeleteLot.Text = "Delete lot"
        Me.cmdDeleteLot.UseVisualStyleBackColor = True
        'cmdPick
        Me.cmdPick.Location = New System.Drawing.Point(12, 97)
        Me.cmdPick.Name = "cmdPick"
        Me.cmdPick.Size = New System.Drawing.Size(110, 23)
        Me.cmdPick.TabIndex = 4
        Me.cmdPick.Text = "Pick lot"
        Me.cmdPick.UseVisualStyleBackColor = True
        'lblCboLayerName
        Me.lblCboLayerName.AutoSize = True
        Me.lblCboLayerName.Location = New System.Drawing.Point(12, 129)
        Me.lblCboLayerName.Name = "lblCboLayerName"
        Me.lblCboLayerName.TabIndex = 5
        Me.lblCboLayerName.Text = "Layer"
        'cboLayerName
        Me.cboLayerName.Location = New System.Drawing.Point(172, 126)
        Me.cboLayerName.Name = "cboLayerName"
        Me.cboLayerName.Size = New System.Drawing.Size(300, 21)
        Me.cboLayerName.TabIndex = 6
        Me.cboLayerName.FormattingEnabled = True
        'lblCboTextStyle
        Me.lblCboTextStyle.AutoSize = True
        Me.lblCboTextStyle.Location = New System.Drawing.Point(12, 156)
        Me.lblCboTextStyle.Name = "lblCboTextStyle"
        Me.lblCboTextStyle.TabIndex = 7
        Me.lblCboTextStyle.Text = "Text style"
        'cboTextStyle
        Me.cboTextStyle.Location = New System.Drawing.Point(172, 153)
        Me.cboTextStyle.Name = "cboTextStyle"
        Me.cboTextStyle.Size = New System.Drawing.Size(300, 21)
        Me.cboTextStyle.TabIndex = 8
        Me.cboTextStyle.FormattingEnabled = True
        'lblTxtdTextHeight
        Me.lblTxtdTextHeight.AutoSize = True
        Me.lblTxtdTextHeight.Location = New System.Drawing.Point(12, 183)
        Me.lblTxtdTextHeight.Name = "lblTxtdTextHeight"
        Me.lblTxtdTextHeight.TabIndex = 9
        Me.lblTxtdTextHeight.Text = "Text height"
        'txtdTextHeight
        Me.txtdTextHeight.Location = New System.Drawing.Point(172, 180)
        Me.txtdTextHeight.Name = "txtdTextHeight"
        Me.txtdTextHeight.Size = New System.Drawing.Size(300, 21)
        Me.txtdTextHeight.TabIndex = 10
        'lblCboSurface1
        Me.lblCboSurface1.AutoSize = True
        Me.lblCboSurface1.Location = New System.Drawing.Point(12, 210)
        Me.lblCboSurface1.Name = "lblCboSurface1"
        Me.lblCboSurface1.TabIndex = 11
        Me.lblCboSurface1.Text = "Surface 1"
        'cboSurface1
        Me.cboSurface1.Location = New System.Drawing.Point(172, 207)
        Me.cboSurface1.Name = "cboSurface1"
        Me.cboSurface1.Size = New System.Drawing.Size(300, 21)
        Me.cboSurface1.TabIndex = 12
        Me.cboSurface1.FormattingEnabled = True
        'lblCboSurface2
        Me.lblCboSurface2.AutoSize = True
        Me.lblCboSurface2.Location = New System.Drawing.Point(12, 237)
        Me.lblCboSurface2.Name = "lblCboSurface2"
        Me.lblCboSurface2.TabIndex = 13
        Me.lblCboSurface2.Text = "Surface 2"
        'cboSurface2
        Me.cboSurface2.Location = New System.Drawing.Point(172, 234)
        Me.cboSurface2.Name = "cboSurface2"
        Me.cboSurface2.Size = New System.Drawing.Size(300, 21)
        Me.cboSurface2.TabIndex = 14
        Me.cboSurface2.FormattingEnabled = True
        'lblCboALignment
        Me.lblCboALignment.AutoSize = True
        Me.lblCboALignment.Location = New System.Drawing.Point(12, 264)
        Me.lblCboALignment.Name = "lblCboALignment"
        Me.lblCboALignment.TabIndex = 15
        Me.lblCboALignment.Text = "Alignment"
        'cboALignment
        Me.cboALignment.Location = New System.Drawing.Point(172, 261)
        Me.cboALignment.Name = "cboALignment"
        Me.cboALignment.Size = New System.Drawing.Size(300, 21)
        Me.cboALignment.TabIndex = 16
        Me.cboALignment.FormattingEnabled = True
        'lblTxtdMaxOffset
        Me.lblTxtdMaxOffset.AutoSize = True
        Me.lblTxtdMaxOffset.Location = New System.Drawing.Point(12, 291)
        Me.lblTxtdMaxOffset.Name = "lblTxtdMaxOffset"
        Me.lblTxtdMaxOffset.TabIndex = 17
        Me.lblTxtdMaxOffset.Text = "Maximum offset"
        'txtdMaxOffset
        Me.txtdMaxOffset.Location = New System.Drawing.Point(172, 288)
        Me.txtdMaxOffset.Name = "txtdMaxOffset"
        Me.txtdMaxOffset.Size = New System.Drawing.Size(300, 21)
        Me.txtdMaxOffset.TabIndex = 18
        'lblTxtDistToSwale
        Me.lblTxtDistToSwale.AutoSize = True
        Me.lblTxtDistToSwale.Location = New System.Drawing.Point(12, 318)
        Me.lblTxtDistToSwale.Name = "lblTxtDistToSwale"
        Me.lblTxtDistToSwale.TabIndex = 19
        Me.lblTxtDistToSwale.Text = "Distance to swale"
        'txtDistToSwale
        Me.txtDistToSwale.Location = New System.Drawing.Point(172, 315)
        Me.txtDistToSwale.Name = "txtDistToSwale"
        Me.txtDistToSwale.Size = New System.Drawing.Size(300, 21)
        Me.txtDistToSwale.TabIndex = 20
        'lblTxtDistToBuild
        Me.lblTxtDistToBuild.AutoSize = True
        Me.lblTxtDistToBuild.Location = New System.Drawing.Point(12, 345)
        Me.lblTxtDistToBuild.Name = "lblTxtDistToBuild"
        Me.lblTxtDistToBuild.TabIndex = 21
        Me.lblTxtDistToBuild.Text = "Distance to building"
        'txtDistToBuild
        Me.txtDistToBuild.Location = New System.Drawing.Point(172, 342)
        Me.txtDistToBuild.Name = "txtDistToBuild"
        Me.txtDistToBuild.Size = New System.Drawing.Size(300, 21)
        Me.txtDistToBuild.TabIndex = 22
        'lblCboPolylinePointsLabelStyle
        Me.lblCboPolylinePointsLabelStyle.AutoSize = True
        Me.lblCboPolylinePointsLabelStyle.Location = New System.Drawing.Point(12, 372)
        Me.lblCboPolylinePointsLabelStyle.Name = "lblCboPolylinePointsLabelStyle"
        Me.lblCboPolylinePointsLabelStyle.TabIndex = 23
        Me.lblCboPolylinePointsLabelStyle.Text = "Points label style"
        'cboPolylinePointsLabelStyle
        Me.cboPolylinePointsLabelStyle.Location = New System.Drawing.Point(172, 369)
        Me.cboPolylinePointsLabelStyle.Name = "cboPolylinePointsLabelStyle"
        Me.cboPolylinePointsLabelStyle.Size = New System.Drawing.Size(300, 21)
        Me.cboPolylinePointsLabelStyle.TabIndex = 24
        Me.cboPolylinePointsLabelStyle.FormattingEnabled = True
        'cmdEditPointsLabelStyle
        Me.cmdEditPointsLabelStyle.Location = New System.Drawing.Point(12, 396)
        Me.cmdEditPointsLabelStyle.Name = "cmdEditPointsLabelStyle"
        Me.cmdEditPointsLabelStyle.Size = New System.Drawing.Size(110, 23)
        Me.cmdEditPointsLabelStyle.TabIndex = 25
        Me.cmdEditPointsLabelStyle.Text = "Edit label style"
        Me.cmdEditPointsLabelStyle.UseVisualStyleBackColor = True
        'flexDefaults
        Me.flexDefaults.Location = New System.Drawing.Point(496, 12)
        Me.flexDefaults.Name = "flexDefaults"
        Me.flexDefaults.Size = New System.Drawing.Size(460, 180)
        Me.flexDefaults.TabIndex = 26
        Me.flexDefaults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexDefaults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDefault, Me.colSetting})
        'colDefault
        Me.colDefault.HeaderText = "Default"
        Me.colDefault.Name = "colDefault"
        'colSetting
        Me.colSetting.HeaderText = "Setting"
        Me.colSetting.Name = "colSetting"
        'GroupBox1
        Me.GroupBox1.Location = New System.Drawing.Point(496, 198)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(460, 200)
        Me.GroupBox1.TabIndex = 27
        Me.GroupBox1.Text = "Points"
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Controls.Add(Me.cmdAddSide1)
        Me.GroupBox1.Controls.Add(Me.cmdAddSide2)
        Me.GroupBox1.Controls.Add(Me.cmdDeleteSide1)
        Me.GroupBox1.Controls.Add(Me.cmdDeleteSide2)
        Me.GroupBox1.Controls.Add(Me.cmdAddRandom)
        Me.GroupBox1.Controls.Add(Me.cmdAddOnside)
        'cmdAddSide1
        Me.cmdAddSide1.Location = New System.Drawing.Point(10, 20)
        Me.cmdAddSide1.Name = "cmdAddSide1"
        Me.cmdAddSide1.Size = New System.Drawing.Size(110, 23)
        Me.cmdAddSide1.TabIndex = 28
        Me.cmdAddSide1.Text = "Add side 1"
        Me.cmdAddSide1.UseVisualStyleBackColor = True
        'cmdAddSide2
        Me.cmdAddSide2.Location = New System.Drawing.Point(10, 49)
        Me.cmdAddSide2.Name = "cmdAddSide2"
        Me.cmdAddSide2.Size = New System.Drawing.Size(110, 23)
        Me.cmdAddSide2.TabIndex = 29
        Me.cmdAddSide2.Text = "Add side 2"
        Me.cmdAddSide2.UseVisualStyleBackColor = True
        'cmdDeleteSide1
        Me.cmdDeleteSide1.Location = New System.Drawing.Point(10, 78)
        Me.cmdDeleteSide1.Name = "cmdDeleteSide1"
        Me.cmdDeleteSide1.Size = New System.Drawing.Size(110, 23)
        Me.cmdDeleteSide1.TabIndex = 30
        Me.cmdDeleteSide1.Text = "Delete side 1"
        Me.cmdDeleteSide1.UseVisualStyleBackColor = True
        'cmdDeleteSide2
        Me.cmdDeleteSide2.Location = New System.Drawing.Point(10, 107)
        Me.cmdDeleteSide2.Name = "cmdDeleteSide2"
        Me.cmdDeleteSide2.Size = New System.Drawing.Size(110, 23)
        Me.cmdDeleteSide2.TabIndex = 31
        Me.cmdDeleteSide2.Text = "Delete side 2"
        Me.cmdDeleteSide2.UseVisualStyleBackColor = True
        'cmdAddRandom
        Me.cmdAddRandom.Location = New System.Drawing.Point(10, 136)
        Me.cmdAddRandom.Name = "cmdAddRandom"
        Me.cmdAddRandom.Size = New System.Drawing.Size(110, 23)
        Me.cmdAddRandom.TabIndex = 32
        Me.cmdAddRandom.Text = "Add random point"
        Me.cmdAddRandom.UseVisualStyleBackColor = True
        'cmdAddOnside
        Me.cmdAddOnside.Location = New System.Drawing.Point(10, 165)
        Me.cmdAddOnside.Name = "cmdAddOnside"
        Me.cmdAddOnside.Size = New System.Drawing.Size(110, 23)
        Me.cmdAddOnside.TabIndex = 33
        Me.cmdAddOnside.Text = "Add point on side"
        Me.cmdAddOnside.UseVisualStyleBackColor = True
        'chkAutoZoom
        Me.chkAutoZoom.AutoSize = True
        Me.chkAutoZoom.Location = New System.Drawing.Point(496, 404)
        Me.chkAutoZoom.Name = "chkAutoZoom"
        Me.chkAutoZoom.TabIndex = 34
        Me.chkAutoZoom.Text = "Auto zoom"
        Me.chkAutoZoom.UseVisualStyleBackColor = True
        'lblTxtDWindowSize
        Me.lblTxtDWindowSize.AutoSize = True
        Me.lblTxtDWindowSize.Location = New System.Drawing.Point(496, 433)
        Me.lblTxtDWindowSize.Name = "lblTxtDWindowSize"
        Me.lblTxtDWindowSize.TabIndex = 35
        Me.lblTxtDWindowSize.Text = "Zoom window size"
        'txtDWindowSize
        Me.txtDWindowSize.Location = New System.Drawing.Point(656, 430)
        Me.txtDWindowSize.Name = "txtDWindowSize"
        Me.txtDWindowSize.Size = New System.Drawing.Size(300, 21)
        Me.txtDWindowSize.TabIndex = 36
        'cmdZoomPt
        Me.cmdZoomPt.Location = New System.Drawing.Point(496, 457)
        Me.cmdZoomPt.Name = "cmdZoomPt"
        Me.cmdZoomPt.Size = New System.Drawing.Size(110, 23)
        Me.cmdZoomPt.TabIndex = 37
        Me.cmdZoomPt.Text = "Zoom to point"
        Me.cmdZoomPt.UseVisualStyleBackColor = True
        'cmdZoomPan
        Me.cmdZoomPan.Location = New System.Drawing.Point(496, 486)
        Me.cmdZoomPan.Name = "cmdZoomPan"
        Me.cmdZoomPan.Size = New System.Drawing.Size(110, 23)
        Me.cmdZoomPan.TabIndex = 38
        Me.cmdZoomPan.Text = "Zoom and pan"
        Me.cmdZoomPan.UseVisualStyleBackColor = True
        'cmdDraw
        Me.cmdDraw.Location = New System.Drawing.Point(496, 515)
        Me.cmdDraw.Name = "cmdDraw"
        Me.cmdDraw.Size = New System.Drawing.Size(110, 23)
        Me.cmdDraw.TabIndex = 39
        Me.cmdDraw.Text = "Draw"
        Me.cmdDraw.UseVisualStyleBackColor = True
        'gridCoords
        Me.gridCoords.Location = New System.Drawing.Point(496, 544)
        Me.gridCoords.Name = "gridCoords"
        Me.gridCoords.Size = New System.Drawing.Size(460, 180)
        Me.gridCoords.TabIndex = 40
        Me.gridCoords.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridCoords.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPointNo, Me.colSource, Me.colPointSetting})
        'colPointNo
        Me.colPointNo.HeaderText = "Point"
        Me.colPointNo.Name = "colPointNo"
        'colSource
        Me.colSource.HeaderText = "Source"
        Me.colSource.Name = "colSource"
        'colPointSetting
        Me.colPointSetting.HeaderText = "Setting"
        Me.colPointSetting.Name = "colPointSetting"
        'ContextMenuStrip1
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(881, 736)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 41
        Me.cmdCancel.Text = "Close"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'frmPolyLot
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(968, 771)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.gridCoords)
        Me.Controls.Add(Me.cmdDraw)
        Me.Controls.Add(Me.cmdZoomPan)
        Me.Controls.Add(Me.cmdZoomPt)
        Me.Controls.Add(Me.txtDWindowSize)
        Me.Controls.Add(Me.lblTxtDWindowSize)
        Me.Controls.Add(Me.chkAutoZoom)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.flexDefaults)
        Me.Controls.Add(Me.cmdEditPointsLabelStyle)
        Me.Controls.Add(Me.cboPolylinePointsLabelStyle)
        Me.Controls.Add(Me.lblCboPolylinePointsLabelStyle)
        Me.Controls.Add(Me.txtDistToBuild)
        Me.Controls.Add(Me.lblTxtDistToBuild)
        Me.Controls.Add(Me.txtDistToSwale)
        Me.Controls.Add(Me.lblTxtDistToSwale)
        Me.Controls.Add(Me.txtdMaxOffset)
        Me.Controls.Add(Me.lblTxtdMaxOffset)
        Me.Controls.Add(Me.cboALignment)
        Me.Controls.Add(Me.lblCboALignment)
        Me.Controls.Add(Me.cboSurface2)
        Me.Controls.Add(Me.lblCboSurface2)
        Me.Controls.Add(Me.cboSurface1)
        Me.Controls.Add(Me.lblCboSurface1)
        Me.Controls.Add(Me.txtdTextHeight)
        Me.Controls.Add(Me.lblTxtdTextHeight)
        Me.Controls.Add(Me.cboTextStyle)
        Me.Controls.Add(Me.lblCboTextStyle)
        Me.Controls.Add(Me.cboLayerName)
        Me.Controls.Add(Me.lblCboLayerName)
        Me.Controls.Add(Me.cmdPick)
        Me.Controls.Add(Me.cmdDeleteLot)
        Me.Controls.Add(Me.cmdAddLot)
        Me.Controls.Add(Me.cboCurrentItem)
        Me.Controls.Add(Me.lblCboCurrentItem)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPolyLot"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Plate Editor"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblCboCurrentItem As System.Windows.Forms.Label
    Friend WithEvents cboCurrentItem As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAddLot As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteLot As System.Windows.Forms.Button
    Friend WithEvents cmdPick As System.Windows.Forms.Button
    Friend WithEvents lblCboLayerName As System.Windows.Forms.Label
    Friend WithEvents cboLayerName As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboTextStyle As System.Windows.Forms.Label
    Friend WithEvents cboTextStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtdTextHeight As System.Windows.Forms.Label
    Friend WithEvents txtdTextHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblCboSurface1 As System.Windows.Forms.Label
    Friend WithEvents cboSurface1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboSurface2 As System.Windows.Forms.Label
    Friend WithEvents cboSurface2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboALignment As System.Windows.Forms.Label
    Friend WithEvents cboALignment As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtdMaxOffset As System.Windows.Forms.Label
    Friend WithEvents txtdMaxOffset As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDistToSwale As System.Windows.Forms.Label
    Friend WithEvents txtDistToSwale As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtDistToBuild As System.Windows.Forms.Label
    Friend WithEvents txtDistToBuild As System.Windows.Forms.TextBox
    Friend WithEvents lblCboPolylinePointsLabelStyle As System.Windows.Forms.Label
    Friend WithEvents cboPolylinePointsLabelStyle As System.Windows.Forms.ComboBox
    Friend WithEvents cmdEditPointsLabelStyle As System.Windows.Forms.Button
    Friend WithEvents flexDefaults As System.Windows.Forms.DataGridView
    Friend WithEvents colDefault As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSetting As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAddSide1 As System.Windows.Forms.Button
    Friend WithEvents cmdAddSide2 As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteSide1 As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteSide2 As System.Windows.Forms.Button
    Friend WithEvents cmdAddRandom As System.Windows.Forms.Button
    Friend WithEvents cmdAddOnside As System.Windows.Forms.Button
    Friend WithEvents chkAutoZoom As System.Windows.Forms.CheckBox
    Friend WithEvents lblTxtDWindowSize As System.Windows.Forms.Label
    Friend WithEvents txtDWindowSize As System.Windows.Forms.TextBox
    Friend WithEvents cmdZoomPt As System.Windows.Forms.Button
    Friend WithEvents cmdZoomPan As System.Windows.Forms.Button
    Friend WithEvents cmdDraw As System.Windows.Forms.Button
    Friend WithEvents gridCoords As System.Windows.Forms.DataGridView
    Friend WithEvents colPointNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSource As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPointSetting As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
