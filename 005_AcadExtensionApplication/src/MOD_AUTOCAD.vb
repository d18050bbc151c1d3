' Module-level helpers for the CAD extension: a registry of point numbers already used, lookup of
' survey points by number, creation of a coloured layer, and the point-import command. The import
' command refreshes block points and reads an offset and a starting sequence number from its
' options dialog into offsetamount and SEQUENCEFROMNUM. It can then draw error ellipses, and it
' finishes by calling createnewpoints.
Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices
Imports BricscadDb
Imports BricscadApp
Imports Teigha.Colors
Imports Teigha.Geometry
Imports System.Math
Imports CADApp = Bricscad.ApplicationServices.Application

Module MOD_AUTOCAD
    Public stringeryear As String = "2013"
    Dim temparray() As Object
    Public corelatednums(,) As Integer
    Public Const rtajob As Short = 1
    Public Const AUTOCADVERSION As String = "SA"
    Public offsetamount As Short
    Public curarraynum As Integer
    Public ACADSS As AcadSelectionSet

    ''' <summary>
    ''' Returns True if numtotest was seen before; otherwise it appends the number to ptnumarray and
    ''' returns False. Example: with {5, 7}, testing 9 ends the loop at a = 2, grows the array to
    ''' {5, 7, 9} and returns False, while testing 7 returns True and adds nothing.
    ''' </summary>
    Public Function usednumbers(ByRef numtotest As Integer) As Boolean

        ' While ptnumarray is still Nothing, UBound raises an error and l0 starts the array with
        ' this number, so the first call returns False.
        On Error GoTo l0
        Dim a As Integer
        For a = 0 To UBound(ptnumarray)

            If ptnumarray(a) = numtotest Then
                Return True

            End If
        Next a
        ReDim Preserve ptnumarray(a)
        ptnumarray(a) = numtotest


        Return False
l0:     ReDim ptnumarray(0)

        ptnumarray(0) = numtotest

    End Function
    Public ptnumarray() As Integer

    ''' <summary>
    ''' The first point in POINTS with the given number wins. With no match, the result is the point
    ''' created here, whose Number of 0 signals that nothing was found.
    ''' </summary>
    Public Function STRC_findpoint(ByVal pointnumber As Long) As surveypoint
        Dim foundpoint As New surveypoint
        STRC_findpoint = foundpoint
        STRC_findpoint.Number = 0 'set the return number as NO point for default
        'this can be due to the number being invalid or the point being missed in the original file on import
        If POINTS Is Nothing Then Return New surveypoint
        For Each foundpoint In POINTS
            If foundpoint.Number = pointnumber Then
                STRC_findpoint = foundpoint
                Exit For
            End If
        Next

    End Function
    Public SEQUENCEFROMNUM As Integer


    ''' <summary>
    ''' The table is upgraded to write and the transaction committed only when the name is new.
    ''' Otherwise nothing is committed, and the unused record, which never joined the database, is
    ''' disposed.
    ''' </summary>
    Public Sub CreateALayer(ByVal slayername As String, ByVal layercolour As Short)
        Dim acdoc As Document = Application.DocumentManager.MdiActiveDocument
        Dim acdb As Database = acdoc.Database
        Dim newlayerrec As New LayerTableRecord()
        Using tr As Transaction = acdb.TransactionManager.StartTransaction()

            Dim actable As LayerTable
            actable = CType(tr.GetObject(acdb.LayerTableId, _
                                        OpenMode.ForRead), LayerTable)

            If Not (actable.Has(slayername)) Then

                newlayerrec.Color = Teigha.Colors.Color.FromColorIndex(ColorMethod.ByAci, layercolour)
                newlayerrec.Name = slayername
                actable.UpgradeOpen()
                actable.Add(newlayerrec)
                tr.AddNewlyCreatedDBObject(newlayerrec, True)
                tr.Commit()


            Else
                newlayerrec.Dispose()
            End If

        End Using
    End Sub

    Public Sub import_points_commandline()

        Dim answer As System.Windows.Forms.DialogResult, alreadyplotted As Boolean = False
        FORM_COORDS1.Close()
        get_all_blockpts()

        Dim targetform As New Form_get_point_options

        ' With no error records the ellipse option is forced off and locked.
        If errorcounter < 1 Then
            targetform.Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
            targetform.Check1.Enabled = False
        End If
        targetform.Check2.Visible = False
        answer = Application.ShowModalDialog(targetform)
        If answer <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        ' Under Resume Next, text that fails to convert leaves the previous offsetamount or
        ' SEQUENCEFROMNUM in place.
        On Error Resume Next
        offsetamount = targetform.tb_offsetamount.Text
        SEQUENCEFROMNUM = targetform.tb_seqfrom.Text

        Dim answer2 As Short = CType(targetform.Check1.CheckState, Short)
        targetform.Close()

        num_pts = UBound(coordin_reduced_pts)

        Dim ellipse1 As AcadEllipse
        Dim index1 As Integer
        Dim centerpt(2) As Double
        Dim vectordirection(2) As Double

        If 1 = answer2 Then     'plot the error ellipses if Check1 is checked

            Dim layer1 As AcadLayer = Nothing
            layer1 = app.ActiveDocument.Layers.Add("ErrorEllipses")
            On Error GoTo err3
            Dim eratio As Double
            scalefactor = 1000
            ' The semi-major axis is the larger of angerr and disterr times 1000, pointing along
            ' align measured from north (Sin gives the easting part, Cos the northing part). The
            ' axis ratio is the smaller over the larger; a ratio at or below 0.01 becomes 0.05 and
            ' one at or above 0.99 becomes 0.95. Example: angerr 0.004, disterr 0.002 and align 0
            ' give axis (0, 4) and ratio 0.5.
            For index1 = 0 To errorcounter

                centerpt(0) = errorpts(index1).baseE
                centerpt(1) = errorpts(index1).baseN
                centerpt(2) = 0.0#
                If errorpts(index1).angerr > errorpts(index1).disterr Then
                    vectordirection(0) = Sin(errorpts(index1).align) * errorpts(index1).angerr * scalefactor
                    vectordirection(1) = Cos(errorpts(index1).align) * errorpts(index1).angerr * scalefactor
                    eratio = errorpts(index1).disterr / errorpts(index1).angerr
                Else
                    vectordirection(0) = Sin(errorpts(index1).align) * errorpts(index1).disterr * scalefactor
                    vectordirection(1) = Cos(errorpts(index1).align) * errorpts(index1).disterr * scalefactor
                    eratio = errorpts(index1).angerr / errorpts(index1).disterr
                End If

                If eratio <= 0.01 Then eratio = 0.05
                If eratio >= 0.99 Then eratio = 0.95

                vectordirection(2) = 0.0#
                ellipse1 = app.ActiveDocument.ModelSpace.AddEllipse(centerpt, vectordirection, eratio)
                ellipse1.Layer = "ErrorEllipses"


            Next
            On Error Resume Next
        End If


        On Error Resume Next


        coords_saved = True


        createnewpoints(datafilename)
        alreadyimported = False
        Exit Sub
' Errors in the ellipse loop resume at the next statement, so one bad record does not stop the
' import.
err3:
        Resume Next
    End Sub


End Module
