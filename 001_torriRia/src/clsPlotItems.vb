' Two plot items, a rectangular border and an inserted block symbol, each of which turns its
' settings into drawing entities added to a shared clsMyObjectCollection. Each item saves itself
' as a delimited string whose first field is its FID and reads the same field order back in
' breakString, so the writer and reader must change together. The border takes its rectangle from
' extents handed in through storeTotalExtents, which must happen before draw. The block works out
' its scale, rotation and insertion point from its own settings, the caller's running point and
' any stored edit.
Option Compare Text

Imports System.Text
Imports devDept.Eyeshot.Entities
Imports ardAssemblyOne

Public Class clsPlotDrawBorder2
    Implements IPlotItems

    Public cboBorderLayer As String
    Public txtdborderoffset As Double
    Private _ID As Integer
    Public chkCannotMove As String

    Private totalExt As clsMaxMinXY
    Private localext As clsMaxMinXY

    Private edited As clsPlotItemEdited
    ''' <summary>
    ''' Only the flag string "1" means True; Nothing, an empty string or any other text gives False,
    ''' and the setter writes back only "1" or "0".
    ''' </summary>
    Public Property moveIsInvalid As Boolean
        Get
            If chkCannotMove = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = True Then
                chkCannotMove = "1"
            Else
                chkCannotMove = "0"
            End If
        End Set
    End Property

    Public Sub addEdit(ByVal editDetails As clsPlotItemEdited) Implements IPlotItems.addEdit
        edited = editDetails
    End Sub
    ''' <summary>
    ''' Returns whatever addEdit last stored, without creating one.
    ''' </summary>
    Public Function returnEditClass() As clsPlotItemEdited Implements IPlotItems.returnEditClass
        Return edited
    End Function

    Public Sub storeTotalExtents(ext As clsMaxMinXY)
        totalExt = ext
    End Sub

    Sub New()
        edited = New clsPlotItemEdited
    End Sub

    ''' <summary>
    ''' Field order is FID, layer, offset, ID, sequence; breakString reads p(1) to p(4) in exactly
    ''' this order.
    ''' </summary>
    Public Function makeARDString() As String Implements IPlotItems.makeARDString
        Dim s As New StringBuilder
        appendItem(s, FID)
        appendItem(s, cboBorderLayer)
        appendItem(s, txtdborderoffset)
        appendItem(s, _ID)
        appendItem(s, _objectSequence)
        Return s.ToString
    End Function
    Public Function FID() As String Implements IPlotItems.FID
        Return "plotB002"
    End Function
    ''' <summary>
    ''' Val keeps only a leading number, so "2.5m" gives 2.5 and text gives 0. A short or missing
    ''' string throws inside the Try, which is swallowed, so later fields keep their old values.
    ''' </summary>
    Public Sub breakString(param As String) Implements IPlotItems.breakString
        Try
            Dim p() As String = Split(param, "|")
            cboBorderLayer = p(1)
            txtdborderoffset = Val(p(2))
            _ID = Val(p(3))
            _objectSequence = p(4)

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' With layer "BORDER" and sequence "3" this gives "Border:-  BORDER  (3)", because the default
    ''' label already ends with a space. The label text may be replaced by a translation.
    ''' </summary>
    Public Function makeFormString(combolist As clsComboOptions) As String Implements IPlotItems.makeFormString
        Dim s As New StringBuilder

        Dim t As String = gettext(-9999, "Border:- ")
        s.Append(t)
        s.Append(" ")
        s.Append(cboBorderLayer)
        s.Append("  (" & _objectSequence & ")")

        Return s.ToString
    End Function
    Public Sub draw(plotting As clsMyObjectCollection, autotext As clsAutoText, parent As clsPlotDrawAllItems, ByRef x As Double, ByRef y As Double, ByRef rotate As Double, scale As Double, editDraw As Boolean, firstLine As clsAutocadPolyLine, firstsymbol As clsAutocadBlock, ByRef extracount As Integer, deleteddraw As Boolean, moresettings As RoadsDrainsCommunicator.clsPlotSettings99, layerprefix As String) Implements IPlotItems.draw
        Dim p As New clsAutocadPolyLine
        p.polyLineLayer = layerprefix & cboBorderLayer

        ' This branch overwrites the layer set just above, so deleted items always land on
        ' "CSDLabelDelete" whatever the prefix.
        If deleteddraw = True Then
            p.polyLineLayer = "CSDLabelDelete"
        Else
            p.polyLineLayer = layerprefix & cboBorderLayer
        End If
        localext = New clsMaxMinXY

        ' Traces a closed five-point rectangle from the min corner, offset by the caller's point;
        ' x, y are not changed, and rotate and scale are not applied. With x=100, y=50 and extents
        ' x -2..8, y -1..3 the points are (98,49),(98,53),(108,53),(108,49),(98,49). totalExt must
        ' have been stored first.
        With totalExt
            p.addNextPoint(x + .xMin, y + .yMin)
            p.addNextPoint(x + .xMin, y + .yMax)
            p.addNextPoint(x + .xMax, y + .yMax)
            p.addNextPoint(x + .xMax, y + .yMin)
            p.addNextPoint(x + .xMin, y + .yMin)
        End With

        plotting.polylines.Add(p)
    End Sub
    Public Sub extents(currentext As clsMaxMinXY) Implements IPlotItems.extents

    End Sub

    Public Property uniqueID As Integer Implements IPlotItems.uniqueID
        Get
            Return _ID
        End Get
        Set(value As Integer)
            _ID = value
        End Set
    End Property

    ''' <summary>
    ''' A border never acts as an insert marker: the getter always returns "0" and assignments are
    ''' ignored.
    ''' </summary>
    Public Property insertmarker As String Implements IPlotItems.insertmarker
        Get
            Return "0"
        End Get
        Set(value As String)

        End Set
    End Property

    ''' <summary>
    ''' Returns the layer name without the prefix that draw adds.
    ''' </summary>
    Public Function layer() As List(Of String) Implements IPlotItems.layer
        Dim p As New List(Of String)
        p.Add(cboBorderLayer)
        Return p
    End Function

    Dim bigTrans As clsTranslate1 = Nothing
    ''' <summary>
    ''' The translation table is built once per instance and cached in bigTrans. ToString here is
    ''' the object's own ToString, which this class does not override. If no table can be set up, a
    ''' table is made from the data folder; an empty table falls back to moduleGetTxt.GETTEXT, and
    ''' any exception returns deftext unchanged.
    ''' </summary>
    Private Function gettext(number As Integer, deftext As String) As String
        Try
            If bigTrans Is Nothing Then
                bigTrans = setUpTranslation(ToString)
                If bigTrans Is Nothing Then bigTrans = New clsTranslate1(zdat.filePaths.datafolder)
            End If

            If bigTrans.lookup.Count = 0 Then Return moduleGetTxt.GETTEXT(number, deftext)

            Return gettextTRANS(number, deftext, bigTrans)
        Catch ex As Exception
            Return deftext
        End Try
    End Function

    Private _objectSequence As String

    Public Property objectTypeSequenceNo() As String Implements IPlotItems.objectTypeSequenceNo
        Get
            Return _objectSequence
        End Get
        Set(value As String)
            _objectSequence = value
        End Set
    End Property
