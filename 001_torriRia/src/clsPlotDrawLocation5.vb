' Holds a location item's horizontal and vertical choices and its x/y offsets, and converts them
' to and from a pipe-separated text record tagged by FID. makeFormString turns the two choices
' into a short readable description. The edit record, the move lock and the sequence number follow
' the same pattern as the other plot item classes.
Option Compare Text
Imports System.Text
Imports System.Windows.Forms
Imports RoadsDrainsCommunicator
Public Class clsPlotDrawLocation5 : Implements IPlotItems
    ''' <summary>
    ''' 1, 2 and 3 mean Left, Centre and Right in makeFormString; other values add no word.
    ''' </summary>
    Public optHorizontal As Integer
    ''' <summary>
    ''' 1, 2 and 3 mean Bottom, Middle and Top in makeFormString; other values add no word.
    ''' </summary>
    Public optvertical As Integer
    Public txtdxoffset As Double
    Public txtdyoffset As Double
    Private _ID As Integer
    ''' <summary>
    ''' Not part of the saved record, so the lock does not survive makeARDString and breakString.
    ''' </summary>
    Private chkCannotMove As String
    Private totalExt As clsMaxMinXY
    Private edited As clsPlotItemEdited
    Private _objectSequence As String
    Public Sub New()
        edited = New clsPlotItemEdited()
    End Sub
    ''' <summary>
    ''' Field order must match the indexes read in breakString, with the FID tag as field 0.
    ''' </summary>
    Public Function makeARDString() As String Implements IPlotItems.makeARDString
        Dim param1 As New StringBuilder
        appendItem(param1, FID)
        appendItem(param1, optHorizontal)
        appendItem(param1, optvertical)
        appendItem(param1, txtdxoffset)
        appendItem(param1, txtdyoffset)
        appendItem(param1, _ID)
        appendItem(param1, _objectSequence)
        Return param1.ToString
    End Function
    Public Function FID() As String Implements IPlotItems.FID
        FID = "plotP005"
    End Function
    Public Sub breakString(param As String) Implements IPlotItems.breakString
        ' A record with too few fields keeps every field read before the missing index;
        ' non-numeric values become 0 through Val.
        Try
            Dim tt() As String = Split(param, "|")
            optHorizontal = Val(tt(1))
            optvertical = Val(tt(2))
            txtdxoffset = Val(tt(3))
            txtdyoffset = Val(tt(4))
            _ID = Val(tt(5))
            _objectSequence = tt(6)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' E.g. optHorizontal 3 and optvertical 1 give "Location :-  Right Bottom   (seq)".
    ''' </summary>
    Public Function makeFormString(combolist As clsComboOptions) As String Implements IPlotItems.makeFormString
        Dim s As New StringBuilder
        s.Append(getLocalText(-9999, "Location :- "))
        s.Append(" ")
        Select Case optHorizontal
            Case 1 : s.Append("Left ")
            Case 2 : s.Append("Centre ")
            Case 3 : s.Append("Right ")
        End Select
        Select Case optvertical
            Case 1 : s.Append("Bottom ")
            Case 2 : s.Append("Middle ")
            Case 3 : s.Append("Top ")
        End Select
        s.Append("  (" & _objectSequence & ")")
        Return s.ToString
    End Function
    Public Sub draw(plotting As clsMyObjectCollection, autotext As clsAutoText, parent As clsPlotDrawAllItems, ByRef x As Double, ByRef y As Double, ByRef rotate As Double, scale As Double, editdraw As Boolean, firstLine As clsAutocadPolyLine, firstsymbol As clsAutocadBlock, ByRef extracount As Integer, deleteddraw As Boolean, moresettings As clsPlotSettings99, layerprefix As String) Implements IPlotItems.draw

    End Sub
    Public Sub extents(currentext As clsMaxMinXY) Implements IPlotItems.extents
    End Sub
    Public Sub setmaxmin(x1 As Double, y1 As Double, maxmin As clsMaxMinXY)
    End Sub
    Public Sub readfromflex(flex As DataGridView, combolookupx As clsComboOptions, combolookupy As clsComboOptions)

    End Sub
    Public Sub writetoflex(flexSomeData As DataGridView, combolookupx As clsComboOptions, combolookupy As clsComboOptions)

    End Sub
    Public Property uniqueID As Integer Implements IPlotItems.uniqueID
        Get
            uniqueID = _ID
        End Get
        Set(value As Integer)
            _ID = value
        End Set
    End Property
    Public Property insertmarker As String Implements IPlotItems.insertmarker
        Get
            ' Always reports no marker; assigned values are discarded.
            insertmarker = "0"
        End Get
        Set(value As String)

        End Set
    End Property
    Public Sub storeTotalExtents(ext As clsMaxMinXY)
        totalExt = ext
    End Sub
    Public Sub addEdit(editDetails As clsPlotItemEdited) Implements IPlotItems.addEdit
        edited = editDetails
    End Sub
    Public Function returnEditClass() As clsPlotItemEdited Implements IPlotItems.returnEditClass
        ' Created on demand so callers always receive an edit record.
        If edited Is Nothing Then edited = New clsPlotItemEdited
        Return edited
    End Function
    Public Property moveIsInvalid As Boolean
        Get
            ' Only the exact text "1" counts as locked; Nothing reads as movable.
            If chkCannotMove = "1" Then Return True Else Return False
        End Get
        Set(value As Boolean)
            If value Then chkCannotMove = "1" Else chkCannotMove = "0"
        End Set
    End Property

    Public Function layer() As List(Of String) Implements IPlotItems.layer
        ' Returns an empty list, so the item names no layer.
        layer = New List(Of String)
    End Function

    Private bigTrans As clsTranslate1 = Nothing
    ''' <summary>
    ''' Caches the translator per instance; an empty lookup falls back to GETTEXT and any exception
    ''' returns the default text.
    ''' </summary>
    Private Function getLocalText(number As Integer, deftext As String) As String
        Try

            If bigTrans Is Nothing Then
                bigTrans = setUpTranslation(Me.ToString)
                If bigTrans Is Nothing Then bigTrans = New clsTranslate1(zdat.filePaths.datafolder)
            End If
            If bigTrans.lookup.Count = 0 Then
                Return GETTEXT(number, deftext)
            Else
                Return gettextTRANS(number, deftext, bigTrans)
            End If
        Catch ex As Exception
            Return deftext
        End Try
    End Function

    Public Property objectTypeSequenceNo As String Implements IPlotItems.objectTypeSequenceNo
        Get
            Return _objectSequence
        End Get
        Set(value As String)
            _objectSequence = value
        End Set
    End Property


End Class
