' Holds one slope label on a plan: its number, position, plot style, scale, two text lines and a
' second point, saved as a "|"-separated line. Through IlabelsUndelete it can appear as a hidden
' grid row in an undelete list. writetoflex stores that row in flexrow, and the row-matching,
' visibility and row-number members read it later, so writetoflex must run before them. Redrawing
' and building the deletion key are handed to the parent clsObjectSlopes5.
Option Compare Text

Imports System.Windows.Forms

Public Class clsPlotItemRandomSlope0
    Implements IlabelsUndelete
    Public number As Integer
    Public x As Double
    Public y As Double
    Public plotstyle As String
    Public scale As Double
    Public text1 As String
    Public text2 As String
    Public x2 As Double
    Public y2 As Double
    Public parent As clsObjectSlopes5
    Public deleteKey As String
    Public flexrow As DataGridViewRow


    Public Function makeardstring() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append(number)
        sb.Append("|")
        sb.Append(x)
        sb.Append("|")
        sb.Append(y)
        sb.Append("|")
        sb.Append(plotstyle)
        sb.Append("|")
        sb.Append(scale)
        sb.Append("|")

        ' Pipes in the text become "!" so the line still splits into its expected fields. The
        ' field itself is changed.
        text1 = Replace(text1, "|", "!")
        sb.Append(text1)
        sb.Append("|")
        text2 = Replace(text2, "|", "!")
        sb.Append(text2)
        sb.Append("|")
        ' G17 keeps the full double precision of the second point when the string is read back.
        sb.Append(x2.ToString("G17"))
        sb.Append("|")
        sb.Append(y2.ToString("G17"))
        sb.Append("|")
        Return sb.ToString
    End Function


    Public Sub breakstring(data As String)
        Dim bits() As String = Split(data, "|")
        ' A missing field skips only its own assignment and leaves the old value in place.
        On Error Resume Next
        number = Val(bits(0))
        x = myUVal(bits(1))
        y = myUVal(bits(2))
        plotstyle = Trim(bits(3))
        readscale(bits(4))
        text1 = bits(5)
        text2 = bits(6)
        x2 = myUVal(bits(7))
        y2 = myUVal(bits(8))

    End Sub
    Public Sub readscale(scaleStr As String)
        scale = Val(scaleStr)
        ' Zero, negative and non-numeric scales fall back to 1. For example, "0" and "abc" give 1,
        ' while "0.5" stays 0.5.
        If scale < 0.0001 Then scale = 1
    End Sub
    Public Sub writetoflex(row As DataGridViewRow) Implements IlabelsUndelete.writetoflex
        Dim item As Integer = -9999
        Dim label As String = "Slope"
        Dim typelibel As String = GETTEXT(item, label)
        row.Cells(0).Value = ""
        row.Cells(0).ReadOnly = True

        row.Cells(1).Value = typelibel & " " & number

        ' The row starts hidden, and setvisibility shows it later.
        row.Visible = False
        flexrow = row
    End Sub

    Public Sub zoomto() Implements IlabelsUndelete.zoomto

    End Sub

    Public Sub setvisibility(flag As Boolean) Implements IlabelsUndelete.setvisibility
        flexrow.Visible = flag
    End Sub

    Public Function undelete(rownum As Integer) As Boolean Implements IlabelsUndelete.undelete
        ' When the row does not match, the function returns False, its default value.
        If flexrow.Index = rownum Then
            Return True
        End If

    End Function

    Public Sub tempRedraw(thecache As clsAutocadEntities, vp As clsARDViewport, update As Boolean) Implements IlabelsUndelete.tempRedraw
        parent.redrawtemp(Me, thecache, vp, update)
    End Sub

    Property rowColour As Color Implements IlabelsUndelete.rowColour
        Get
            If flexrow Is Nothing Then Return System.Drawing.Color.White
            Return flexrow.DefaultCellStyle.BackColor
        End Get
        Set(value As Color)
            If flexrow Is Nothing Then Exit Property
            flexrow.DefaultCellStyle.BackColor = value
        End Set
    End Property

    Public Function getxy(rownum As Integer, ByRef pt As clsXYPoint) As Boolean Implements IlabelsUndelete.getxy
        ' When the row does not match, pt is left unchanged and False is returned.
        If flexrow.Index = rownum Then
            Dim newpt As New clsXYPoint
            newpt.x = Me.x
            newpt.y = Me.y
            pt = newpt
            Return True
        End If
    End Function


    Public Sub removefromDeletedList(thecache As clsAutocadEntities, vp As clsARDViewport) Implements IlabelsUndelete.removefromDeletedList
        Dim plotstyleobj As clsPlotDrawAllItems = getplotstyle(plotstyle)
        ' The key is rebuilt from the resolved style, the label number and the viewport. It is
        ' removed from the deleted-labels store only if present.
        Dim pts As clsDictionaryDraw = parent.createLabelPlanObjectKey(plotstyleobj, number, vp)
        Dim key As String = pts.makeLookUpKeyNoitemUniqueID
        If zdat.labelsdelete.hasKey(key) Then zdat.labelsdelete.removeKey(key)

    End Sub


    Public Function getplotstyle(specstyle As String) As clsPlotDrawAllItems
        ' Falls back to the style selected on the parent when the saved style name is not found.
        Dim retval As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(specstyle)

        If retval IsNot Nothing Then Return retval
        Return zdat.localPlotItems.getstyle(parent.cboStyle.text)

    End Function


    Public Function hasRow(rownum As Integer) As Boolean Implements IlabelsUndelete.hasRow
        If flexrow.Index = rownum Then Return True
    End Function

    ReadOnly Property rownum As Integer Implements IlabelsUndelete.rownum
        Get

            Return flexrow.Index


        End Get
    End Property

    ReadOnly Property labelKey As String Implements IlabelsUndelete.labelKey
        Get
            Return deleteKey
        End Get
    End Property

End Class
