Option Compare Text
Imports System.Data.OleDb
Imports System.Math
Imports System.Reflection
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Bricscad.Runtime
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports BricscadDb
Imports BricscadApp

#Const DEBUG = 1

Public Class Stringer_Function_calls

    Dim changedThisPass As Boolean = False
    Public Shared dormeliaForm As New DORMELIA_Licence_Manager

    Public Shared Function GetTickCount() As Integer
    End Function
    Friend Shared Function CheckLic() As Boolean

        If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\DORMELIA", "User", "") = "Sample Licensee" Then
            evalmode = True
            LICENSING_Software_Is_Bypassed = True
        End If
        If LICENSING_Software_Is_Bypassed = True Then
            CheckLic = True
            Exit Function
        End If

        Dim licstat As Boolean = False
        Try
            licstat = dormeliaForm.CheckLicStatus()
            If licstat = False Then
                DORMELIA_Licence_Manager.SuppressNetworkLicCheck = True
                If My.Application IsNot Nothing Then

                End If

                If dormeliaForm.evalmode = False Then
                    dormeliaForm.ShowDialog()
                    licstat = dormeliaForm.CheckLicStatus()
                    DORMELIA_Licence_Manager.SuppressNetworkLicCheckChangedServer = False
                    DORMELIA_Licence_Manager.SuppressNetworkLicCheck = False
                    CheckLic = licstat
                    Exit Function
                Else
                    CheckLic = dormeliaForm.CheckLicStatus()
                    Exit Function
                End If
            End If
            CheckLic = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
            CheckLic = False
        End Try
    End Function

    <CommandMethod("strHandlersOn")> _
    Public Shared Sub strHandlersOn()
        handlerToggle = True
        HandlersToAdd()
    End Sub

    <CommandMethod("EDITSP")> _
    Public Sub EDIT_SURVEYPOINT()
        If Stringer.somethinghasbeenerased Then get_all_blockpts()
        If CheckLic() Then edit_points()
    End Sub
    <CommandMethod("editdisp")> _
    Public Sub edit_elev()

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        Dim form_eleva As Form_elevation_format

        form_eleva = New Form_elevation_format

        If CheckLic() Then Bricscad.ApplicationServices.Application.ShowModelessDialog(form_eleva)
    End Sub

    <CommandMethod("strdebug")> _
    Public Sub stringerdebug()
        If stringer_debugging Then
            stringer_debugging = False
            MsgBox("Debugging Turned Off")
        Else
            stringer_debugging = True
            MsgBox("Debugging Turned On")
        End If
    End Sub

    <CommandMethod("mpts")> _
    Public Sub makepoints()
        get_all_blockpts()
        Call makenewpoints()
    End Sub

    <CommandMethod("repcodes")> _
    Public Sub replace_codes()

        If Stringer.somethinghasbeenerased Then get_all_blockpts()
        If CheckLic() Then replcodes()
    End Sub

    <CommandMethod("replcodes")> _
    Public Sub replace_codes2()

        If Stringer.somethinghasbeenerased Then get_all_blockpts()
        If CheckLic() Then replcodes()
    End Sub

    <CommandMethod("str_replcodes_firstcharacter")> _
    Public Sub str_replcodes_firstcharacter()

        If Stringer.somethinghasbeenerased Then get_all_blockpts()
        If CheckLic() Then replcodes_firstcharacter()
    End Sub

    <CommandMethod("PTGROUPS")> _
    Public Sub PTGROUPS()

        listpointgroups()
        drawingfilelist()
        get_all_blockpts()

        Dim form_pointgroups As pointgroups

        form_pointgroups = New pointgroups

        If CheckLic() Then Bricscad.ApplicationServices.Application.ShowModelessDialog(form_pointgroups)

    End Sub
    <CommandMethod("listgroups")> _
    Public Sub list_points_test()

    End Sub

    <CommandMethod("strsts")> _
    Public Sub strsts()

        Dim newform As New form_settings_form

        Bricscad.ApplicationServices.Application.ShowModalDialog(newform)

    End Sub


    <CommandMethod("jac")> _
    Public Sub jac()

        If CheckLic() = False Then Exit Sub
        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        joinall()

    End Sub

    <CommandMethod("XDTM")> _
    Public Sub EXPORTDTM()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        exporttofile(True)
    End Sub
    <CommandMethod("QDTM")> _
    Public Sub QUERY_DTM()

        QDTM_MODULE()

    End Sub


    <CommandMethod("editDTM")> _
    Public Sub SET_DTM()
        If Stringer.somethinghasbeenerased Then get_all_blockpts()
        SDTM_MODULE()
    End Sub


    <CommandMethod("sstrc")> _
    Public Sub sc()

        If CheckLic() = False Then Exit Sub
        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        joinall()

    End Sub
    <CommandMethod("WC")> _
    Public Sub WC()

        If CheckLic() = False Then Exit Sub
        If Stringer.somethinghasbeenerased Then get_all_blockpts()


        WRITECoords()

    End Sub

    <CommandMethod("ca_stringerhelp")> _
    Public Sub ca_stringerhelp()


        gotowebsite()

    End Sub


    <CommandMethod("legend")> _
    Public Sub legend()
        If CheckLic() = False Then Exit Sub
        If Stringer.somethinghasbeenerased Then get_all_blockpts()
        legendtable(1)


    End Sub

    <CommandMethod("str_any_block_legend")> _
    Public Sub any_block_legend()
        If CheckLic() = False Then Exit Sub

        allblocks_legend(0)

    End Sub

    <CommandMethod("str_any_OBJECT_legend")> _
    Public Sub any_OBJECT_legend()
        If CheckLic() = False Then Exit Sub

        all_objects_legend(0)

    End Sub
    <CommandMethod("ztl")> _
    Public Sub ztl()
        If CheckLic() = False Then Exit Sub
        If Stringer.somethinghasbeenerased Then get_all_blockpts()
        zoomtolast()


    End Sub
    <CommandMethod("ztp")> _
    Public Sub ztp()
        If Stringer.somethinghasbeenerased Then get_all_blockpts()
        zoomtoaecpoint()


    End Sub
    <CommandMethod("vtr")> _
    Public Sub vtr()
        If CheckLic() = False Then Exit Sub
        If Stringer.somethinghasbeenerased Then get_all_blockpts()
        verifytrees()


    End Sub

    <CommandMethod("leg")> _
    Public Sub leg()
        If CheckLic() = False Then Exit Sub
        If Stringer.somethinghasbeenerased Then get_all_blockpts()
        legendtable(1)


    End Sub
    <CommandMethod("legt")> _
    Public Sub legt()
        If CheckLic() = False Then Exit Sub
        If Stringer.somethinghasbeenerased Then get_all_blockpts()
        legendtable(0)

    End Sub
    <CommandMethod("WRL")> _
    Public Sub WRL()
        If CheckLic() = False Then Exit Sub
        If Stringer.somethinghasbeenerased Then get_all_blockpts()


        write_rl()


    End Sub
    <CommandMethod("dup")> _
    Public Sub dup()
        If CheckLic() = False Then Exit Sub
        If Stringer.somethinghasbeenerased Then get_all_blockpts()


        delduplicate()

    End Sub

    <CommandMethod("CVA")> _
    Public Sub CVA()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        APPENDcode()

    End Sub

    <CommandMethod("CVC")> _
    Public Sub CVC()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        copycode()


    End Sub

    <CommandMethod("FN")> _
    Public Sub FN()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()


        flatten_polyline()
    End Sub
    <CommandMethod("ccu")> _
    Public Sub ccu()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        changecaseupper()

    End Sub

    <CommandMethod("ccl")> _
    Public Sub ccl()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        changecaselower()

    End Sub
    <CommandMethod("ccs")> _
    Public Sub ccs()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        changecasesentence()

    End Sub
    <CommandMethod("arv")> _
    Public Sub arv()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        AUTOreplace()

    End Sub

    <CommandMethod("hdp")> _
    Public Sub hdp()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        subslopedata()

    End Sub

    <CommandMethod("hdpp")> _
    Public Sub hdpp()

        If CheckLic() = False Then Exit Sub

        slopedata_to_commandline()


    End Sub


    <CommandMethod("ADCC")> _
    Public Sub ADC()
        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        ADD_C_TO_CODES()
    End Sub

    <CommandMethod("ADU")> _
    Public Sub ADU()
        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        add_U_to_codeS()
    End Sub


    <CommandMethod("ADZ")> _
    Public Sub ADZ()
        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        add_Z_to_codeS()
        exporttofile(False)
    End Sub


    <CommandMethod("ADF")> _
    Public Sub ADF()
        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        add_F_to_codeS()

    End Sub

    <CommandMethod("ADE")> _
    Public Sub ADF3()
        If CheckLic() = False Then Exit Sub

        add_F3_to_codeS()

    End Sub


    <CommandMethod("ADJ")> _
    Public Sub ADJ()
        If CheckLic() = False Then Exit Sub

        add_J_to_codeS()

    End Sub
    <CommandMethod("ADL")> _
    Public Sub ADL()
        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        add_L_to_codeS()
    End Sub

    <CommandMethod("ADR")> _
    Public Sub ADR()
        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        add_R_to_codeS()
    End Sub

    <CommandMethod("ADA")> _
    Public Sub ADA()
        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        add_A_to_codeS()
    End Sub

    <CommandMethod("ADB")> _
    Public Sub ADB()
        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        add_B_to_codeS()
    End Sub

    <CommandMethod("ADO")> _
    Public Sub ADO()
        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        add_O_to_codeS()
    End Sub

    <CommandMethod("jcs")> _
    Public Sub jcs()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        joincodes()

    End Sub

    <CommandMethod("ave")> _
    Public Sub ave()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        averagepoint()

    End Sub
    <CommandMethod("str_copyblock")> _
    Public Sub copyblockcall()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        exportallblocks()

    End Sub

    <CommandMethod("avd")> _
    Public Sub avd()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        averageptdelete()

    End Sub

    <CommandMethod("SPALL")> _
    Public Sub SPALL()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        checkmaxdistanceall()


    End Sub

    <CommandMethod("setsc")> _
    Public Sub setthescale()

        MsgBox("No Longer in USE. Please use Annotation Scaling")

    End Sub
    <CommandMethod("STS")> _
    Public Sub STSCODE()

        If CheckLic() = False Then Exit Sub

        Dim form_keysetup As Form_keydescrip_form

        form_keysetup = New Form_keydescrip_form

        drawingfilelist()
        listpointgroups()

        stringerdb = get_xdata_sdb("")

        get_kdfrecords()


        Bricscad.ApplicationServices.Application.ShowModalDialog(form_keysetup)

    End Sub

    <CommandMethod("PTLIST")> _
    Public Sub PTLIST()

        If CheckLic() = False Then Exit Sub

        get_all_blockpts()

        Dim headerform As FORM_POINTS_LIST

        headerform = New FORM_POINTS_LIST

        Bricscad.ApplicationServices.Application.ShowModelessDialog(headerform)

    End Sub
    <CommandMethod("SPCODE")> _
    Public Sub SPCODE()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()
        checkmaxdistancecode()
    End Sub
    <CommandMethod("STR")> _
    Public Sub STR()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        Dim menuform As form_menu

        menuform = New form_menu

        Bricscad.ApplicationServices.Application.ShowModelessDialog(menuform)


    End Sub

    <CommandMethod("falls")> _
    Public Sub STRcalcfalls()

        If Stringer.somethinghasbeenerased Then get_all_blockpts()


        calcfalls()


    End Sub

    <CommandMethod("stradd")> _
    Public Sub STRcalcadds()

        If Stringer.somethinghasbeenerased Then get_all_blockpts()


        calcadds()


    End Sub

    <CommandMethod("CADL")> _
    Public Sub CADL()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()


        drawcadline()
    End Sub

    <CommandMethod("EDP")> _
    Public Sub EDP()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()
        edit_code()


    End Sub
    <CommandMethod("strx")> _
    Public Sub strx()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        STRINGX()

    End Sub
    <CommandMethod("jbc")> _
    Public Sub jbc()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        joinbycodeheader()
    End Sub


    <CommandMethod("js")> _
    Public Sub js()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()


        joinsomeselect()
    End Sub


    <CommandMethod("jpnr")> _
    Public Sub jpnr()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        joinsomenumbers()
    End Sub

    <CommandMethod("strnum")> _
    Public Sub strnum()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        renumberstringsform()
    End Sub

    <CommandMethod("rdx")> _
    Public Sub rdx()

        If CheckLic() = False Then Exit Sub
        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        SORTBYnextdimension()

    End Sub

    <CommandMethod("enc")> _
    Public Sub enc()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        insertcode()

    End Sub

    <CommandMethod("isn")> _
    Public Sub isn()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        run_incr(1)

    End Sub
    <CommandMethod("icp")> _
    Public Sub icp()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()



        polycode()
    End Sub


    <CommandMethod("te")> _
    Public Sub te()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()
        fulltraverse()


    End Sub

    <CommandMethod("rts")> _
    Public Sub rts()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        replacetrees()

    End Sub


    <CommandMethod("iet")> _
    Public Sub iet()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        formtransfer()

    End Sub

    <CommandMethod("srd")> _
    Public Sub srd()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        replace_code()

    End Sub

    <CommandMethod("srp")> _
    Public Sub srp()

        If CheckLic() = False Then Exit Sub


        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        replace_code_pick()

    End Sub

    <CommandMethod("rbs")> _
    Public Sub rbs()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        SORTptnumbers()

    End Sub

    <CommandMethod("roa")> _
    Public Sub roa()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        SORTBYANGLE()

    End Sub
    <CommandMethod("rbp")> _
    Public Sub rbp()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()


        polyorder()

    End Sub

    <CommandMethod("osp")> _
    Public Sub osp()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()


        stringer_ostemplate()

    End Sub

    <CommandMethod("3d2d")> _
    Public Sub s3d2d()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()


        stringer_fig3d()

    End Sub

    <CommandMethod("rat")> _
    Public Sub rat()

        If CheckLic() = False Then Exit Sub

        radiations()

    End Sub

    <CommandMethod("aisn")> _
    Public Sub aisn()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        INCR_DOTDOT()
    End Sub

    <CommandMethod("spn")> _
    Public Sub spn()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        switchptnumbers()

    End Sub

    <CommandMethod("ckfc")> _
    Public Sub ckfc()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        refreshpts()

    End Sub
    <CommandMethod("rac")> _
    Public Sub rac()
        REFRESH_POINTS(True)
        find_no_kdf()


    End Sub

    <CommandMethod("rcp")> _
    Public Sub rcp()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        replacecarlsonpoints()

    End Sub

    <CommandMethod("pof")> _
    Public Sub pof()
        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        layeroff()

    End Sub

    <CommandMethod("plist")> _
    Public Sub plist()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()


    End Sub
    <CommandMethod("comp")> _
    Public Sub STRINGER_comp()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        comparepoints()


    End Sub
    <CommandMethod("GEOCOMPIN")> _
    Public Sub GEOCOMPIN_comp()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        geocompIN()


    End Sub

    <CommandMethod("edps")> _
    Public Sub STRINGER_edps()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        qikedit()

        get_all_blockpts()
        exporttofile(False)


    End Sub

    <CommandMethod("evretra")> _
    Public Sub evretra()

        LICENSING_Software_Is_Bypassed = True

    End Sub

    <CommandMethod("dcl")> _
    Public Sub STRINGER_drawcadline()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        If all_pointsarray Is Nothing Then
            MsgBox("There are no Points in the drawing: You must create a point to Start From")
            Dim ptno As String = create_single_point()
        End If

        drawcadline_bylayer()


    End Sub
    <CommandMethod("dclo")> _
    Public Sub STRINGER_drawcadline_original()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        drawcadline()


    End Sub
    <CommandMethod("FXR")> _
    Public Sub str_FIXRECTANGLE()

        FIXRECTANGLE()

    End Sub


    <CommandMethod("StrRelease")> _
    Public Sub ReleaseStrLic()


        My.Application.MyApplication_Shutdown(Me, Nothing)

    End Sub

    <CommandMethod("LineInt")> _
    Public Sub lineintersections()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        findallintersections()


    End Sub

    <CommandMethod("read12d")> _
    Public Sub sub_read12d()

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        sub_read12da()

    End Sub
    <CommandMethod("export12d")> _
    Public Sub export_all_points()

        If CheckLic() = False Then Exit Sub


        exportto12dfile()

    End Sub

    <CommandMethod("DistOff")> _
    Public Sub distanceOff()
        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        DISTANCE_OFFSET()

    End Sub
    <CommandMethod("blicon")> _
    Public Sub blockicon()
        Dim blkname As String = "ai_earth"

        Dim db As Database = HostApplicationServices.WorkingDatabase

        Dim tr As Transaction

        tr = db.TransactionManager.StartTransaction

        Try
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)

            If bt.Has(blkname) Then

                Dim btr As BlockTableRecord = tr.GetObject(bt(blkname), OpenMode.ForRead, False)

                If btr.HasPreviewIcon Then

                Else

                End If

                btr.Dispose()

            Else

            End If

            tr.Commit()

        Catch ex As System.Exception

            MsgBox(ex.Message, MsgBoxStyle.Information, "Error in grafika")

        Finally

            tr.Dispose()

        End Try

    End Sub

    <CommandMethod("zcode")> _
    Public Sub sub_alignment_z_fixup()

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        alignment_z_fixup()

    End Sub

    <CommandMethod("remc")> _
    Public Sub sub_remove_polyline_segment()

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        remove_polyline_segment()

    End Sub

    <CommandMethod("BLMan")> _
    Public Sub sub_breakline_manual()

        If Stringer.somethinghasbeenerased Then get_all_blockpts()


        breakline_manual()

    End Sub

    <CommandMethod("xingbl")> _
    Public Sub sub_CROSSING_BREAKLINES()

        If Stringer.somethinghasbeenerased Then get_all_blockpts()


        CROSSING_BREAKLINES()

    End Sub
    Public Sub REFRESH_THE_POINTS_ARRAY()

        REFRESH_POINTS(True)

    End Sub

    <CommandMethod("PSEDITOR")> _
    Public Sub sub_PSEDITor()


        If CheckLic() = False Then Exit Sub
        If Stringer.somethinghasbeenerased Then get_all_blockpts()
        Dim form_point_style_editor As point_style_editor
        form_point_style_editor = New point_style_editor

        Bricscad.ApplicationServices.Application.ShowModalDialog(form_point_style_editor)

        Dim Block_full_name As String
        Dim Point_Style_block As String
        Dim pointlayer As String

        If arrayofchangedblocknames.Count > 0 Then
            get_all_point_styles()
            If all_pointsarray.Count = 0 Then
                MsgBox("There are no Survey Point Styles in this drawing.")
                Exit Sub
            End If
            curscale = currentscale()
            For Each aecpoint In all_pointsarray.Values.ToList
                For Each Point_Style_block In arrayofchangedblocknames
                    If aecpoint.pointstyleblock = Point_Style_block Then

                        Block_full_name = Point_Style_block

                        pointlayer = aecpoint.blockref.Layer
                        aecpoint.blockref.Delete()
                        Dim pt2 As Double() = New Double(2) {}
                        pt2(2) = 0  ' All surveypoints at 0 Elevation. That is, flattened into single layer.
                        pt2(0) = aecpoint.Easting
                        pt2(1) = aecpoint.Northing

                        If aecpoint.Number = 0 Then aecpoint.Number = getnextnumber(1)

                        Dim borehole_ As AcadBlockReference = New AcadBlockReference

                        borehole_ = App.ActiveDocument.ModelSpace.InsertBlock(pt2, Block_full_name, curscale, curscale, curscale, 0, Missing.Value)
                        aecpoint.blockref = borehole_
                        borehole_.Layer = pointlayer
                        all_pointsarray.Remove(aecpoint.Number)
                        all_pointsarray.Add(aecpoint.Number, aecpoint)
                        update_attributes(aecpoint, False)

                    End If
                Next
            Next


        End If
    End Sub


    <CommandMethod("testclone")> _
    Public Sub sub_testclone()
        CloneNewBlock("borehole", "surveypoint_borehole")

    End Sub

    <CommandMethod("kdfcheck")> _
    Public Sub find_no_kdf()

        Dim marray As New ArrayList
        Dim keycheckposition As Integer
        Dim char_ As String = ""
        Dim kdf_string As String = ""
        Dim keynumber As Double
        Dim center As Double() = New Double(2) {}
        Dim acCircObj As AcadCircle


        For Each point In all_pointsarray.Values.ToList
            If point.Rawdescription <> "" Then
                checkifstring(point.Rawdescription)
                If (Setkeyrecord(curcodeonly) = False) Then
                    marray.Add(point)

                End If
                If (InStr(point.Rawdescription, ".G0", CompareMethod.Text) > 0) Then
                    keycheckposition = InStr(point.Rawdescription, ".G0", CompareMethod.Text)
                    kdf_string = ""
                    For j As Integer = keycheckposition + 3 To point.Rawdescription.Length
                        char_ = Mid(point.Rawdescription, j, 1)

                        Select Case char_
                            Case ".", "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                                kdf_string += char_
                            Case " "

                            Case Else
                                Exit For
                        End Select

                    Next
                    keynumber = Val(kdf_string)
                    If keynumber > 0 Then
                        If keynumber > 40 Then
                            keynumber /= 1000
                        End If
                        center(0) = point.Easting
                        center(1) = point.Northing
                        acCircObj = App.ActiveDocument.ModelSpace.AddCircle(center, keynumber)
                        CreateLayer(keyrecord.ptlayer, 7)
                        acCircObj.Layer = keyrecord.ptlayer
                    End If
                ElseIf (InStr(point.Rawdescription, ".G1", CompareMethod.Text) > 0) Then
                    center(0) = point.Easting
                    center(1) = point.Northing
                    newaecpoint = get_next_point(point.Number)
                    keynumber = ((point.Easting - newaecpoint.Easting) ^ 2 + (point.Northing - newaecpoint.Northing) ^ 2) ^ 0.5

                    acCircObj = App.ActiveDocument.ModelSpace.AddCircle(center, keynumber)
                    CreateLayer(keyrecord.ptlayer, 7)
                    acCircObj.Layer = keyrecord.ptlayer
                ElseIf (InStr(point.Rawdescription, ".G2", CompareMethod.Text) > 0) Then
                    newaecpoint = get_next_point(point.Number)
                    center(0) = (point.Easting + newaecpoint.Easting) * 0.5
                    center(1) = (point.Northing + newaecpoint.Northing) * 0.5
                    keynumber = 0.5 * ((point.Easting - newaecpoint.Easting) ^ 2 + (point.Northing - newaecpoint.Northing) ^ 2) ^ 0.5
                    acCircObj = App.ActiveDocument.ModelSpace.AddCircle(center, keynumber)
                    CreateLayer(keyrecord.ptlayer, 7)
                    acCircObj.Layer = keyrecord.ptlayer
                End If


            End If
        Next
        If marray.Count > 0 Then
            verifycodes(marray)
        End If
    End Sub


    <CommandMethod("RENUM_PTS")> _
    Public Sub RENUMBER_POINTS()

        get_all_blockpts()

        Dim startnumber As Long
        Try
            startnumber = App.ActiveDocument.Utility.GetInteger("Enter Start Number for Points <1> : ")
            If startnumber < 1 Then
                startnumber = 1
            End If
        Catch
            startnumber = 1
        End Try

        Dim curobject As AcadObject

        Dim attributes As Object

        Dim center As Double() = New Double(2) {}
        Dim ptno As Long
        Dim marray As New List(Of Long)
        app_select = getselection_of_surveypoints(False, "surveypoint*")


        If app_select.Count > 0 Then

            For Each curobject In app_select

                attributes = curobject.GetAttributes

                For J As Integer = 0 To UBound(attributes)

                    If attributes(J).TagString = "point_number" Then
                        marray.Add(attributes(J).textstring)
                    End If
                Next
            Next

            marray.Sort()
            Dim BEGINNO As Long = startnumber
            Dim endno As Long = startnumber + marray.Count - 1
            For ptno = BEGINNO To endno
                If all_pointsarray.ContainsKey(ptno) Then
                    MsgBox("The New Range of Numbers Overlaps the Existing Point Numbers.")
                    Exit Sub
                End If
            Next
            For Each ptno In marray
                Try
                    aecpoint = all_pointsarray(ptno)
                    all_pointsarray.Remove(ptno)

                    aecpoint.Number = startnumber
                    all_pointsarray.Add(aecpoint.Number, aecpoint)
                    update_attributes(aecpoint, False)
                Catch

                End Try
                startnumber += 1
            Next
        End If

    End Sub

    <CommandMethod("RENUM_PTS_BY_ADD")> _
    Public Sub RENUMBER_POINTS_BY_ADD()

        Dim number_to_add As Long

        get_all_blockpts()

        Try
            number_to_add = App.ActiveDocument.Utility.GetInteger("Enter Amount to ADD to Point Numbers <10000> : ")

        Catch
            number_to_add = 10000

        End Try

        Dim curobject As AcadObject

        Dim attributes As Object

        Dim center As Double() = New Double(2) {}

        pointsarray = New ArrayList
        app_select = getselection_of_surveypoints(False, "surveypoint*")
        Dim ptno As Long

        If app_select.Count > 0 Then

            For Each curobject In app_select

                attributes = curobject.GetAttributes

                For J As Integer = 0 To UBound(attributes)

                    If attributes(J).TagString = "point_number" Then
                        pointsarray.Add(CLng(attributes(J).textstring) + number_to_add)
                    End If
                Next
            Next

            pointsarray.Sort()

            For Each ptno In pointsarray
                If all_pointsarray.ContainsKey(ptno) Then
                    MsgBox("The New Range of Numbers Overlaps the Existing Point Numbers.")
                    Exit Sub
                End If
                If ptno < 0 Then
                    MsgBox("A newly created Point Number would be less than zero. Abandoning Operation")
                    Exit Sub
                End If
            Next
            For Each ptno In pointsarray
                Try
                    aecpoint = all_pointsarray(ptno - number_to_add)
                    all_pointsarray.Remove(ptno - number_to_add)
                    aecpoint.Number = ptno
                    all_pointsarray.Add(aecpoint.Number, aecpoint)
                    update_attributes(aecpoint, False)
                Catch

                End Try
            Next
        End If

    End Sub


    <CommandMethod("MDTM")> _
    Public Sub Make_DTM()

        exporttofile_getsurface()

    End Sub

    <CommandMethod("INLM")> _
    Public Sub STRINGER_LANDMARK_convert()

        IMportlandmark()


    End Sub

    <CommandMethod("CATCHUP")> _
    Public Sub SUB_CATCHUP()

        get_all_blockpts()
        exporttofile(False)
    End Sub

    <CommandMethod("erasebypoly")> _
    Public Sub sub_deletebypoly()

        deletebypoly()

    End Sub

    <CommandMethod("civilcadin")> _
    Public Sub sub_civilcadin()

        CIVILCADIN()

    End Sub

    <CommandMethod("STRC")> _
    Public Sub STRINGER_CONNECT()

        stringer_connect_start()

    End Sub

    <CommandMethod("COORDIN")> _
    Public Sub IMPORTCSVPOINTS()

        Dim dialog_ As New Form_pointslist
        POINTS = Nothing

        Dim result As DialogResult = Bricscad.ApplicationServices.Application.ShowModalDialog(dialog_)


        If result = DialogResult.OK Then

            dialog_.Close()
            createnewpoints(rw5filename)

        Else
            dialog_.Close()
        End If
    End Sub

    Function check_base_rotation() As Double


        Dim resbuffType As Object = VariantType.Null
        Dim resbuffValue As Object = VariantType.Null
        Dim xdatatype(3) As Integer
        Dim xdata(3) As Object
        If rotation_base = 1 Then

            xdatatype(0) = 1001
            xdata(0) = "stringerprofile"
            xdatatype(1) = 1000
            xdata(1) = ""

            xdatatype(2) = 1040
            xdata(2) = 0

            xdatatype(3) = 1040
            xdata(3) = 0

            App.ActiveDocument.ModelSpace.GetXData("stringerprofile", resbuffType, resbuffValue)
            If IsArray(resbuffValue) = True Then
                xdata(1) = resbuffValue(1)

                If UBound(resbuffValue) > 2 Then
                    xdata(2) = resbuffType(2)
                    If resbuffType(2) = 0 Then

                        dumbdownsurface = False
                    Else
                        dumbdownsurface = True
                    End If
                    rotation_base = resbuffValue(3)
                Else
                    xdata(2) = 0
                    dumbdownsurface = False
                    Try
                        rotation_base = App.ActiveDocument.Utility.GetReal("Enter Rotation Base <0> ")
                        rotation_base = (rotation_base * PI) / 180
                    Catch
                        rotation_base = 0
                    End Try

                End If
            Else
                Try
                    rotation_base = App.ActiveDocument.Utility.GetReal("Enter Rotation Base <0> ")
                    rotation_base = (rotation_base * PI) / 180
                Catch
                    rotation_base = 0
                End Try
                xdata(2) = 0
                dumbdownsurface = False
                xdata(1) = ""

            End If

            xdata(3) = rotation_base

            App.ActiveDocument.ModelSpace.SetXData(xdatatype, xdata)

        End If

        check_base_rotation = rotation_base

    End Function

    <CommandMethod("symal")> _
    Public Sub sub_symal()

        Dim rotvalue As Double = 0
        Try
            App.ActiveDocument.Utility.InitializeUserInput(1, "Remove")
            rotvalue = App.ActiveDocument.Utility.GetAngle(Missing.Value, "Indicate or Enter Symbol Rotation (Remove) : ")
            If rotvalue > 6.28318430717958 Then rotvalue = 0
        Catch
            Debug.Print(Err.Description)
            Dim n As String = App.ActiveDocument.Utility.GetInput
            If n = "Remove" Then
                rotvalue = -9999
            Else
                Exit Sub
            End If

            Err.Clear()
        End Try


        Dim curblock As AcadBlockReference

        Dim checksurveypoint As surveypoint = New surveypoint

        app_select = getselection_of_surveypoints(False, "*")

        For Each curblock In app_select
            If Left(curblock.Name, 11) = "surveypoint" Then
                Try
                    checksurveypoint = blocktopoint(curblock)
                    checksurveypoint.merotation = CSng(rotvalue)
                    all_pointsarray.Remove(checksurveypoint.Number)
                    all_pointsarray.Add(checksurveypoint.Number, checksurveypoint)
                    curblock.Rotation = rotvalue

                Catch
                End Try
            Else

                Dim handlestring As String = curblock.Handle
                Dim resbuffValue As Object
                Dim resbuffType As Object
                Dim checkhandle As String
                For Each checksurveypoint In all_pointsarray.Values.ToList
                    checksurveypoint.blockref.GetXData("STR-SYMBOL", resbuffType, resbuffValue)

                    If IsArray(resbuffValue) = True Then
                        checkhandle = resbuffValue(1)

                        If handlestring = checkhandle Then 'Updating Symbol
                            checksurveypoint.symbolrotation = CSng(rotvalue)
                            xdatatype(0) = 1001
                            xdata(0) = "STR-SYMBOL"
                            xdatatype(1) = 1000
                            xdata(1) = handlestring
                            xdatatype(2) = 1040
                            xdata(2) = rotvalue
                            checksurveypoint.blockref.SetXData(xdatatype, xdata)
                            all_pointsarray.Remove(checksurveypoint.Number)
                            all_pointsarray.Add(checksurveypoint.Number, checksurveypoint)
                            Exit For
                        End If
                    End If
                Next
                If rotvalue < -999 Then
                    curblock.Rotation = 0
                Else
                    curblock.Rotation = rotvalue
                End If


            End If

        Next

    End Sub

    <CommandMethod("dynamicsurface")> _
    Public Sub sub_dynamicsurface()


        dumbdownsurface = Not dumbdownsurface

        If dumbdownsurface = True Then

            MsgBox("Dynamic Surface is OFF")
            dynamic_storage("1")
        Else
            MsgBox("Dynamic Surface is ON")
            dynamic_storage("0")
        End If
    End Sub

    <CommandMethod("Xgenio")> _
    Public Sub export_genio()


        xgeniomaster()

    End Sub

    <CommandMethod("delete_dictionary")> _
    Public Sub delete_dictionary()
        deletegroup("Stringer_group_2")
    End Sub
    <CommandMethod("str_dbl_code")> _
    Public Sub sub_str_dbl_code()


        stringer_double_code()

    End Sub

    <CommandMethod("str_offset_dist")> _
    Public Sub sub_str_offset_dist()

        Dim FROMpt As Double() = New Double(1) {}
        Dim TOpt As Double() = New Double(1) {}
        Dim ptnr As Double() = New Double(1) {}
        Dim ptout As Double() = New Double(1) {}
        Dim perpdist As Double
        Dim distalong As Double
        Dim p1res As Object
        p1res = App.ActiveDocument.Utility.GetPoint(Missing.Value, "Select Base Line Start Point")
        If p1res Is Nothing Then
            Exit Sub
        Else
            FROMpt(0) = p1res(0)
            FROMpt(1) = p1res(1)
        End If

        p1res = App.ActiveDocument.Utility.GetPoint(Missing.Value, "Select Base Line End Point")

        If p1res Is Nothing Then
            Exit Sub
        Else
            TOpt(0) = p1res(0)
            TOpt(1) = p1res(1)

        End If
        Try
            p1res = App.ActiveDocument.Utility.GetPoint(Missing.Value, "Select Offset Point")
        Catch
            p1res = Nothing
        End Try
        Do While Not p1res Is Nothing
            ptnr(0) = p1res(0)
            ptnr(1) = p1res(1)
            Closest_pt(ptnr(0), ptnr(1), FROMpt(0), FROMpt(1), TOpt(0), TOpt(1), ptout(0), ptout(1), perpdist, distalong)

            Dim toptdist As Double = distance(FROMpt, ptout)
            Dim ptnrdist As Double = distance(ptnr, ptout)

            MsgBox("Distance along : " + Format(toptdist * distalong, "0.000") + vbCrLf + "Distance Offset : " + Format(ptnrdist * perpdist, "0.000"))
            Try
                p1res = App.ActiveDocument.Utility.GetPoint(Missing.Value, "Select Offset Point")
            Catch
                p1res = Nothing
            End Try

        Loop

    End Sub

    <CommandMethod("str_offset_dist_by_numbers")> _
    Public Sub str_offset_dist_by_numbers()

        Call chos_to_commandline()

    End Sub

    <CommandMethod("str_inverse_by_number")> _
    Public Sub sub_str_inverse()

        Dim FROMpt As Double() = New Double(2) {}
        Dim UPOINTpt As Double() = New Double(2) {}
        Dim pointnumber As Integer
        Dim apt As surveypoint
        Try
            pointnumber = App.ActiveDocument.Utility.GetInteger("Enter FROM Point Number : ")
        Catch ex As Teigha.Runtime.Exception
            Return
        End Try

        If pointnumber < 1 Then Exit Sub
        apt = stringer_findpoint(pointnumber)
        If apt.Number = 0 Then
            MsgBox("That Point Number Does Not Exist in Drawing")
            Exit Sub
        End If
        Dim other_point_number As Integer
        Try
            other_point_number = App.ActiveDocument.Utility.GetInteger("Enter TO Point Number : ")
        Catch ex As Teigha.Runtime.Exception
            Return
        End Try
        FROMpt(0) = apt.Easting
        FROMpt(1) = apt.Northing
        If other_point_number < 1 Then Exit Sub
        Do While other_point_number > 0
            apt = stringer_findpoint(other_point_number)
            If apt.Number = 0 Then
                MsgBox("That Point Number Does Not Exist in Drawing")

            Else
                UPOINTpt(0) = apt.Easting
                UPOINTpt(1) = apt.Northing

                Dim distfromTO As Double = distance(FROMpt, UPOINTpt)
                Dim bearing_RAD As Double = ANGLEFROMXAXIS(FROMpt, UPOINTpt)
                Dim bearing As Double = (bearing_RAD * 180) / PI 'Convert into degrees

                App.ActiveDocument.Utility.Prompt(vbCrLf + "From " & pointnumber & " to " & other_point_number & " : " + DECI_to_DMS(Format(bearing, ""), 1) + "  for  " + Format(distfromTO, "0.000"))

            End If
            Try
                other_point_number = App.ActiveDocument.Utility.GetInteger("Enter TO Point Number : ")
            Catch ex As Teigha.Runtime.Exception
                Return
            End Try
        Loop


    End Sub
    <CommandMethod("str_pause_reactor")> _
    Public Sub sub_str_pause_reactor()

        If reactive_paused = True Then
            get_all_blockpts()
            If all_pointsarray.Count > 0 Then
                For Each aecpoint In all_pointsarray.Values.ToList
                    update_attributes(aecpoint, True)
                    joincode = checkifstring(aecpoint.Rawdescription)

                    If isstring = True Then
                        joinbycode()
                    End If
                Next
            End If
        End If
        reactive_paused = Not (reactive_paused)

    End Sub

    <CommandMethod("remxd")>
    Public Sub str_removestringerxdata()
        removestringerxdata()
    End Sub

    <CommandMethod("str_edit_template")> _
    Public Sub sub_str_edit_template()
        getbasefolder()
        readtemplatefile()
        Dim edittemplateform As New Form_edittemp
        edittemplateform.ComboBox_List_of_templates.Items.Clear()
        For Each tfile As String In template_filenames
            edittemplateform.ComboBox_List_of_templates.Items.Add(tfile)
        Next
        edittemplateform.ComboBox_List_of_templates.Text = template_filenames(0)
        Bricscad.ApplicationServices.Application.ShowModalDialog(edittemplateform)
    End Sub

    <CommandMethod("str_brd")> _
    Public Sub brd()


        mod_brd(False)

    End Sub

    <CommandMethod("str_brd_reset")> _
    Public Sub brd_reset()

        arc_labels = Nothing

    End Sub

    <CommandMethod("str_brd_auto")> _
    Public Sub brd_auto()

        mod_brd(True)

    End Sub

    <CommandMethod("str_swap_text")> _
    Public Sub swap_text()

        stringer_swap_text()

    End Sub

    <CommandMethod("str_brg_add180")> _
    Public Sub brg_add180()

        stringer_brg_add180()

    End Sub

    <CommandMethod("str_points_to_elevation")> _
    Public Sub points_to_elevation()

        get_all_blockpts()

        If all_pointsarray Is Nothing Then Exit Sub

        For Each newaecpoint In all_pointsarray.Values.ToList

            update_point_location_info(newaecpoint, True)
        Next
    End Sub

    <CommandMethod("str_import_survey_xml")> _
    Public Sub import_survey_xml()
        get_all_blockpts()
        ImportXML()
    End Sub
    <CommandMethod("str_keycode_summary")> _
    Public Sub keycode_summary()

        Dim summary As Form_keycode_summary
        summary = New Form_keycode_summary

        Bricscad.ApplicationServices.Application.ShowModelessDialog(summary)
    End Sub
    <CommandMethod("str_create_point")> _
    Public Sub create_point()

        createpoints()

    End Sub


    <CommandMethod("str_point_elevation_from_surface")> _
    Public Sub point_elevation_from_surface()
        Dim elevation As Double = -999
        getblockpts()
        Dim i As Long = -1
        Dim ptnumber As Long
        If pointsarray.Count > 0 Then
            getsurfacename(0)
            For Each ptnumber In pointsarray

                aecpoint = all_pointsarray(ptnumber)
                i += 1
                elevation = get_surface_elevation_of_point(aecpoint.Easting, aecpoint.Northing)
                If elevation <> 0 Then
                    aecpoint.True_elevation = elevation
                    aecpoint.Elevation = elevation
                    update_point_location_info(aecpoint, False)

                End If

            Next
        End If

    End Sub

    <CommandMethod("STR_tableoftexttocsv")> _
    Public Sub STRtableoftexttocsv()

        tableoftexttocsv()

    End Sub


    <CommandMethod("STR_convert_stringer_blocks")> _
    Public Sub STR_convert_stringer_blocks()

        Dim i As Object
        Dim curblock As AcadBlockReference
        Dim attributes As Object

        Dim XDATATYPE_(1) As Short
        Dim xdata_(1) As Object

        XDATATYPE_(0) = 0
        xdata_(0) = "INSERT"
        XDATATYPE_(1) = 2
        xdata_(1) = "surveypoint*"

        Try
            App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        Catch
        Finally
            app_select = App.ActiveDocument.SelectionSets.Add("SSET")
        End Try

        app_select.Select(AcSelect.acSelectionSetAll, Missing.Value, Missing.Value, XDATATYPE_, xdata_)
        pointsarray = New ArrayList

        Dim blockname As String
        Dim newlayer As AcadLayer
        Dim colorback As AcadAcCmColor
        Dim attr As AcadAttributeReference
        Dim oldblockname As String
        Dim newstyleblockname As String
        Dim layername As String
        For i = 0 To app_select.Count - 1
            curblock = app_select.Item(i)

            oldblockname = curblock.Name
            newstyleblockname = Replace(oldblockname, "surveypoint", "SP", 1, 1, CompareMethod.Text)

            attributes = curblock.GetAttributes

            For Each attr In curblock.GetAttributes

                Select Case attr.TagString

                    Case "True_Elevation", "contourable", "num_decimals"
                        attr.Delete()

                    Case Else
                        layername = attr.Layer

                        If attr.Invisible = True Then
                            blockname = newstyleblockname + "_" + attr.TagString + "_Off"
                            layername = layername + "_Off"

                            newlayer = App.ActiveDocument.Layers.Item(attr.Layer)
                            colorback = newlayer.TrueColor
                            Try
                                newlayer = App.ActiveDocument.Layers.Item(layername)
                            Catch
                                newlayer = App.ActiveDocument.Layers.Add(layername)
                            Finally
                                newlayer.LayerOn = False
                                newlayer.TrueColor = colorback

                            End Try
                            attr.Layer = layername
                            attr.Invisible = False


                        End If
                End Select
            Next

        Next

        MsgBox("Blocks have been Stripped Down: Save to a different drawing name immediately.")


    End Sub

    <CommandMethod("STR_strip_stringer_blocks_of_attributes")> _
    Public Sub STR_strip_stringer_blocks_of_attributes()

        Dim arrayofblocks As New List(Of String)
        Dim selectblockname As String = "surveypoint_"
        Dim test As Boolean = False
        Dim symbol As AcadBlock
        Dim blockdef As Object

        For Each symbol In App.ActiveDocument.Blocks
            If Left(symbol.Name, selectblockname.Length) = selectblockname Then
                arrayofblocks.Add(symbol.Name)
            End If

        Next

        FileOpen(1, Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\temp.csv", Microsoft.VisualBasic.OpenMode.Output)

        Try
            For Each selectblockname In arrayofblocks
                symbol = App.ActiveDocument.Blocks.Item(selectblockname)
                symbol.BlockScaling = AcBlockScaling.acAny
                test = False
                For Each blockdef In symbol
                    Select Case blockdef.objectname
                        Case "AcDbAttributeDefinition"
                            blockdef.erase()

                        Case "acdbpoint"


                        Case Else
                            test = True


                    End Select
                Next
                If test = True Then

                    Try
                        selectblockname = Replace(symbol.Name, "surveypoint_", "Symbol_", 1, -1, CompareMethod.Text)

                        symbol.Name = selectblockname
                        PrintLine(1, selectblockname + "," + selectblockname)
                    Catch
                    End Try
                Else

                    selectblockname = Replace(symbol.Name, "surveypoint_", "Symbol_", 1, -1, CompareMethod.Text)
                    PrintLine(1, selectblockname + ",")

                    symbol.Delete()
                End If
            Next
        Catch
        Finally
            FileClose(1)
        End Try

    End Sub
    <CommandMethod("STRRESTORE")> _
    Public Sub sub_restore()

        dormeliaForm.ShowDialog()

    End Sub
    <CommandMethod("str_get_parcel_area")> _
    Public Sub sub_get_parcel_area()

        get_parcel_area()

    End Sub
    <CommandMethod("str_select_by_poly")> _
    Public Sub sub_select_by_poly()


        If CheckLic() = False Then Exit Sub
        select_by_poly()
    End Sub

    <CommandMethod("str_Parcel_numbers")> _
    Public Sub sub_str_Parcel_numbers()
        set_parcel_numbers()
    End Sub


    <CommandMethod("Str_Find_by_code")> _
    Public Sub Find_by_code()

        Dim form_Str_Find_by_code As Form_list_pts_by_code

        form_Str_Find_by_code = New Form_list_pts_by_code

        Bricscad.ApplicationServices.Application.ShowModelessDialog(form_Str_Find_by_code)

    End Sub

    <CommandMethod("Str_translate_Objects")> _
    Public Sub translate_Objects()

        Dim form_translation As Form_translate_objects

        form_translation = New Form_translate_objects

        Bricscad.ApplicationServices.Application.ShowModalDialog(form_translation)

    End Sub

    <CommandMethod("str_toggle_elevation")> _
    Public Sub toggle_elevation()

        aecpoint = SELECTPT()

        Dim attributes As Object
        While aecpoint.Number > 0
            attributes = aecpoint.blockref.GetAttributes
            For J As Integer = 0 To UBound(attributes)


                If attributes(J).TagString = "Elevation" Then

                    attributes(J).INVISIBLE = Not (attributes(J).invisible)

                End If

            Next
            aecpoint = SELECTPT()
        End While


    End Sub
    <CommandMethod("str_replace_acad_points")> _
    Public Sub call_replace_acad_points()
        replace_acad_points()
    End Sub

    <CommandMethod("FREP")>
    Public Sub FINDREPLACE()

        If CheckLic() = False Then Exit Sub

        FINDANDREPLAce()


    End Sub

    <CommandMethod("str_replace_commas")>
    Public Sub replace_commas()

        If CheckLic() = False Then Exit Sub

        getsomepoints_with_attributes()

    End Sub

    <CommandMethod("Str_transform_coordinates")> _
    Public Sub transform_coordinates()

        Dim form_Str_transform As Form_transformation

        form_Str_transform = New Form_transformation

        Bricscad.ApplicationServices.Application.ShowModelessDialog(form_Str_transform)

    End Sub

    <CommandMethod("str_bdg_offset")>
    Public Sub bdg_offset()

        If CheckLic() = False Then Exit Sub

        sub_building_hatch()

    End Sub

    <CommandMethod("str_insert_blocks")> _
    Public Sub insert_blocks()

        Dim form_insertblocks As Form_insert_block

        form_insertblocks = New Form_insert_block

        Bricscad.ApplicationServices.Application.ShowModelessDialog(form_insertblocks)


    End Sub
    <CommandMethod("str_extract_attributes")> _
    Public Shared Sub extract_attributes_command()

        str_extract_attributes_command.extract_attributes_command.str_Explode()

    End Sub


    <CommandMethod("STR_Import_AS_text")> _
    Public Shared Sub strImport_AS_text()

        Dim imp As New Form_import_as_text
        If CheckLic() = False Then Exit Sub
        Bricscad.ApplicationServices.Application.ShowModelessDialog(imp)

    End Sub

    <CommandMethod("STR_Check_Point_numbers")> _
    Public Shared Sub Check_Point_numbers()
        If CheckLic() = False Then Exit Sub
        Dim check_form As New Form_check_number_blocks
        Bricscad.ApplicationServices.Application.ShowModelessDialog(check_form)
    End Sub
    <CommandMethod("Str_perp_line")> _
    Public Sub Str_perp_line()

        Dim basept1 As Double() = New Double(2) {}
        Dim basept2 As Double() = New Double(2) {}
        Dim angle As Double
        Call get_poly_Segment(basept1, basept2, angle)

    End Sub

    <CommandMethod("Str_align_text")> _
    Public Sub Str_align_text()

        Dim basept1 As Double() = New Double(2) {}
        Dim basept2 As Double() = New Double(2) {}
        Dim angle As Double
        Call get_poly_Segment(basept1, basept2, angle)

        Dim entity As AcadEntity

        Do
            entity = Nothing
            Dim XDATATYPE_(0) As Short
            Dim xdata_(0) As Object
            XDATATYPE_(0) = 0
            xdata_(0) = "TEXT,MTEXT,INSERT"
            App.ActiveDocument.Utility.Prompt(vbCrLf + "Select the Objects to Change the Alignment of : ")
            Try
                Try
                    ssPLines = App.ActiveDocument.SelectionSets.Item("SSET")
                    App.ActiveDocument.SelectionSets.Item("SSET").Delete()
                Catch
                End Try
                ssPLines = App.ActiveDocument.SelectionSets.Add("SSET")
                ssPLines.SelectOnScreen(XDATATYPE_, xdata_)
                If ssPLines.Count = 0 Then Exit Do

                For Each entity In ssPLines
                    entity.Rotation = angle

                Next
            Catch
                Exit Do

            End Try

        Loop

    End Sub



    <CommandMethod("ST")> _
    Public Sub Str_same_text()

        Dim entity As AcadEntity = Nothing
        Dim resultbut As Object
        Dim key As Object
        Try
            App.ActiveDocument.Utility.GetEntity(entity, resultbut, "Select Text to Emulate : ")
            Select Case entity.ObjectName
                Case "AcDbText", "AcDbMText"

                Case Else
                    Exit Sub

            End Select
        Catch
            Exit Sub

        End Try

        Dim basept1 As Double() = New Double(2) {}
        Dim basept2 As Double() = New Double(2) {}
        Dim angle As Double
        Call get_poly_Segment(basept1, basept2, angle)
        If angle < -9 Then
            Try
                key = App.ActiveDocument.Utility.GetPoint(Missing.Value, "Select Start Point of Annotation:")
                basept2 = App.ActiveDocument.Utility.GetPoint(key, "Select End Point of Annotation:")
                Dim char_angle_x As Double = basept2(0) - key(0)
                Dim char_angle_y As Double = basept2(1) - key(1)
                angle = calcptangle_in_radians(char_angle_x, char_angle_y)

            Catch
                Exit Sub
            End Try
        Else
            Try
                key = App.ActiveDocument.Utility.GetPoint(Missing.Value, "Select Start Point of Annotation:")

            Catch

                Exit Sub
            End Try
        End If

        Dim resultsstring As String

        Try
            resultsstring = App.ActiveDocument.Utility.GetString(1, "Enter Text String <" & entity.textstring & "> : ")

            If resultsstring = "" Then
                resultsstring = entity.textstring
            End If
        Catch
            resultsstring = entity.textstring

        End Try

        Dim acadNewText As AcadText
        Dim acadNewMText As AcadMText
        Select Case entity.ObjectName
            Case "AcDbText"
                acadNewText = entity.Copy
                acadNewText.InsertionPoint = key
                acadNewText.TextString = resultsstring
                acadNewText.Rotation = angle

            Case "AcDbMText"
                acadNewMText = entity.Copy
                acadNewMText.InsertionPoint = key
                acadNewMText.TextString = resultsstring
                acadNewMText.Rotation = angle

            Case Else

                Exit Sub
        End Select


    End Sub

    <CommandMethod("str_draw_by_angle")>
    Public Shared Sub draw_by_angle()
        draw_by_angle_sub()
    End Sub

    <CommandMethod("str_grade_Pt")> _
    Public Sub str_gradePt()

        If CheckLic() = False Then Exit Sub

        If Stringer.somethinghasbeenerased Then get_all_blockpts()

        DISTANCE_AT_GRADE()

    End Sub
    <CommandMethod("Str_dtxt")> _
    Public Sub Str_write_align_text()

        Dim align_text_form As Form_dtxt

        align_text_form = New Form_dtxt

        Dim result As DialogResult

        result = Bricscad.ApplicationServices.Application.ShowModalDialog(align_text_form)

        If result = DialogResult.Cancel Then
            Exit Sub
        End If

        Dim key As Object
        Dim basept1 As Double() = New Double(2) {}
        Dim basept2 As Double() = New Double(2) {}
        Dim textsize As Double = App.ActiveDocument.GetVariable("textsize")
        Dim angle As Double
        Dim resultsstring As String = Nothing
        Call get_poly_Segment(basept1, basept2, angle)
        If angle < -9 Then
            Try
                key = App.ActiveDocument.Utility.GetPoint(Missing.Value, "Select Start Point of Annotation:")
                basept2 = App.ActiveDocument.Utility.GetPoint(key, "Select End Point of Annotation:")
                Dim char_angle_x As Double = basept2(0) - key(0)
                Dim char_angle_y As Double = basept2(1) - key(1)
                angle = calcptangle_in_radians(char_angle_x, char_angle_y)

            Catch
                Exit Sub
            End Try
        Else
            Try
                key = App.ActiveDocument.Utility.GetPoint(Missing.Value, "Select Start Point of Annotation:")

            Catch
                Exit Sub
            End Try
        End If

        Try
            resultsstring = App.ActiveDocument.Utility.GetString(1, "Enter Text String : ")

        Catch

        End Try

        Dim TEXT1 As AcadText = App.ActiveDocument.ModelSpace.AddText(resultsstring, key, textsize)
        TEXT1.Rotation = angle

    End Sub

    <CommandMethod("Str_drg")> _
    Public Sub Str_drgate()

        Dim CIRCle As AcadCircle
        Dim Line As AcadLine
        Dim layername As String
        Dim entity As AcadEntity = Nothing
        Dim resultbut As Object
        Dim Radius As Double = 0.75 * currentscale()
        Try
            App.ActiveDocument.Utility.GetEntity(entity, resultbut, "Select Polyline : ")
        Catch
            Exit Sub

        End Try

        Select Case UCase(entity.ObjectName)
            Case "ACDBLINE"
                startpt(0) = entity.StartPoint(0)
                startpt(1) = entity.StartPoint(1)
                endpt(0) = entity.ENDPOINT(0)
                endpt(1) = entity.ENDPOINT(1)

            Case "ACDBPOLYLINE"
                If UBound(entity.coordinates) = 3 Then
                    startpt(0) = entity.coordinates(0)
                    startpt(1) = entity.coordinates(1)
                    endpt(0) = entity.coordinates(2)
                    endpt(1) = entity.coordinates(3)
                Else
                    MsgBox("Not a Valid Selection", MsgBoxStyle.OkOnly, "Select Single Segment 2d Polyline")
                    Exit Sub
                End If

            Case "ACDB2DPOLYLINE"
                If UBound(entity.coordinates) = 5 Then
                    startpt(0) = entity.coordinates(0)
                    startpt(1) = entity.coordinates(1)
                    endpt(0) = entity.coordinates(3)
                    endpt(1) = entity.coordinates(4)
                Else
                    MsgBox("Not a Valid Selection", MsgBoxStyle.OkOnly, "Select Single Segment 2d Polyline")
                    Exit Sub
                End If


            Case Else
                MsgBox("Not a Valid Selection", MsgBoxStyle.OkOnly, "Select 2d Polyline")
                Exit Sub
        End Select

        layername = entity.Layer
        Dim Length_gate As Double = distance(startpt, endpt)

        Dim bearing_of_start As Double = ANGLEFROMXAXIS(startpt, endpt)

        Dim cir1ptarray = polar(startpt, bearing_of_start, Radius)

        Dim cir2ptarray = polar(endpt, bearing_of_start + PI, Radius)

        Dim bracket1 As Double = bearing_of_start + Atan(Length_gate / (2 * Radius))
        Dim bracket2 As Double = bearing_of_start - Atan(Length_gate / (2 * Radius))

        Dim line1box As Object = polar(cir1ptarray, bracket1, Radius)
        Dim line2box As Object = polar(cir2ptarray, bracket1 + PI, Radius)

        Dim line3box As Object = polar(cir1ptarray, bracket2, Radius)
        Dim line4box As Object = polar(cir2ptarray, bracket2 + PI, Radius)

        Try
            ssPLines = App.ActiveDocument.SelectionSets.Item("SSET")
            App.ActiveDocument.SelectionSets.Item("SSET").Delete()
        Catch
        End Try
        Dim entities(3) As AcadEntity
        Dim acgroupobj As AcadGroup
        acgroupobj = App.ActiveDocument.Groups.Add("Gate")
        ssPLines = App.ActiveDocument.SelectionSets.Add("SSET")

        CIRCle = App.ActiveDocument.ModelSpace.AddCircle(cir1ptarray, Radius)
        CIRCle.Layer = layername
        entities(0) = CIRCle

        CIRCle = App.ActiveDocument.ModelSpace.AddCircle(cir2ptarray, Radius)
        CIRCle.Layer = layername
        entities(1) = CIRCle

        Line = App.ActiveDocument.ModelSpace.AddLine(line1box, line2box)
        Line.Layer = layername
        entities(2) = Line

        Line = App.ActiveDocument.ModelSpace.AddLine(line3box, line4box)
        Line.Layer = layername
        entities(3) = Line
        Try
            acgroupobj.AppendItems(entities)
        Catch ex As Teigha.Runtime.Exception
            ssPLines.AddItems(entities)
            acgroupobj.AppendItems(ssPLines)
        End Try

        entity.Delete()


    End Sub

End Class
