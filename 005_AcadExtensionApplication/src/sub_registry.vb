' Holds the add-in's shared state, chiefly App, through which every drawing call here is made, and
' runs startup and setup tasks. registry() calls getbasefolder, getbaseinfo and get_kdfrecords in
' that order. drawingfilelist fills Pointstyles with names starting with surveypoint and FILENAMES
' with all other names. It reads first from the active drawing's block table, then from the .DWG
' files in blockdirectory. Option Compare Text makes the = comparisons and InStr searches here
' case-insensitive.
Option Compare Text

Module sub_registry

    Public LICENSING_Software_Is_Bypassed As Boolean = False
    Public FirstRun As Boolean = True
    Public evalmode As Boolean = False
    Public BeenHere As String
    Public Const scSection As String = "Stringer"
    Public StringerData As String
    Public StringerDatalocation As String
    Public UseFeatureLines As Boolean
    Public templatecurrent As Boolean
    Public plinegeneration As Boolean
    Public FILENAMES() As String
    Public Pointstyles() As String
    Public app_select As BricscadApp.AcadSelectionSet
    Public ssPLines As BricscadApp.AcadSelectionSet
    Public App As BricscadApp.AcadApplication
    Public originalbackground As System.Drawing.Image

    Sub acadstartup()
        MsgBox("Loaded")
    End Sub

    Sub getbasefolder()

        'get swinging branch and and this defines if evalmode is on
        On Error Resume Next

        Dim VARIABLENAME As String = App.Application.Name
        ' A missing key yields Nothing, which does not equal the fixed name below, so both flags
        ' stay False.
        Dim Name As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\DORMELIA", "User", "")

        If Name = "Alex Sample" Then
            evalmode = True
            LICENSING_Software_Is_Bypassed = True
            'set licencing cidec is true
        End If

    End Sub


    Sub registry()
LICENCED:
        'this code if the only implemented evaluator code
        BeenHere = "LICENCED"


        Call getbasefolder()

        'get all the info from the drawing on startup
        Call getbaseinfo()

        Call get_kdfrecords()

    End Sub

    Public Sub drawingfilelist()


        Dim xfilecount As Integer
        xfilecount = -1
        Dim blockname As String

        Dim xpointcount As Integer
        xpointcount = -1
        ' Both lists start with one empty slot, and the counters start at -1 so the first name
        ' found overwrites index 0; a list that gets no names keeps that single empty entry.
        ReDim FILENAMES(0)
        ReDim Pointstyles(0)
        Dim Block As BricscadDb.AcadBlock
        Dim addblock As Boolean
        For Each Block In App.ActiveDocument.Blocks

            addblock = True
            If InStr(Block.Name, "*") <> 0 Then addblock = False 'these are the anonymous blocks '_ZZ signifies an autocad crosshatch file block
            If InStr(Block.Name, "|") <> 0 Then addblock = False
            If InStr(Block.Name, "_ZZ") <> 0 Then addblock = False
            If Block.IsXRef Then addblock = False
            If addblock = True Then
                ' InStr returning 1 means the name begins with surveypoint, in any letter case.
                If InStr(Block.Name, "surveypoint") = 1 Then
                    If Not member(Block.Name, Pointstyles) Then
                        xpointcount += 1
                        ReDim Preserve Pointstyles(xpointcount)
                        Pointstyles(xpointcount) = Block.Name
                    End If

                Else

                    If Not member(Block.Name, FILENAMES) Then
                        xfilecount += 1
                        ReDim Preserve FILENAMES(xfilecount)
                        FILENAMES(xfilecount) = Block.Name

                    End If

                End If
            End If
        Next

        'the following code reads the directory and adds any files requiring symbols

        Dim objfso, colfiles, fi


        objfso = CreateObject("Scripting.FileSystemObject")

        ' From here any error, such as blockdirectory not naming an existing folder, jumps to L0,
        ' and the names already collected from the drawing are kept.
        On Error GoTo L0
        ' Get the files
        colfiles = objfso.GetFOLDER(blockdirectory)
        Debug.Print("bLOCK fOLDER " + blockdirectory)


        For Each fi In colfiles.Files

            blockname = UCase(fi.Name)
            If (Right(blockname, 4) = ".DWG") Then
                ' For example, manhole.dwg becomes MANHOLE; the prefix test below still matches
                ' the lower-case text because comparison is case-insensitive.
                blockname = Left(blockname, (Len(blockname) - 4))
                'is the file already a block definition in the drawing
                If InStr(blockname, "surveypoint") = 1 Then

                    If Not member(blockname, Pointstyles) Then
                        xpointcount += 1
                        ReDim Preserve Pointstyles(xpointcount)
                        Pointstyles(xpointcount) = blockname

                    End If
                Else
                    If Not member(blockname, FILENAMES) Then
                        xfilecount += 1
                        ReDim Preserve FILENAMES(xfilecount)
                        FILENAMES(xfilecount) = blockname

                    End If

                End If
            End If

        Next

        ' Keeps the normal path from falling into the error handler.
        Exit Sub


L0:
        MsgBox("No Symbol Directory has been set")
        cb_symboldir_GET()
    End Sub


    Public Sub StringerSetUnits()
        ' With angle base π/2 and ANGDIR 1, zero points along positive Y and angles increase
        ' clockwise.
        App.ActiveDocument.SetVariable("ANGBASE", Math.PI / 2)
        App.ActiveDocument.SetVariable("ANGDIR", 1)

    End Sub

End Module
