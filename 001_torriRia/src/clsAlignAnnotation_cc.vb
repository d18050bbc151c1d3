' Holds one set of alignment annotation settings: style names for the start, end, major and minor
' chainage and geometry point labels, a style for each kind of element-to-element transition, and
' numeric major and minor chainage spacings. makeARDString writes the settings as a pipe-delimited
' record and breakString reads one back, so both must use the same field positions. For grid
' editing, setUpForGrid fixes the row order by item name. For each row, lookHeading supplies the
' label, lookUp the current value and createCombos the combo cell, and readBack stores an edited
' value by the same item name. Option Compare Text makes every item-name match in these Select
' Case blocks case-insensitive.
Option Compare Text

Imports System.Windows.Forms

Public Class clsAlignAnnotation_cc

    ''' <summary>
    ''' Backing store for RoadNumber, which is not written to the record, read from it or copied by
    ''' deepcopy.
    ''' </summary>
    Private _roadNumber As Integer
    Public txtsName As String
    Public cboDefaultStyle As String
    Public cboStartStyle As String
    Public cboEndStyle As String
    Public cboMajorChainageStyle As String
    ''' <summary>
    ''' This default survives when a record is too short to hold field 5; for example,
    ''' "alElStyle|Main|S|E" leaves the spacing at 50.
    ''' </summary>
    Public txtDMajorSpacing As Double = 50
    Public cboMinorChainageStyle As String
    Public txtDMinorSpacing As Double = 10
    Public cboGeometryPoints As String
    Public cboArcTangent As String
    Public cboArcArc As String
    Public cboTangentArc As String
    Public cboTangentToSpiral As String
    Public cboSpiralToTangent As String
    Public cboArcSpiral As String
    Public cboSpiralArc As String
    Public cboTangentTangent As String
    Public cboSpiralSpiral As String
    ''' <summary>
    ''' No method in this class reads, writes, copies or shows this reference.
    ''' </summary>
    Public rangeSelect As clsAlignmentChainageRangeAnnotation0

#Region "Basic Control Stuff"

    ''' <summary>
    ''' Reads a record made by makeARDString, taking fields by fixed position. Every field from the
    ''' name onward is assigned in that order.
    ''' </summary>
    Public Sub breakString(param As String)

        Dim itemData() As String

        itemData = Split(param, "|")
        ' When the record has fewer fields, each out-of-range index error is skipped, so the
        ' remaining members keep whatever values they already held.
        On Error Resume Next
        ' Element 0 holds the fID tag and is not read or checked.
        txtsName = itemData(1)
        cboStartStyle = itemData(2)
        cboEndStyle = itemData(3)
        cboMajorChainageStyle = itemData(4)
        ' Val reads only the leading number and always expects a period as the decimal separator:
        ' "12.5m" gives 12.5 and "abc" gives 0.
        txtDMajorSpacing = Val(itemData(5))
        cboMinorChainageStyle = itemData(6)
        txtDMinorSpacing = Val(itemData(7))
        cboGeometryPoints = itemData(8)
        cboArcTangent = itemData(9)
        cboArcArc = itemData(10)
        cboTangentArc = itemData(11)
        cboTangentToSpiral = itemData(12)
        cboSpiralToTangent = itemData(13)
        cboArcSpiral = itemData(14)
        cboSpiralArc = itemData(15)
        cboTangentTangent = itemData(16)
        ' Fields 17 and 18 come after the overrides here, not in declaration order, and they match
        ' the last two fields that makeARDString writes.
        cboDefaultStyle = itemData(17)
        cboSpiralSpiral = itemData(18)
    End Sub

    ''' <summary>
    ''' Builds the record field by field: the fID tag, the name, the standard styles and spacings,
    ''' then the overrides, each followed by "|".
    ''' </summary>
    Public Function makeARDString() As String
        Dim arString As String
        arString = fID & "|"
        arString = arString & txtsName & "|"
        arString = arString & cboStartStyle & "|"
        arString = arString & cboEndStyle & "|"
        arString = arString & cboMajorChainageStyle & "|"
        ' ToString uses the invariant number format, with a period decimal separator, so that
        ' breakString can read the value back with Val.
        arString = arString & txtDMajorSpacing.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        arString = arString & cboMinorChainageStyle & "|"
        arString = arString & txtDMinorSpacing.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|"
        arString = arString & cboGeometryPoints & "|"
        arString = arString & cboArcTangent & "|"
        arString = arString & cboArcArc & "|"
        arString = arString & cboTangentArc & "|"
        arString = arString & cboTangentToSpiral & "|"
        arString = arString & cboSpiralToTangent & "|"
        arString = arString & cboArcSpiral & "|"
        arString = arString & cboSpiralArc & "|"
        arString = arString & cboTangentTangent & "|"
        arString = arString & cboDefaultStyle & "|"
        ' The trailing separator means Split returns one extra empty element (index 19), which
        ' breakString never reads.
        arString = arString & cboSpiralSpiral & "|"
        makeARDString = arString
    End Function
    ''' <summary>
    ''' A fixed tag that starts every record made by makeARDString.
    ''' </summary>
    Public ReadOnly Property fID() As String
        Get
            Return "alElStyle"
        End Get
    End Property
    ''' <summary>
    ''' Copies the style and spacing members onto dobj, which must not be Nothing; dobj keeps its
    ''' own txtsName, RoadNumber and rangeSelect.
    ''' </summary>
    Public Sub deepcopy(ByRef dobj As clsAlignAnnotation_cc)
        With dobj
            .cboDefaultStyle = cboDefaultStyle
            .cboStartStyle = cboStartStyle
            .cboEndStyle = cboEndStyle
            .cboMajorChainageStyle = cboMajorChainageStyle
            .txtDMajorSpacing = txtDMajorSpacing
            .cboMinorChainageStyle = cboMinorChainageStyle
            .txtDMinorSpacing = txtDMinorSpacing
            .cboGeometryPoints = cboGeometryPoints
            .cboArcTangent = cboArcTangent
            .cboArcArc = cboArcArc
            .cboTangentArc = cboTangentArc
            .cboTangentToSpiral = cboTangentToSpiral
            .cboSpiralToTangent = cboSpiralToTangent
            .cboArcSpiral = cboArcSpiral
            .cboSpiralArc = cboSpiralArc
            .cboTangentTangent = cboTangentTangent
            .cboSpiralSpiral = cboSpiralSpiral
        End With

    End Sub

