' Builds a rectangular grid of points, reads a surface height at each point and sends the
' resulting height labels to the drawing cache under a key for the road. It also round-trips its
' grid and text settings through a pipe-delimited string. createcoords does the work: it takes the
' grid origin either from a chainage and offset on the named road's alignment or from stored x and
' y, places the points, then builds one text entity for each point that yields a height.
' makeARDString and breakString must list the fields in the same order, because position alone
' links each value to its field.
Option Compare Text
Imports Teigha.DatabaseServices
Public Class clsSpotHeights0
    Implements IDataStore

    Public cboStartingMethod As String
    Public chkCentreOnPoint As String
    Public cboBoundaryAdjustment As String
    Public chkIncludeVIP As String
    Public chkIncludeHIP As String
    Public cboTextStyle As String
    Public chkFillWithText As String
    Public txtdChainageSpacing As Double
    Public chkAddByChainage As String
    Public cboBoundaryJustify As String
    Public txtDTextAngle As Double
    Public txtDTextHeight As Double
    Public cboSymbol As String
    Public cboTextJustify As String
    Public cboDecimals As String
    Public cboTextLayer As String
    Public txtsPolyBdyID As String
    Public txtdGridAngle As Double
    Public txtIYRows As Integer
    Public txtIXCols As Integer
    Public txtDYSpacing As Double
    Public txtdXSapcing As Double
    Public txtdStartOffset As Double
    Public txtDStartchain As Double
    Public txtDStarty As Double
    Public txtdStartx As Double
    Public txtsDecription As String

    ''' <summary>
    ''' Appends to coordList rather than replacing it, so any points the caller already put there
    ''' are labelled as well. When chkFillWithText is "1", no grid points are added and only the
    ''' caller's points get labels.
    ''' </summary>
    Public Sub createcoords(coordList As List(Of coord), roadname As String)

        Dim p0 As New coord
        Dim localalign As Integer
        Dim z As Double

        ' Option Compare Text makes this comparison case-insensitive, so "chainage" also selects
        ' this branch.
        If cboStartingMethod = "Chainage" Then
            localalign = myalign.findAlignment(roadname)


            Try
                ' The checked chainage overwrites txtDStartchain, so the adjusted value is what
                ' makeARDString later saves.
                txtDStartchain = myalign.checkSTation(localalign, txtDStartchain)
                myalign.pointLocation(localalign, txtDStartchain, txtdStartOffset, p0.x, p0.y, z)
            Catch ex As Exception
                p0.x = 0
                p0.y = 0
            End Try
        Else
            p0.x = txtdStartx
            p0.y = txtDStarty
        End If

        ' The grid is built in local offsets, then rotated by the grid angle and shifted to p0
        ' through one matrix that is reused for every point.
        Dim anR = fDegToRadians(txtdGridAngle)
        Dim trans As New clsMatrixOLD
        trans.rotation = anR
        trans.xTranslate = p0.x
        trans.yTranslate = p0.y
        Dim a, c As Double
        If chkFillWithText <> "1" Then

            ' Columns form the outer loop, so points are added column by column. With 2 columns, 3
            ' rows and spacings of 10 and 5, the local offsets are (0,0), (0,5), (0,10), (10,0),
            ' (10,5) and (10,10) before transformation. A column or row count of zero or less adds
            ' no points.
            For i = 1 To txtIXCols
                a = (i - 1) * txtdXSapcing
                For j As Integer = 1 To txtIYRows

                    c = (j - 1) * txtDYSpacing
                    Dim x = a
                    Dim y = c
                    ' multiplyBy is expected to rewrite x and y in place, because the transformed
                    ' values are read back from them on the next lines.
                    trans.multiplyBy(x, y)
                    Dim pt = New coord()
                    pt.x = x
                    pt.y = y
                    coordList.Add(pt)
                Next


            Next
        Else

        End If

        '   generate points at each coordinate
        Dim localsurface = zdat.mysurface.findSurface(roadname)
        ' The label angle comes from txtDTextAngle alone and does not depend on the grid angle.
        Dim anGradeRads = fDegToRadians(txtDTextAngle)
        Dim rtext As Double
        Dim localCollection As New clsMyObjectCollection()
        localCollection.updateText = True
        For Each cord As coord In coordList
            Try
                rtext = zdat.mysurface.getHeight(localsurface, cord.x, cord.y)
                Dim txt = New clsAutocadText()
                txt.x = cord.x
                txt.y = cord.y
                ' The leading space keeps the digits off the point, because the label is anchored
                ' left-bottom at the point itself.
                txt.text = " " + Trim(myUtility.fPbFormat(rtext, 10, 3))
                txt.horizontalMode = TextHorizontalMode.TextLeft
                txt.verticalMode = TextVerticalMode.TextBottom
                txt.textLayer = cboTextLayer
                txt.textStyle = cboTextStyle
                txt.textSize = txtDTextHeight
                txt.textAngle = anGradeRads
                localCollection.text.Add(txt)
            Catch ex As Exception

            End Try

        Next


        ' Each road gets its own cache key, so labels for different roads are kept apart. Entities
        ' are handed to the cache only when at least one label was built.
        Dim key As String = "XGR-SPOT" + roadname
        If localCollection.text.Count > 0 Then zdat.myCache.addEntities(key, False, LineWeight.ByLayer, localCollection)


        ' The drawing update runs even when no labels were added.
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

    End Sub

    ''' <summary>
    ''' Writes fID and then the 27 settings, each followed by a pipe, so the string ends with a pipe
    ''' and Split yields an extra empty last element. Doubles use the invariant culture so the
    ''' decimal separator is always a period, which Val in breakString reads regardless of the
    ''' machine's regional settings.
    ''' </summary>
    Public Function makeARDString() As String Implements IDataStore.makeARDString
        Dim myS As New System.Text.StringBuilder

        myS.Append(fID)
        myS.Append("|")
        myS.Append(cboStartingMethod)
        myS.Append("|")
        myS.Append(chkCentreOnPoint)
        myS.Append("|")
        myS.Append(cboBoundaryAdjustment)
        myS.Append("|")
        myS.Append(chkIncludeVIP)
        myS.Append("|")
        myS.Append(chkIncludeHIP)
        myS.Append("|")
        myS.Append(cboTextStyle)
        myS.Append("|")
        myS.Append(chkFillWithText)
        myS.Append("|")
        myS.Append(txtdChainageSpacing.ToString(System.Globalization.CultureInfo.InvariantCulture))
        myS.Append("|")
        myS.Append(chkAddByChainage)
        myS.Append("|")
        myS.Append(cboBoundaryJustify)
        myS.Append("|")
        myS.Append(txtDTextAngle.ToString(System.Globalization.CultureInfo.InvariantCulture))
        myS.Append("|")
        myS.Append(txtDTextHeight.ToString(System.Globalization.CultureInfo.InvariantCulture))
        myS.Append("|")
        myS.Append(cboSymbol)
        myS.Append("|")
        myS.Append(cboTextJustify)
        myS.Append("|")
        myS.Append(cboDecimals)
        myS.Append("|")
        myS.Append(cboTextLayer)
        myS.Append("|")
        myS.Append(txtsPolyBdyID)
        myS.Append("|")
        myS.Append(txtdGridAngle.ToString(System.Globalization.CultureInfo.InvariantCulture))
        myS.Append("|")
        myS.Append(txtIYRows.ToString)
        myS.Append("|")
        myS.Append(txtIXCols.ToString)
        myS.Append("|")
        myS.Append(txtDYSpacing.ToString(System.Globalization.CultureInfo.InvariantCulture))
        myS.Append("|")
        myS.Append(txtdXSapcing.ToString(System.Globalization.CultureInfo.InvariantCulture))
        myS.Append("|")
        myS.Append(txtdStartOffset.ToString(System.Globalization.CultureInfo.InvariantCulture))
        myS.Append("|")
        myS.Append(txtDStartchain.ToString(System.Globalization.CultureInfo.InvariantCulture))
        myS.Append("|")
        myS.Append(txtDStarty.ToString(System.Globalization.CultureInfo.InvariantCulture))
        myS.Append("|")
        myS.Append(txtdStartx.ToString(System.Globalization.CultureInfo.InvariantCulture))
        myS.Append("|")
        myS.Append(txtsDecription)
        myS.Append("|")

        Return myS.ToString
    End Function

    ''' <summary>
    ''' Reads by position from arr(1), skipping the leading fID. Because of On Error Resume Next, a
    ''' short string leaves the missing fields at their previous values instead of throwing, and Val
    ''' turns non-numeric text into 0.
    ''' </summary>
    Public Sub breakString(data As String) Implements IDataStore.breakString
        Dim arr() As String = Split(data, "|")
        On Error Resume Next

        cboStartingMethod = arr(1)
        chkCentreOnPoint = arr(2)
        cboBoundaryAdjustment = arr(3)
        chkIncludeVIP = arr(4)
        chkIncludeHIP = arr(5)
        cboTextStyle = arr(6)
        chkFillWithText = arr(7)
        txtdChainageSpacing = Val(arr(8))
        chkAddByChainage = arr(9)
        cboBoundaryJustify = arr(10)
        txtDTextAngle = Val(arr(11))
        txtDTextHeight = Val(arr(12))
        cboSymbol = arr(13)
        cboTextJustify = arr(14)
        cboDecimals = arr(15)
        cboTextLayer = arr(16)
        txtsPolyBdyID = arr(17)
        txtdGridAngle = Val(arr(18))
        ' Val returns a Double that is rounded on assignment to Integer, so a stored "3.6" gives 4
        ' rows and "2.5" gives 2 under banker's rounding.
        txtIYRows = Val(arr(19))
        txtIXCols = Val(arr(20))
        txtDYSpacing = Val(arr(21))
        txtdXSapcing = Val(arr(22))
        txtdStartOffset = Val(arr(23))
        txtDStartchain = Val(arr(24))
        txtDStarty = Val(arr(25))
        txtdStartx = Val(arr(26))
        txtsDecription = arr(27)

    End Sub

    Public Sub adjustChainages(oldAlign As clsMyAlignment, newAlign As clsMyAlignment, reversing As Boolean) Implements IDataStore.adjustChainages

    End Sub

    Public Function alignmentInUse(alignmentName As String) As Boolean Implements IDataStore.alignmentInUse

    End Function

    Public Function chainagesInRange(startCh As Double, endCh As Double) As Boolean Implements IDataStore.chainagesInRange

    End Function

    Public Property editIDNumber As Integer Implements IDataStore.editIDNumber
        Get

        End Get
        Set(value As Integer)

        End Set
    End Property

    Public ReadOnly Property endChainage As Double Implements IDataStore.endChainage
        Get

        End Get
    End Property

    ''' <summary>
    ''' makeARDString writes this as the first field, and breakString skips it without checking it.
    ''' </summary>
    Public ReadOnly Property fID As String Implements IDataStore.fID
        Get
            Return "SpotHt"
        End Get
    End Property

    Public Property justAdded As Boolean Implements IDataStore.justAdded
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' Builds a one-line summary of the form "Grid &lt;description&gt;  Spacing &lt;x&gt; ,
    ''' &lt;y&gt;", using the x and y spacings.
    ''' </summary>
    Public Function makeFormString() As String Implements IDataStore.makeFormString
        Dim anS As String
        anS = "Grid " + txtsDecription + "  Spacing " + myUtility.fPbFormat(txtdXSapcing, 12, 3) + " , " + myUtility.fPbFormat(txtDYSpacing, 12, 3)

        Return anS
    End Function

    Public Sub readFromForm(form As Form) Implements IDataStore.readFromForm

    End Sub

    Public Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing

    End Sub

    Public ReadOnly Property startChainage As Double Implements IDataStore.startChainage
        Get

        End Get
    End Property

    Public Function surfaceNameInUse(surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse

    End Function

    Public Sub writeToForm(form As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm

    End Sub

    Public Sub writePanel(aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel

    End Sub

    Public Sub readFromPanel(aPanel As IEditor2) Implements IDataStore.readFromPanel

    End Sub

    Public Function make3dString() As List(Of String) Implements IDataStore.make3dString

    End Function

    Public Function alignmentsUsed() As List(Of String) Implements IDataStore.alignmentsUsed

    End Function

    Public Function roadsUsed() As List(Of String) Implements IDataStore.roadsUsed

    End Function

    Public Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed

    End Function
End Class
