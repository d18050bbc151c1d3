' Keeps a 3D point's entry settings as named clsDataStorage fields and moves them between those
' fields, a saved string and cls3DPointCollectData1 points. The constructor builds every field and
' lists sixteen of them in variableData, whose order is the field order read by breakString and
' written by makeString. setUpForPointEdit and setUpReferenceEdit copy a point's slope or level
' source into the fields, while updatePointSettings and updateReferencePt write the fields back.
' passdataToNewPoint and passdatatoreference wrap those writes around a new point. Radio and check
' fields hold "1" when selected and "0" otherwise.
Option Compare Text

Public Class cls3dpointcollectionASK
    Public txtdx As clsDataStorage
    Public txtdy As clsDataStorage
    Public optspecifylevel As clsDataStorage
    Public optlevelfromsurface As clsDataStorage
    Public optlevelfromcode As clsDataStorage
    Public txtdslope As clsDataStorage
    Public txtDHtAdjust As clsDataStorage
    Public txtdInitialLevel As clsDataStorage
    Public cboSUrfaceName As clsDataStorage
    Public cboCode As clsDataStorage
    Public cboRoadName As clsDataStorage
    Public cboPipe As clsDataStorage
    Public optFromPipe As clsDataStorage
    Public optSlope1In As clsDataStorage
    Public optPercen As clsDataStorage
    Public chkMakePoint As clsDataStorage
    Public txtsnapPoint As clsDataStorage
    Public optSNapPoint As clsDataStorage
    Public variableData As List(Of clsDataStorage)

    Public Sub setUpForPointEdit(ByVal anitem As cls3DPointCollectData1)
        With Me

            ' A % anywhere marks a percent slope and is removed; otherwise the 1: prefix is
            ' stripped and the 1-in option is set. For example, "2.5%" gives 2.5 with optPercen
            ' "1", and "1:40" gives 40 with optSlope1In "1".
            If InStr(anitem.slopeSettingDISPLAY.text, "%", vbTextCompare) > 0 Then
                Me.txtdslope.text = Replace(anitem.slopeSettingDISPLAY.text, "%", "", 1, , vbTextCompare)
                Me.optPercen.text = "1"
                Me.optSlope1In.text = "0"
            Else
                Me.txtdslope.text = Replace(anitem.slopeSettingDISPLAY.text, "1:", "", 1, , vbTextCompare)
                Me.optPercen.text = "0"
                Me.optSlope1In.text = "1"
            End If

        End With
    End Sub
    ''' <summary>
    ''' Builds a new point and fills only its reference flag and slope fields, through
    ''' updatePointSettings.
    ''' </summary>
    Public Function passdataToNewPoint() As cls3DPointCollectData1
        'this checks and populates the 3d point collection values
        Dim n As New cls3DPointCollectData1

        Me.updatePointSettings(n)


        Return n
    End Function

    Public Sub updatePointSettings(ByVal ref As cls3DPointCollectData1)
        With Me
            ' "0" marks a plain point, whereas updateReferencePt writes 1 or 2 here.
            ref.chkIsReference.text = "0"

            ' Only an optSlope1In value of "1" picks the 1-in form; any other value, including
            ' empty, falls to the percent branch.
            If Me.optSlope1In.text = "1" Then

                ref.slopeSettingDISPLAY.text = "1:" & Trim(Me.txtdslope.text)
                Dim aaslope As Double = Me.txtdslope.Value
                ' The stored slope is the reciprocal, so 1:40 gives 0.025. An entry of zero stores
                ' 0 instead of dividing by zero.
                If aaslope <> 0 Then
                    ref.slopeVALUE.setValueAndText(1 / aaslope, 12, 4)
                Else
                    ref.slopeVALUE.setValueAndText(0, 12, 4)
                End If

            Else
                ref.slopeSettingDISPLAY.text = Trim(Me.txtdslope.text) & "%"
                ' Percent divides by 100, so 2.5% also gives 0.025, the same value as 1:40.
                ref.slopeVALUE.setValueAndText(Me.txtdslope.Value / 100, 12, 4)
            End If

        End With

    End Sub
    Public Sub setXYFromAPoint(ByVal pt As cls3DPointCollectData1)
        Me.txtdx.setTextAndCompute(pt.txtdxValue.Value, 0)
        Me.txtdy.setTextAndCompute(pt.txtdyValue.Value, 0)
    End Sub
    Public Function passdatatoreference(ByVal roadnames As torriRia.clsComboOptions) As cls3DPointCollectData1

        ' the ref is the point to be populated by going to the dialog
        Dim ref As New cls3DPointCollectData1
        Me.updateReferencePt(ref, roadnames)
        Return ref
    End Function
    Public Sub setUpReferenceEdit(ByVal anitem As cls3DPointCollectData1, ByVal roadnames As clsComboOptions)
        With Me

            ' Only a flag of 1 ticks chkMakePoint; the 2 written for unticked points, or any other
            ' value, clears it.
            If Val(anitem.chkIsReference.text) = 1 Then
                chkMakePoint.text = "1"
            Else
                chkMakePoint.text = "0"
            End If

            ' The numeric source picks which level radio becomes "1". All five radios are cleared
            ' first, so at most one is set.
            Dim elevationSource As Point3dSUrface = Val(anitem.source.text)
            ' set up which option
            Me.optspecifylevel.text = "0"
            Me.optlevelfromsurface.text = "0"
            Me.optlevelfromcode.text = "0"
            Me.optFromPipe.text = "0"
            optSNapPoint.text = "0"


            txtdx.setTextAndCompute(Trim(myutility.fPbFormat(anitem.txtdxValue.Value, 12, 3)), 0)
            .txtdy.setTextAndCompute(Trim(myutility.fPbFormat(anitem.txtdyValue.Value, 12, 3)), 0)

            .txtDHtAdjust.text = anitem.txtDHtAdjust.text
            .txtDHtAdjust.computeVal(0)
            Select Case elevationSource
                Case Point3dSUrface.specifiedHt
                    Me.optspecifylevel.text = "1"
                    txtdInitialLevel.setTextAndCompute(anitem.sourceData.text, 0)


                Case Point3dSUrface.surface
                    Me.optlevelfromsurface.text = "1"
                    Me.cboSUrfaceName.text = anitem.sourceData.text

                Case Point3dSUrface.roadcode

                    Me.optlevelfromcode.text = "1"

                    ' Road-code sourceData is saved as code/road, so the part before the first /
                    ' is the code. The road shown comes from the point's own cboRoadName through
                    ' translatedText.
                    Dim tarr() As String = Split(anitem.sourceData.text, "/", , vbTextCompare)
                    Me.cboCode.text = tarr(0)
                    Me.cboRoadName.text = roadnames.translatedText(anitem.cboRoadName.text)

                Case Point3dSUrface.pipe

                    Me.optFromPipe.text = "1"
                    Me.cboPipe.text = anitem.sourceData.text


                Case Point3dSUrface.snapPoint
                    optSNapPoint.text = "1"
                    txtsnapPoint.text = anitem.sourceData.text


            End Select


        End With
    End Sub
    Public Sub updateReferencePt(ByVal ref As cls3DPointCollectData1, ByVal roadnames As torriRia.clsComboOptions)
        With Me

            'from sth edited, need to write back

            ref.txtdzVALUE.Value = Me.txtdInitialLevel.Value
            ref.txtDHtAdjust.setTextAndCompute(Me.txtDHtAdjust.text, 0)


            ' Ticked gives 1 and unticked gives 2, the values setUpReferenceEdit reads back.
            If chkMakePoint.text = "1" Then
                ref.chkIsReference.text = 1
            Else
                ref.chkIsReference.text = 2
            End If
            ' Cleared here and set again only in the road-code branch, so other sources leave it
            ' empty.
            ref.cboRoadName.text = ""
            ' Sources are numbered 1 specified level, 2 surface, 3 road code, 4 pipe and 5 snap
            ' point. The checks are separate Ifs, so if several radios hold "1" the last one wins.
            ' If none does, source and sourceData are left as they were.
            If optspecifylevel.text = "1" Then
                ref.source.text = 1
                ref.sourceData.setTextAndCompute(Me.txtdInitialLevel.text, 0)

            End If


            If optlevelfromsurface.text = "1" Then
                ref.source.text = 2
                ref.sourceData.text = Me.cboSUrfaceName.text

            End If

            If optlevelfromcode.text = "1" Then
                ref.source.text = 3
                ' Joins the code and the translated road with /, the layout that
                ' setUpReferenceEdit splits to recover the code.
                ref.sourceData.text = Me.cboCode.text & "/" & roadnames.translatedText(Me.cboRoadName.text)
                ref.cboRoadName.text = Me.cboRoadName.text
            End If


            If optFromPipe.text = "1" Then
                ref.source.text = 4
                ref.sourceData.text = Me.cboPipe.text
            End If

            If optSNapPoint.text = "1" Then
                ref.source.text = 5
                ref.sourceData.text = txtsnapPoint.text

            End If


        End With
    End Sub
    Public Sub New()
        With Me
            txtdx = New clsDataStorage("txtdx", "", controltype.textbox)
            txtdy = New clsDataStorage("txtdy", "", controltype.textbox)

            optspecifylevel = New clsDataStorage("optspecifylevel", "", controltype.radio)
            optlevelfromsurface = New clsDataStorage("optlevelfromsurface", "", controltype.radio)
            optlevelfromcode = New clsDataStorage("optlevelfromcode", "", controltype.radio)

            txtdslope = New clsDataStorage("txtdslope", "", controltype.textbox)
            txtDHtAdjust = New clsDataStorage("txtDHtAdjust", "", controltype.textbox)
            txtdInitialLevel = New clsDataStorage("txtdInitialLevel", "", controltype.textbox)
            cboSUrfaceName = New clsDataStorage("cboSUrfaceName", "", controltype.combo)

            cboCode = New clsDataStorage("cboCode", "", controltype.combo)
            cboPipe = New clsDataStorage("cboPipe", "", controltype.combo)

            optFromPipe = New clsDataStorage("optFromPipe", "", controltype.radio)
            optSlope1In = New clsDataStorage("optSlope1In", "", controltype.radio)
            optPercen = New clsDataStorage("optPercen", "", controltype.radio)

            chkMakePoint = New clsDataStorage("chkMakePoint", "", controltype.check)
            ' Starts ticked, so a new reference point is flagged 1 unless this is changed.
            chkMakePoint.text = "1"

            txtsnapPoint = New clsDataStorage("txtsnapPoint", "", controltype.textbox)
            optSNapPoint = New clsDataStorage("optSNapPoint", "", controltype.radio)

            cboRoadName = New clsDataStorage("cboRoadName", "", controltype.combo)

            variableData = New List(Of clsDataStorage)

            ' The order of these Adds sets the field order used by breakString and makeString, so
            ' reordering or inserting shifts every later field in saved strings. txtsnapPoint and
            ' optSNapPoint are never added, so they are not saved.
            .variableData.Add(txtdx)
            .variableData.Add(txtdy)

            .variableData.Add(optspecifylevel)
            .variableData.Add(optlevelfromsurface)
            .variableData.Add(optlevelfromcode)

            .variableData.Add(txtdslope)
            .variableData.Add(txtDHtAdjust)
            .variableData.Add(txtdInitialLevel)
            .variableData.Add(cboSUrfaceName)

            .variableData.Add(cboCode)
            .variableData.Add(cboPipe)

            .variableData.Add(optFromPipe)
            .variableData.Add(optSlope1In)
            .variableData.Add(optPercen)

            .variableData.Add(chkMakePoint)
            .variableData.Add(cboRoadName)

        End With
    End Sub


    Public Sub breakString(ByVal data As String)
        With Me
            Dim tarr() As String = Split(data, "|", , vbTextCompare)

            ' The i-th |-separated piece goes to the i-th field and is recomputed. Missing
            ' trailing pieces leave fields unchanged and extra pieces are ignored, so "5|7" sets
            ' only txtdx and txtdy.
            For i As Integer = 0 To .variableData.Count - 1
                If i <= UBound(tarr) Then
                    .variableData(i).text = tarr(i)
                    variableData(i).computeValue(0)

                End If

            Next

        End With
    End Sub
    Public Function makeString() As String
        Dim astring As New Text.StringBuilder
        With Me
            astring.Append(2)
            astring.Append("/*\")

            For Each avariable As clsDataStorage In variableData
                appendItem(astring, avariable.text)
            Next

        End With

        Return astring.ToString
    End Function


End Class
