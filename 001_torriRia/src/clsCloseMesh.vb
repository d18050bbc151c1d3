' Holds the settings for adding evenly spaced extra chainages to an alignment's chainage list,
' converts them to and from a cSep-delimited string, and does the insertion in refineMesh.
' makeARDString and breakString must agree on field order: a leading tag, then the spacing, then
' the selection option.
Option Compare Text

Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility

Public Class clsCloseMesh
    Implements IFormReader

    Public txtDSpacing As Double
    Public optSelection As Integer
    Public useCloseMesh As Boolean

    Public Function makeARDString() As String Implements IFormReader.makeARDString
        Dim outstring As String

        outstring = "refineMesh" & zdat.cSep
        outstring = outstring & Trim$(VB6.Format(Val(txtDSpacing), "########.000")) & zdat.cSep
        ' Str puts a leading space before non-negative numbers, and Trim removes it.
        outstring = outstring & Trim(Str(optSelection)) & zdat.cSep

        makeARDString = outstring

    End Function

    Public Sub breakString(ByVal param As String) Implements IFormReader.breakString

        Dim aa() As String

        aa = Split(param, zdat.cSep)

        ' Field 0 holds the "refineMesh" tag written by makeARDString, so the values start at
        ' index 1.
        txtDSpacing = Val(aa(1))
        optSelection = Val(aa(2))

    End Sub

    Public Function readCheckBox(ByRef chkBox As CheckBox) As String
        If chkBox.Checked Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If
    End Function

    Public Sub setCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If
    End Sub

    Private Sub Class_Initialize_Renamed()
        useCloseMesh = False
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Sub refineMesh(ByRef theChainages() As makeChainageListTYPE,
                   ByRef alignmentName As String)
        Dim alignmentno As Integer
        alignmentno = myalign.findAlignment(alignmentName)
        Dim addnopts As Integer
        ' This is an upper bound on the number of new points: the station span divided by the
        ' spacing, plus 2 for headroom. txtDSpacing must be positive because it divides here and
        ' steps P2 below.
        addnopts = 2 + (myalign.endingStation(alignmentno) - myalign(alignmentno)) / txtDSpacing

        Dim no As Integer
        Dim ii As Integer

        Dim endingStation As Double
        Dim startingStation As Double
        Dim P2 As Double

        no = UBound(theChainages)
        ReDim Preserve theChainages(no + addnopts)
        startingStation = myalign(alignmentno)
        endingStation = myalign.endingStation(alignmentno)
        P2 = startingStation
        ' Example: with start 100, end 250 and spacing 20, the loop adds 120 to 240 in steps of
        ' 20, which is seven entries. It stops when P2 reaches 260, so no point is placed at the
        ' ending station itself.
        For ii = 1 To addnopts
            P2 = P2 + txtDSpacing
            If P2 >= endingStation Then Exit For
            no = no + 1
            theChainages(no).chainage = P2
            theChainages(no).sectionTYPE = CrossSectionTypeEnum.additionalSpacings
        Next

        ' Shrinks the array to the slots actually filled, dropping the unused headroom, before the
        ' list goes to SortChainageList.
        ReDim Preserve theChainages(no)
        SortChainageList(theChainages, UBound(theChainages), 1)

    End Sub

#Region "Interface Implementation"

    Public Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm
    End Sub

    Public Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm
    End Sub

#End Region

End Class
