Option Compare Text

Imports System.Text
Imports System.Windows.Forms

Public Class clsAddCommentCode4
    Implements IDataStore

    Public txtSComment As New clsDataStorage("txtSComment", "", controltype.textbox)

    Public FORMVAR As List(Of clsDataStorage)

    Public Sub New()
        FORMVAR = New List(Of clsDataStorage)
        ' The list holds just this field, so breakString uses only the first '|'-separated piece;
        ' any new field must be appended after it so that stored strings still line up.
        FORMVAR.Add(txtSComment)
    End Sub

    Public Sub breakString(ByVal data As String)
        'splits the string up - adding each item to the form

        'the first item of data START with the code - don't make new ones
        Dim bits() As String = Split(data, "|")
        ' Walks the fields rather than the pieces: with data "abc|def" the comment becomes "abc"
        ' and "def" is ignored, while fields with no piece keep their text and skip computeValue.
        For ctr = 0 To FORMVAR.Count - 1
            If ctr <= UBound(bits) Then
                FORMVAR(ctr).text = bits(ctr)
                FORMVAR(ctr).computeValue(0)
            End If
        Next
    End Sub

    Public Function makeString() As String
        'reads from the combo boxes and checkboxes et al. and returns a string to be used by breakstring
        Dim myStr As New StringBuilder()

        ' The leading 4 is the same record code that fID returns.
        myStr.Append(4)
        myStr.Append("/*\")

        For Each item In FORMVAR
            appendItem(myStr, item.text)
        Next
        makeString = myStr.ToString()
    End Function

    Public Sub adjustChainages(ByVal oldAlign As clsMyAlignment, ByVal newAlign As clsMyAlignment, ByVal reversing As Boolean) Implements IDataStore.adjustChainages

    End Sub

    Public Function alignmentInUse(ByVal alignmentName As String) As Boolean Implements IDataStore.alignmentInUse

    End Function

    Public Function alignmentsUsed() As List(Of String) Implements IDataStore.alignmentsUsed

    End Function

    Public Sub breakString1(param As String) Implements IDataStore.breakString
        ' IDataStore callers reach breakString through this renamed member.
        breakString(param)
    End Sub

    Public Function chainagesInRange(startCh As Double, endCh As Double) As Boolean Implements IDataStore.chainagesInRange

    End Function

    Public Property editIDNumber As Integer Implements IDataStore.editIDNumber

    Public ReadOnly Property endChainage As Double Implements IDataStore.endChainage
        Get

        End Get
    End Property

    Public ReadOnly Property fID As String Implements IDataStore.fID
        Get
            ' The integer 4 becomes the string "4" by implicit conversion.
            Return 4
        End Get
    End Property

    Public Property justAdded As Boolean Implements IDataStore.justAdded

    Public Function make3dString() As List(Of String) Implements IDataStore.make3dString

    End Function

    Public Function makeARDString() As String Implements IDataStore.makeARDString
        ' ARD output is the makeString result unchanged.
        Return makeString()
    End Function

    Public Function makeFormString() As String Implements IDataStore.makeFormString
        Dim retstr As String
        ' The label from GETTEXT for -9999 and "Comment" is followed by a space and the comment
        ' text.
        retstr = GETTEXT(-9999, "Comment")
        retstr = retstr & " " & txtSComment.text
        Return retstr
    End Function

    Public Sub readFromForm(form As Form) Implements IDataStore.readFromForm

    End Sub

    Public Sub readFromPanel(aPanel As IEditor2) Implements IDataStore.readFromPanel

    End Sub

    Public Function roadsUsed() As List(Of String) Implements IDataStore.roadsUsed

    End Function

    Public Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing

    End Sub

    Public ReadOnly Property startChainage As Double Implements IDataStore.startChainage
        Get

        End Get
    End Property

    Public Function surfaceNameInUse(surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse

    End Function

    Public Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed

    End Function

    Public Sub writePanel(aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel

    End Sub

    Public Sub writeToForm(form As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm

    End Sub
End Class