#End Region

#Region "Grid Control"

    ''' <summary>
    ''' Stores an edited grid value into the member whose name matches itemName, the same names that
    ''' setUpForGrid assigns to the rows.
    ''' </summary>
    Public Sub readBack(itemName As String, data As String)

        Select Case itemName
            Case "cboDefaultStyle"
                cboDefaultStyle = data
            Case "cboStartStyle"
                cboStartStyle = data
            Case "cboEndStyle"
                cboEndStyle = data
            Case "cboMajorChainageStyle"
                cboMajorChainageStyle = data
            Case "txtDMajorSpacing"
                ' The string is converted to Double implicitly with the current culture, so text
                ' that is not a number raises an exception here instead of becoming 0 as Val would
                ' give.
                txtDMajorSpacing = data
            Case "cboMinorChainageStyle"
                cboMinorChainageStyle = data
            Case "txtDMinorSpacing"
                txtDMinorSpacing = data
            Case "cboGeometryPoints"
                cboGeometryPoints = data
            Case "cboArcTangent"
                cboArcTangent = data
            Case "cboArcArc"
                cboArcArc = data
            Case "cboTangentArc"
                cboTangentArc = data
            Case "cboTangentToSpiral"
                cboTangentToSpiral = data
            Case "cboSpiralToTangent"
                cboSpiralToTangent = data
            Case "cboArcSpiral"
                cboArcSpiral = data
            Case "cboSpiralArc"
                cboSpiralArc = data
            Case "cboTangentTangent"
                cboTangentTangent = data
            Case "cboSpiralSpiral"
                cboSpiralSpiral = data
            ' Heading rows, txtsName and unknown names fall through here and change nothing.
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Turns the grid row at rowNum into a drop-down when its item is a style setting. The grid row
    ''' index must match the cdata index, and the row needs at least three cells.
    ''' </summary>
    Public Sub createCombos(ByRef cdata() As clsDataType, rowNum As Integer, grid As DataGridView)

        Select Case cdata(rowNum).itemName
            Case "cboDefaultStyle"
                ' A fresh cell is created for each call and filled by
                ' alignAnnotateStuffJob.addElementToCombo, so every style row gets its own list.
                Dim cboLabelElement As New DataGridViewComboBoxCell()
                alignAnnotateStuffJob.addElementToCombo(cboLabelElement)
                ' Column 2 holds the editable value. The new cell replaces the row's previous cell
                ' there.
                grid.Rows(rowNum).Cells(2) = cboLabelElement
                ' Marks the row so the caller can tell which rows now hold a combo cell.
                cdata(rowNum).isCombo = True
            Case "cboStartStyle"
                Dim cboLabelElement As New DataGridViewComboBoxCell()
                alignAnnotateStuffJob.addElementToCombo(cboLabelElement)
                grid.Rows(rowNum).Cells(2) = cboLabelElement
                cdata(rowNum).isCombo = True
            Case "cboEndStyle"
                Dim cboLabelElement As New DataGridViewComboBoxCell()
                alignAnnotateStuffJob.addElementToCombo(cboLabelElement)
                grid.Rows(rowNum).Cells(2) = cboLabelElement
                cdata(rowNum).isCombo = True
            Case "cboMajorChainageStyle"
                Dim cboLabelElement As New DataGridViewComboBoxCell()
                alignAnnotateStuffJob.addElementToCombo(cboLabelElement)
                grid.Rows(rowNum).Cells(2) = cboLabelElement
                cdata(rowNum).isCombo = True
            Case "cboMinorChainageStyle"
                Dim cboLabelElement As New DataGridViewComboBoxCell()
                alignAnnotateStuffJob.addElementToCombo(cboLabelElement)
                grid.Rows(rowNum).Cells(2) = cboLabelElement
                cdata(rowNum).isCombo = True
            Case "cboGeometryPoints"
                Dim cboLabelElement As New DataGridViewComboBoxCell()
                alignAnnotateStuffJob.addElementToCombo(cboLabelElement)
                grid.Rows(rowNum).Cells(2) = cboLabelElement
                cdata(rowNum).isCombo = True
            Case "cboArcTangent"
                Dim cboLabelElement As New DataGridViewComboBoxCell()
                alignAnnotateStuffJob.addElementToCombo(cboLabelElement)
                grid.Rows(rowNum).Cells(2) = cboLabelElement
                cdata(rowNum).isCombo = True
            Case "cboArcArc"
                Dim cboLabelElement As New DataGridViewComboBoxCell()
                alignAnnotateStuffJob.addElementToCombo(cboLabelElement)
                grid.Rows(rowNum).Cells(2) = cboLabelElement
                cdata(rowNum).isCombo = True
            Case "cboTangentArc"
                Dim cboLabelElement As New DataGridViewComboBoxCell()
                alignAnnotateStuffJob.addElementToCombo(cboLabelElement)
                grid.Rows(rowNum).Cells(2) = cboLabelElement
                cdata(rowNum).isCombo = True
            Case "cboTangentToSpiral"
                Dim cboLabelElement As New DataGridViewComboBoxCell()
                alignAnnotateStuffJob.addElementToCombo(cboLabelElement)
                grid.Rows(rowNum).Cells(2) = cboLabelElement
                cdata(rowNum).isCombo = True
            Case "cboSpiralToTangent"
                Dim cboLabelElement As New DataGridViewComboBoxCell()
                alignAnnotateStuffJob.addElementToCombo(cboLabelElement)
                grid.Rows(rowNum).Cells(2) = cboLabelElement
                cdata(rowNum).isCombo = True
            Case "cboArcSpiral"
                Dim cboLabelElement As New DataGridViewComboBoxCell()
                alignAnnotateStuffJob.addElementToCombo(cboLabelElement)
                grid.Rows(rowNum).Cells(2) = cboLabelElement
                cdata(rowNum).isCombo = True
            Case "cboSpiralArc"
                Dim cboLabelElement As New DataGridViewComboBoxCell()
                alignAnnotateStuffJob.addElementToCombo(cboLabelElement)
                grid.Rows(rowNum).Cells(2) = cboLabelElement
                cdata(rowNum).isCombo = True
            Case "cboTangentTangent"
                Dim cboLabelElement As New DataGridViewComboBoxCell()
                alignAnnotateStuffJob.addElementToCombo(cboLabelElement)
                grid.Rows(rowNum).Cells(2) = cboLabelElement
                cdata(rowNum).isCombo = True
            Case "cboSpiralSpiral"
                Dim cboLabelElement As New DataGridViewComboBoxCell()
                alignAnnotateStuffJob.addElementToCombo(cboLabelElement)
                grid.Rows(rowNum).Cells(2) = cboLabelElement
                cdata(rowNum).isCombo = True
            ' The two spacing rows and both heading rows land here and keep their default cells.
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Every item name, including the empty one, reaches an empty branch, so no row gets a check
    ''' box cell.
    ''' </summary>
    Public Sub createCheck(ByRef cdata() As clsDataType, rowNum As Integer, grid As DataGridView)
        Select Case cdata(rowNum).itemName
            Case ""
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Gives the display label for a row's item name, covering both headings. An unknown name gives
    ''' "".
    ''' </summary>
    Public Function lookHeading(itemName As String) As String
        Dim rText As String = ""

        Select Case itemName
            Case "hText"
                rText = "Standard Items"
            Case "cboDefaultStyle"
                rText = "Default Style"
            Case "cboStartStyle"
                rText = "Start Chainage Style"
            Case "cboEndStyle"
                rText = "End Chainage"
            Case "cboMajorChainageStyle"
                rText = "Major Chainage Style"
            Case "txtDMajorSpacing"
                rText = "Major Chainage Spacing"
            Case "cboMinorChainageStyle"
                rText = "Minor Chainage Style"
            Case "txtDMinorSpacing"
                rText = "Minor Chainage Spacing"
            Case "cboGeometryPoints"
                rText = "Geometry Points"
            Case "hOverRides"
                rText = "Geometry Overrides"
            Case "cboArcTangent"
                rText = "Arc to Tangent"
            Case "cboArcArc"
                rText = "Arc to Arc"
            Case "cboTangentArc"
                rText = "Tangent to Arc"
            Case "cboTangentToSpiral"
                rText = "Tangent to SPiral"
            Case "cboSpiralToTangent"
                rText = "Spiral to Tangent"
            Case "cboArcSpiral"
                rText = "Arc to Spiral"
            Case "cboSpiralArc"
                rText = "Spiral to Arc"
            Case "cboTangentTangent"
                rText = "Tangent to Tangent"
            Case "cboSpiralSpiral"
                rText = "Spiral to Spiral"

            Case Else

        End Select
        Return rText
    End Function

    ''' <summary>
    ''' Gives the current value of the member named by itemName, for display in the grid.
    ''' </summary>
    Public Function lookUp(itemName As String) As String
        Select Case itemName
            Case "cboDefaultStyle"
                ' A style member that was never assigned returns Nothing, not "".
                Return cboDefaultStyle
            Case "cboStartStyle"
                Return cboStartStyle
            Case "cboEndStyle"
                Return cboEndStyle
            Case "cboMajorChainageStyle"
                Return cboMajorChainageStyle
            Case "txtDMajorSpacing"
                ' Unlike makeARDString, this uses the current culture, so in a culture with a
                ' decimal comma 12.5 shows as "12,5". readBack converts that text back with the
                ' same culture.
                Return txtDMajorSpacing.ToString
            Case "cboMinorChainageStyle"
                Return cboMinorChainageStyle
            Case "txtDMinorSpacing"
                Return txtDMinorSpacing.ToString
            Case "cboGeometryPoints"
                Return cboGeometryPoints
            Case "cboArcTangent"
                Return cboArcTangent
            Case "cboArcArc"
                Return cboArcArc
            Case "cboTangentArc"
                Return cboTangentArc
            Case "cboTangentToSpiral"
                Return cboTangentToSpiral
            Case "cboSpiralToTangent"
                Return cboSpiralToTangent
            Case "cboArcSpiral"
                Return cboArcSpiral
            Case "cboSpiralArc"
                Return cboSpiralArc
            Case "cboTangentTangent"
                Return cboTangentTangent
            Case "cboSpiralSpiral"
                Return cboSpiralSpiral
            Case Else
        End Select
        Return "" ' the assumption is the user does not know or does not care
    End Function

    ''' <summary>
    ''' Rebuilds cdata as the grid's row list. The array index is the grid row, so the order of
    ''' assignments here sets the display order. ByRef is needed because ReDim replaces the caller's
    ''' array.
    ''' </summary>
    Public Sub setUpForGrid(ByRef cdata() As clsDataType)

        ' ReDim with upper bound 19 gives 20 elements, numbered 0 to 19. Each one gets a new
        ' clsDataType so the assignments below never hit Nothing.
        ReDim cdata(19)
        Dim i As Integer
        For i = 0 To UBound(cdata)
            cdata(i) = New clsDataType
        Next

        ' mp starts at -1 so that the first increment gives row 0.
        Dim mp As Integer = -1

        mp = mp + 1 'mp=0
        cdata(mp).isHeading = True
        cdata(mp).itemName = "hText" ' heading

        mp = mp + 1 'mp=1
        cdata(mp).isHeading = False
        cdata(mp).itemName = "cboDefaultStyle"

        mp = mp + 1 'mp=2
        cdata(mp).isHeading = False
        cdata(mp).itemName = "cboStartStyle"

        mp = mp + 1 'mp=3
        cdata(mp).isHeading = False
        cdata(mp).itemName = "cboEndStyle"

        mp = mp + 1 'mp=4
        cdata(mp).isHeading = False
        cdata(mp).itemName = "cboMajorChainageStyle"

        mp = mp + 1 'mp=5
        cdata(mp).isHeading = False
        cdata(mp).itemName = "txtDMajorSpacing"

        mp = mp + 1 'mp=6
        cdata(mp).isHeading = False
        cdata(mp).itemName = "cboMinorChainageStyle"

        mp = mp + 1 'mp=7
        cdata(mp).isHeading = False
        cdata(mp).itemName = "txtDMinorSpacing"

        mp = mp + 1 'mp=8
        cdata(mp).isHeading = False
        cdata(mp).itemName = "cboGeometryPoints"

        mp = mp + 1 'mp=9
        ' The second heading at row 9 separates the standard items from the transition overrides.
        cdata(mp).isHeading = True
        cdata(mp).itemName = "hOverRides" ' heading

        mp = mp + 1 'mp=10
        cdata(mp).isHeading = False
        cdata(mp).itemName = "cboArcTangent"

        mp = mp + 1 'mp=11
        cdata(mp).isHeading = False
        cdata(mp).itemName = "cboArcArc"

        mp = mp + 1 'mp=12
        cdata(mp).isHeading = False
        cdata(mp).itemName = "cboTangentArc"

        mp = mp + 1 'mp=13
        cdata(mp).isHeading = False
        cdata(mp).itemName = "cboTangentToSpiral"

        mp = mp + 1 'mp=14
        cdata(mp).isHeading = False
        cdata(mp).itemName = "cboSpiralToTangent"

        mp = mp + 1 'mp=15
        cdata(mp).isHeading = False
        cdata(mp).itemName = "cboArcSpiral"

        mp = mp + 1 'mp=16
        cdata(mp).isHeading = False
        cdata(mp).itemName = "cboSpiralArc"

        mp = mp + 1 'mp=17
        cdata(mp).isHeading = False
        cdata(mp).itemName = "cboTangentTangent"

        mp = mp + 1 'mp=18
        cdata(mp).isHeading = False
        ' Index 18 is the last row filled; element 19 exists but keeps the default values of a new
        ' clsDataType.
        cdata(mp).itemName = "cboSpiralSpiral"

    End Sub

    ''' <summary>
    ''' Gets or sets the id of a road
    ''' </summary>
    Public Property RoadNumber() As Integer
        Get
            Return _roadNumber
        End Get
        Set(value As Integer)
            _roadNumber = value
        End Set
    End Property

#End Region

End Class
