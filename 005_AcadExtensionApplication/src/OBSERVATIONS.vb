' Persists survey observation data and point-group definitions as dictionaries and xrecords under
' the drawing's named objects dictionary, and reads the point groups back into the shared
' point_group_array. store_observations writes one 'Stringer_Observation_Group_N' dictionary per
' observation group, holding a 'setup_information' xrecord and numbered 'obs_N' xrecords.
' create_observation_group and delete_observation_group add and remove entries in the
' 'stringer_groups' dictionary, each group keeping its settings in a 'groupdata' xrecord.
' list_Observation_groups reads those records by position, so the value order written in
' create_observation_group is the layout the reader depends on. Option Compare Text makes the
' string comparisons here case-insensitive, including the 'Contourable' name test.
Option Compare Text

Imports Teigha.DatabaseServices
Imports TLG = Teigha.Geometry

Module OBSERVATIONS


    ''' <summary>
    ''' Writes every observation group in one transaction that is committed only after the last
    ''' group, so an exception anywhere leaves the drawing unchanged, for example a missing setup id
    ''' or point reference. The three dictionaries passed in are only read here.
    ''' </summary>
    Public Sub store_observations(ByRef dictionary_survey_setup_info As Dictionary(Of String, survey_setup_info), ByRef dictionary_survey_observations As Dictionary(Of String, observation_group), ByRef cogo_point_code_dictionary As Dictionary(Of Long, basic_point))
        Dim obs_group As observation_group
        Dim obs1 As survey_observation
        Dim cogo_point1 As basic_point
        Dim observations_in_group As ArrayList
        Dim instrument_setup_1 As survey_setup_info
        Dim surveyname As String
        Dim setup_setnumber As Long
        Dim setup_groupdictionary As DBDictionary
        Dim xrecord1 As Teigha.DatabaseServices.Xrecord
        Dim setupname As String
        Dim setupname_backsight_circle As Double
        Dim setup_point_number As Long

        Dim db As Database = HostApplicationServices.WorkingDatabase
        Using transaction As Transaction = db.TransactionManager.StartTransaction
            Dim nod As DBDictionary = CType(transaction.GetObject(db.NamedObjectsDictionaryId, OpenMode.ForWrite), DBDictionary)

            ' Groups are numbered 1, 2, 3 in the order the dictionary yields its values, so a
            ' group's dictionary name depends on its position rather than on its key.
            setup_setnumber = 0
            For Each obs_group In dictionary_survey_observations.Values.ToList

                setup_setnumber += 1
                surveyname = "Stringer_Observation_Group_" & setup_setnumber
                Try
                    ' GetAt raises when the name is absent, and the Catch then creates and
                    ' registers a new group dictionary. An existing one is reused, and its entries
                    ' are overwritten below.
                    setup_groupdictionary = CType(transaction.GetObject(nod.GetAt(surveyname), OpenMode.ForWrite), DBDictionary)
                Catch
                    setup_groupdictionary = New DBDictionary()
                    nod.SetAt(surveyname, setup_groupdictionary)
                    transaction.AddNewlyCreatedDBObject(setup_groupdictionary, True)
                End Try

                'Collect info about the instrument setup
                Try

                Catch ex As Teigha.Runtime.Exception

                End Try

                observations_in_group = obs_group.array_of_obs
                instrument_setup_1 = dictionary_survey_setup_info.Item(obs_group.instrument_setup_id)
                ' Val reads the leading number of the point reference, so "12" gives 12, and that
                ' number keys the point lookup. A reference with no entry raises and aborts the
                ' whole store.
                cogo_point1 = cogo_point_code_dictionary(Val(instrument_setup_1.point_ref))
                setup_point_number = cogo_point1.pointnumber

                ' With no backsight, an empty name and a circle reading of 0 are written so the
                ' setup record always holds the same ten values.
                If obs_group.backsight_name Is Nothing Then
                    setupname = ""
                    setupname_backsight_circle = 0
                Else
                    setupname = obs_group.backsight_name
                    setupname_backsight_circle = obs_group.backsight_circle
                End If

                xrecord1 = New Teigha.DatabaseServices.Xrecord
                ' Values are stored by position: point number as text, easting, northing,
                ' elevation, point code, instrument height, backsight target height, backsight
                ' name, backsight circle reading and setup name. The numeric values all use the
                ' XCoordinate code.
                xrecord1.Data = New ResultBuffer(New TypedValue(DxfCode.Text, CStr(cogo_point1.pointnumber)),
                                                         New TypedValue(DxfCode.XCoordinate, cogo_point1.easting),
                                                         New TypedValue(DxfCode.XCoordinate, cogo_point1.northing),
                                                         New TypedValue(DxfCode.XCoordinate, cogo_point1.elevation),
                                                         New TypedValue(DxfCode.Text, cogo_point1.code),
                                                         New TypedValue(DxfCode.XCoordinate, instrument_setup_1.instrumentht),
                                                         New TypedValue(DxfCode.XCoordinate, obs_group.backsight_th),
                                                         New TypedValue(DxfCode.Text, setupname),
                                                         New TypedValue(DxfCode.XCoordinate, setupname_backsight_circle),
                                                         New TypedValue(DxfCode.Text, obs_group.instrument_setup_name))
                ' If a 'setup_information' record exists it is removed first. If not, GetAt raises
                ' and the empty Catch lets it pass. Either way the Finally attaches the new record
                ' and registers it with the transaction.
                Try
                    transaction.GetObject(setup_groupdictionary.GetAt("setup_information"), OpenMode.ForWrite)
                    setup_groupdictionary.Remove("setup_information")
                Catch

                Finally
                    setup_groupdictionary.SetAt("setup_information", xrecord1)
                    transaction.AddNewlyCreatedDBObject(xrecord1, True)
                End Try


                'Collect info about the observations taken in this group
                Dim observation_setnumber As Long = 0
                For Each obs1 In observations_in_group
                    observation_setnumber += 1
                    ' The target's point is looked up only to copy its code into the record. The
                    ' raw reference text, not the parsed number, is what gets stored.
                    cogo_point1 = cogo_point_code_dictionary(Val(obs1.targetPoint_pntref))

                    xrecord1 = New Teigha.DatabaseServices.Xrecord
                    ' Observation layout: target reference, horizontal angle, slope distance,
                    ' zenith angle, target height as text, purpose and target point code.
                    xrecord1.Data = New ResultBuffer(New TypedValue(DxfCode.Text, obs1.targetPoint_pntref),
                                                             New TypedValue(DxfCode.XCoordinate, obs1.horizAngle),
                                                             New TypedValue(DxfCode.XCoordinate, obs1.slopeDistance),
                                                             New TypedValue(DxfCode.XCoordinate, obs1.zenithAngle),
                                                             New TypedValue(DxfCode.Text, obs1.target_ht),
                                                             New TypedValue(DxfCode.Text, obs1.purpose),
                                                             New TypedValue(DxfCode.Text, cogo_point1.code))
                    Try
                        ' Records are keyed obs_1, obs_2 and so on by position in the group,
                        ' replacing any record with the same number from an earlier store.
                        transaction.GetObject(setup_groupdictionary.GetAt("obs_" & observation_setnumber), OpenMode.ForWrite)
                        setup_groupdictionary.Remove("obs_" & observation_setnumber)
                    Catch

                    Finally
                        setup_groupdictionary.SetAt("obs_" & observation_setnumber, xrecord1)
                        transaction.AddNewlyCreatedDBObject(xrecord1, True)
                    End Try
                Next ' observations_in_group
                ' Records numbered above this store's count are left from an earlier, longer group.
                Do While setup_groupdictionary.Contains("obs_" & (observation_setnumber + 1))
                    ' For example, if an earlier store wrote obs_1 to obs_5 and this group has
                    ' three observations, the loop removes obs_4 and obs_5 and stops at the first
                    ' missing number.
                    observation_setnumber += 1
                    setup_groupdictionary.Remove("obs_" & observation_setnumber)
                Loop
            Next 'dictionary_survey_observations.values.tolist
            transaction.Commit()
        End Using 'transaction

    End Sub

    ''' <summary>
    ''' Removes one entry from the 'stringer_groups' dictionary by key. Nothing catches errors here,
    ''' so if 'stringer_groups' is absent GetAt raises, the transaction is disposed uncommitted and
    ''' the exception reaches the caller.
    ''' </summary>
    Public Sub delete_observation_group(currentgroup As String)


        Dim db As Database = HostApplicationServices.WorkingDatabase
        Using transaction As Transaction = db.TransactionManager.StartTransaction

            Dim nod As DBDictionary = CType(transaction.GetObject(db.NamedObjectsDictionaryId, OpenMode.ForWrite, False), DBDictionary)
            Dim maingroupdictionary As DBDictionary = CType(transaction.GetObject(nod.GetAt("stringer_groups"), OpenMode.ForWrite), DBDictionary)
            maingroupdictionary.Remove(currentgroup)


            transaction.Commit()
        End Using


    End Sub

    ''' <summary>
    ''' Creates or replaces the group named by currentgroup. It creates 'stringer_groups' and the
    ''' group's own dictionary when they are absent, and writes all the settings into a single
    ''' 'groupdata' xrecord.
    ''' </summary>
    Public Sub create_observation_group(currentgroup As String, groupname As String, include_raw As String, exclude_raw As String,
                                        include_elev As String, exclude_elev As String, point_style_override As String,
                                        ordernumber As Short, override_boolean As Short, contouroverride As Short,
                                        include_ptnum As String, exclude_ptnum As String)
        'groupname include_raw exclude_raw are all pre-made at this stage
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Using transaction As Transaction = db.TransactionManager.StartTransaction

            Dim nod As DBDictionary = CType(transaction.GetObject(db.NamedObjectsDictionaryId, OpenMode.ForWrite, False), DBDictionary)
            Dim maingroupdictionary As DBDictionary
            Try
                maingroupdictionary = CType(transaction.GetObject(nod.GetAt("stringer_groups"), OpenMode.ForWrite), DBDictionary)
            Catch
                maingroupdictionary = New DBDictionary()
                nod.SetAt("stringer_groups", maingroupdictionary)
                transaction.AddNewlyCreatedDBObject(maingroupdictionary, True)
            End Try

            Dim Subgroupdictionary As DBDictionary
            Try
                Subgroupdictionary = CType(transaction.GetObject(maingroupdictionary.GetAt(currentgroup), OpenMode.ForWrite), DBDictionary)
            Catch
                Subgroupdictionary = New DBDictionary()
                maingroupdictionary.SetAt(currentgroup, Subgroupdictionary)
                transaction.AddNewlyCreatedDBObject(Subgroupdictionary, True)
            End Try

            Dim stringerxrecord As Xrecord
            Try
                stringerxrecord = CType(transaction.GetObject(Subgroupdictionary.GetAt("groupdata"), OpenMode.ForWrite), Xrecord)
                Subgroupdictionary.Remove("groupdata")
            Catch

            Finally
                ' The Finally always builds the new record, whether an old 'groupdata' was removed
                ' or GetAt raised because none existed.
                stringerxrecord = New Xrecord()
                ' Positions 0 to 10 hold group name, include, exclude, point style, order number,
                ' override flag, contour override, include elevation, exclude elevation, include
                ' point numbers and exclude point numbers. list_Observation_groups reads them by
                ' these indexes, so the order must not change.
                stringerxrecord.Data = New ResultBuffer(New TypedValue(DxfCode.Text, groupname), New TypedValue(DxfCode.Text, include_raw),
                                                        New TypedValue(DxfCode.Text, exclude_raw), New TypedValue(DxfCode.Text, point_style_override),
                                                        New TypedValue(DxfCode.Int16, ordernumber), New TypedValue(DxfCode.Int16, override_boolean),
                                                        New TypedValue(DxfCode.Int16, contouroverride), New TypedValue(DxfCode.Text, include_elev),
                                                        New TypedValue(DxfCode.Text, exclude_elev), New TypedValue(DxfCode.Text, include_ptnum),
                                                        New TypedValue(DxfCode.Text, exclude_ptnum))
                Subgroupdictionary.SetAt("groupdata", stringerxrecord)
                transaction.AddNewlyCreatedDBObject(stringerxrecord, True)
            End Try


            transaction.Commit()
        End Using

    End Sub


    ''' <summary>
    ''' Rebuilds point_group_array from the 'groupdata' records of 'stringer_group_1',
    ''' 'stringer_group_2' and so on, requesting default groups where they are missing. It also sets
    ''' pointstyleoverride from any group whose order number is 0.
    ''' </summary>
    Public Sub list_Observation_groups()
        'there is a hard coded limit of 100 groups.
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Dim transaction As Transaction = db.TransactionManager.StartTransaction
        point_group_array = New structure_pointgroup() {}

        Dim nod, maingroupdictionary, Subgroupdictionary As DBDictionary
        Dim stringerxrecord As Xrecord
        Dim Xreadresultbuffer As ResultBuffer
        Dim typeValArr() As TypedValue
        Dim hascontour As Boolean = False
        Dim currentgroup, new_exclude_string As String

        ' This first transaction only tests whether 'stringer_groups' exists. It is disposed
        ' without commit in both paths before creategroup is called.
        Try
            nod = CType(transaction.GetObject(db.NamedObjectsDictionaryId, OpenMode.ForWrite, False), DBDictionary)
            maingroupdictionary = CType(transaction.GetObject(nod.GetAt("stringer_groups"), OpenMode.ForWrite), DBDictionary)
            transaction.Dispose()

        Catch

            transaction.Dispose()

            'Create new tracking group dictionary
            creategroup("stringer_group_1", "All Points", "*", "", "", "", "surveypoint", 1, 1, False, "", "")
            ' When the dictionary is missing, two default groups are requested: 'All Points'
            ' including '*', and 'Contourable', which excludes the string from find_non_contour
            ' and elevations '<-998'.
            new_exclude_string = find_non_contour()
            creategroup("stringer_group_2", "Contourable", "*", new_exclude_string, "", "<-998", "surveypoint", 1, 1, False, "", "")
            ' Marking the contour group as present stops the scan below from adding a second one.
            hascontour = True

        End Try

        Try
            transaction = db.TransactionManager.StartTransaction
            nod = CType(transaction.GetObject(db.NamedObjectsDictionaryId, OpenMode.ForWrite, False), DBDictionary)
            maingroupdictionary = CType(transaction.GetObject(nod.GetAt("stringer_groups"), OpenMode.ForWrite), DBDictionary)


            ' Groups are read in number order until the first missing one. A missing group 1 is
            ' recreated as All Points, and the first later gap becomes a Contourable group if none
            ' has been seen; any other gap ends the scan. For example, with groups 1 to 3 present
            ' and none named Contourable, slot 4 is created as Contourable and the scan stops at
            ' slot 5.
            counter = 1
            Do
                currentgroup = "stringer_group_" & counter

                Try
                    Subgroupdictionary = CType(transaction.GetObject(maingroupdictionary.GetAt(currentgroup), OpenMode.ForWrite), DBDictionary)
                Catch

                    If counter = 1 Then

                        creategroup("stringer_group_1", "All Points", "*", "", "", "", "surveypoint", 1, 1, False, "", "")
                        ' After creategroup, the group is fetched again under the same key within
                        ' this transaction.
                        Subgroupdictionary = CType(transaction.GetObject(maingroupdictionary.GetAt(currentgroup), OpenMode.ForWrite), DBDictionary)

                    ElseIf hascontour = False Then
                        new_exclude_string = find_non_contour()

                        creategroup(currentgroup, "Contourable", "*", new_exclude_string, "", "<-998", "surveypoint", 1, 1, False, "", "")
                        Subgroupdictionary = CType(transaction.GetObject(maingroupdictionary.GetAt(currentgroup), OpenMode.ForWrite), DBDictionary)
                        hascontour = True

                    Else
                        Exit Do

                    End If
                End Try

                ' The array grows by one slot per group reached, with index counter - 1 holding
                ' group number counter.
                ReDim Preserve point_group_array(counter - 1)
                stringerxrecord = CType(transaction.GetObject(Subgroupdictionary.GetAt("groupdata"), OpenMode.ForRead), Xrecord)
                Xreadresultbuffer = stringerxrecord.Data
                typeValArr = Xreadresultbuffer.AsArray

                point_group_array(counter - 1).pointgroupname = typeValArr(0).Value
                ' Slot 0 always shows 'All Points', whatever name its record stores.
                If counter = 1 Then point_group_array(0).pointgroupname = "All Points"
                ' A stored Contourable group found here keeps any later gap from being filled with
                ' another one.
                If point_group_array(counter - 1).pointgroupname = "Contourable" Then hascontour = True

                point_group_array(counter - 1).includeraw = typeValArr(1).Value
                point_group_array(counter - 1).excluderaw = typeValArr(2).Value
                point_group_array(counter - 1).pointstyle = typeValArr(3).Value
                point_group_array(counter - 1).ordernumber = typeValArr(4).Value
                point_group_array(counter - 1).override_style = typeValArr(5).Value


                ' Only groups with order number 0 change pointstyleoverride: it gets that group's
                ' point style when the override flag is 1, and is emptied otherwise. If several
                ' groups have order 0, the last one read wins.
                If point_group_array(counter - 1).ordernumber = 0 Then
                    If point_group_array(counter - 1).override_style = 1 Then
                        pointstyleoverride = point_group_array(counter - 1).pointstyle
                    Else
                        pointstyleoverride = ""
                    End If
                End If

                ' A contour override value that cannot be converted to Short falls back to 0.
                Try
                    point_group_array(counter - 1).contouroverride = CType(typeValArr(6).Value, Short)
                Catch
                    point_group_array(counter - 1).contouroverride = 0
                End Try

                ' UBound above 7 means at least nine values, and records with eight or fewer get
                ' empty elevation and point-number filters. Full records from
                ' create_observation_group have eleven values (UBound 10) and also pass the inner
                ' check. With nine or ten values, the point-number fields are not assigned here.
                If UBound(typeValArr) > 7 Then
                    ' A null stored value becomes an empty string rather than Nothing.
                    If typeValArr(7).Value Is Nothing Then
                        point_group_array(counter - 1).includeElev = ""
                    Else
                        point_group_array(counter - 1).includeElev = CType(typeValArr(7).Value, String)
                    End If
                    If typeValArr(8).Value Is Nothing Then
                        point_group_array(counter - 1).excludeElev = ""
                    Else
                        point_group_array(counter - 1).excludeElev = CType(typeValArr(8).Value, String)
                    End If
                    If UBound(typeValArr) > 9 Then
                        point_group_array(counter - 1).include_pointnumbers = CType(typeValArr(9).Value, String)
                        point_group_array(counter - 1).exclude_pointnumbers = CType(typeValArr(10).Value, String)
                    End If

                Else
                    point_group_array(counter - 1).includeElev = ""
                    point_group_array(counter - 1).excludeElev = ""
                    point_group_array(counter - 1).include_pointnumbers = ""
                    point_group_array(counter - 1).exclude_pointnumbers = ""

                End If

                counter = counter + 1
            Loop Until counter > 100

        Catch
        Finally
            ' The empty Catch above ends the scan on any failure and keeps the entries already
            ' read. The transaction only reads, so it is disposed without commit.
            transaction.Dispose()
        End Try


    End Sub

End Module
