' Holds one side-boundary record as a set of form-bound data fields, works out its two derived
' levels, draws it, and converts it to and from a pipe-delimited text record. computeZ first fills
' the swale level from the grading closing point, then the front-of-footpath level from the
' back-of-verge point, each by whichever option flag reads "1". DRAWtEXT reads those fields to
' build a 2D polyline with level labels, plus a 3D polyline. addtext takes layer, style and height
' from PARENTCLASS.draw, so PARENTCLASS must be set before drawing. The field lists built in New
' fix the order that breakString, makeString and copyToNew rely on.
Option Compare Text

Imports Teigha.DatabaseServices

Public Class clsSideBoundary0

    ''' <summary>
    ''' Owning collection, whose draw settings supply the text layer, style and height in addtext;
    ''' clsSideBoundary1.read sets it before calling breakString.
    ''' </summary>
    Public PARENTCLASS As clsSideBoundary1

    'BACK OF VERGE
    Public txtdROWZ As New clsDataStorage("txtdROWZ")
    Public txtdROWY As New clsDataStorage("txtdROWY")
    Public txtdROWX As New clsDataStorage("txtdROWX")
    'FRONT OF FOOTPATH
    Public txtdfronty As New clsDataStorage("txtdfronty")
    Public txtdFrontX As New clsDataStorage("txtdFrontX")
    'GRADING CLOSING
    Public txtdGRZ As New clsDataStorage("txtdGRZ")
    Public txtdGRY As New clsDataStorage("txtdGRY")
    Public txtdGRX As New clsDataStorage("txtdGRX")

    Public txtdSwaley As New clsDataStorage("txtdSwaley")
    Public txtdSwalex As New clsDataStorage("txtdSwalex")
    Public txtsdesc As New clsDataStorage("txtsdesc")
    Public optSBSQ As New clsDataStorage("optSBSQ", , controltype.radio)
    Public optSBDist As New clsDataStorage("optSBDist", , controltype.radio)
    Public optSBDelta As New clsDataStorage("optSBDelta", , controltype.radio)
    Public txtsbGrade As New clsDataStorage("txtsbGrade", "%")
    Public txtsbdeltaz As New clsDataStorage("txtsbdeltaz")
    Public txtSBZ As New clsDataStorage("txtSBZ")
    'SW GOING DOWN  OF FRONT OF FOOTPATH
    Public optswsq As New clsDataStorage("optswsq", , controltype.radio)
    Public optswdist As New clsDataStorage("optswdist", , controltype.radio)
    Public optswdeltaz As New clsDataStorage("optswdeltaz", , controltype.radio)
    Public txtdSwaleGrade As New clsDataStorage("txtdSwaleGrade", "%")
    Public txtdswdelta As New clsDataStorage("txtdswdelta")
    Public txtdswalez As New clsDataStorage("txtdswalez")
    Public txtsROWCode As New clsDataStorage("txtsROWCode")
    Public cboRoadname As New clsDataStorage("cboRoadname", , controltype.combo)
    Public cbosgradingname As New clsDataStorage("cbosgradingname", , controltype.combo)
    Public cboTextAngle As New clsDataStorage("cboTextAngle", , controltype.combo)
    Public cbo3DPolyLayer As New clsDataStorage("cbo3DPolyLayer", , controltype.combo)
    Public chkTextIsPermanent As New clsDataStorage("chkTextIsPermanent", , controltype.check)

    Public txtdBackChainage As New clsDataStorage("txtdBackChainage")
    Public txtdROWChainage As New clsDataStorage("txtdROWChainage")
    Public txtSBElevation As New clsDataStorage("txtSBElevation")

    Public optSBElevation As New clsDataStorage("optSBElevation", , controltype.radio)
    Public txtSWElevation As New clsDataStorage("txtSWElevation")
    Public optSWElevation As New clsDataStorage("optSWElevation", , controltype.radio)
    ''' <summary>
    ''' Boundary identifier that is not shown on the form; its text goes into the 3D polyline xdata
    ''' tag in save3dpoly and is saved with formVar.
    ''' </summary>
    Public ID As New clsDataStorage("z", , controltype.nonformItem)

    ''' <summary>
    ''' The order of formVar is the field order of the saved record, because breakString and
    ''' makeString match fields by position, so new fields belong at the end of the list built in
    ''' New.
    ''' </summary>
    Public formVar As List(Of clsDataStorage)
    Public designVar As List(Of clsDataStorage)
    Public levelsVAR As List(Of clsDataStorage)
    Public drawingSaveVAR As List(Of clsDataStorage)

    ''' <summary>
    ''' Each level is written by whichever of its option flags reads "1". The flags are checked in a
    ''' fixed order, so if more than one is set the last one checked wins. Results go through
    ''' setTextAndCompute so the text and the numeric value stay in step.
    ''' </summary>
    Public Sub computeZ(ByVal gradingAl As Integer, ByVal roadAlignNo As Integer)
        Dim nos As Double, L As Double
        Dim A As String = ""
        Dim north As Double
        Dim startChainage As Double
        Dim east As Double
        Dim aloOFfset As Double

        Dim limit As Double
        ' Without a grading closing X or a swale X the swale level cannot be found, so control
        ' jumps straight to the front-of-footpath part.
        If controlBlank(txtdGRX) Or controlBlank(txtdSwalex) Then GoTo noClosing

        ' Limit passed to checkStartEndOffsets when a point cannot be placed directly on the
        ' alignment: 100 with metric defaults, 300 otherwise.
        If zdat.myDefaults.isMetric = True Then
            limit = 100
        Else
            limit = 300
        End If


        If optswsq.text = "1" Then

            ' With no grading alignment selected (0), the swale level is cleared.
            If gradingAl = 0 Then
                txtdswalez.setTextAndCompute("")
            Else
                Try
                    myalign.stationOffset(gradingAl, txtdSwalex.Value, txtdSwaley.Value, startChainage, aloOFfset, north)
                    ' The level changes by the grade times the absolute offset from the grading
                    ' alignment, so the side of the alignment does not matter; for example GRZ 10,
                    ' grade 0.02 and offset -5 give 10 + 0.02 × 5 = 10.1.
                    nos = txtdGRZ.Value + txtdSwaleGrade.Value * Math.Abs(aloOFfset)
                    A = Trim(myUtility.fPbFormat(nos, 10, 3))
                    txtdswalez.setTextAndCompute(A)
                Catch ex As Exception
                    ' stationOffset threw, so the point is retried through checkStartEndOffsets
                    ' with the limit. The level is set only when startChainage comes back above
                    ' -10^29; otherwise the previous swale level stays as it was.
                    myalign.checkStartEndOffsets(gradingAl, txtdSwalex.Value, txtdSwaley.Value, startChainage, aloOFfset, north, limit)
                    If startChainage > -10 ^ 29 Then
                        nos = txtdGRZ.Value + txtdSwaleGrade.Value * Math.Abs(aloOFfset)
                        A = Trim(myUtility.fPbFormat(nos, 10, 3))
                        txtdswalez.setTextAndCompute(A)
                    End If
                End Try
            End If

        End If

        ' The elevation option takes the typed swale level as it stands.
        If optSWElevation.text = "1" Then
            nos = txtSWElevation.Value
            A = Trim(myUtility.fPbFormat(nos, 10, 3))
            txtdswalez.setTextAndCompute(A)
        End If

        If optswdist.text = "1" Then
            ' The grade is applied over the straight plan distance from the grading closing point
            ' to the swale point rather than an alignment offset.
            L = myUtility.distance(txtdGRX.Value, txtdGRY.Value, txtdSwalex.Value, txtdSwaley.Value)
            nos = txtdGRZ.Value + txtdSwaleGrade.Value * L
            A = Trim(myUtility.fPbFormat(nos, 10, 3))
            txtdswalez.setTextAndCompute(A)
        End If

        If optswdeltaz.text = "1" Then
            ' The swale level is the closing level plus a fixed height difference.
            nos = txtdGRZ.Value + txtdswdelta.Value
            A = Trim(myUtility.fPbFormat(nos, 10, 3))
            txtdswalez.setTextAndCompute(A)
        End If

