' Builds a 24-row property editor on a panel the caller passes in and exposes it through IEditor2.
' The constructor creates a label and an input control for each row, plus pick buttons on the two
' chainage rows, and places them on that panel. It then attaches handlers. Every text box and
' combo box change goes to dataEdit, which raises the parameterless dataEditE. The two pick
' buttons raise buttonclick, carrying the start or end chainage text box. The only state beyond
' the controls is the string held in _Fid, which is set at construction and replaceable through
' fid. Everything depends on the constructor having run: the handlers and the panel layout exist
' only after New returns.
Imports System.Windows.Forms

''' <summary>
''' Implementing IEditor2 lets a host hold this editor through the interface and subscribe to its
''' two events without knowing the concrete control fields. The fields stay Public, so the host can
''' also read the entered values straight from the controls.
''' </summary>
Public Class clsEd2Tab24
    Implements IEditor2
    ''' <summary>
    ''' Backing store for the fid property. It is first set from the classID constructor argument
    ''' and can later be overwritten through the property setter. Nothing else in this class reads
    ''' it.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' Inside New, the name Panel1 means the parameter, not the field of the same name declared
    ''' below. The caller owns the panel. This constructor takes it over completely: it sets the
    ''' panel's location, size, font, name, padding, tab index and scrolling, so any values the
    ''' caller gave those properties are lost. The order of the steps is create, add, configure,
    ''' resume layout, then attach handlers.
    ''' </summary>
    Sub New(Panel1 As Panel, classID As String)
        ' Stored before any control exists, so fid already returns classID if a later step throws
        ' partway through building the form.
        _Fid = classID
        ' Controls are created row by row, and every label/input pair shares its _x suffix. The
        ' rows run from _x2 to _x25, which makes 24 rows. Rows _x2 and _x3 also get a pick button,
        ' for 50 controls in all.
        Me.Label022_x2 = New System.Windows.Forms.Label()
        Me.txtD022StartingChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd022StartingChainage_x2 = New System.Windows.Forms.Button()
        Me.Label022_x3 = New System.Windows.Forms.Label()
        Me.txtD022EndingChainage_x3 = New System.Windows.Forms.TextBox()
        Me.cmd022EndingChainage_x3 = New System.Windows.Forms.Button()
        Me.Label022_x4 = New System.Windows.Forms.Label()
        Me.cbo022AddBatterlink_x4 = New System.Windows.Forms.ComboBox()
        Me.Label022_x5 = New System.Windows.Forms.Label()
        Me.txtS022CutSlope1_x5 = New System.Windows.Forms.TextBox()
        Me.Label022_x6 = New System.Windows.Forms.Label()
        Me.txtS022FillSlope1_x6 = New System.Windows.Forms.TextBox()
        Me.Label022_x7 = New System.Windows.Forms.Label()
        Me.txtS022Foreslope1_x7 = New System.Windows.Forms.TextBox()
        Me.Label022_x8 = New System.Windows.Forms.Label()
        Me.txtS022ForeslopeWidth_x8 = New System.Windows.Forms.TextBox()
        Me.Label022_x9 = New System.Windows.Forms.Label()
        Me.txtS022BottomWidth_x9 = New System.Windows.Forms.TextBox()
        Me.Label022_x10 = New System.Windows.Forms.Label()
        Me.txtS022Backslope1_x10 = New System.Windows.Forms.TextBox()
        Me.Label022_x11 = New System.Windows.Forms.Label()
        Me.txtS022BackslopeWidth_x11 = New System.Windows.Forms.TextBox()
        Me.Label022_x12 = New System.Windows.Forms.Label()
        Me.cbo022RoundingOption_x12 = New System.Windows.Forms.ComboBox()
        Me.Label022_x13 = New System.Windows.Forms.Label()
        Me.cbo022Roundby_x13 = New System.Windows.Forms.ComboBox()
        Me.Label022_x14 = New System.Windows.Forms.Label()
        Me.txtS022Roundingparameter_x14 = New System.Windows.Forms.TextBox()
        Me.Label022_x15 = New System.Windows.Forms.Label()
        Me.txtS022RoundingTessellation_x15 = New System.Windows.Forms.TextBox()
        Me.Label022_x16 = New System.Windows.Forms.Label()
        Me.cbo022PlaceLinedMaterials_x16 = New System.Windows.Forms.ComboBox()
        Me.Label022_x17 = New System.Windows.Forms.Label()
        Me.txtS022SlopeLimit11_x17 = New System.Windows.Forms.TextBox()
        Me.Label022_x18 = New System.Windows.Forms.Label()
        Me.txtS022Material1Thickness_x18 = New System.Windows.Forms.TextBox()
        Me.Label022_x19 = New System.Windows.Forms.Label()
        Me.cbo022Material1Type_x19 = New System.Windows.Forms.ComboBox()
        Me.Label022_x20 = New System.Windows.Forms.Label()
        Me.txtS022SlopeLimit21_x20 = New System.Windows.Forms.TextBox()
        Me.Label022_x21 = New System.Windows.Forms.Label()
        Me.txtS022Material2Thickness_x21 = New System.Windows.Forms.TextBox()
        Me.Label022_x22 = New System.Windows.Forms.Label()
        Me.cbo022Material2Type_x22 = New System.Windows.Forms.ComboBox()
        Me.Label022_x23 = New System.Windows.Forms.Label()
        Me.txtS022SlopeLimit31_x23 = New System.Windows.Forms.TextBox()
        Me.Label022_x24 = New System.Windows.Forms.Label()
        Me.txtS022Material3Thickness_x24 = New System.Windows.Forms.TextBox()
        Me.Label022_x25 = New System.Windows.Forms.Label()
        Me.cbo022Material3Type_x25 = New System.Windows.Forms.ComboBox()
        ' SuspendLayout pairs with the ResumeLayout/PerformLayout at the end of the control setup.
        ' The 50 Controls.Add calls and all the Location/Size assignments in between are then
        ' batched, instead of each one triggering its own layout of the panel.
        Panel1.SuspendLayout()
        ' Scrolling is required here. The last row's label ends at 563 + 24 = 587 pixels, but the
        ' panel is only 441 pixels tall. Without AutoScroll, roughly the bottom six rows could
        ' never be reached.
        Panel1.AutoScroll = True
        ' Add order fixes each control's index in Panel1.Controls and its z-order, but not the
        ' keyboard order, which comes from TabIndex. No two controls overlap, because labels end
        ' at x=170 and inputs start at x=178, so z-order has no visible effect.
        Panel1.Controls.Add(Me.Label022_x2)
        Panel1.Controls.Add(Me.txtD022StartingChainage_x2)
        Panel1.Controls.Add(Me.cmd022StartingChainage_x2)
        Panel1.Controls.Add(Me.Label022_x3)
        Panel1.Controls.Add(Me.txtD022EndingChainage_x3)
        Panel1.Controls.Add(Me.cmd022EndingChainage_x3)
        Panel1.Controls.Add(Me.Label022_x4)
        Panel1.Controls.Add(Me.cbo022AddBatterlink_x4)
        Panel1.Controls.Add(Me.Label022_x5)
        Panel1.Controls.Add(Me.txtS022CutSlope1_x5)
        Panel1.Controls.Add(Me.Label022_x6)
        Panel1.Controls.Add(Me.txtS022FillSlope1_x6)
        Panel1.Controls.Add(Me.Label022_x7)
        Panel1.Controls.Add(Me.txtS022Foreslope1_x7)
        Panel1.Controls.Add(Me.Label022_x8)
        Panel1.Controls.Add(Me.txtS022ForeslopeWidth_x8)
        Panel1.Controls.Add(Me.Label022_x9)
        Panel1.Controls.Add(Me.txtS022BottomWidth_x9)
        Panel1.Controls.Add(Me.Label022_x10)
        Panel1.Controls.Add(Me.txtS022Backslope1_x10)
        Panel1.Controls.Add(Me.Label022_x11)
        Panel1.Controls.Add(Me.txtS022BackslopeWidth_x11)
        Panel1.Controls.Add(Me.Label022_x12)
        Panel1.Controls.Add(Me.cbo022RoundingOption_x12)
        Panel1.Controls.Add(Me.Label022_x13)
        Panel1.Controls.Add(Me.cbo022Roundby_x13)
        Panel1.Controls.Add(Me.Label022_x14)
        Panel1.Controls.Add(Me.txtS022Roundingparameter_x14)
        Panel1.Controls.Add(Me.Label022_x15)
        Panel1.Controls.Add(Me.txtS022RoundingTessellation_x15)
        Panel1.Controls.Add(Me.Label022_x16)
        Panel1.Controls.Add(Me.cbo022PlaceLinedMaterials_x16)
        Panel1.Controls.Add(Me.Label022_x17)
        Panel1.Controls.Add(Me.txtS022SlopeLimit11_x17)
        Panel1.Controls.Add(Me.Label022_x18)
        Panel1.Controls.Add(Me.txtS022Material1Thickness_x18)
        Panel1.Controls.Add(Me.Label022_x19)
        Panel1.Controls.Add(Me.cbo022Material1Type_x19)
        Panel1.Controls.Add(Me.Label022_x20)
        Panel1.Controls.Add(Me.txtS022SlopeLimit21_x20)
        Panel1.Controls.Add(Me.Label022_x21)
        Panel1.Controls.Add(Me.txtS022Material2Thickness_x21)
        Panel1.Controls.Add(Me.Label022_x22)
        Panel1.Controls.Add(Me.cbo022Material2Type_x22)
        Panel1.Controls.Add(Me.Label022_x23)
        Panel1.Controls.Add(Me.txtS022SlopeLimit31_x23)
        Panel1.Controls.Add(Me.Label022_x24)
        Panel1.Controls.Add(Me.txtS022Material3Thickness_x24)
        Panel1.Controls.Add(Me.Label022_x25)
        Panel1.Controls.Add(Me.cbo022Material3Type_x25)
        ' Panel position within the panel's own parent. This overrides wherever the caller placed
        ' it.
        Panel1.Location = New System.Drawing.Point(79, 28)
        ' Every child below sets the same Tahoma 8.25-point font explicitly. Changing only this
        ' panel font would therefore leave the children unchanged.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' The caller's name for the panel is replaced. Code that finds the panel by name must look
        ' for this value.
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        ' The width leaves space to the right of the widest content: the pick buttons end at x =
        ' 336 + 22 = 358, and a vertical scrollbar needs room as well. The height of 441 is the
        ' visible window that AutoScroll scrolls across.
        Panel1.Size = New System.Drawing.Size(470, 441)
        Panel1.TabIndex = 1
        '
        'Label022_x2
        '
        Me.Label022_x2.BackColor = System.Drawing.SystemColors.Control
        ' First row, at y=11. The label occupies x=18 to x=170 (width 152). Its input starts 8
        ' pixels later at x=178 and ends at x=330. Every row uses this same column split. A row's
        ' y is 11 + 24 × (suffix − 2): suffix 2 gives 11, and suffix 25 gives 563.
        Me.Label022_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x2.Location = New System.Drawing.Point(18, 11)
        Me.Label022_x2.Name = "Label022_x2"
        Me.Label022_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x2.TabIndex = 29
        Me.Label022_x2.Text = "Starting Chainage"
        '
        'txtD022StartingChainage_x2
        '
        Me.txtD022StartingChainage_x2.AcceptsReturn = True
        ' TabIndex 28 is the lowest among the panel's focusable controls, so Tab lands here first.
        ' This is the box buttonStartclicked hands to buttonclick listeners. Any text written into
        ' it by a listener raises TextChanged and so dataEditE. A MaxLength of 0 lifts the usual
        ' length cap; it does not block input.
        Me.txtD022StartingChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD022StartingChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD022StartingChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD022StartingChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD022StartingChainage_x2.Location = New System.Drawing.Point(178, 11)
        Me.txtD022StartingChainage_x2.MaxLength = 0
        Me.txtD022StartingChainage_x2.Name = "txtD022StartingChainage_x2"
        Me.txtD022StartingChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD022StartingChainage_x2.Size = New System.Drawing.Size(152, 21)
        Me.txtD022StartingChainage_x2.TabIndex = 28
        '
        'cmd022StartingChainage_x2
        '
        Me.cmd022StartingChainage_x2.BackColor = System.Drawing.SystemColors.Control
        ' The pick button sits at x=336, six pixels right of the text box edge at 330, and is 22 ×
        ' 22. It has no Text; the image assigned after the layout step is its only face. TabIndex
        ' 31 puts it after the ending chainage box (30). Tabbing therefore goes start box, end
        ' box, this button, then the batter combo (32).
        Me.cmd022StartingChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        ' BackColor takes effect because UseVisualStyleBackColor is turned off further down. With
        ' it on, the visual style would paint the button face instead.
        Me.cmd022StartingChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd022StartingChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd022StartingChainage_x2.Location = New System.Drawing.Point(336, 11)
        Me.cmd022StartingChainage_x2.Name = "cmd022StartingChainage_x2"
        Me.cmd022StartingChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd022StartingChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd022StartingChainage_x2.TabIndex = 31
        Me.cmd022StartingChainage_x2.UseVisualStyleBackColor = False
        '
        'Label022_x3
        '
        Me.Label022_x3.BackColor = System.Drawing.SystemColors.Control
        ' Second row, at y = 11 + 24 = 35. The 24-pixel step equals the label height, so the
        ' labels stack edge to edge. The 21-pixel inputs leave a 3-pixel gap beneath each one.
        Me.Label022_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x3.Location = New System.Drawing.Point(18, 35)
        Me.Label022_x3.Name = "Label022_x3"
        Me.Label022_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x3.TabIndex = 33
        Me.Label022_x3.Text = "Ending Chainage"
        '
        'txtD022EndingChainage_x3
        '
        Me.txtD022EndingChainage_x3.AcceptsReturn = True
        ' TabIndex 30 makes this the second focus stop, right after the starting chainage box.
        ' buttonEndclicked passes this box to buttonclick listeners, and writes into it surface as
        ' dataEditE through the TextChanged handler.
        Me.txtD022EndingChainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD022EndingChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD022EndingChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD022EndingChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD022EndingChainage_x3.Location = New System.Drawing.Point(178, 35)
        Me.txtD022EndingChainage_x3.MaxLength = 0
        Me.txtD022EndingChainage_x3.Name = "txtD022EndingChainage_x3"
        Me.txtD022EndingChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD022EndingChainage_x3.Size = New System.Drawing.Size(152, 21)
        Me.txtD022EndingChainage_x3.TabIndex = 30
        '
        'cmd022EndingChainage_x3
        '
        Me.cmd022EndingChainage_x3.BackColor = System.Drawing.SystemColors.Control
        ' TabIndex 35 falls between the cut slope box (34) and the fill slope box (36). The
        ' keyboard therefore reaches this button after the cut slope field, not straight after its
        ' own text box.
        Me.cmd022EndingChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd022EndingChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd022EndingChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd022EndingChainage_x3.Location = New System.Drawing.Point(336, 35)
        Me.cmd022EndingChainage_x3.Name = "cmd022EndingChainage_x3"
        Me.cmd022EndingChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd022EndingChainage_x3.Size = New System.Drawing.Size(22, 22)
        Me.cmd022EndingChainage_x3.TabIndex = 35
        Me.cmd022EndingChainage_x3.UseVisualStyleBackColor = False
        '
        'Label022_x4
        '
        Me.Label022_x4.BackColor = System.Drawing.SystemColors.Control
        ' Third row, at y = 11 + 24 × 2 = 59.
        Me.Label022_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x4.Location = New System.Drawing.Point(18, 59)
        Me.Label022_x4.Name = "Label022_x4"
        Me.Label022_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x4.TabIndex = 37
        Me.Label022_x4.Text = "Add Batter link"
        '
        'cbo022AddBatterlink_x4
        '
        Me.cbo022AddBatterlink_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo022AddBatterlink_x4.Location = New System.Drawing.Point(178, 59)
        Me.cbo022AddBatterlink_x4.Name = "cbo022AddBatterlink_x4"
        Me.cbo022AddBatterlink_x4.Size = New System.Drawing.Size(152, 21)
        Me.cbo022AddBatterlink_x4.TabIndex = 32
        '
        'Label022_x5
        '
        Me.Label022_x5.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 3 = 83. Its input takes TabIndex 34, continuing the even-number
        ' sequence the inputs follow from 28 upward.
        Me.Label022_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x5.Location = New System.Drawing.Point(18, 83)
        Me.Label022_x5.Name = "Label022_x5"
        Me.Label022_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x5.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x5.TabIndex = 39
        Me.Label022_x5.Text = "Cut Slope 1:"
        '
        'txtS022CutSlope1_x5
        '
        Me.txtS022CutSlope1_x5.AcceptsReturn = True
        Me.txtS022CutSlope1_x5.BackColor = System.Drawing.SystemColors.Window
        Me.txtS022CutSlope1_x5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS022CutSlope1_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS022CutSlope1_x5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS022CutSlope1_x5.Location = New System.Drawing.Point(178, 83)
        Me.txtS022CutSlope1_x5.MaxLength = 0
        Me.txtS022CutSlope1_x5.Name = "txtS022CutSlope1_x5"
        Me.txtS022CutSlope1_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS022CutSlope1_x5.Size = New System.Drawing.Size(152, 21)
        Me.txtS022CutSlope1_x5.TabIndex = 34
        '
        'Label022_x6
        '
        Me.Label022_x6.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 4 = 107. The fill slope box gets TabIndex 36, the next even number
        ' after the cut slope box.
        Me.Label022_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x6.Location = New System.Drawing.Point(18, 107)
        Me.Label022_x6.Name = "Label022_x6"
        Me.Label022_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x6.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x6.TabIndex = 41
        Me.Label022_x6.Text = "Fill Slope 1:"
        '
        'txtS022FillSlope1_x6
        '
        Me.txtS022FillSlope1_x6.AcceptsReturn = True
        Me.txtS022FillSlope1_x6.BackColor = System.Drawing.SystemColors.Window
        Me.txtS022FillSlope1_x6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS022FillSlope1_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS022FillSlope1_x6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS022FillSlope1_x6.Location = New System.Drawing.Point(178, 107)
        Me.txtS022FillSlope1_x6.MaxLength = 0
        Me.txtS022FillSlope1_x6.Name = "txtS022FillSlope1_x6"
        Me.txtS022FillSlope1_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS022FillSlope1_x6.Size = New System.Drawing.Size(152, 21)
        Me.txtS022FillSlope1_x6.TabIndex = 36
        '
        'Label022_x7
        '
        Me.Label022_x7.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 5 = 131. Its text box has TabIndex 38.
        Me.Label022_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x7.Location = New System.Drawing.Point(18, 131)
        Me.Label022_x7.Name = "Label022_x7"
        Me.Label022_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x7.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x7.TabIndex = 43
        Me.Label022_x7.Text = "Foreslope 1:"
        '
        'txtS022Foreslope1_x7
        '
        Me.txtS022Foreslope1_x7.AcceptsReturn = True
        Me.txtS022Foreslope1_x7.BackColor = System.Drawing.SystemColors.Window
        Me.txtS022Foreslope1_x7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS022Foreslope1_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS022Foreslope1_x7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS022Foreslope1_x7.Location = New System.Drawing.Point(178, 131)
        Me.txtS022Foreslope1_x7.MaxLength = 0
        Me.txtS022Foreslope1_x7.Name = "txtS022Foreslope1_x7"
        Me.txtS022Foreslope1_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS022Foreslope1_x7.Size = New System.Drawing.Size(152, 21)
        Me.txtS022Foreslope1_x7.TabIndex = 38
        '
        'Label022_x8
        '
        Me.Label022_x8.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 6 = 155. Its text box has TabIndex 40.
        Me.Label022_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x8.Location = New System.Drawing.Point(18, 155)
        Me.Label022_x8.Name = "Label022_x8"
        Me.Label022_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x8.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x8.TabIndex = 45
        Me.Label022_x8.Text = "Foreslope Width"
        '
        'txtS022ForeslopeWidth_x8
        '
        Me.txtS022ForeslopeWidth_x8.AcceptsReturn = True
        Me.txtS022ForeslopeWidth_x8.BackColor = System.Drawing.SystemColors.Window
        Me.txtS022ForeslopeWidth_x8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS022ForeslopeWidth_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS022ForeslopeWidth_x8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS022ForeslopeWidth_x8.Location = New System.Drawing.Point(178, 155)
        Me.txtS022ForeslopeWidth_x8.MaxLength = 0
        Me.txtS022ForeslopeWidth_x8.Name = "txtS022ForeslopeWidth_x8"
        Me.txtS022ForeslopeWidth_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS022ForeslopeWidth_x8.Size = New System.Drawing.Size(152, 21)
        Me.txtS022ForeslopeWidth_x8.TabIndex = 40
        '
        'Label022_x9
        '
        Me.Label022_x9.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 7 = 179. Its text box has TabIndex 42.
        Me.Label022_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x9.Location = New System.Drawing.Point(18, 179)
        Me.Label022_x9.Name = "Label022_x9"
        Me.Label022_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x9.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x9.TabIndex = 47
        Me.Label022_x9.Text = "Bottom Width"
        '
        'txtS022BottomWidth_x9
        '
        Me.txtS022BottomWidth_x9.AcceptsReturn = True
        Me.txtS022BottomWidth_x9.BackColor = System.Drawing.SystemColors.Window
        Me.txtS022BottomWidth_x9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS022BottomWidth_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS022BottomWidth_x9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS022BottomWidth_x9.Location = New System.Drawing.Point(178, 179)
        Me.txtS022BottomWidth_x9.MaxLength = 0
        Me.txtS022BottomWidth_x9.Name = "txtS022BottomWidth_x9"
        Me.txtS022BottomWidth_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS022BottomWidth_x9.Size = New System.Drawing.Size(152, 21)
        Me.txtS022BottomWidth_x9.TabIndex = 42
        '
        'Label022_x10
        '
        Me.Label022_x10.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 8 = 203. Its text box has TabIndex 44.
        Me.Label022_x10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x10.Location = New System.Drawing.Point(18, 203)
        Me.Label022_x10.Name = "Label022_x10"
        Me.Label022_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x10.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x10.TabIndex = 49
        Me.Label022_x10.Text = "Backslope 1:"
        '
        'txtS022Backslope1_x10
        '
        Me.txtS022Backslope1_x10.AcceptsReturn = True
        Me.txtS022Backslope1_x10.BackColor = System.Drawing.SystemColors.Window
        Me.txtS022Backslope1_x10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS022Backslope1_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS022Backslope1_x10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS022Backslope1_x10.Location = New System.Drawing.Point(178, 203)
        Me.txtS022Backslope1_x10.MaxLength = 0
        Me.txtS022Backslope1_x10.Name = "txtS022Backslope1_x10"
        Me.txtS022Backslope1_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS022Backslope1_x10.Size = New System.Drawing.Size(152, 21)
        Me.txtS022Backslope1_x10.TabIndex = 44
        '
        'Label022_x11
        '
        Me.Label022_x11.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 9 = 227. Its text box has TabIndex 46.
        Me.Label022_x11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x11.Location = New System.Drawing.Point(18, 227)
        Me.Label022_x11.Name = "Label022_x11"
        Me.Label022_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x11.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x11.TabIndex = 51
        Me.Label022_x11.Text = "Backslope Width"
        '
        'txtS022BackslopeWidth_x11
        '
        Me.txtS022BackslopeWidth_x11.AcceptsReturn = True
        Me.txtS022BackslopeWidth_x11.BackColor = System.Drawing.SystemColors.Window
        Me.txtS022BackslopeWidth_x11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS022BackslopeWidth_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS022BackslopeWidth_x11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS022BackslopeWidth_x11.Location = New System.Drawing.Point(178, 227)
        Me.txtS022BackslopeWidth_x11.MaxLength = 0
        Me.txtS022BackslopeWidth_x11.Name = "txtS022BackslopeWidth_x11"
        Me.txtS022BackslopeWidth_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS022BackslopeWidth_x11.Size = New System.Drawing.Size(152, 21)
        Me.txtS022BackslopeWidth_x11.TabIndex = 46
        '
        'Label022_x12
        '
        Me.Label022_x12.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 10 = 251. Its combo box has TabIndex 48.
        Me.Label022_x12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x12.Location = New System.Drawing.Point(18, 251)
        Me.Label022_x12.Name = "Label022_x12"
        Me.Label022_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x12.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x12.TabIndex = 53
        Me.Label022_x12.Text = "Rounding Option"
        '
        'cbo022RoundingOption_x12
        '
        Me.cbo022RoundingOption_x12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo022RoundingOption_x12.Location = New System.Drawing.Point(178, 251)
        Me.cbo022RoundingOption_x12.Name = "cbo022RoundingOption_x12"
        Me.cbo022RoundingOption_x12.Size = New System.Drawing.Size(152, 21)
        Me.cbo022RoundingOption_x12.TabIndex = 48
        '
        'Label022_x13
        '
        Me.Label022_x13.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 11 = 275. Its combo box has TabIndex 50.
        Me.Label022_x13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x13.Location = New System.Drawing.Point(18, 275)
        Me.Label022_x13.Name = "Label022_x13"
        Me.Label022_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x13.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x13.TabIndex = 55
        Me.Label022_x13.Text = "Round by"
        '
        'cbo022Roundby_x13
        '
        Me.cbo022Roundby_x13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo022Roundby_x13.Location = New System.Drawing.Point(178, 275)
        Me.cbo022Roundby_x13.Name = "cbo022Roundby_x13"
        Me.cbo022Roundby_x13.Size = New System.Drawing.Size(152, 21)
        Me.cbo022Roundby_x13.TabIndex = 50
        '
        'Label022_x14
        '
        Me.Label022_x14.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 12 = 299. Its text box has TabIndex 52.
        Me.Label022_x14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x14.Location = New System.Drawing.Point(18, 299)
        Me.Label022_x14.Name = "Label022_x14"
        Me.Label022_x14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x14.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x14.TabIndex = 57
        Me.Label022_x14.Text = "Rounding parameter"
        '
        'txtS022Roundingparameter_x14
        '
        Me.txtS022Roundingparameter_x14.AcceptsReturn = True
        Me.txtS022Roundingparameter_x14.BackColor = System.Drawing.SystemColors.Window
        Me.txtS022Roundingparameter_x14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS022Roundingparameter_x14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS022Roundingparameter_x14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS022Roundingparameter_x14.Location = New System.Drawing.Point(178, 299)
        Me.txtS022Roundingparameter_x14.MaxLength = 0
        Me.txtS022Roundingparameter_x14.Name = "txtS022Roundingparameter_x14"
        Me.txtS022Roundingparameter_x14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS022Roundingparameter_x14.Size = New System.Drawing.Size(152, 21)
        Me.txtS022Roundingparameter_x14.TabIndex = 52
        '
        'Label022_x15
        '
        Me.Label022_x15.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 13 = 323. Its text box has TabIndex 54.
        Me.Label022_x15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x15.Location = New System.Drawing.Point(18, 323)
        Me.Label022_x15.Name = "Label022_x15"
        Me.Label022_x15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x15.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x15.TabIndex = 59
        Me.Label022_x15.Text = "Rounding Tessellation"
        '
        'txtS022RoundingTessellation_x15
        '
        Me.txtS022RoundingTessellation_x15.AcceptsReturn = True
        Me.txtS022RoundingTessellation_x15.BackColor = System.Drawing.SystemColors.Window
        Me.txtS022RoundingTessellation_x15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS022RoundingTessellation_x15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS022RoundingTessellation_x15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS022RoundingTessellation_x15.Location = New System.Drawing.Point(178, 323)
        Me.txtS022RoundingTessellation_x15.MaxLength = 0
        Me.txtS022RoundingTessellation_x15.Name = "txtS022RoundingTessellation_x15"
        Me.txtS022RoundingTessellation_x15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS022RoundingTessellation_x15.Size = New System.Drawing.Size(152, 21)
        Me.txtS022RoundingTessellation_x15.TabIndex = 54
        '
        'Label022_x16
        '
        Me.Label022_x16.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 14 = 347. Its combo box has TabIndex 56.
        Me.Label022_x16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x16.Location = New System.Drawing.Point(18, 347)
        Me.Label022_x16.Name = "Label022_x16"
        Me.Label022_x16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x16.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x16.TabIndex = 61
        Me.Label022_x16.Text = "Place Lined Materials"
        '
        'cbo022PlaceLinedMaterials_x16
        '
        Me.cbo022PlaceLinedMaterials_x16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo022PlaceLinedMaterials_x16.Location = New System.Drawing.Point(178, 347)
        Me.cbo022PlaceLinedMaterials_x16.Name = "cbo022PlaceLinedMaterials_x16"
        Me.cbo022PlaceLinedMaterials_x16.Size = New System.Drawing.Size(152, 21)
        Me.cbo022PlaceLinedMaterials_x16.TabIndex = 56
        '
        'Label022_x17
        '
        Me.Label022_x17.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 15 = 371. Its text box ends at 371 + 21 = 392, still well inside
        ' the 441-pixel panel height.
        Me.Label022_x17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x17.Location = New System.Drawing.Point(18, 371)
        Me.Label022_x17.Name = "Label022_x17"
        Me.Label022_x17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x17.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x17.TabIndex = 63
        Me.Label022_x17.Text = "Slope Limit 1. 1:"
        '
        'txtS022SlopeLimit11_x17
        '
        Me.txtS022SlopeLimit11_x17.AcceptsReturn = True
        Me.txtS022SlopeLimit11_x17.BackColor = System.Drawing.SystemColors.Window
        Me.txtS022SlopeLimit11_x17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS022SlopeLimit11_x17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS022SlopeLimit11_x17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS022SlopeLimit11_x17.Location = New System.Drawing.Point(178, 371)
        Me.txtS022SlopeLimit11_x17.MaxLength = 0
        Me.txtS022SlopeLimit11_x17.Name = "txtS022SlopeLimit11_x17"
        Me.txtS022SlopeLimit11_x17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS022SlopeLimit11_x17.Size = New System.Drawing.Size(152, 21)
        Me.txtS022SlopeLimit11_x17.TabIndex = 58
        '
        'Label022_x18
        '
        Me.Label022_x18.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 16 = 395. Its text box, TabIndex 60, ends at 416.
        Me.Label022_x18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x18.Location = New System.Drawing.Point(18, 395)
        Me.Label022_x18.Name = "Label022_x18"
        Me.Label022_x18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x18.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x18.TabIndex = 65
        Me.Label022_x18.Text = "Material 1 Thickness "
        '
        'txtS022Material1Thickness_x18
        '
        Me.txtS022Material1Thickness_x18.AcceptsReturn = True
        Me.txtS022Material1Thickness_x18.BackColor = System.Drawing.SystemColors.Window
        Me.txtS022Material1Thickness_x18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS022Material1Thickness_x18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS022Material1Thickness_x18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS022Material1Thickness_x18.Location = New System.Drawing.Point(178, 395)
        Me.txtS022Material1Thickness_x18.MaxLength = 0
        Me.txtS022Material1Thickness_x18.Name = "txtS022Material1Thickness_x18"
        Me.txtS022Material1Thickness_x18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS022Material1Thickness_x18.Size = New System.Drawing.Size(152, 21)
        Me.txtS022Material1Thickness_x18.TabIndex = 60
        '
        'Label022_x19
        '
        Me.Label022_x19.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 17 = 419. The combo box below ends at 419 + 21 = 440, the last
        ' input fully inside the 441-pixel panel before scrolling. This label ends at 443, two
        ' pixels past the visible edge.
        Me.Label022_x19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x19.Location = New System.Drawing.Point(18, 419)
        Me.Label022_x19.Name = "Label022_x19"
        Me.Label022_x19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x19.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x19.TabIndex = 67
        Me.Label022_x19.Text = "Material 1 Type"
        '
        'cbo022Material1Type_x19
        '
        Me.cbo022Material1Type_x19.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo022Material1Type_x19.Location = New System.Drawing.Point(178, 419)
        Me.cbo022Material1Type_x19.Name = "cbo022Material1Type_x19"
        Me.cbo022Material1Type_x19.Size = New System.Drawing.Size(152, 21)
        Me.cbo022Material1Type_x19.TabIndex = 62
        '
        'Label022_x20
        '
        Me.Label022_x20.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 18 = 443. This is the first row that starts below the visible
        ' 441-pixel area, so at the initial scroll position it can only be reached by scrolling or
        ' tabbing into it.
        Me.Label022_x20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x20.Location = New System.Drawing.Point(18, 443)
        Me.Label022_x20.Name = "Label022_x20"
        Me.Label022_x20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x20.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x20.TabIndex = 69
        Me.Label022_x20.Text = "Slope Limit 2. 1:"
        '
        'txtS022SlopeLimit21_x20
        '
        Me.txtS022SlopeLimit21_x20.AcceptsReturn = True
        Me.txtS022SlopeLimit21_x20.BackColor = System.Drawing.SystemColors.Window
        Me.txtS022SlopeLimit21_x20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS022SlopeLimit21_x20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS022SlopeLimit21_x20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS022SlopeLimit21_x20.Location = New System.Drawing.Point(178, 443)
        Me.txtS022SlopeLimit21_x20.MaxLength = 0
        Me.txtS022SlopeLimit21_x20.Name = "txtS022SlopeLimit21_x20"
        Me.txtS022SlopeLimit21_x20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS022SlopeLimit21_x20.Size = New System.Drawing.Size(152, 21)
        Me.txtS022SlopeLimit21_x20.TabIndex = 64
        '
        'Label022_x21
        '
        Me.Label022_x21.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 19 = 467. Its text box has TabIndex 66.
        Me.Label022_x21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x21.Location = New System.Drawing.Point(18, 467)
        Me.Label022_x21.Name = "Label022_x21"
        Me.Label022_x21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x21.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x21.TabIndex = 71
        Me.Label022_x21.Text = "Material 2 Thickness"
        '
        'txtS022Material2Thickness_x21
        '
        Me.txtS022Material2Thickness_x21.AcceptsReturn = True
        Me.txtS022Material2Thickness_x21.BackColor = System.Drawing.SystemColors.Window
        Me.txtS022Material2Thickness_x21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS022Material2Thickness_x21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS022Material2Thickness_x21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS022Material2Thickness_x21.Location = New System.Drawing.Point(178, 467)
        Me.txtS022Material2Thickness_x21.MaxLength = 0
        Me.txtS022Material2Thickness_x21.Name = "txtS022Material2Thickness_x21"
        Me.txtS022Material2Thickness_x21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS022Material2Thickness_x21.Size = New System.Drawing.Size(152, 21)
        Me.txtS022Material2Thickness_x21.TabIndex = 66
        '
        'Label022_x22
        '
        Me.Label022_x22.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 20 = 491. Its combo box has TabIndex 68.
        Me.Label022_x22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x22.Location = New System.Drawing.Point(18, 491)
        Me.Label022_x22.Name = "Label022_x22"
        Me.Label022_x22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x22.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x22.TabIndex = 72
        Me.Label022_x22.Text = "Material 2 Type"
        '
        'cbo022Material2Type_x22
        '
        Me.cbo022Material2Type_x22.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo022Material2Type_x22.Location = New System.Drawing.Point(178, 491)
        Me.cbo022Material2Type_x22.Name = "cbo022Material2Type_x22"
        Me.cbo022Material2Type_x22.Size = New System.Drawing.Size(152, 21)
        Me.cbo022Material2Type_x22.TabIndex = 68
        '
        'Label022_x23
        '
        Me.Label022_x23.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 21 = 515. Its text box has TabIndex 70.
        Me.Label022_x23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x23.Location = New System.Drawing.Point(18, 515)
        Me.Label022_x23.Name = "Label022_x23"
        Me.Label022_x23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x23.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x23.TabIndex = 75
        Me.Label022_x23.Text = "Slope Limit 3. 1:"
        '
        'txtS022SlopeLimit31_x23
        '
        Me.txtS022SlopeLimit31_x23.AcceptsReturn = True
        Me.txtS022SlopeLimit31_x23.BackColor = System.Drawing.SystemColors.Window
        Me.txtS022SlopeLimit31_x23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS022SlopeLimit31_x23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS022SlopeLimit31_x23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS022SlopeLimit31_x23.Location = New System.Drawing.Point(178, 515)
        Me.txtS022SlopeLimit31_x23.MaxLength = 0
        Me.txtS022SlopeLimit31_x23.Name = "txtS022SlopeLimit31_x23"
        Me.txtS022SlopeLimit31_x23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS022SlopeLimit31_x23.Size = New System.Drawing.Size(152, 21)
        Me.txtS022SlopeLimit31_x23.TabIndex = 70
        '
        'Label022_x24
        '
        Me.Label022_x24.BackColor = System.Drawing.SystemColors.Control
        ' Row at y = 11 + 24 × 22 = 539.
        Me.Label022_x24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x24.Location = New System.Drawing.Point(18, 539)
        Me.Label022_x24.Name = "Label022_x24"
        Me.Label022_x24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x24.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x24.TabIndex = 76
        Me.Label022_x24.Text = "Material 3 Thickness"
        '
        'txtS022Material3Thickness_x24
        '
        Me.txtS022Material3Thickness_x24.AcceptsReturn = True
        Me.txtS022Material3Thickness_x24.BackColor = System.Drawing.SystemColors.Window
        Me.txtS022Material3Thickness_x24.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS022Material3Thickness_x24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS022Material3Thickness_x24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS022Material3Thickness_x24.Location = New System.Drawing.Point(178, 539)
        Me.txtS022Material3Thickness_x24.MaxLength = 0
        Me.txtS022Material3Thickness_x24.Name = "txtS022Material3Thickness_x24"
        Me.txtS022Material3Thickness_x24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS022Material3Thickness_x24.Size = New System.Drawing.Size(152, 21)
        Me.txtS022Material3Thickness_x24.TabIndex = 73
        '
        'Label022_x25
        '
        Me.Label022_x25.BackColor = System.Drawing.SystemColors.Control
        ' Last row, at y = 11 + 24 × 23 = 563. This label's bottom edge, 587, is the lowest point
        ' of the content. About 587 − 441 = 146 pixels of rows therefore lie below the panel at
        ' the top scroll position.
        Me.Label022_x25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label022_x25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label022_x25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label022_x25.Location = New System.Drawing.Point(18, 563)
        Me.Label022_x25.Name = "Label022_x25"
        Me.Label022_x25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label022_x25.Size = New System.Drawing.Size(152, 24)
        Me.Label022_x25.TabIndex = 77
        Me.Label022_x25.Text = "Material 3 Type"
        '
        'cbo022Material3Type_x25
        '
        Me.cbo022Material3Type_x25.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo022Material3Type_x25.Location = New System.Drawing.Point(178, 563)
        Me.cbo022Material3Type_x25.Name = "cbo022Material3Type_x25"
        Me.cbo022Material3Type_x25.Size = New System.Drawing.Size(152, 21)
        Me.cbo022Material3Type_x25.TabIndex = 74
        ' ResumeLayout(False) re-enables layout without running it. The PerformLayout call right
        ' after then does a single pass with all 50 children in place, which gives AutoScroll its
        ' full scroll range at once.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' Both pick buttons share the same pointer resource image. They have fixed 22 × 22 sizes,
        ' so assigning the image after layout has resumed does not move anything. Center draws the
        ' image at its own size in the middle of the button, without stretching it. Parts wider or
        ' taller than the button would not show.
        Me.cmd022StartingChainage_x2.BackgroundImage = My.Resources.pointer
        Me.cmd022StartingChainage_x2.BackgroundImageLayout = ImageLayout.Center
        Me.cmd022EndingChainage_x3.BackgroundImage = My.Resources.pointer
        Me.cmd022EndingChainage_x3.BackgroundImageLayout = ImageLayout.Center

        ' Handlers are attached only after all properties are set, so nothing in the setup above
        ' raises dataEditE. Each lambda discards its sender and arguments. A dataEditE listener
        ' therefore learns that some field changed, never which one. Because they are lambdas, a
        ' later RemoveHandler written with a new lambda would not detach them.
        AddHandler txtD022StartingChainage_x2.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        ' The click ignores the button's own state and goes through buttonStartclicked, so a host
        ' can trigger the same pick in code by calling that method directly.
        AddHandler cmd022StartingChainage_x2.Click, Sub(a0 As Object, a1 As EventArgs) buttonStartclicked()
        ' Text boxes raise TextChanged whenever their text changes, whether by typing or by code.
        ' A host that fills all fields in code therefore sees dataEditE once per changed field.
        AddHandler txtD022EndingChainage_x3.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler cmd022EndingChainage_x3.Click, Sub(a0 As Object, a1 As EventArgs) buttonEndclicked()
        ' SelectedIndexChanged also fires when the selected index is changed from code. Populating
        ' and pre-selecting these combos in code raises dataEditE just as a user choice would.
        AddHandler cbo022AddBatterlink_x4.SelectedIndexChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        ' Each keystroke in a slope or width box raises a separate dataEditE. Listeners receive
        ' every intermediate text, such as "1" then "1." then "1.5", not only the finished value.
        AddHandler txtS022CutSlope1_x5.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler txtS022FillSlope1_x6.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler txtS022Foreslope1_x7.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler txtS022ForeslopeWidth_x8.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler txtS022BottomWidth_x9.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler txtS022Backslope1_x10.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler txtS022BackslopeWidth_x11.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler cbo022RoundingOption_x12.SelectedIndexChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler cbo022Roundby_x13.SelectedIndexChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler txtS022Roundingparameter_x14.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler txtS022RoundingTessellation_x15.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler cbo022PlaceLinedMaterials_x16.SelectedIndexChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler txtS022SlopeLimit11_x17.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler txtS022Material1Thickness_x18.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler cbo022Material1Type_x19.SelectedIndexChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler txtS022SlopeLimit21_x20.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler txtS022Material2Thickness_x21.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler cbo022Material2Type_x22.SelectedIndexChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler txtS022SlopeLimit31_x23.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        AddHandler txtS022Material3Thickness_x24.TextChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()
        ' Last wiring. Between them, every text box and combo box in the form feeds dataEdit. The
        ' two buttons are the only controls routed elsewhere.
        AddHandler cbo022Material3Type_x25.SelectedIndexChanged, Sub(a0 As Object, a1 As EventArgs) dataEdit()


    End Sub
    ''' <summary>
    ''' The constructor never uses this field; every Panel1 reference inside New resolves to the
    ''' parameter.
    ''' </summary>
    Public WithEvents Panel1 As Panel
    ''' <summary>
    ''' The control fields are Public, so a host reads and writes values here directly; the class
    ''' has no method that collects them. Nothing in this class uses a Handles clause on them,
    ''' because all event wiring is the AddHandler block in New. Replacing one of these fields with
    ''' a new control would leave those handlers on the old instance.
    ''' </summary>
    Public WithEvents Label022_x2 As Label
    Public WithEvents txtD022StartingChainage_x2 As TextBox
    Public WithEvents cmd022StartingChainage_x2 As Button
    Public WithEvents Label022_x3 As Label
    Public WithEvents txtD022EndingChainage_x3 As TextBox
    Public WithEvents cmd022EndingChainage_x3 As Button
    Public WithEvents Label022_x4 As Label
    Public WithEvents cbo022AddBatterlink_x4 As ComboBox
    Public WithEvents Label022_x5 As Label
    Public WithEvents txtS022CutSlope1_x5 As TextBox
    Public WithEvents Label022_x6 As Label
    Public WithEvents txtS022FillSlope1_x6 As TextBox
    Public WithEvents Label022_x7 As Label
    Public WithEvents txtS022Foreslope1_x7 As TextBox
    Public WithEvents Label022_x8 As Label
    Public WithEvents txtS022ForeslopeWidth_x8 As TextBox
    Public WithEvents Label022_x9 As Label
    Public WithEvents txtS022BottomWidth_x9 As TextBox
    Public WithEvents Label022_x10 As Label
    Public WithEvents txtS022Backslope1_x10 As TextBox
    Public WithEvents Label022_x11 As Label
    Public WithEvents txtS022BackslopeWidth_x11 As TextBox
    Public WithEvents Label022_x12 As Label
    Public WithEvents cbo022RoundingOption_x12 As ComboBox
    Public WithEvents Label022_x13 As Label
    Public WithEvents cbo022Roundby_x13 As ComboBox
    Public WithEvents Label022_x14 As Label
    Public WithEvents txtS022Roundingparameter_x14 As TextBox
    Public WithEvents Label022_x15 As Label
    Public WithEvents txtS022RoundingTessellation_x15 As TextBox
    Public WithEvents Label022_x16 As Label
    Public WithEvents cbo022PlaceLinedMaterials_x16 As ComboBox
    Public WithEvents Label022_x17 As Label
    Public WithEvents txtS022SlopeLimit11_x17 As TextBox
    Public WithEvents Label022_x18 As Label
    Public WithEvents txtS022Material1Thickness_x18 As TextBox
    Public WithEvents Label022_x19 As Label
    Public WithEvents cbo022Material1Type_x19 As ComboBox
    Public WithEvents Label022_x20 As Label
    Public WithEvents txtS022SlopeLimit21_x20 As TextBox
    Public WithEvents Label022_x21 As Label
    Public WithEvents txtS022Material2Thickness_x21 As TextBox
    Public WithEvents Label022_x22 As Label
    Public WithEvents cbo022Material2Type_x22 As ComboBox
    Public WithEvents Label022_x23 As Label
    Public WithEvents txtS022SlopeLimit31_x23 As TextBox
    Public WithEvents Label022_x24 As Label
    Public WithEvents txtS022Material3Thickness_x24 As TextBox
    Public WithEvents Label022_x25 As Label
    Public WithEvents cbo022Material3Type_x25 As ComboBox

    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function
    ''' <summary>
    ''' Returns or replaces the string first passed to the constructor as classID. The setter stores
    ''' any value as given, including Nothing, and raises no event.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            _Fid = value
        End Set
    End Property
    ''' <summary>
    ''' Carries no arguments, so subscribers must read the public control fields to see the current
    ''' values.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Public as well as interface-bound, so a host can raise the same change notification itself
    ''' without touching a control.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' The argument is the text box the pick should fill. Because the chainage boxes' TextChanged
    ''' is wired to dataEdit, a listener that writes new text into the passed box also produces a
    ''' dataEditE.
    ''' </summary>
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Always passes the starting chainage box, whichever caller invokes it: the button's Click
    ''' lambda or host code.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(Me.txtD022StartingChainage_x2)
    End Sub
    ''' <summary>
    ''' Always passes the ending chainage box, mirroring buttonStartclicked for the second pick
    ''' button.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(Me.txtD022EndingChainage_x3)
    End Sub
End Class
