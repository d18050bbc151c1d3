' Holds the heading box settings of a cross-section plot: box length, justification option and
' offset from the border. makeARDString joins them with zdat.cSep after a leading field that
' USEnUMBER chooses between two forms of ts(185). breakString reads fields 1 to 3 back.
' returnHeadingPosition and headingFrameLengthSet turn the stored values into a justification that
' defaults to 1 and a flag for whether a box length was given.
Option Compare Text
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class clsXsectPlotHeadings
    Implements IFormReader

    Public txtDHeadingBoxLength As Double
    Public optJustification As Integer
    Public txtDOffsetFromBorder As Double

    Public Function makeARDString() As String Implements IFormReader.makeARDString
        '*** remember if changing make new drawing type, this DOES not handle old drawings properly!
        Dim outstring As String
        If Me.USEnUMBER Then
            outstring = ts(185).a & zdat.cSep
        Else
            outstring = ts(185).t & zdat.cSep
        End If
        ' The format gives three decimals with a '.' point, for example 12.5 becomes 12.500. A
        ' value below 1 has no leading digit, so 0.25 becomes .250, which Val in breakString still
        ' reads as 0.25.
        outstring = outstring & Trim$(Me.txtDHeadingBoxLength.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture)) & zdat.cSep
        outstring = outstring & Trim$(Str$(Me.optJustification)) & zdat.cSep
        outstring = outstring & Trim$(Me.txtDOffsetFromBorder.ToString("########.000", System.Globalization.CultureInfo.InvariantCulture))
        makeARDString = outstring
    End Function

    Public Sub breakString(ByVal param As String) Implements IFormReader.breakString
        Dim myStrings() As String
        myStrings = Split(param, zdat.cSep)
        ' A missing field is skipped instead of raising an error. For example, text holding only
        ' the leading field and a box length leaves the justification and offset at their previous
        ' values.
        On Error Resume Next
        Me.txtDHeadingBoxLength = Val(myStrings(1))
        Me.optJustification = Val(myStrings(2))
        Me.txtDOffsetFromBorder = Val(myStrings(3))
    End Sub

    ''' <summary>
    ''' 0, the value before any text is read, maps to 1. Every other value passes through unchanged.
    ''' </summary>
    Public Function returnHeadingPosition() As Integer
        Dim returnvalue As Integer
        returnvalue = Me.optJustification
        If returnvalue = 0 Then returnvalue = 1
        returnHeadingPosition = returnvalue
    End Function

    ''' <summary>
    ''' Exact comparison with zero, so any nonzero length, including a negative one, counts as set.
    ''' </summary>
    Public Function headingFrameLengthSet() As Boolean
        If Me.txtDHeadingBoxLength = 0 Then
            headingFrameLengthSet = False
        Else
            headingFrameLengthSet = True
        End If
    End Function

    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        If chkBox.Checked Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If
    End Function

    Public Sub setCheckBoxByRef(ByVal chkBox As CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

    Public USEnUMBER As Boolean

    Public Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm
    End Sub

    Public Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm
    End Sub

    Public Sub New()
    End Sub
End Class