End Class


Public Class clsPlotDrawBlock3
    Implements IPlotItems

    Public cboSymbol As String
    Public cboSymbolLayer As String
    Public chkIncludeInBorder As String
    Public txtdrotate As Double
    Public txtdyscale As Double
    Public txtdxscale As Double
    Public txtdy As Double
    Public txtdx As Double
    Public chkInsertMarker As String
    Public chkInsertForTesting As String
    Public chkApplyDrawingScaleInLayout As String

    Private _ID As Integer

    Public chkCannotMove As String
    Public chkAnchor As String
    Private totalExt As clsMaxMinXY
    Private edited As clsPlotItemEdited
    Public Property moveIsInvalid As Boolean
        Get
            If chkCannotMove = "1" Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(value As Boolean)
            If value = True Then
                chkCannotMove = "1"
            Else
                chkCannotMove = "0"
            End If
        End Set
    End Property

    Public Sub addEdit(ByVal editDetails As clsPlotItemEdited) Implements IPlotItems.addEdit
        edited = editDetails
    End Sub
    ''' <summary>
    ''' Creates an empty edit on first use, so callers never get Nothing back after
    ''' addEdit(Nothing).
    ''' </summary>
    Public Function returnEditClass() As clsPlotItemEdited Implements IPlotItems.returnEditClass
        If edited Is Nothing Then edited = New clsPlotItemEdited
        Return edited
    End Function

    Public Sub storeTotalExtents(ext As clsMaxMinXY)
        totalExt = ext
    End Sub

    ''' <summary>
    ''' Scales start at 1 so a block that is never loaded draws at the drawing scale.
    ''' </summary>
    Sub New()
        edited = New clsPlotItemEdited
        txtdxscale = 1
        txtdyscale = 1
    End Sub

    ''' <summary>
    ''' Sixteen fields in fixed order; breakString reads them back as p(1) to p(15) after the FID.
    ''' </summary>
    Public Function makeARDString() As String Implements IPlotItems.makeARDString
        Dim s As New StringBuilder
        appendItem(s, FID)
        appendItem(s, cboSymbol)
        appendItem(s, cboSymbolLayer)
        appendItem(s, chkIncludeInBorder)
        appendItem(s, txtdrotate)
        appendItem(s, txtdyscale)
        appendItem(s, txtdxscale)
        appendItem(s, txtdy)
        appendItem(s, txtdx)
        appendItem(s, chkInsertMarker)
        appendItem(s, _ID)
        appendItem(s, chkInsertForTesting)
        appendItem(s, chkCannotMove)
        appendItem(s, chkAnchor)
        appendItem(s, chkApplyDrawingScaleInLayout)
        appendItem(s, _objectSequence)

        Return s.ToString
    End Function
    Public Function FID() As String Implements IPlotItems.FID
        Return "plotS003"
    End Function
    ''' <summary>
    ''' Fields are read by position and must stay in the order makeARDString writes them; p(0) is
    ''' the FID and is skipped. Any failure, such as a short string, stops at
    ''' that field and leaves the later fields at their previous values.
    ''' </summary>
    Public Sub breakString(param As String) Implements IPlotItems.breakString
        Try
            Dim p() As String = Split(param, "|")
            cboSymbol = p(1)
            cboSymbolLayer = p(2)
            chkIncludeInBorder = p(3)
            txtdrotate = Val(p(4))
            txtdyscale = Val(p(5))
            txtdxscale = Val(p(6))
            txtdy = Val(p(7))
            txtdx = Val(p(8))
            chkInsertMarker = Trim(p(9))
            _ID = Val(p(10))
            ' Val turns this into a number, so a blank field is stored as "0".
            chkInsertForTesting = Val(p(11))
            chkCannotMove = Trim(p(12))
            chkAnchor = Trim(p(13))
            chkApplyDrawingScaleInLayout = Trim(p(14))
            _objectSequence = p(15)

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' With symbol "TREE", layer "PLANTS", marker "1" and sequence "7" this gives "Symbol:-  TREE
    ''' PLANTS [Marker]  (7)".
    ''' </summary>
    Public Function makeFormString(combolist As clsComboOptions) As String Implements IPlotItems.makeFormString
        Dim s As New StringBuilder

        Dim t As String = gettext(-9999, "Symbol:- ")

        s.Append(t)
        s.Append(" ")
        s.Append(cboSymbol)
        s.Append(" ")
        s.Append(cboSymbolLayer)
        If chkInsertMarker = "1" Then s.Append(" [Marker]")
        If chkAnchor = "1" Then s.Append(" [Anchor]")
        s.Append("  (" & _objectSequence & ")")

        Return s.ToString
    End Function
    Public Sub draw(plotting As clsMyObjectCollection, autotext As clsAutoText, parent As clsPlotDrawAllItems, ByRef x As Double, ByRef y As Double, ByRef rotate As Double, scale As Double, editDraw As Boolean, firstLine As clsAutocadPolyLine, firstsymbol As clsAutocadBlock, ByRef extracount As Integer, deleteddraw As Boolean, moresettings As RoadsDrainsCommunicator.clsPlotSettings99, layerprefix As String) Implements IPlotItems.draw
        plotting.updateBlock = True
        Dim symbol As New clsAutocadBlock
        With symbol

            ' A stored scale near zero (|s| <= 0.0001) is treated as 1 so the block never
            ' collapses. With txtdxscale 2 and scale 0.5 the result is 1.0; with txtdxscale 0 it
            ' is 0.5.
            If Math.Abs(txtdxscale) > 0.0001 Then
                .xScale = txtdxscale * scale
            Else
                .xScale = scale
            End If


            If Math.Abs(txtdyscale) > 0.0001 Then
                .yScale = txtdyscale * scale
            Else
                .yScale = scale
            End If

            ' The layout scale multiplies the result only when this flag is exactly "1".
            If chkApplyDrawingScaleInLayout = "1" Then
                .xScale = .xScale * moresettings.layoutXScale
                .yScale = .yScale * moresettings.layoutYScale
            End If

            If deleteddraw = True Then
                .blockLayer = "CSDLabelDelete"
            Else
                .blockLayer = layerprefix & cboSymbolLayer
            End If

            .name = cboSymbol
            ' The item's own angle is passed through fDegToRadians and added to the caller's
            ' rotate. Because rotate is ByRef, items drawn later start from the accumulated angle.
            rotate = fDegToRadians(txtdrotate) + rotate

            ' An angle edit replaces the whole rotation, including what was inherited from the
            ' caller.
            If edited.angleEdit = 1 Then rotate = edited.rotateAngle

            .angle = rotate
            ' Without an insert edit, the scaled offsets and the rotation go to labelsNewPoint,
            ' and the block is placed at the resulting x, y. With an edit, the stored delta is
            ' scaled and added directly. Either way x and y are ByRef, so the caller's running
            ' point moves with this block.
            If edited.insertEdit = 0 Then
                labelsNewPoint(x, y, txtdx * scale, txtdy * scale, rotate)
            Else
                x = x + edited.delta.x * scale
                y = y + edited.delta.y * scale
            End If
            .x = x
            .y = y
        End With

        plotting.blocks.Add(symbol)
    End Sub

    Public Sub extents(currentext As clsMaxMinXY) Implements IPlotItems.extents

    End Sub

    Public Property uniqueID As Integer Implements IPlotItems.uniqueID
        Get
            Return _ID
        End Get
        Set(value As Integer)
            _ID = value
        End Set
    End Property

    Public Property insertmarker As String Implements IPlotItems.insertmarker
        Get
            Return chkInsertMarker
        End Get
        Set(value As String)
            chkInsertMarker = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the layer name without the prefix that draw adds.
    ''' </summary>
    Public Function layer() As List(Of String) Implements IPlotItems.layer
        Dim p As New List(Of String)
        p.Add(cboSymbolLayer)
        Return p
    End Function
    Dim bigTrans As clsTranslate1 = Nothing
    Private Function gettext(number As Integer, deftext As String) As String
        Try
            If bigTrans Is Nothing Then
                bigTrans = setUpTranslation(ToString)
                If bigTrans Is Nothing Then bigTrans = New clsTranslate1(zdat.filePaths.datafolder)
            End If

            If bigTrans.lookup.Count = 0 Then Return moduleGetTxt.GETTEXT(number, deftext)

            Return gettextTRANS(number, deftext, bigTrans)
        Catch ex As Exception
            Return deftext
        End Try
    End Function
    Private _objectSequence As String

    Public Property objectTypeSequenceNo() As String Implements IPlotItems.objectTypeSequenceNo
        Get
            Return _objectSequence
        End Get
        Set(value As String)
            _objectSequence = value
        End Set
    End Property
End Class
