Option Compare Text
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Colors
Imports Bricscad.Windows
Imports System.IO
Imports BricscadApp
Imports BricscadDb
Imports BricscadGi
Imports System.Math
Imports System.Environment
Imports System.Array
Imports Bricscad.Runtime
Imports System.Security.Cryptography
Imports System.Windows.DataObject
Imports CSDLicenseService

Module sub_templates
    Dim string15(15) As Char
    ''' <summary>
    ''' The first index (0 to 5) holds the fields of one profile line and the second index counts
    ''' lines, because ReDim Preserve can only grow the last dimension.
    ''' </summary>
    Public templateassign(,) As String

    Public template2d As String
    Public template3d As String
    Public typeofstring As Short
    Public layer2d As String
    Public layer3d As String
    Public lineoffset_layer As String

    Public PROFILEFILE As String
    Public LISTINDEX As Integer
    Dim ProfileLocation, surfacetouse As String

    ''' <summary>
    ''' Looks up tempcode in KEYRECORDS, loading the records first when the array is empty, and
    ''' fills the layer and template globals. typeofstring stays -1 when nothing matches.
    ''' </summary>
    Public Sub checktemplate(ByRef tempcode As String)
        If KEYRECORDS.GetLength(0) = 0 Then getbasefolder() : getbaseinfo() : get_kdfrecords()
        typeofstring = -1
        layer2d = "" : layer3d = "" : template2d = "" : template3d = ""
        If templatedirectory = "" Then templatedirectory = StringerData & "templates\"
        Dim i As Integer
        Dim checkstring As String = ""

        For i = 0 To KEYRECORDS.GetLength(0) - 1

            checkstring = KEYRECORDS(i).code
            ' InStr returning 1 means the record code starts with tempcode, so a later prefix
            ' match overwrites an earlier one. A code of equal length, which is an exact match,
            ' stops the scan. For FEN, a FENCE record supplies the values only when no FEN record
            ' is reached.
            Dim pn = InStr(checkstring, tempcode, CompareMethod.Text)
            If pn = 1 Then
                typeofstring = KEYRECORDS(i).bline
                layer2d = KEYRECORDS(i).layer2d
                lineoffset_layer = KEYRECORDS(i).layeroffset
                template2d = templatedirectory & KEYRECORDS(i).bltemplate & ".tem"
                layer3d = KEYRECORDS(i).layer3d
                template3d = templatedirectory & KEYRECORDS(i).bltemplate & ".tem"
                If Len(checkstring) = Len(tempcode) Then Exit For
            End If
        Next
        ' When no layer was found, the code itself becomes the 2D layer and the 3D layer is
        ' derived from it, so FEN gives TOPO3D_FEN.
        If layer2d = "" Then layer2d = tempcode
        If layer3d = "" Then layer3d = "TOPO3D_" & layer2d

    End Sub
    Public Sub readtemplatefile()
        On Error Resume Next
        PROFILEFILE = getprofilelocale()
        ' Starts from a single empty column, so a missing file leaves one blank entry rather than
        ' stale data.
        ReDim templateassign(5, 0)
        If Len(Dir(PROFILEFILE)) > 0 Then

            If Err.Number <> 0 Then
                Exit Sub
            End If
            FileOpen(1, PROFILEFILE, OpenMode.Input)
            Dim infile As String
            Dim parts() As String
            Dim linepart As Object
            Dim datacounter As Integer = -1

            While Not EOF(1)
                linepart = LineInput(1)

                parts = Split(linepart, ",")

                If IsArray(parts) Then
                    ' A line whose first field is empty is skipped and does not advance
                    ' datacounter. Because the counter starts at -1, the first kept line lands in
                    ' column 0.
                    If Len(parts(0)) = 0 Then Continue While
                Else
                    Continue While
                End If
                datacounter = datacounter + 1
                ' A zero or non-numeric second field defaults to 2, and empty third and fifth
                ' fields default to 0.
                If Val(parts(1)) = 0 Then parts(1) = "2"

                If parts(2) = "" Then parts(2) = "0"
                If parts(4) = "" Then parts(4) = "0"

                ReDim Preserve templateassign(5, datacounter)
                Dim index As Integer
                For index = 0 To 5
                    templateassign(index, datacounter) = ""
                Next
                For index = 0 To UBound(parts)
                    ' Fields 3 and 5 name templates and become full .tem paths under
                    ' templatedirectory; the other fields are stored trimmed.
                    If index = 3 Or index = 5 Then

                        If parts(index) <> "" Then
                            templateassign(index, datacounter) = templatedirectory & parts(index) & ".tem"
                        Else
                            templateassign(index, datacounter) = ""
                        End If
                    Else
                        templateassign(index, datacounter) = Trim(parts(index))
                    End If
                Next
            End While

            FileClose(1)
        Else
            MsgBox("The Template Correlation File  " & PROFILEFILE & " could not be found. Use STS to allocate")
        End If
        ' The flag is set even when the file was not found.
        templatecurrent = True

    End Sub
    ''' <summary>
    ''' Finds the profile CSV path from the stringerprofile XData on model space, then from the
    ''' first line of profile.dat, and finally from profiles.csv in the default templates folder.
    ''' Along the way it sets templatedirectory and, when one is stored, surfacetouse.
    ''' </summary>
    Public Function getprofilelocale() As String
        On Error Resume Next
        If Len(StringerData) = 0 Then getbasefolder()
        Dim index
        Dim Database As BricscadDb.AcadObject
        Database = App.ActiveDocument.ModelSpace

        Dim XDataType As Object
        Dim XDataValue As Object

        Database.GetXData("stringerprofile", XDataType, XDataValue)
        If IsArray(XDataValue) Then
            ProfileLocation = XDataValue(1)
            ' A stored value not ending in .csv, compared without case under Option Compare Text,
            ' is replaced by the path read from profile.dat.
            If Right(ProfileLocation, 4) <> ".csv" Then

                FileOpen(1, StringerData & "profile.dat", OpenMode.Input)
                ProfileLocation = LineInput(1)
                FileClose(1)

            End If

            getprofilelocale = ProfileLocation
            If UBound(XDataValue) = 2 Then
                If Len(XDataValue(2)) > 0 Then surfacetouse = XDataValue(2)
            End If

        Else
            FileOpen(1, StringerData & "profile.dat", OpenMode.Input)
            ProfileLocation = LineInput(1)
            FileClose(1)

        End If

        ' A path that does not exist on disk is dropped, so the default location is used instead.
        If Len(Dir(ProfileLocation)) = 0 Then ProfileLocation = ""

        If ProfileLocation = "" Then
            templatedirectory = StringerData & "templates\"
            ProfileLocation = templatedirectory & "profiles.csv"
        Else

            ' Scans backwards for the last backslash, so D:\jobs\p.csv sets templatedirectory to
            ' D:\jobs\ with the trailing backslash that template names are appended to.
            For index = Len(ProfileLocation) To 0 Step -1
                If Mid(ProfileLocation, index, 1) = "\" Then
                    templatedirectory = Mid(ProfileLocation, 1, index)
                    Exit For
                End If
            Next
        End If
        getprofilelocale = ProfileLocation
    End Function
    ''' <summary>
    ''' Stores ProfileLocation and surfacetouse on model space as stringerprofile XData. Group code
    ''' 1001 holds the application name and 1000 holds each string, which is the layout
    ''' getprofilelocale reads back from indexes 1 and 2.
    ''' </summary>
    Public Sub setprofilelocation()
        Dim arrayXtype(2) As Short
        Dim arrayXValue(2) As Object
        arrayXtype(0) = 1001 : arrayXValue(0) = "stringerprofile"
        arrayXtype(1) = 1000 : arrayXValue(1) = ProfileLocation
        arrayXtype(2) = 1000 : arrayXValue(2) = surfacetouse
        Dim db As BricscadDb.AcadObject
        db = App.ActiveDocument.ModelSpace
        db.SetXData(arrayXtype, arrayXValue)
    End Sub
End Module