noClosing:

        ' Both the back-of-verge X and the front-of-footpath X are needed for the second level; if
        ' either is blank the method ends and txtSBZ keeps its old value.
        If controlBlank(txtdROWX) Or controlBlank(txtdFrontX) Then Exit Sub

        'by setting the frontfootpath ot the grading closing you can compute
        'the sbz as  sbz=rowz -(frontfootp-grad closing)*sbgradim


        'frontfootpath

        If optSBSQ.text = "1" Then


            ' No road alignment selected (0) clears the front-of-footpath level.
            If roadAlignNo = 0 Then
                txtSBZ.setTextAndCompute("")
            Else

                Try
                    ' The back-of-verge offset is found first and kept in east. If that point
                    ' cannot be placed on the road alignment, the level is cleared and the method
                    ' ends, so the elevation, distance and delta options below are never reached.
                    myalign.stationOffset(roadAlignNo, txtdROWX.Value, txtdROWY.Value, startChainage, east, north)
                Catch ex As Exception
                    txtSBZ.setTextAndCompute("")
                    Exit Sub
                End Try

                Try


                    myalign.stationOffset(roadAlignNo, txtdFrontX.Value, txtdfronty.Value, startChainage, aloOFfset, north)
                    ' The grade applies to the difference of absolute offsets, which is the width
                    ' across the road between the two points; for example ROWZ 12, front offset
                    ' -8, verge offset -3 and grade 0.02 give 12 + 0.02 × (8 − 3) = 12.1.
                    nos = txtdROWZ.Value + txtsbGrade.Value * (Math.Abs(aloOFfset) - Math.Abs(east))
                    A = Trim(myUtility.fPbFormat(nos, 10, 3))
                    txtSBZ.setTextAndCompute(A)
                Catch ex As Exception
                    ' Same fallback as for the swale, with east still holding the back-of-verge
                    ' offset from the first call.
                    myalign.checkStartEndOffsets(roadAlignNo, txtdFrontX.Value, txtdfronty.Value, startChainage, aloOFfset, north, limit)
                    If startChainage > -10 ^ 29 Then
                        nos = txtdROWZ.Value + txtsbGrade.Value * (Math.Abs(aloOFfset) - Math.Abs(east))
                        A = Trim(myUtility.fPbFormat(nos, 10, 3))
                        txtSBZ.setTextAndCompute(A)
                    End If
                End Try
            End If

        End If

        If optSBElevation.text = "1" Then
            nos = txtSBElevation.Value
            A = Trim(myUtility.fPbFormat(nos, 10, 3))
            txtSBZ.setTextAndCompute(A)
        End If

        If optSBDist.text = "1" Then
            ' Plan distance from the back-of-verge point to the front-of-footpath point.
            L = myUtility.distance(txtdROWX.Value, txtdROWY.Value, txtdFrontX.Value, txtdfronty.Value)
            nos = txtdROWZ.Value + txtsbGrade.Value * L
            A = Trim(myUtility.fPbFormat(nos, 10, 3))
            txtSBZ.setTextAndCompute(A)
        End If


        If optSBDelta.text = "1" Then
            nos = txtdROWZ.Value + txtsbdeltaz.Value
            A = Trim(myUtility.fPbFormat(nos, 10, 3))
            txtSBZ.setTextAndCompute(A)
        End If

    End Sub
    ''' <summary>
    ''' Builds the objects into a fresh list, hands them to the cache as set-out objects, then flags
    ''' and refreshes the drawing.
    ''' </summary>
    Public Sub DRAWtEXT()
        Dim myobj As New List(Of clsMyObjectCollection)
        DRAWtEXT(myobj)
        zdat.myCache.drawSetOutObjects(myobj)
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
    End Sub

    ''' <summary>
    ''' Adds up to two collections to COLLECT: a 2D line with level labels tagged XTS, and the 3D
    ''' polyline from save3dpoly when that holds a polyline.
    ''' </summary>
    Public Sub DRAWtEXT(ByVal COLLECT As List(Of clsMyObjectCollection))
        Dim myline As New clsAutocadPolyLine
        Dim myobj As New clsMyObjectCollection
        myobj.updatePolyLines = True
        myobj.updateText = True
        Dim tempLayer As String = "CSD-Side"
        Dim xdataappid As String = "XTS"
        Dim mycolour As myColourRec
        makeYellow(mycolour)
        ' The layer is created yellow with a Continuous linetype before the polyline is put on it.
        zdat.myLayers.createLayer(tempLayer, mycolour, "Continuous", 100, False)
        myline.polyLineLayer = tempLayer
        myline.width = 0.2

        ' The grading closing point starts the line; without it nothing is added to COLLECT.
        If Trim(txtdGRX.text) <> "" Then
            myline.addNextPoint(txtdGRX.Value, txtdGRY.Value)
        Else
            Exit Sub
        End If


        ' The second point is the back of verge, or the swale point when no verge X is given. With
        ' neither, the temporary line is erased and nothing is added.
        If Trim(txtdROWX.text) <> "" Then
            myline.addNextPoint(txtdROWX.Value, txtdROWY.Value)
        Else
            If controlBlank(txtdSwalex) Then
                removetempline()
                Exit Sub
            End If
            If controlBlank(txtdSwaley) Then
                removetempline()
                Exit Sub
            End If

            myline.addNextPoint(txtdSwalex.Value, txtdSwaley.Value)
        End If
        Dim bearing As Double
        If Trim(txtdROWX.text) <> "" Then
            bearing = myUtility.calcbearing(txtdGRX.Value, txtdGRY.Value, txtdROWX.Value, txtdROWY.Value)
        Else
            bearing = myUtility.calcbearing(txtdGRX.Value, txtdGRY.Value, txtdSwalex.Value, txtdSwaley.Value)
        End If
        ' The bearing from the closing point toward the second point, turned into π/2 minus
        ' itself, is the base angle for every label.
        bearing = Math.PI / 2 - bearing
        myobj.polylines.Add(myline)
        ' Each label shows one level at its own point; addtext skips any label whose x, y or z is
        ' blank.
        addtext(txtdROWX, txtdROWY, txtdROWZ, myobj, bearing)

        addtext(txtdGRX, txtdGRY, txtdGRZ, myobj, bearing)
        addtext(txtdSwalex, txtdSwaley, txtdswalez, myobj, bearing)
        addtext(txtdFrontX, txtdfronty, txtSBZ, myobj, bearing)

        Dim oldTexT As List(Of clsAutocadText) = Nothing
        ' With permanent text, the labels are moved off the XTS collection onto the 3D polyline
        ' collection, which is added to COLLECT only when it holds a polyline.
        If chkTextIsPermanent.text = "1" Then
            oldTexT = myobj.text
            myobj.text = New List(Of clsAutocadText)
        End If
        myobj.setOutXData = xdataappid
        COLLECT.Add(myobj)

        'do33dpoly
        myobj = save3dpoly()
        If myobj.polyLine3D.Count > 0 Then
            If oldTexT IsNot Nothing Then
                myobj.updateText = True
                myobj.text = oldTexT
            End If

            COLLECT.Add(myobj)
        End If
    End Sub

    'erases temporary line
    Public Sub removetempline()
        ' Sends an empty collection under the same XTS id that DRAWtEXT uses, with polyline and
        ' text updates switched on, then refreshes the drawing.
        Dim myobj As New clsMyObjectCollection
        myobj.updatePolyLines = True
        myobj.updateText = True

        Dim xdataappid As String = "XTS"

        zdat.myCache.addEntities(xdataappid, False, LineWeight.LineWeight000, myobj)
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
    End Sub
    ''' <summary>
    ''' Adds one label showing zval's text at (xval, yval); it reads PARENTCLASS.draw, so
    ''' PARENTCLASS must be set.
    ''' </summary>
    Public Sub addtext(ByVal xval As clsDataStorage, ByVal yval As clsDataStorage, _
                       ByVal zval As clsDataStorage, ByVal myobj As clsMyObjectCollection, _
                       ByVal bear As Double)
        If controlBlank(zval) Then Exit Sub
        If controlBlank(xval) Then Exit Sub
        If controlBlank(yval) Then Exit Sub

        Dim theText As New clsAutocadText

        theText.text = zval.text
        theText.textLayer = PARENTCLASS.draw.cboLayerName.text
        theText.textStyle = PARENTCLASS.draw.cboTextStyle.text
        theText.x = xval.Value
        theText.y = yval.Value
        theText.textSize = PARENTCLASS.draw.txtdTextHeight.Value
        ' A blank, zero or negative text height falls back to 1.
        If theText.textSize < 0.0001 Then theText.textSize = 1

        ' Extra rotation comes from cboTextAngle in degrees; Val of a blank entry gives 0, which
        ' leaves the line's own angle.
        theText.textAngle = bear + fDegToRadians(Val(cboTextAngle.text))
        planReadableSoAngleChanged(theText.textAngle)

        theText.horizontalMode = TextHorizontalMode.TextMid
        theText.verticalMode = TextVerticalMode.TextTop
        myobj.text.Add(theText)

    End Sub

    ''' <summary>
    ''' Builds the 3D polyline through grading closing, swale, front of footpath and back of verge
    ''' in that order, skipping any point whose X is blank. The xdata tag carries ID, so each
    ''' boundary's polyline is tagged separately.
    ''' </summary>
    Public Function save3dpoly() As clsMyObjectCollection
        Dim pline As clsAutocad3dPolyLine
        Dim col As New clsMyObjectCollection
        col.update3DPoly = True
        col.setOutXData = "XTS3D|" & ID.text
        pline = New clsAutocad3dPolyLine
        pline.polyLineLayer = cbo3DPolyLayer.text

        If Trim(txtdGRX.text) <> "" Then
            pline.addNextPoint(txtdGRX.Value, txtdGRY.Value, txtdGRZ.Value)
        End If

        If Trim(txtdSwalex.text) <> "" Then
            pline.addNextPoint(txtdSwalex.Value, txtdSwaley.Value, txtdswalez.Value)
        End If

        If Trim(txtdFrontX.text) <> "" Then
            pline.addNextPoint(txtdFrontX.Value, txtdfronty.Value, txtSBZ.Value)
        End If

        If Trim(txtdROWX.text) <> "" Then
            pline.addNextPoint(txtdROWX.Value, txtdROWY.Value, txtdROWZ.Value)
        End If

        ' Fewer than two points make no polyline, and DRAWtEXT then leaves this collection out.
        If pline.coords.Count >= 2 Then
            col.polyLine3D.Add(pline)
        End If

        Return col
    End Function
    ''' <summary>
    ''' List order matters: formVar sets the record layout, and designVar and drawingSaveVAR are
    ''' matched by index in copyToNew.
    ''' </summary>
    Public Sub New()
        formVar = New List(Of clsDataStorage)
        formVar.Add(txtdROWZ)
        formVar.Add(txtdROWY)
        formVar.Add(txtdROWX)
        formVar.Add(txtdfronty)
        formVar.Add(txtdFrontX)
        formVar.Add(txtdGRZ)
        formVar.Add(txtdGRY)
        formVar.Add(txtdGRX)
        formVar.Add(txtdSwaley)
        formVar.Add(txtdSwalex)
        formVar.Add(txtsdesc)
        formVar.Add(optSBSQ)
        formVar.Add(optSBDist)
        formVar.Add(optSBDelta)
        formVar.Add(txtsbGrade)
        formVar.Add(txtsbdeltaz)
        formVar.Add(txtSBZ)
        formVar.Add(optswsq)
        formVar.Add(optswdist)
        formVar.Add(optswdeltaz)
        formVar.Add(txtdSwaleGrade)
        formVar.Add(txtdswdelta)
        formVar.Add(txtdswalez)
        formVar.Add(txtsROWCode)
        formVar.Add(cboRoadname)
        formVar.Add(cbosgradingname)
        formVar.Add(cboTextAngle)
        formVar.Add(cbo3DPolyLayer)
        formVar.Add(chkTextIsPermanent)
        formVar.Add(txtdBackChainage)
        formVar.Add(txtdROWChainage)
        formVar.Add(ID)
        formVar.Add(txtSBElevation)
        formVar.Add(optSBElevation)
        formVar.Add(txtSWElevation)
        formVar.Add(optSWElevation)

        designVar = New List(Of clsDataStorage)
        designVar.Add(optSBDelta)
        designVar.Add(optSBDist)
        designVar.Add(optSBSQ)
        designVar.Add(optswsq)
        designVar.Add(optswdeltaz)
        designVar.Add(optswdist)
        designVar.Add(txtsbdeltaz)
        designVar.Add(txtsbGrade)
        designVar.Add(txtdSwaleGrade)
        designVar.Add(txtdswdelta)
        designVar.Add(txtSBElevation)
        designVar.Add(optSBElevation)
        designVar.Add(txtSWElevation)
        designVar.Add(optSWElevation)

        ' Holds the two levels that computeZ writes.
        levelsVAR = New List(Of clsDataStorage)
        levelsVAR.Add(txtdswalez)
        levelsVAR.Add(txtSBZ)


        drawingSaveVAR = New List(Of clsDataStorage)
        drawingSaveVAR.Add(cboTextAngle)
        drawingSaveVAR.Add(cbo3DPolyLayer)
        drawingSaveVAR.Add(chkTextIsPermanent)
    End Sub
    ''' <summary>
    ''' Copies design options and drawing settings by position, which works because both instances
    ''' fill their lists in the same order in New; points and levels are not copied.
    ''' </summary>
    Public Sub copyToNew(ByVal newclass As clsSideBoundary0)
        Dim ss As Integer

        For ss = 0 To designVar.Count - 1
            newclass.designVar.Item(ss).text = designVar.Item(ss).text
        Next

        For ss = 0 To drawingSaveVAR.Count - 1
            newclass.drawingSaveVAR.Item(ss).text = drawingSaveVAR.Item(ss).text
        Next

    End Sub
    ''' <summary>
    ''' Fills formVar fields by position from a pipe-split record. A record with fewer tokens than
    ''' fields stops early and leaves the later fields at their current values; extra tokens are
    ''' ignored.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim tks() As String = Split(data, "|")
        Dim ss As Integer

        For ss = 0 To formVar.Count - 1
            If ss > UBound(tks) Then Exit Sub
            formVar.Item(ss).text = tks(ss)
            formVar.Item(ss).computeValue()
        Next
    End Sub
    Public Function makeString() As String
        Dim sb As New System.Text.StringBuilder

        ' A boundary with no grading closing X gives an empty string, which write turns into a
        ' blank line that read skips.
        If Trim(txtdGRX.text) = "" Then Return ""

        sb.Append(FileItems.item1)
        sb.Append("/*\")

        For Each var As clsDataStorage In formVar
            appendItem(sb, var.text)
        Next

        Return sb.ToString
    End Function
End Class
