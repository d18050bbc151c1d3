' Holds module-wide state shared across the add-in, such as point lists, polylines, string-code
' lists and directories, plus small helpers for joining lists, checking files, testing membership,
' reading the annotation scale and writing level labels. Option Compare Text makes every string
' "=" in this module case-insensitive, including the test in member. write_rl calls currentscale
' to size its text, then calls getblockpts before looping over pointsarray.
Option Compare Text

Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices
Imports Teigha.Colors
Imports Teigha.Geometry
Imports BricscadDb

Imports Bricscad.EditorInput

Module Stringer
    Public somethinghasbeenerased As Boolean = False
    Public EndPoint(2) As Double

    Public all_blocks As Dictionary(Of String, List(Of Form_insert_block.block_info))
    Public acadpoly As AcadEntity
    Public numdims As Integer
    Public numvertices As Int16
    Public bgShowAreaTypes As Boolean

    Public Structure stringnumberlist
        Public code As String
        Public ptnum() As Integer
        Public param() As String
    End Structure
    Public Const MAX_PATH As Short = 400
    Public CURPARAM As String = ""
    Public ManualPointEdit As Boolean

    Public DATAFILES As String = "c:\"
    Public ACADVERSION As String = ""
    ' geodetic directory or plotting directory
    Public templatedirectory As String = ""
    Public templatedata(5) As String
    Public profile_edit As String = ""
    Public codetoscan As String = ""
    Public listofstrnums(0) As stringnumberlist
    Public curcodeonly As String = ""
    Public numericcodelen As Integer = -1

    Private NewPOINT As surveypoint
    Public fromjall As Boolean

    Public NEW3DPOLYLINE As Acad3DPolyline
    Public curcodelist As stringnumberlist
    Public point, cure As surveypoint
    Public interactive_code As Boolean

    Public str_maxstraight As Double
    Public strcodelist() As String
    Public listofpts, listofparams As Object
    Public pline_list_of_pts() As surveypoint
    Public BULGE1, BULGE2 As Double
    Public lastdirection As Double
    Public primary_pline As AcadPolyline
    Public startpt(2) As Double
    Public endpt(2) As Double
    Public ptend(2) As Double
    ''' <summary>
    ''' Joins the items with commas, using item 0 to start the string so there is no leading comma;
    ''' {"A","B","C"} gives "A,B,C". The list needs at least one item, because item 0 is read before
    ''' the loop.
    ''' </summary>
    Function arraylist_to_string(ByVal incomingarray As ArrayList) As String
        Dim tempstring As String
        tempstring = incomingarray(0)
        Dim x As Integer
        For x = 1 To incomingarray.Count - 1
            tempstring = tempstring & "," & incomingarray(x)
        Next
        arraylist_to_string = tempstring
    End Function
    ''' <summary>
    ''' Dir returns a matching name when the file is found, so any non-zero length means True. If
    ''' Dir raises an error, control jumps to nofile and the False set first is returned.
    ''' </summary>
    Function FILEEXISTS(ByRef FILENAMETOCHECK As String) As Boolean
        On Error GoTo nofile
        FILEEXISTS = False
        If Len(Dir(FILENAMETOCHECK)) > 0 Then FILEEXISTS = True
        Exit Function
nofile:
        On Error Resume Next
    End Function

    Public Sub STRINGHEADER()

        interactive_code = False
    End Sub
    Sub gotowebsite()

        Dim wb
        wb = CreateObject("InternetExplorer.Application")
        wb.Navigate("www.survey-vendor.example/prod02.htm")
        wb.Visible = True
    End Sub

    Sub write_rl()
        'writes out the coordinate values of the points for levels

        Dim pnt2(2) As Double
        Dim tp As AcadText
        Dim pnt3(2) As Object
        Dim i As Int64

        curscale = currentscale()
        ' From here on, a failing statement for one point is skipped and the loop continues.
        On Error Resume Next

        getblockpts()
        For Each i In pointsarray
            aecpoint = all_pointsarray.Item(i)
            pnt2(0) = aecpoint.Easting
            pnt2(1) = aecpoint.Northing
            pnt3(0) = aecpoint.Easting
            pnt3(1) = aecpoint.Northing
            ' The text height is twice the scale factor, so at a 1:100 annotation scale the factor
            ' is 100 and the height is 200.
            tp = App.ActiveDocument.ModelSpace.AddText(Format(aecpoint.Elevation, "#.00"), pnt2, 2 * curscale)
            tp.Alignment = BricscadDb.AcAlignment.acAlignmentMiddleLeft
            ' 0.5235987755982984 radians is 30 degrees.
            tp.Rotation = 0.5235987755982984
            tp.InsertionPoint = pnt3
            ' Places the alignment point half a scale unit out along the same 30-degree line,
            ' which sets where middle-left aligned text sits.
            tp.TextAlignmentPoint = polar(pnt2, 0.5235987755982984, curscale / 2)
            tp.Layer = "TX_LEVELS"
        Next
    End Sub
    ''' <summary>
    ''' Returns True on the first case-insensitive match, so "abc" matches "ABC". An empty
    ''' collection returns False.
    ''' </summary>
    Function member(ByRef checkstring As String, ByRef arraytocheck As Object) As Boolean
        Dim tocheck As Object
        For Each tocheck In arraytocheck
            If tocheck = checkstring Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Inverts the annotation scale ratio, so 1:50 (0.02) gives 50. A zero ratio falls back to 0.2
    ''' instead of dividing by zero.
    ''' </summary>
    Public Function currentscale() As Double
        Dim curannoscale As AnnotationScale
        curannoscale = Application.DocumentManager.MdiActiveDocument.Database.Cannoscale
        currentscale = curannoscale.Scale
        If currentscale = 0 Then
            currentscale = 0.2
        Else
            currentscale = 1 / curannoscale.Scale
        End If
    End Function
End Module
