' Stores point-group definitions as Xrecords in a "stringer_groups" dictionary under the drawing's
' named-objects dictionary, with one sub-dictionary per group keyed "stringer_group_N", and loads
' them back into the shared point_group_array. creategroup writes or overwrites a group's
' "groupdata" record and deletegroup removes a group's sub-dictionary. listpointgroups reads
' groups 1, 2, 3… in order until the first gap, seeding "All Points" and "Contourable" groups when
' they are missing. filter_points applies one loaded group's include and exclude rules to
' all_pointsarray. Option Compare Text makes the Like patterns and the "Contourable" name check
' case-insensitive.
Option Compare Text
Imports Teigha.DatabaseServices
Imports SA_POINTS
Imports System.Math

Module xrecords_class

    ''' <summary>
    ''' Seeds group 1 as "All Points" with include pattern "*", so every raw description matches;
    ''' because creategroup overwrites, calling this again resets group 1's settings.
    ''' </summary>
    Sub Create_stringer_dictionary()
        creategroup("stringer_group_1", "All Points", "*", "", "", "", "surveypoint", 1, 1, 0, "", "")
    End Sub

    ''' <summary>
    ''' Lookup failures are not caught here, so a missing "stringer_groups" dictionary or group key
    ''' escapes as an exception. Removing a group from the middle of the numbering makes
    ''' listpointgroups stop at that gap, which hides the higher-numbered groups.
    ''' </summary>
    Public Sub deletegroup(ByVal currentgroup As String)
        Dim acCurDb As Database = HostApplicationServices.WorkingDatabase


        Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction
            Dim acLyrDict As DBDictionary = acTrans.GetObject(acCurDb.NamedObjectsDictionaryId, OpenMode.ForWrite, False)
            Dim groupdictionary As DBDictionary = acTrans.GetObject(acLyrDict.GetAt("stringer_groups"), OpenMode.ForWrite)
            groupdictionary.Remove(currentgroup)
            acTrans.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Works as a get-or-create chain: the "stringer_groups" dictionary, then the group's
    ''' sub-dictionary, then a freshly written "groupdata" Xrecord, all committed in one
    ''' transaction.
    ''' </summary>
    Public Sub creategroup(ByVal currentgroup As String, ByVal groupname As String,
                           ByVal include_raw As String, ByVal exclude_raw As String,
                           ByVal include_elev As String, ByVal exclude_elev As String,
                           ByVal point_style_override As String, ByVal ordernumber As Int16,
                           ByVal override_boolean As Int16, contouroverride As Int16,
                           ByVal include_ptnum As String, ByVal exclude_ptnum As String)

        Dim acCurDb As Database = HostApplicationServices.WorkingDatabase
        Dim groupdictionary As DBDictionary

        Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction
            Dim acLyrDict As DBDictionary = acTrans.GetObject(acCurDb.NamedObjectsDictionaryId, OpenMode.ForWrite, False)
            ' A failed lookup is taken to mean "not created yet". The new dictionary is attached
            ' to its owner before AddNewlyCreatedDBObject registers it with the transaction.
            Try
                groupdictionary = acTrans.GetObject(acLyrDict.GetAt("stringer_groups"), OpenMode.ForWrite)
            Catch ex As Exception
                groupdictionary = New DBDictionary
                acLyrDict.SetAt("stringer_groups", groupdictionary)
                acTrans.AddNewlyCreatedDBObject(groupdictionary, True)
            End Try

            Dim sub_group As DBDictionary

            Try
                sub_group = acTrans.GetObject(groupdictionary.GetAt(currentgroup), OpenMode.ForWrite)
            Catch ex As Exception
                sub_group = New DBDictionary
                groupdictionary.SetAt(currentgroup, sub_group)
                acTrans.AddNewlyCreatedDBObject(sub_group, True)
            End Try
            Dim xGroup As Xrecord
            ' Any existing record is removed. The Finally block runs whether or not the lookup
            ' succeeded, so the group always ends up with a new record holding the passed values.
            Try
                xGroup = acTrans.GetObject(sub_group.GetAt("groupdata"), OpenMode.ForWrite)
                sub_group.Remove("groupdata")
            Catch ex As Exception
            Finally

                xGroup = New Xrecord
                ' Values are read back by position in listpointgroups: 0 name, 1 include, 2
                ' exclude, 3 point style, 4 order number, 5 override flag, 6 contour override, 7–8
                ' elevation include/exclude, 9–10 point-number include/exclude. Code 1 is a string
                ' and code 70 a 16-bit integer, so reordering breaks loading.
                xGroup.Data = New ResultBuffer(
                   New TypedValue(1, groupname), New TypedValue(1, include_raw),
                           New TypedValue(1, exclude_raw), New TypedValue(1, point_style_override),
                           New TypedValue(70, ordernumber), New TypedValue(70, override_boolean),
                           New TypedValue(70, contouroverride),
                            New TypedValue(1, include_elev), New TypedValue(1, exclude_elev),
                         New TypedValue(1, include_ptnum), New TypedValue(1, exclude_ptnum))

                sub_group.SetAt("groupdata", xGroup)
                acTrans.AddNewlyCreatedDBObject(xGroup, True)
            End Try
            acTrans.Commit()
        End Using
    End Sub


    ''' <summary>
    ''' Rebuilds point_group_array from the drawing, one entry per consecutive group starting at
    ''' stringer_group_1. It also sets the global pointstyleoverride from the group with order
    ''' number 0.
    ''' </summary>
    Sub listpointgroups()
        Dim acCurDb As Database = HostApplicationServices.WorkingDatabase
        Dim acTrans As Transaction = acCurDb.TransactionManager.StartTransaction
        Dim noncontour As Boolean = False
        point_group_array = New structure_pointgroup() {}

        ' The first transaction only probes whether "stringer_groups" exists and is disposed
        ' without commit. If the probe fails, both default groups are created and noncontour is
        ' set so the loop will not add a second "Contourable".
        Try
            Dim acLyrDict As DBDictionary = acTrans.GetObject(acCurDb.NamedObjectsDictionaryId, OpenMode.ForWrite, False)
            Dim groupdictionary As DBDictionary = acTrans.GetObject(acLyrDict.GetAt("stringer_groups"), OpenMode.ForWrite)
            acTrans.Dispose()
        Catch ex As Exception
            acTrans.Dispose()
            creategroup("stringer_group_1", "All Points", "*", "", "", "", "surveypoint", 1, 1, 0, "", "")
            Dim nonc As String = find_non_contour()
            ' The exclude list comes from find_non_contour. "<-998" as the elevation exclude drops
            ' points at or below -998, following filter_points' "<" rule.
            creategroup("stringer_group_2", "Contourable", "*", nonc, "", "<-998", "surveypoint", 1, 1, 0, "", "")
            noncontour = True
        End Try
        Try
            acTrans = acCurDb.TransactionManager.StartTransaction
            Dim acLyrDict As DBDictionary = acTrans.GetObject(acCurDb.NamedObjectsDictionaryId, OpenMode.ForWrite, False)
            Dim groupdictionary As DBDictionary = acTrans.GetObject(acLyrDict.GetAt("stringer_groups"), OpenMode.ForWrite)
            ' SA_POINTS.counter is the shared loop index. After the loop, point_group_array holds
            ' counter - 1 entries.
            SA_POINTS.counter = 1
            Dim groupname As String
            Dim gname As String
            Dim subgroupdictionary As DBDictionary
            Dim xgroup As Xrecord
            Do

                groupname = "stringer_group_" & CStr(counter)

                Try
                    subgroupdictionary = acTrans.GetObject(groupdictionary.GetAt(groupname), OpenMode.ForWrite)
                Catch ex As Exception
                    ' A missing slot 1 is always recreated. The first other missing slot becomes
                    ' "Contourable" only if no group of that name has been seen yet. Any later gap
                    ' ends the scan.
                    If counter = 1 Then
                        creategroup("stringer_group_1", "All Points", "*", "", "", "", "surveypoint", 1, 1, 0, "", "")
                        subgroupdictionary = acTrans.GetObject(groupdictionary.GetAt(groupname), OpenMode.ForWrite)
                    ElseIf noncontour = False Then
                        gname = find_non_contour()
                        creategroup(groupname, "Contourable", "*", gname, "", "<-998", "surveypoint", 1, 1, 0, "", "")
                        subgroupdictionary = acTrans.GetObject(groupdictionary.GetAt(groupname), OpenMode.ForWrite)
                        noncontour = True
                    Else
                        Exit Do
                    End If
                End Try
                ' The array grows by one entry per group found, so index counter - 1 matches group
                ' number counter.
                ReDim Preserve point_group_array(counter - 1)
                xgroup = acTrans.GetObject(subgroupdictionary.GetAt("groupdata"), OpenMode.ForRead)

                Dim rbArry As TypedValue() = xgroup.Data.AsArray
                point_group_array(counter - 1).pointgroupname = CStr(rbArry(0).Value)
                ' Group 1 is always shown as "All Points", whatever name is stored in its record.
                If SA_POINTS.counter = 1 Then
                    point_group_array(0).pointgroupname = "All Points"
                End If
                ' A "Contourable" group found at any position stops the loop from creating another
                ' one at the next gap.
                If point_group_array(counter - 1).pointgroupname = "Contourable" Then
                    noncontour = True
                End If
                point_group_array(counter - 1).includeraw = CStr(rbArry(1).Value)
                point_group_array(counter - 1).excluderaw = CStr(rbArry(2).Value)
                point_group_array(counter - 1).pointstyle = CStr(rbArry(3).Value)
                point_group_array(counter - 1).ordernumber = CShort(rbArry(4).Value)
                point_group_array(counter - 1).override_style = CShort(rbArry(5).Value)
                ' Only a group with order number 0 touches pointstyleoverride: its style is used
                ' when the override flag is 1, and it is cleared otherwise.
                If point_group_array(counter - 1).ordernumber = 0 Then
                    If point_group_array(counter - 1).override_style = 1 Then
                        pointstyleoverride = point_group_array(counter - 1).pointstyle
                    Else
                        pointstyleoverride = ""
                    End If
                End If
                ' Records with fewer than seven values cannot supply index 6, so the contour
                ' override falls back to 0.
                Try
                    point_group_array(counter - 1).contouroverride = CShort(rbArry(6).Value)
                Catch ex As Exception
                    point_group_array(counter - 1).contouroverride = 0
                End Try
                ' UBound > 7 means at least nine values, so indices 7 and 8 exist; UBound > 9
                ' means all eleven. A record from creategroup has UBound 10 and takes both
                ' branches.
                If UBound(rbArry) > 7 Then
                    If rbArry(7).Value Is Nothing Then

                        point_group_array(counter - 1).includeElev = ""
                    Else
                        point_group_array(counter - 1).includeElev = CStr(rbArry(7).Value)
                    End If
                    If rbArry(8).Value Is Nothing Then
                        point_group_array(counter - 1).excludeElev = ""
                    Else
                        point_group_array(counter - 1).excludeElev = CStr(rbArry(8).Value)
                    End If
                    If UBound(rbArry) > 9 Then
                        point_group_array(counter - 1).include_pointnumbers = CStr(rbArry(9).Value)
                        point_group_array(counter - 1).exclude_pointnumbers = CStr(rbArry(10).Value)
                    End If
                Else
                    point_group_array(counter - 1).includeElev = ""
                    point_group_array(counter - 1).excludeElev = ""
                    point_group_array(counter - 1).include_pointnumbers = ""
                    point_group_array(counter - 1).exclude_pointnumbers = ""

                End If

                ' The scan stops after 100 groups even if more exist.
                SA_POINTS.counter = counter + 1
            Loop While SA_POINTS.counter <= 100


        Catch

        Finally
            ' Covers every exit path, including an exception in the loop, which the empty Catch
            ' swallows, leaving a partly built array.
            If acTrans IsNot Nothing Then
                acTrans.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when all_pointsarray is Nothing or no point passes. A point is kept if any
    ''' include rule matches (description, point number or elevation), and no exclude rule then
    ''' vetoes it.
    ''' </summary>
    Function filter_points(ByVal currentgroup As structure_pointgroup) As surveypoint()

        Dim filteredpoints() As surveypoint
        Dim pointinclude() As String
        Dim pointexclude() As String
        Dim pointexclude_elev() As String
        Dim pointexclude_pointnum() As String
        Dim pointinclude_pointnum() As String

        Dim pointinclude_elev() As String
        Dim go_flag As Boolean = True

        If all_pointsarray Is Nothing Then Return Nothing

        ' Split of an empty string yields a single "" element, and a "" element ends the scan of
        ' its list. An empty rule therefore matches nothing, and an entry like "A,,B" never
        ' reaches "B".
        pointinclude = Split(currentgroup.includeraw, ",")
        pointexclude = Split(currentgroup.excluderaw, ",")
        pointexclude_elev = Split(currentgroup.excludeElev, ",")
        pointinclude_elev = Split(currentgroup.includeElev, ",")
        pointexclude_pointnum = Split(currentgroup.exclude_pointnumbers, ",")
        pointinclude_pointnum = Split(currentgroup.include_pointnumbers, ",")

        Dim sign_ As String
        For Each pt1 In all_pointsarray.Values.ToList
            go_flag = False
            For Each element In pointinclude
                If element = "" Then Exit For

                ' Like patterns follow Option Compare Text, so "tr*" matches "TREE".
                If pt1.rawdescription Like element Then go_flag = True : Exit For
            Next
            Dim dash_position As Integer
            For Each element In pointinclude_pointnum
                If element = "" Then Exit For
                ' "100-200" gives dash_position 4, minus_value 100 and plus_value 200, matching
                ' numbers 100 to 200 inclusive. A leading "-" (position 1) falls through to the
                ' sign and value tests instead.
                dash_position = InStr(element, "-")
                If dash_position > 1 Then
                    ' An element ending in "-", such as "100-", matches nothing.
                    If dash_position < Len(element) Then
                        Dim plus_value As Long = Val(Mid(element, dash_position + 1))
                        Dim minus_value As Long = Val(Mid(element, 1, dash_position - 1))
                        If pt1.Number >= minus_value And pt1.Number <= plus_value Then
                            go_flag = True
                            Exit For
                        End If
                    End If
                Else
                    ' "<" and ">" are inclusive: "<500" matches point 500. Anything else is
                    ' compared as an exact number.
                    sign_ = Left(element, 1)
                    If sign_ = "<" Then
                        If pt1.Number <= Val(Mid(element, 2)) Then go_flag = True : Exit For
                    ElseIf sign_ = ">" Then
                        If pt1.Number >= Val(Mid(element, 2)) Then go_flag = True : Exit For

                    Else
                        If Val(pt1.Number) = Val(element) Then
                            go_flag = True
                            Exit For
                        End If
                    End If
                End If
            Next

            For Each element In pointinclude_elev
                If element = "" Then Exit For
                ' Elevation rules use the same inclusive "<" and ">". "=12.5" or a bare "12.5"
                ' matches within 0.001, so 12.4995 matches.
                sign_ = Left(element, 1)
                If sign_ = "<" Then
                    If pt1.True_elevation <= Val(Mid(element, 2)) Then go_flag = True : Exit For
                ElseIf sign_ = ">" Then
                    If pt1.True_elevation >= Val(Mid(element, 2)) Then go_flag = True : Exit For
                ElseIf sign_ = "=" Then
                    If Abs(pt1.True_elevation - Val(Mid(element, 2))) < 0.001 Then go_flag = True : Exit For
                Else
                    If Abs(pt1.True_elevation - Val(element)) < 0.001 Then go_flag = True : Exit For
                End If
            Next
            ' Exclusions are evaluated only for points already included, and the first matching
            ' exclusion drops the point.
            If go_flag = True Then

                For Each element In pointexclude
                    If element = "" Then Exit For

                    If pt1.Rawdescription Like element Then go_flag = False : Exit For
                Next
                For Each element In pointexclude_elev
                    If element = "" Then Exit For
                    sign_ = Left(element, 1)

                    If sign_ = "<" Then
                        If pt1.True_elevation <= Val(Mid(element, 2)) Then go_flag = False : Exit For
                    ElseIf sign_ = ">" Then
                        If pt1.True_elevation >= Val(Mid(element, 2)) Then go_flag = False : Exit For
                    ElseIf sign_ = "=" Then
                        If Abs(pt1.True_elevation - Val(Mid(element, 2))) < 0.001 Then go_flag = False : Exit For
                    Else
                        If Abs(pt1.True_elevation - Val(element)) < 0.001 Then go_flag = False : Exit For
                    End If
                Next
                For Each element In pointexclude_pointnum
                    If element = "" Then Exit For
                    dash_position = 0
                    dash_position = InStr(element, "-")
                    If dash_position > 1 Then
                        If dash_position < Len(element) Then
                            Dim plus_value As Long = Val(Mid(element, dash_position + 1))
                            Dim minus_value As Long = Val(Mid(element, 1, dash_position - 1))
                            If pt1.Number >= minus_value And pt1.Number <= plus_value Then
                                go_flag = False : Exit For
                            End If
                        End If
                    Else
                        sign_ = Left(element, 1)
                        If sign_ = "<" Then
                            If pt1.Number <= Val(Mid(element, 2)) Then go_flag = False : Exit For
                        ElseIf sign_ = ">" Then
                            If pt1.Number >= Val(Mid(element, 2)) Then go_flag = False : Exit For
                        Else
                            If Val(pt1.Number) = Val(element) Then go_flag = False : Exit For

                        End If
                    End If
                Next

            End If

            ' The result array is created on the first match and extended by one element for each
            ' further match, in the order of all_pointsarray.Values.
            If go_flag = True Then
                If filteredpoints Is Nothing Then
                    ReDim filteredpoints(0)
                    filteredpoints(0) = pt1
                Else
                    ReDim Preserve filteredpoints(UBound(filteredpoints) + 1)
                    filteredpoints(UBound(filteredpoints)) = pt1
                End If

            End If
        Next

        Return filteredpoints

    End Function

    ''' <summary>
    ''' Builds a comma-separated list of Like patterns for the "Contourable" group's exclude rule.
    ''' It starts with two fixed patterns and adds "code*" for each KEYRECORDS entry whose contour
    ''' is 0. For example, a non-contour code "TR" yields "*.U*,*.Z*,TR*".
    ''' </summary>
    Public Function find_non_contour() As String
        Dim non_contour As String = "*.U*,*.Z*"
        For Each keyrecord In KEYRECORDS
            If keyrecord.contour = 0 Then  'non contour
                non_contour = non_contour & "," & keyrecord.code & "*"
            End If
        Next
        Return non_contour
    End Function

End Module
