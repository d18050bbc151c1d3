' Provides the commands that draw survey lines. Each command first checks the shared points array,
' then resolves the base folder, then opens a modeless line dialog. The unqualified command also
' fills the dialog's tree from a comma-separated line-style file. Two validators check typed
' distance and bearing text and return True when it is rejected. On success they leave the
' converted values in module fields for later use. Option Compare Text makes string comparisons,
' including the unit code checks, case-insensitive.
Option Compare Text
Imports Bricscad.ApplicationServices.Application

Imports System.IO

Imports Bricscad.ApplicationServices

Imports Bricscad.DatabaseServices


Imports Bricscad.EditorInput
Imports Bricscad.Geometry
Imports Bricscad.Runtime


Module Mod_DRAWLINE
    Dim startpt
    Dim brg As String
    ''' <summary>
    ''' Bearing in radians, counter-clockwise from the UCS X axis, set by notbrg on success.
    ''' </summary>
    Dim BRGRAD As Double
    Dim dst As String
    ''' <summary>
    ''' Distance in metres, set by notnumber from dst and dstunit.
    ''' </summary>
    Dim DSTDBL As Double
    ''' <summary>
    ''' "L" multiplies by 0.201168 and "F" by 0.3048; any other code leaves the value unscaled.
    ''' </summary>
    Public dstunit As String
    Public dstprompt As String
    Dim easting As Double
    Dim northing As Double
    Public strlinefile As String
    Public CREATEPOINT As Boolean
    Public POINTCODE As String
    Public linecancelled As Boolean
    Public ARRAY_RECORD As Short
    Sub drawcadline_bylayer()
        If all_pointsarray Is Nothing Then
            MsgBox("There are no points in the drawing")
            Exit Sub
        End If
        getbasefolder()
        Dim FORM_LINE_BYLAYER As New FORM_LINESET_bylayer
        FORM_LINE_BYLAYER.StartPosition = FormStartPosition.CenterScreen
        Application.ShowModelessDialog(FORM_LINE_BYLAYER)
    End Sub
    Sub drawcadline()
        Dim strrecord As String
        Dim sngpoint(2) As Double
        ' Errors are ignored from here on, so a record with fewer than six fields skips the
        ' statements that index past its end.
        On Error Resume Next
        Dim RECORD() As String
        Dim strline As String
        Dim FORM_LINE As New FORM_LINESET
        If all_pointsarray Is Nothing Then
            MsgBox("There are no points in the drawing")
            Exit Sub
        End If
        getbasefolder()
        strline = String.Concat(sub_registry.StringerData, "ADITCAD\LINETYPE.DAT")
        ' Dir returns an empty string when the style file is absent, in which case the tree is
        ' hidden and the dialog still opens.
        If Len(Dir(strline, FileAttribute.Normal)) > 0 Then '* starts filetest
            ' File number 2 is a global handle and must be closed after the loop, before it is
            ' reused.
            FileOpen(2, strline, OpenMode.Input)
            FORM_LINE.TreeView1.Nodes.Clear()
            With FORM_LINE
                Dim MypointNode As New TreeNode
                MypointNode.Name = "Base001"
                MypointNode.Text = "Line Styles"
                .TreeView1.Nodes.Add(MypointNode)
                counter = 0
                Do Until EOF(2)
                    strrecord = LineInput(2)
                    RECORD = Split(strrecord, ",")
                    ' Reselecting the root puts each style under it; the style node is then
                    ' selected so that its five attribute nodes become its children.
                    .TreeView1.SelectedNode = MypointNode
                    Dim LINENODE As New TreeNode
                    LINENODE.Name = String.Concat("LINE_", RECORD(0))
                    LINENODE.Text = RECORD(0)
                    .TreeView1.SelectedNode.Nodes.Add(LINENODE)
                    .TreeView1.SelectedNode = LINENODE
                    'line type
                    Dim TYPENODE As New TreeNode
                    TYPENODE.Name = String.Concat("LINE_", RECORD(1))
                    TYPENODE.Text = String.Concat("Linetype : ", RECORD(1))
                    .TreeView1.SelectedNode.Nodes.Add(TYPENODE)

                    'layer
                    Dim LAYERNODE As New TreeNode
                    LAYERNODE.Name = String.Concat("LINE_", RECORD(2))
                    LAYERNODE.Text = String.Concat("Layer : ", RECORD(2))
                    .TreeView1.SelectedNode.Nodes.Add(LAYERNODE)
                    'colour
                    Dim COLOURNODE As New TreeNode
                    COLOURNODE.Name = String.Concat("LINE_", RECORD(3))
                    COLOURNODE.Text = String.Concat("Line Colour : ", RECORD(3))
                    .TreeView1.SelectedNode.Nodes.Add(COLOURNODE)
                    'layer linetype 
                    Dim LTYPENODE As New TreeNode
                    LTYPENODE.Name = String.Concat("LINE_", RECORD(4))
                    LTYPENODE.Text = String.Concat("Layer Linetype : ", RECORD(4))
                    .TreeView1.SelectedNode.Nodes.Add(LTYPENODE)
                    'layer colour
                    Dim LCNODE As New TreeNode
                    LCNODE.Name = String.Concat("LINE_", RECORD(5))
                    LCNODE.Text = String.Concat("Layer Colour : ", RECORD(5))
                    .TreeView1.SelectedNode.Nodes.Add(LCNODE)
                Loop
                FileClose(2)
                ' Nodes is keyed by Name here, so the root must keep the name "Base001".
                .TreeView1.Nodes("Base001").Expand()
            End With
        Else
            FORM_LINE.TreeView1.Visible = False
        End If 'file exists
        Application.ShowModelessDialog(FORM_LINE)

    End Sub
    ''' <summary>
    ''' Accepts only digits and at most one decimal point, and returns True on rejection; an empty
    ''' string passes and gives a distance of 0. For example, dst "10" with unit "F" gives DSTDBL
    ''' 3.048.
    ''' </summary>
    Function notnumber(ByRef number As String) As Boolean
        Dim dcount As Boolean = False
        Dim count As Integer
        For count = 1 To Len(number)
            Select Case Asc(Mid(number, count, 1))
                Case 46
                    If dcount Then Return True
                    dcount = True
                Case 48 To 57
                Case Else
                    Return True
            End Select
        Next
        notnumber = False
        Select Case dstunit
            Case "L"
                DSTDBL = Val(dst) * 0.201168
            Case "F"
                DSTDBL = Val(dst) * 0.3048
            Case Else
                DSTDBL = Val(dst)
        End Select
    End Function
    ''' <summary>
    ''' Parses a bearing written as degrees.MMSS with digits and one point only, returning True on
    ''' rejection. For example, "45.3015" gives 45 degrees, 30 minutes and 15 seconds, or 45.5042
    ''' degrees.
    ''' </summary>
    Function notbrg(ByRef number As String) As Boolean
        Dim decpos As Integer
        Dim decdegs As Double
        Dim secs As String = ""
        Dim decmins As Double
        Dim decsecs As Double
        Dim fractions As String = ""
        Dim dcount As Boolean = False
        Dim count As Integer
        For count = 1 To Len(number)
            Select Case Asc(Mid(number, count, 1))
                Case 48 To 57
                Case 46
                    If dcount Then Return True
                    decpos = count
                    dcount = True
                Case Else
                    Return True
            End Select
        Next
        ' Val reads the whole number, so "360.30" gives 360.3 and is rejected.
        If Val(number) > 360 Then Return True
        If dcount Then
            If decpos > 1 Then
                decdegs = Val(Left(number, decpos - 1))
            Else
                decdegs = 0
            End If
            fractions = Mid(number, decpos + 1)
            ' One digit is tens of minutes ("45.3" gives 30 minutes), and three digits add tens of
            ' seconds ("45.305" gives 30 minutes 50 seconds). Five or more digits leave minutes
            ' and seconds at zero.
            Select Case Len(fractions)
                Case 1
                    If Val(fractions) > 6 Then Return True
                    decmins = Val(fractions) * 10
                    decsecs = 0
                Case 2
                    If Val(fractions) > 60 Then Return True
                    decmins = Val(fractions)
                    decsecs = 0
                Case 3
                    If Val(fractions) > 600 Then Return True
                    If Val(Right(fractions, 1)) > 6 Then Return True
                    decmins = Val((Left(fractions, 2)))
                    decsecs = Val(Right(fractions, 1)) * 10
                Case 4
                    If Val(fractions) > 6000 Then Return True
                    If Val(Right(fractions, 2)) > 60 Then Return True
                    decmins = Val(Left(fractions, 2))
                    decsecs = Val(Right(fractions, 2))
                Case Else
            End Select
        Else
            decdegs = Val(number)
        End If
        ' ucsxdir is the current UCS X direction, and Atan2 of its Y and X parts gives that axis's
        ' angle from world X.
        Dim GBASE = App.ActiveDocument.GetVariable("ucsxdir")


        BRGRAD = decdegs + decmins / 60 + decsecs / 3600
        ' Turns a clockwise-from-north bearing into a counter-clockwise-from-east angle; for
        ' example, 120 gives -30, which wraps to 330.
        BRGRAD = 90 - BRGRAD
        If BRGRAD < 0 Then BRGRAD = BRGRAD + 360
        BRGRAD = BRGRAD * Math.PI / 180 + Math.Atan2(GBASE(1), GBASE(0))
        Return False
    End Function
End Module
